' Holds one row of the SurveyWorkLog table, with the same columns and attribute settings as
' SurveyLogInfo except InspectSide, which this class lacks. Each column property pairs a
' DatabaseField attribute with a private backing field. The key property is named SurveyLogID and
' is the primary key of SurveyWorkLog. The SurveryTime object and the derived Time text sit
' outside the column mapping and are set only through assignment, so Time reads Nothing until a
' SurveryTimeInfo is attached.
Imports SoilNET.Framework.ModelBase
Imports SoilNET.Framework.ModelBase.Attributes

Namespace Model
    <Serializable()> _
    <DatabaseTable("SurveyWorkLog")> _
    Public Class SurveyWorkLogInfo
        Implements SoilNET.Framework.IDAL.IModelBase

        ''' <summary>
        ''' Primary key of SurveyWorkLog despite its SurveyLogID name. IsIdentity is False and the
        ''' class generates no value.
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
        ''' Writer and principal are limited to 10 characters only by the column declaration.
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
        ''' The summary, status, picture and suggestion sections are ntext, free of the nvarchar
        ''' length limits above.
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
        ''' The sole field here with IsComplexField set to True, as in SurveyLogInfo.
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
        ''' A 10-character char column, far shorter than the 250-character nvarchar memo of
        ''' SurveyLogForSZInfo.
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
        ''' Key of the related SurveryTime row, kept apart from the SurveryTime object, which
        ''' nothing here loads from it.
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
        ''' Builds the time text on each read from SurveryTime.SurveryTime.ToString(), so it depends
        ''' on the current culture. Returns Nothing, not an empty string, while SurveryTime is
        ''' unset.
        ''' </summary>
        Public ReadOnly Property Time() As String
            Get
                If Me.SurveryTime IsNot Nothing Then Return Me.SurveryTime.SurveryTime.ToString()
                Return Nothing
            End Get
        End Property
    End Class
End Namespace
