Imports System
Imports SoilNET.Framework.ModelBase.Attributes
Namespace Model

    ''' <summary>
    ''' GatherTableDataInfo object for table [GatherTableData]
    ''' </summary>
    <Serializable()> _
    <DatabaseTableAttribute("GatherTableData")> _
    Public Class GatherTableDataInfo
        Implements SoilNET.Framework.IDAL.IModelBase
#Region " Private Members "
        ''' <summary>
        ''' One stored cell value of a gathered table, mapped to the GatherTableData table. The
        ''' class is Serializable, so every field below must stay serializable.
        ''' </summary>
        Private m_GatherTableDataID As Guid
        Private m_GatherDataTablesID As Guid
        Private m_FieldDataTypeID As Integer
        Private m_Row As Integer
        Private m_FieldData As String
        Private m_CssClassName As String
        Private m_FieldDataUrl As String
        Private m_OnMouseOverUrl As String
#End Region
        ''' <summary>
        ''' Database Field info: GatherTableDataID
        ''' Original database data type: uniqueidentifier
        ''' Original column length: 16
        ''' Column property IsPK: True        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("GatherTableDataID", Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> _
        Public Property GatherTableDataID() As Guid
            Get
                ' This is the key column and is not an identity, and nothing in this class fills
                ' it in. A caller must assign it, because an unset Guid reads as Guid.Empty rather
                ' than Nothing.
                Return m_GatherTableDataID
            End Get
            Set(ByVal value As Guid)
                m_GatherTableDataID = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: GatherDataTablesID
        ''' Original database data type: uniqueidentifier
        ''' Original column length: 16
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("GatherDataTablesID", Length:=16, Type:="uniqueidentifier", IsPK:=False, IsIdentity:=False)> _
        Public Property GatherDataTablesID() As Guid
            Get
                ' Holds the owning table's key under the column name GatherDataTablesID as
                ' spelled. Unset, it reads as Guid.Empty.
                Return m_GatherDataTablesID
            End Get
            Set(ByVal value As Guid)
                m_GatherDataTablesID = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: FieldDataTypeID
        ''' Original database data type: int
        ''' Original column length: 4
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("FieldDataTypeID", Length:=4, Type:="int", IsPK:=False, IsIdentity:=False)> _
        Public Property FieldDataTypeID() As Integer
            Get
                ' An Integer cannot hold a missing value: assigning Nothing stores 0, so an unset
                ' type and a real 0 look the same.
                Return m_FieldDataTypeID
            End Get
            Set(ByVal value As Integer)
                m_FieldDataTypeID = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: Row
        ''' Original database data type: int
        ''' Original column length: 4
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("Row", Length:=4, Type:="int", IsPK:=False, IsIdentity:=False)> _
        Public Property Row() As Integer
            Get
                ' Unset, Row reads as 0, so 0 cannot mark "no row" apart from a real row 0.
                Return m_Row
            End Get
            Set(ByVal value As Integer)
                m_Row = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: FieldData
        ''' Original database data type: nvarchar
        ''' Original column length: 500
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("FieldData", Length:=500, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property FieldData() As String
            Get
                ' The setter takes any string. Values over 500 characters will not fit the
                ' nvarchar(500) column, so check them before saving. The field starts as Nothing.
                Return m_FieldData
            End Get
            Set(ByVal value As String)
                m_FieldData = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: CssClassName
        ''' Original database data type: nvarchar
        ''' Original column length: 50
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("CssClassName", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property CssClassName() As String
            Get
                ' The tightest limit in this class is 50 characters, and the setter does not
                ' enforce it.
                Return m_CssClassName
            End Get
            Set(ByVal value As String)
                m_CssClassName = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: FieldDataUrl
        ''' Original database data type: nvarchar
        ''' Original column length: 500
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("FieldDataUrl", Length:=500, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property FieldDataUrl() As String
            Get
                ' FieldDataUrl and OnMouseOverUrl are both 500-character columns. They are stored
                ' as given, with no check that the text is a URL.
                Return m_FieldDataUrl
            End Get
            Set(ByVal value As String)
                m_FieldDataUrl = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: OnMouseOverUrl
        ''' Original database data type: nvarchar
        ''' Original column length: 500
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("OnMouseOverUrl", Length:=500, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property OnMouseOverUrl() As String
            Get
                Return m_OnMouseOverUrl
            End Get
            Set(ByVal value As String)
                m_OnMouseOverUrl = value
            End Set
        End Property

    End Class
End Namespace
