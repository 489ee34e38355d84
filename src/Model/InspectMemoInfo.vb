Imports System
Imports SoilNET.Framework.ModelBase.Attributes
Namespace Model

    ''' <summary>
    ''' InspectMemo object for table [InspectMemo]
    ''' </summary>
    <Serializable()> _
    <DatabaseTableAttribute("InspectMemo")> _
    Public Class InspectMemoInfo
        Implements SoilNET.Framework.IDAL.IModelBase
#Region " Private Members "
        ''' <summary>
        ''' A memo record in InspectMemo. HostComp and RecieveComp keep their spelling, which is
        ''' also the column name in each attribute.
        ''' </summary>
        Private m_MemoID As Guid
        Private m_MemoNum As String
        Private m_ProjectName As String
        Private m_HostComp As String
        Private m_RecieveComp As String
        Private m_MemoOrigin As String
        Private m_MemoContent As String
        Private m_FreshType As Integer
#End Region
        ''' <summary>
        ''' Database Field info: MemoID
        ''' Original database data type: uniqueidentifier
        ''' Original column length: 16
        ''' Column property IsPK: True        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("MemoID", Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> _
        Public Property MemoID() As Guid
            Get
                ' This is the key and is not an identity, so it stays Guid.Empty until a caller
                ' sets it.
                Return m_MemoID
            End Get
            Set(ByVal value As Guid)
                m_MemoID = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: MemoNum
        ''' Original database data type: nvarchar
        ''' Original column length: 50
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("MemoNum", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property MemoNum() As String
            Get
                ' Text of up to 50 characters, so memo numbers compare as strings rather than
                ' numbers.
                Return m_MemoNum
            End Get
            Set(ByVal value As String)
                m_MemoNum = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: ProjectName
        ''' Original database data type: nvarchar
        ''' Original column length: 250
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("ProjectName", Length:=250, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property ProjectName() As String
            Get
                Return m_ProjectName
            End Get
            Set(ByVal value As String)
                m_ProjectName = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: HostComp
        ''' Original database data type: nvarchar
        ''' Original column length: 250
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("HostComp", Length:=250, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property HostComp() As String
            Get
                ' HostComp and RecieveComp are both nvarchar(250) and stored as given. Nothing in
                ' this class links them to another table.
                Return m_HostComp
            End Get
            Set(ByVal value As String)
                m_HostComp = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: RecieveComp
        ''' Original database data type: nvarchar
        ''' Original column length: 250
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("RecieveComp", Length:=250, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property RecieveComp() As String
            Get
                Return m_RecieveComp
            End Get
            Set(ByVal value As String)
                m_RecieveComp = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: MemoOrigin
        ''' Original database data type: nvarchar
        ''' Original column length: 255
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("MemoOrigin", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property MemoOrigin() As String
            Get
                ' MemoOrigin allows 255 characters, five more than the neighbouring 250-character
                ' columns. The setter checks neither.
                Return m_MemoOrigin
            End Get
            Set(ByVal value As String)
                m_MemoOrigin = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: MemoContent
        ''' Original database data type: ntext
        ''' Original column length: 16
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("MemoContent", Length:=16, Type:="ntext", IsPK:=False, IsIdentity:=False, IsComplexField:=True)> _
        Public Property MemoContent() As String
            Get
                ' This ntext field is flagged IsComplexField, and the 16 is not a length limit.
                Return m_MemoContent
            End Get
            Set(ByVal value As String)
                m_MemoContent = value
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
                ' Reads 0 when unset. The meaning of its values is not set here.
                Return m_FreshType
            End Get
            Set(ByVal value As Integer)
                m_FreshType = value
            End Set
        End Property

    End Class
End Namespace
