Imports System
Imports SoilNET.Framework.ModelBase.Attributes
Namespace Model

    ''' <summary>
    ''' Inspect_WeekReport object for table [周报表]
    ''' </summary>
    <Serializable()> _
    <DatabaseTableAttribute("Inspect_WeekReport")> _
    Public Class Inspect_WeekReportInfo
        Implements SoilNET.Framework.IDAL.IModelBase
#Region " Private Members "
        ''' <summary>
        ''' A weekly report row in Inspect_WeekReport. WeekNum is declared first, but the key is
        ''' AnalyseTableID. WeekNum has no uniqueness set here.
        ''' </summary>
        Private m_WeekNum As String
        Private m_AnalyseTableID As Guid
        Private m_ProjectLeader As String
        Private m_ReportWrite As String
        Private m_StartTime As DateTime
        Private m_StatusNote As String
        Private m_BuildingAnalysing As String
        Private m_PipelineAnalysing As String
        Private m_OtherAnalysings As String
        Private m_Exception_Analysings As String
        Private m_QualityProblem As String
        Private m_Advices As String
        Private m_FreshType As Integer
#End Region
        ''' <summary>
        ''' Database Field info: WeekNum
        ''' Original database data type: nvarchar
        ''' Original column length: 50
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("WeekNum", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property WeekNum() As String
            Get
                ' Stored as text of up to 50 characters, so ordering by it compares strings: "10"
                ' sorts before "9".
                Return m_WeekNum
            End Get
            Set(ByVal value As String)
                m_WeekNum = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: AnalyseTableID
        ''' Original database data type: uniqueidentifier
        ''' Original column length: 16
        ''' Column property IsPK: True        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("AnalyseTableID", Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> _
        Public Property AnalyseTableID() As Guid
            Get
                ' This is the key column even though it is not declared first. It is not an
                ' identity, so it stays Guid.Empty until assigned.
                Return m_AnalyseTableID
            End Get
            Set(ByVal value As Guid)
                m_AnalyseTableID = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: ProjectLeader
        ''' Original database data type: nvarchar
        ''' Original column length: 20
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("ProjectLeader", Length:=20, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property ProjectLeader() As String
            Get
                ' ProjectLeader and ReportWrite are capped at 20 characters by their columns, the
                ' tightest limits in this class. The setters do not check the length.
                Return m_ProjectLeader
            End Get
            Set(ByVal value As String)
                m_ProjectLeader = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: ReportWrite
        ''' Original database data type: nvarchar
        ''' Original column length: 20
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("ReportWrite", Length:=20, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property ReportWrite() As String
            Get
                Return m_ReportWrite
            End Get
            Set(ByVal value As String)
                m_ReportWrite = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: StartTime
        ''' Original database data type: datetime
        ''' Original column length: 16
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("StartTime", Length:=16, Type:="datetime", IsPK:=False, IsIdentity:=False)> _
        Public Property StartTime() As DateTime
            Get
                ' Unset, this reads as DateTime.MinValue, earlier than the datetime column's 1753
                ' lower bound, so assign it before saving.
                Return m_StartTime
            End Get
            Set(ByVal value As DateTime)
                m_StartTime = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: StatusNote
        ''' Original database data type: ntext
        ''' Original column length: 16
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("StatusNote", Length:=16, Type:="ntext", IsPK:=False, IsIdentity:=False, IsComplexField:=True)> _
        Public Property StatusNote() As String
            Get
                ' The 16 is not a text limit for ntext. StatusNote and Advices are the only ntext
                ' fields here flagged IsComplexField.
                Return m_StatusNote
            End Get
            Set(ByVal value As String)
                m_StatusNote = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: BuildingAnalysing
        ''' Original database data type: ntext
        ''' Original column length: 16
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("BuildingAnalysing", Length:=16, Type:="ntext", IsPK:=False, IsIdentity:=False)> _
        Public Property BuildingAnalysing() As String
            Get
                ' This ntext column is mapped without the IsComplexField flag that StatusNote and
                ' Advices carry. Keep that difference in view when changing how these columns are
                ' read or written.
                Return m_BuildingAnalysing
            End Get
            Set(ByVal value As String)
                m_BuildingAnalysing = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: PipelineAnalysing
        ''' Original database data type: ntext
        ''' Original column length: 16
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("PipelineAnalysing", Length:=16, Type:="ntext", IsPK:=False, IsIdentity:=False)> _
        Public Property PipelineAnalysing() As String
            Get
                ' Same mapping as BuildingAnalysing: ntext without IsComplexField.
                Return m_PipelineAnalysing
            End Get
            Set(ByVal value As String)
                m_PipelineAnalysing = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: OtherAnalysings
        ''' Original database data type: ntext
        ''' Original column length: 16
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("OtherAnalysings", Length:=16, Type:="ntext", IsPK:=False, IsIdentity:=False)> _
        Public Property OtherAnalysings() As String
            Get
                Return m_OtherAnalysings
            End Get
            Set(ByVal value As String)
                m_OtherAnalysings = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: Exception_Analysings
        ''' Original database data type: ntext
        ''' Original column length: 16
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("Exception_Analysings", Length:=16, Type:="ntext", IsPK:=False, IsIdentity:=False)> _
        Public Property Exception_Analysings() As String
            Get
                ' The underscore appears in both the property and the column string, and the two
                ' must match.
                Return m_Exception_Analysings
            End Get
            Set(ByVal value As String)
                m_Exception_Analysings = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: QualityProblem
        ''' Original database data type: ntext
        ''' Original column length: 16
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("QualityProblem", Length:=16, Type:="ntext", IsPK:=False, IsIdentity:=False)> _
        Public Property QualityProblem() As String
            Get
                Return m_QualityProblem
            End Get
            Set(ByVal value As String)
                m_QualityProblem = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: Advices
        ''' Original database data type: ntext
        ''' Original column length: 16
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("Advices", Length:=16, Type:="ntext", IsPK:=False, IsIdentity:=False, IsComplexField:=True)> _
        Public Property Advices() As String
            Get
                ' Flagged IsComplexField like StatusNote. The 16 does not bound its length.
                Return m_Advices
            End Get
            Set(ByVal value As String)
                m_Advices = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: FreshType
        ''' Original database data type: int
        ''' Original column length: 4
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("FreshType", Length:=4, Type:="int", IsPK:=False, IsIdentity:=False)> _
        Public Property FreshType() As Integer
            Get
                ' Reads 0 when unset. Its values are not defined in this class.
                Return m_FreshType
            End Get
            Set(ByVal value As Integer)
                m_FreshType = value
            End Set
        End Property

    End Class
End Namespace
