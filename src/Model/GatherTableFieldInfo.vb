Imports System
Imports SoilNET.Framework.ModelBase.Attributes
Namespace Model

    ''' <summary>
    ''' GatherTableField Entity 实体为:数据表字段信息
    ''' </summary>
    <Serializable()> _
    <DatabaseTableAttribute("GatherTableField")> _
    Public Class GatherTableFieldInfo
        Implements SoilNET.Framework.IDAL.IModelBase
#Region " Private Members "
        ''' <summary>
        ''' One named field of a gathered table, mapped to GatherTableField. GatherTableID holds the
        ''' same kind of key as GatherTableInfo.GatherTableID.
        ''' </summary>
        Private m_GatherTableFieldID As Guid
        Private m_GatherTableID As Guid
        Private m_GatherFieldName As String
        Private m_ColumnNumber As Integer
#End Region
        ''' <summary>
        '''  Database Field info: GatherTableFieldID
        ''' Original database data type: uniqueidentifier
        ''' Original column length: 16
        ''' Column property IsPK: True        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("GatherTableFieldID", Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> _
        Public Property GatherTableFieldID() As Guid
            Get
                ' This is the key and is not an identity, so it stays Guid.Empty until a caller
                ' assigns it.
                Return m_GatherTableFieldID
            End Get
            Set(ByVal value As Guid)
                m_GatherTableFieldID = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: GatherTableID
        ''' Original database data type: uniqueidentifier
        ''' Original column length: 16
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("GatherTableID", Length:=16, Type:="uniqueidentifier", IsPK:=False, IsIdentity:=False)> _
        Public Property GatherTableID() As Guid
            Get
                Return m_GatherTableID
            End Get
            Set(ByVal value As Guid)
                m_GatherTableID = value
            End Set
        End Property
        ''' <summary>
        '''  Database Field info: GatherFieldName
        ''' Original database data type: nvarchar
        ''' Original column length: 200
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("GatherFieldName", Length:=200, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property GatherFieldName() As String
            Get
                ' The column allows 200 characters, but the setter stores any length.
                Return m_GatherFieldName
            End Get
            Set(ByVal value As String)
                m_GatherFieldName = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: ColumnNumber
        ''' Original database data type: int
        ''' Original column length: 4
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("ColumnNumber", Length:=4, Type:="int", IsPK:=False, IsIdentity:=False)> _
        Public Property ColumnNumber() As Integer
            Get
                ' An Integer, so an unset column position reads as 0 and cannot be told apart from
                ' a real 0.
                Return m_ColumnNumber
            End Get
            Set(ByVal value As Integer)
                m_ColumnNumber = value
            End Set
        End Property

    End Class
End Namespace
