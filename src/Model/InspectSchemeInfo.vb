Imports System
Imports SoilNET.Framework.ModelBase.Attributes
Namespace Model

    ''' <summary>
    ''' InspectScheme 实体
    ''' 作用记录巡检方案
    ''' </summary>
    <Serializable()> _
    <DatabaseTableAttribute("InspectScheme")> _
    Public Class InspectSchemeInfo
        Implements SoilNET.Framework.IDAL.IModelBase
#Region " Private Members "
        ''' <summary>
        ''' An inspection scheme row in InspectScheme: name, number, free-form content and a memo.
        ''' </summary>
        Private m_SchemeID As Guid
        Private m_SchemeName As String
        Private m_SchemeNum As String
        Private m_SchemeContent As String
        Private m_SchemeMemo As String
        Private m_FreshType As Integer
#End Region
        ''' <summary>
        '''  Database Field info: SchemeID
        ''' Original database data type: uniqueidentifier
        ''' Original column length: 16
        ''' Column property IsPK: True        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("SchemeID", Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> _
        Public Property SchemeID() As Guid
            Get
                ' This is the key and is not an identity, so it is Guid.Empty until assigned.
                Return m_SchemeID
            End Get
            Set(ByVal value As Guid)
                m_SchemeID = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: SchemeName
        ''' Original database data type: nvarchar
        ''' Original column length: 250
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("SchemeName", Length:=250, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property SchemeName() As String
            Get
                ' The column allows up to 250 characters, but the setter does not reject longer
                ' values.
                Return m_SchemeName
            End Get
            Set(ByVal value As String)
                m_SchemeName = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: SchemeNum
        ''' Original database data type: nvarchar
        ''' Original column length: 50
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("SchemeNum", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property SchemeNum() As String
            Get
                ' Fifty characters of text, so "10" sorts ahead of "9".
                Return m_SchemeNum
            End Get
            Set(ByVal value As String)
                m_SchemeNum = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: SchemeContent
        ''' Original database data type: ntext
        ''' Original column length: 16
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("SchemeContent", Length:=16, Type:="ntext", IsPK:=False, IsIdentity:=False, IsComplexField:=True)> _
        Public Property SchemeContent() As String
            Get
                ' This ntext field is flagged IsComplexField, and the 16 does not bound its
                ' length.
                Return m_SchemeContent
            End Get
            Set(ByVal value As String)
                m_SchemeContent = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: SchemeMemo
        ''' Original database data type: nvarchar
        ''' Original column length: 250
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("SchemeMemo", Length:=250, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property SchemeMemo() As String
            Get
                Return m_SchemeMemo
            End Get
            Set(ByVal value As String)
                m_SchemeMemo = value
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
                ' Reads 0 when unset, because an Integer cannot hold Nothing.
                Return m_FreshType
            End Get
            Set(ByVal value As Integer)
                m_FreshType = value
            End Set
        End Property

    End Class
End Namespace
