' Holds one row of the SurveyLogForSZ table. It records a department, a writer and a principal,
' four long text sections, a memo, an alert flag, a log number, an alerting text, an inspect side
' and two uniqueidentifier keys, SurveryTimeID and LocateSurveryItemID. Each column property pairs
' a DatabaseField attribute with a private backing field. The SurveryTime object and the read-only
' Time text sit beside the columns without attributes; nothing here loads the object from
' SurveryTimeID, so Time stays Nothing until a caller assigns it. Compared with SurveyLogInfo, it
' adds LogNum, AlertFlag, AlertingPrj and LocateSurveryItemID, uses a 250-character nvarchar memo
' and sets no IsComplexField flag.
Imports SoilNET.Framework.ModelBase
Imports SoilNET.Framework.ModelBase.Attributes

Namespace Model
    <Serializable()> _
    <DatabaseTable("SurveyLogForSZ")> _
    Public Class SurveyLogForSZInfo
        Implements SoilNET.Framework.IDAL.IModelBase

        ''' <summary>
        ''' Primary key. IsIdentity is False and the class creates no key, so the caller supplies
        ''' it.
        ''' </summary>
        <DatabaseField("SurveyLogForSZID", Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> _
        Public Property SurveyLogForSZID() As System.Guid
            Get
                Return m_SurveyLogForSZID
            End Get
            Set(ByVal value As System.Guid)
                m_SurveyLogForSZID = value
            End Set
        End Property
        Private m_SurveyLogForSZID As System.Guid

        <DatabaseField("SurveyDept", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property SurveyDept() As String
            Get
                Return m_SurveyDept
            End Get
            Set(ByVal value As String)
                m_SurveyDept = value
            End Set
        End Property
        Private m_SurveyDept As String

        ''' <summary>
        ''' Writer and principal columns are limited to 10 characters by their attribute; the String
        ''' properties themselves do not enforce the length.
        ''' </summary>
        <DatabaseField("SurveyLogWriter", Length:=10, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property SurveyLogWriter() As String
            Get
                Return m_SurveyLogWriter
            End Get
            Set(ByVal value As String)
                m_SurveyLogWriter = value
            End Set
        End Property
        Private m_SurveyLogWriter As String

        <DatabaseField("SurveyDeptPrincipal", Length:=10, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property SurveyDeptPrincipal() As String
            Get
                Return m_SurveyDeptPrincipal
            End Get
            Set(ByVal value As String)
                m_SurveyDeptPrincipal = value
            End Set
        End Property
        Private m_SurveyDeptPrincipal As String

        ''' <summary>
        ''' The four Surver* text sections map to ntext columns rather than the length-bounded
        ''' nvarchar used for names.
        ''' </summary>
        <DatabaseField("SurverLogSummary", Length:=16, Type:="ntext", IsPK:=False, IsIdentity:=False)> _
        Public Property SurverLogSummary() As String
            Get
                Return m_SurverLogSummary
            End Get
            Set(ByVal value As String)
                m_SurverLogSummary = value
            End Set
        End Property
        Private m_SurverLogSummary As String

        <DatabaseField("SurverLogProjectStatus", Length:=16, Type:="ntext", IsPK:=False, IsIdentity:=False)> _
        Public Property SurverLogProjectStatus() As String
            Get
                Return m_SurverLogProjectStatus
            End Get
            Set(ByVal value As String)
                m_SurverLogProjectStatus = value
            End Set
        End Property
        Private m_SurverLogProjectStatus As String

        <DatabaseField("SurverLogProjectPic", Length:=16, Type:="ntext", IsPK:=False, IsIdentity:=False)> _
        Public Property SurverLogProjectPic() As String
            Get
                Return m_SurverLogProjectPic
            End Get
            Set(ByVal value As String)
                m_SurverLogProjectPic = value
            End Set
        End Property
        Private m_SurverLogProjectPic As String

        <DatabaseField("SurverLogSuggest", Length:=16, Type:="ntext", IsPK:=False, IsIdentity:=False)> _
        Public Property SurverLogSuggest() As String
            Get
                Return m_SurverLogSuggest
            End Get
            Set(ByVal value As String)
                m_SurverLogSuggest = value
            End Set
        End Property
        Private m_SurverLogSuggest As String

        ''' <summary>
        ''' The memo is an nvarchar of 250 here, unlike the 10-character char memo in SurveyLogInfo
        ''' and SurveyWorkLogInfo.
        ''' </summary>
        <DatabaseField("SurverLogMemo", Length:=250, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property SurverLogMemo() As String
            Get
                Return m_SurverLogMemo
            End Get
            Set(ByVal value As String)
                m_SurverLogMemo = value
            End Set
        End Property
        Private m_SurverLogMemo As String

        ''' <summary>
        ''' Key of the related SurveryTime row. It is stored independently of the SurveryTime object
        ''' property, which this class never fills from it.
        ''' </summary>
        <DatabaseField("SurveryTimeID", Length:=16, Type:="uniqueidentifier", IsPK:=False, IsIdentity:=False)> _
        Public Property SurveryTimeID() As System.Guid
            Get
                Return m_SurveryTimeID
            End Get
            Set(ByVal value As System.Guid)
                m_SurveryTimeID = value
            End Set
        End Property
        Private m_SurveryTimeID As System.Guid
        ''' <summary>
        ''' Second uniqueidentifier key, stored only as a Guid; no object for it is held in this
        ''' class.
        ''' </summary>
        <DatabaseField("LocateSurveryItemID", Length:=16, Type:="uniqueidentifier", IsPK:=False, IsIdentity:=False)> _
        Public Property LocateSurveryItemID() As System.Guid
            Get
                Return m_LocateSurveryItemID
            End Get
            Set(ByVal value As System.Guid)
                m_LocateSurveryItemID = value
            End Set
        End Property
        Private m_LocateSurveryItemID As System.Guid

        ''' <summary>
        ''' The column is smallint but the property is Int32, so the property itself does not bound
        ''' values to -32768 through 32767.
        ''' </summary>
        <DatabaseField("AlertFlag", Length:=2, Type:="smallint", IsPK:=False, IsIdentity:=False)> _
        Public Property AlertFlag() As Int32
            Get
                Return m_AlertFlag
            End Get
            Set(ByVal value As Int32)
                m_AlertFlag = value
            End Set
        End Property
        Private m_AlertFlag As Int32
        ''' <summary>
        ''' 日志编号
        ''' </summary>
        <DatabaseField("LogNum", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property LogNum() As String
            Get
                Return m_LogNum
            End Get
            Set(ByVal value As String)
                m_LogNum = value
            End Set
        End Property
        Private m_LogNum As String

        ''' <summary>
        ''' An nvarchar column of 20 characters; the String value is not trimmed or checked here.
        ''' </summary>
        <DatabaseField("AlertingPrj", Length:=20, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property AlertingPrj() As String
            Get
                Return m_AlertingPrj
            End Get
            Set(ByVal value As String)
                m_AlertingPrj = value
            End Set
        End Property
        Private m_AlertingPrj As String


        ''' <summary>
        ''' Backing field for the SurveryTime object; it has no column attribute.
        ''' </summary>
        Private _SurveryTime As SurveryTimeInfo

        ''' <summary>
        ''' 布控时间信息
        ''' </summary>
        Public Property SurveryTime() As SurveryTimeInfo
            Get
                Return _SurveryTime
            End Get
            Set(ByVal value As SurveryTimeInfo)
                _SurveryTime = value
            End Set
        End Property

        ''' <summary>
        ''' Gives the related time as text by calling DateTime.ToString() on
        ''' SurveryTime.SurveryTime, so the format follows the current culture. With no SurveryTime
        ''' object it returns Nothing, not an empty string.
        ''' </summary>
        Public ReadOnly Property Time() As String
            Get
                If Me.SurveryTime IsNot Nothing Then Return Me.SurveryTime.SurveryTime.ToString()
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' A 10-character nvarchar column, the same as InspectSide in SurveyLogInfo.
        ''' </summary>
        <DatabaseField("InspectSide", Length:=10, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property InspectSide() As String
            Get
                Return m_InspectSide
            End Get
            Set(ByVal value As String)
                m_InspectSide = value
            End Set
        End Property
        Private m_InspectSide As String
    End Class
End Namespace
