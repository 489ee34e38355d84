Imports System
Imports SoilNET.Framework.ModelBase.Attributes
Namespace Model

    ''' <summary>
    ''' GatherTable Entity 实体为:数据表
    ''' </summary>
    <Serializable()> _
    <DatabaseTableAttribute("GatherTable")> _
    Public Class GatherTableInfo
        Implements SoilNET.Framework.IDAL.IModelBase
#Region " Private Members "
        ''' <summary>
        ''' Header record of a gathered table, mapped to GatherTable. Field records carry the same
        ''' key in GatherTableFieldInfo.GatherTableID.
        ''' </summary>
        Private m_GatherTableID As Guid
        Private m_GatherTableName As String
        Private m_XSLFileName As String
#End Region
        ''' <summary>
        '''  Database Field info: GatherTableID
        ''' Original database data type: uniqueidentifier
        ''' Original column length: 16
        ''' Column property IsPK: True        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("GatherTableID", Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> _
        Public Property GatherTableID() As Guid
            Get
                ' This is the key and is not an identity, so it is Guid.Empty until assigned.
                Return m_GatherTableID
            End Get
            Set(ByVal value As Guid)
                m_GatherTableID = value
            End Set
        End Property
        ''' <summary>
        '''  Database Field info: GatherTableName
        ''' Original database data type: nvarchar
        ''' Original column length: 100
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("GatherTableName", Length:=100, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property GatherTableName() As String
            Get
                Return m_GatherTableName
            End Get
            Set(ByVal value As String)
                m_GatherTableName = value
            End Set
        End Property
        ''' <summary>
        '''  Database Field info: XSLFileName
        ''' Original database data type: nvarchar
        ''' Original column length: 250
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("XSLFileName", Length:=250, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property XSLFileName() As String
            Get
                ' Only the file name text is stored, up to 250 characters. The setter checks
                ' neither the length nor that the file exists.
                Return m_XSLFileName
            End Get
            Set(ByVal value As String)
                m_XSLFileName = value
            End Set
        End Property

    End Class
End Namespace
