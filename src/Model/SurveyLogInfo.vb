' Holds one row of the SurveyLog table: department, writer and principal, four long text sections,
' a memo, the key of a related SurveryTime row and an inspect side. Each column property pairs a
' DatabaseField attribute with a private backing field. The SurveryTime object and the Time text
' have no attribute and are filled only by assignment. The class has the same members as
' SurveyLogForSZInfo minus LogNum, AlertFlag, AlertingPrj and LocateSurveryItemID, and differs in
' its column settings: SurverLogSuggest carries IsComplexField and SurverLogMemo is a 10-character
' char.
Imports SoilNET.Framework.ModelBase
Imports SoilNET.Framework.ModelBase.Attributes

Namespace Model
    <Serializable()> _
    <DatabaseTable("SurveyLog")> _
    Public Class SurveyLogInfo
        Implements SoilNET.Framework.IDAL.IModelBase

        ''' <summary>
        ''' Primary key supplied by the caller. IsIdentity is False and no key is generated here.
        ''' </summary>
        <DatabaseField("SurveyLogID", Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> _
        Public Property SurveyLogID() As System.Guid
            Get
                Return m_SurveyLogID
            End Get
            Set(ByVal value As System.Guid)
                m_SurveyLogID = value
            End Set
        End Property
        Private m_SurveyLogID As System.Guid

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
        ''' Writer and principal are 10-character nvarchar columns, but the properties accept a
        ''' string of any length.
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
        ''' The summary, status, picture and suggestion sections map to ntext columns.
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

        <DatabaseField("SurverLogProjectPic", Length:=16, Type:="nText", IsPK:=False, IsIdentity:=False)> _
        Public Property SurverLogProjectPic() As String
            Get
                Return m_SurverLogProjectPic
            End Get
            Set(ByVal value As String)
                m_SurverLogProjectPic = value
            End Set
        End Property
        Private m_SurverLogProjectPic As String

        ''' <summary>
        ''' The only field in this class that sets IsComplexField, here to True.
        ''' </summary>
        <DatabaseField("SurverLogSuggest", Length:=16, Type:="ntext", IsPK:=False, IsIdentity:=False, IsComplexField:=True)> _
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
        ''' Declared as a char column of length 10, while the property itself accepts longer text.
        ''' </summary>
        <DatabaseField("SurverLogMemo", Length:=10, Type:="char", IsPK:=False, IsIdentity:=False)> _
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
        ''' Key of the related SurveryTime row; setting it does not change the SurveryTime object.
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
        ''' Backing field for SurveryTime, outside the column mapping.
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
        ''' Text of SurveryTime.SurveryTime formatted by DateTime.ToString() under the current
        ''' culture, or Nothing when no SurveryTime object is assigned.
        ''' </summary>
        Public ReadOnly Property Time() As String
            Get
                If Me.SurveryTime IsNot Nothing Then Return Me.SurveryTime.SurveryTime.ToString()
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' A 10-character nvarchar column, declared after the members that have no column
        ''' attribute.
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
