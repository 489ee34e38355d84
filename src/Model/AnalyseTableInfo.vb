' Maps a row of the AnalyseTable table, a weekly analysis report, to a serializable object. It
' holds identifying fields, the people named on the report, the period it covers, several long
' ntext sections and an integer FreshType. Every property is a plain accessor over a backing field
' whose DatabaseFieldAttribute gives the column name, type and length. Only AnalyseTableID is
' marked as key, and two of the ntext sections carry IsComplexField:=True while the others do not.
Imports SoilNET.Framework.ModelBase.Attributes

Namespace Model
<Serializable()>
<DatabaseTableAttribute("AnalyseTable")>
Public Class AnalyseTableInfo
    Implements SoilNET.Framework.IDAL.IModelBase

	''' <summary>
	''' WeekNum is text of up to 50 characters and is not marked as key; AnalyseTableID below is.
	''' </summary>
	Private m_WeekNum As String
	''' <summary>
	''' 按周生成的分析周报
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	<DatabaseFieldAttribute("WeekNum", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)>
	Public Property WeekNum() As String
		Get
			Return Me.m_WeekNum
		End Get
		Set(ByVal value As String)
			Me.m_WeekNum = value
		End Set
	End Property

	''' <summary>
	''' This is the only key of the table, declared with IsIdentity false. If left unset, it is
	''' Guid.Empty.
	''' </summary>
	Private m_AnalyseTableID As Guid
	<DatabaseFieldAttribute("AnalyseTableID", Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)>
	Public Property AnalyseTableID() As Guid
		Get
			Return Me.m_AnalyseTableID
		End Get
		Set(ByVal value As Guid)
			Me.m_AnalyseTableID = value
		End Set
	End Property

	''' <summary>
	''' ProjectLeader and ReportWrite hold names as nvarchar of up to 20 characters each.
	''' </summary>
	Private m_ProjectLeader As String
	<DatabaseFieldAttribute("ProjectLeader", Length:=20, Type:="nvarchar", IsPK:=False, IsIdentity:=False)>
	Public Property ProjectLeader() As String
		Get
			Return Me.m_ProjectLeader
		End Get
		Set(ByVal value As String)
			Me.m_ProjectLeader = value
		End Set
	End Property

	Private m_ReportWrite As String
	<DatabaseFieldAttribute("ReportWrite", Length:=20, Type:="nvarchar", IsPK:=False, IsIdentity:=False)>
	Public Property ReportWrite() As String
		Get
			Return Me.m_ReportWrite
		End Get
		Set(ByVal value As String)
			Me.m_ReportWrite = value
		End Set
	End Property

	''' <summary>
	''' StartTime and EndTime are non-nullable Date values, so an unset one reads as Date.MinValue
	''' rather than Nothing. Nothing here checks that StartTime comes before EndTime.
	''' </summary>
	Private m_StartTime As Date
	<DatabaseFieldAttribute("StartTime", Length:=16, Type:="datetime", IsPK:=False, IsIdentity:=False)>
	Public Property StartTime() As Date
		Get
			Return Me.m_StartTime
		End Get
		Set(ByVal value As Date)
			Me.m_StartTime = value
		End Set
	End Property

	Private m_EndTime As Date
	<DatabaseFieldAttribute("EndTime", Length:=16, Type:="datetime", IsPK:=False, IsIdentity:=False)>
	Public Property EndTime() As Date
		Get
			Return Me.m_EndTime
		End Get
		Set(ByVal value As Date)
			Me.m_EndTime = value
		End Set
	End Property

	''' <summary>
	''' Length 16 on the ntext fields is declared metadata only; this class enforces no text limit.
	''' StatusNote is the first of the two fields flagged IsComplexField:=True.
	''' </summary>
	Private m_StatusNote As String
	<DatabaseFieldAttribute("StatusNote", Length:=16, Type:="ntext", IsPK:=False, IsIdentity:=False, IsComplexField:=True)>
	Public Property StatusNote() As String
		Get
			Return Me.m_StatusNote
		End Get
		Set(ByVal value As String)
			Me.m_StatusNote = value
		End Set
	End Property

	''' <summary>
	''' BuildingAnalysing and the sections after it share the ntext declaration but lack
	''' IsComplexField, unlike StatusNote and Advices.
	''' </summary>
	Private m_BuildingAnalysing As String
	<DatabaseFieldAttribute("BuildingAnalysing", Length:=16, Type:="ntext", IsPK:=False, IsIdentity:=False)>
	Public Property BuildingAnalysing() As String
		Get
			Return Me.m_BuildingAnalysing
		End Get
		Set(ByVal value As String)
			Me.m_BuildingAnalysing = value
		End Set
	End Property

	Private m_PipelineAnalysing As String
	<DatabaseFieldAttribute("PipelineAnalysing", Length:=16, Type:="ntext", IsPK:=False, IsIdentity:=False)>
	Public Property PipelineAnalysing() As String
		Get
			Return Me.m_PipelineAnalysing
		End Get
		Set(ByVal value As String)
			Me.m_PipelineAnalysing = value
		End Set
	End Property

	Private m_OtherAnalysings As String
	<DatabaseFieldAttribute("OtherAnalysings", Length:=16, Type:="ntext", IsPK:=False, IsIdentity:=False)>
	Public Property OtherAnalysings() As String
		Get
			Return Me.m_OtherAnalysings
		End Get
		Set(ByVal value As String)
			Me.m_OtherAnalysings = value
		End Set
	End Property

	Private m_Exception_Analysings As String
	<DatabaseFieldAttribute("Exception_Analysings", Length:=16, Type:="ntext", IsPK:=False, IsIdentity:=False)>
	Public Property Exception_Analysings() As String
		Get
			Return Me.m_Exception_Analysings
		End Get
		Set(ByVal value As String)
			Me.m_Exception_Analysings = value
		End Set
	End Property

	Private m_QualityProblem As String
	<DatabaseFieldAttribute("QualityProblem", Length:=16, Type:="ntext", IsPK:=False, IsIdentity:=False)>
	Public Property QualityProblem() As String
		Get
			Return Me.m_QualityProblem
		End Get
		Set(ByVal value As String)
			Me.m_QualityProblem = value
		End Set
	End Property

	''' <summary>
	''' Advices is the second and last field flagged IsComplexField:=True.
	''' </summary>
	Private m_Advices As String
	<DatabaseFieldAttribute("Advices", Length:=16, Type:="ntext", IsPK:=False, IsIdentity:=False, IsComplexField:=True)>
	Public Property Advices() As String
		Get
			Return Me.m_Advices
		End Get
		Set(ByVal value As String)
			Me.m_Advices = value
		End Set
	End Property

	''' <summary>
	''' FreshType is a plain int with no listed values in this class. When unset, it reads 0.
	''' </summary>
	Private m_FreshType As Integer
	<DatabaseFieldAttribute("FreshType", Length:=4, Type:="int", IsPK:=False, IsIdentity:=False)>
	Public Property FreshType() As Integer
		Get
			Return Me.m_FreshType
		End Get
		Set(ByVal value As Integer)
			Me.m_FreshType = value
		End Set
	End Property


End Class
End Namespace
