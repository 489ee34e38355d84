' Maps a ConstructSimulation row: a Guid key, an ntext Data payload, a timestamp and a short memo.
' All four are plain get/set wrappers with DatabaseField column declarations.
Imports SoilNET.Framework.ModelBase.Attributes

Namespace Model
<DatabaseTable("ConstructSimulation")> _
<Serializable()> _
Public Class ConstructSimulationInfo
    Implements SoilNET.Framework.IDAL.IModelBase
#Region "Model"

    Private m_ID As Guid
    ''' <summary>
    ''' ID
    ''' </summary>
    <DatabaseField("ID", Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> _
Public Property ID() As Guid
        Get
            Return m_ID
        End Get
        Set(ByVal value As Guid)
            m_ID = value
        End Set
    End Property

    ''' <summary>
    ''' Data is a single ntext string that this class neither parses nor validates, so any structure
    ''' inside it is up to the code using it.
    ''' </summary>
    Private m_Data As String
    ''' <summary>
    ''' Data
    ''' </summary>
    <DatabaseField("Data", Length:=16, Type:="ntext", IsPK:=False, IsIdentity:=False)> _
Public Property Data() As String
        Get
            Return m_Data
        End Get
        Set(ByVal value As String)
            m_Data = value
        End Set
    End Property

    Private m_Time As DateTime
    ''' <summary>
    ''' Time
    ''' </summary>
    <DatabaseField("Time", Length:=16, Type:="datetime", IsPK:=False, IsIdentity:=False)> _
Public Property Time() As DateTime
        Get
            Return m_Time
        End Get
        Set(ByVal value As DateTime)
            m_Time = value
        End Set
    End Property

    ''' <summary>
    ''' The Memo column is capped at 200 characters, while the ntext Data column has no such
    ''' nvarchar limit.
    ''' </summary>
    Private m_Memo As String
    ''' <summary>
    ''' Memo
    ''' </summary>
    <DatabaseField("Memo", Length:=200, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
Public Property Memo() As String
        Get
            Return m_Memo
        End Get
        Set(ByVal value As String)
            m_Memo = value
        End Set
    End Property

#End Region
End Class
End Namespace
