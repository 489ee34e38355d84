' Maps one row of the TaskSort table and overrides ToString so an instance displays as its name.
' Both text columns are declared at only 10 characters. Sequence is an integer kept beside them.
' Apart from ToString, the properties just store and return what they are given.
Imports System
Imports SoilNET.Framework.ModelBase.Attributes


Namespace Model


    ''' <summary>
    ''' 任务来源-表TaskSort的实体类
    ''' </summary>
    <Serializable()> _
    <DatabaseTable("TaskSort")> _
    Public Class TaskSortInfo
        Implements SoilNET.Framework.IDAL.IModelBase


#Region "Model"

        ''' <summary>
        ''' Primary key set by the caller. The class does not create one.
        ''' </summary>
        Private m_TaskSortID As Guid
        ''' <summary>
        ''' 来源编号
        ''' </summary>
        <DatabaseField(Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> _
        Public Property TaskSortID() As Guid
            Get
                Return m_TaskSortID
            End Get
            Set(ByVal Value As Guid)
                m_TaskSortID = Value
            End Set
        End Property

        ''' <summary>
        ''' The column is declared at 10 characters. The setter does not trim, so a longer name
        ''' reaches the data layer unchanged.
        ''' </summary>
        Private m_TaskSortName As String
        ''' <summary>
        ''' 来源名称
        ''' </summary>
        <DatabaseField(Length:=10, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property TaskSortName() As String
            Get
                Return m_TaskSortName
            End Get
            Set(ByVal Value As String)
                m_TaskSortName = Value
            End Set
        End Property

        ''' <summary>
        ''' Also limited to 10 characters in the attribute only. A new instance holds Nothing here.
        ''' </summary>
        Private m_TaskSortMemo As String
        ''' <summary>
        ''' 括号内文字
        ''' </summary>
        <DatabaseField(Length:=10, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property TaskSortMemo() As String
            Get
                Return m_TaskSortMemo
            End Get
            Set(ByVal Value As String)
                m_TaskSortMemo = Value
            End Set
        End Property

        ''' <summary>
        ''' An integer with default 0, so rows that are never given a value share the same Sequence.
        ''' </summary>
        Private m_Sequence As Integer
        ''' <summary>
        ''' 序列(排序)
        ''' </summary>
        <DatabaseField(Length:=4, Type:="int", IsPK:=False, IsIdentity:=False)> _
        Public Property Sequence() As Integer
            Get
                Return m_Sequence
            End Get
            Set(ByVal Value As Integer)
                m_Sequence = Value
            End Set
        End Property

        ''' <summary>
        ''' Falls back to Object.ToString, which returns the full type name, only when TaskSortName
        ''' is Nothing. An empty name returns an empty string. For example, a name of X displays as
        ''' X, while a fresh instance displays its type name.
        ''' </summary>
        Public Overrides Function ToString() As String
            If TaskSortName IsNot Nothing Then
                Return TaskSortName
            End If
            Return MyBase.ToString
        End Function
#End Region
    End Class
End Namespace
