' Maps one row of the Tunnel_Data table: one measured value tied by Guid to a point and a
' measurement item, with a ring number and a date kept as text. Alongside the mapped columns it
' carries a Tunnel_ItemInfo reference that has no DatabaseField attribute. A read-only
' Tunnel_ItemName reads the item's name through that reference. Setting the reference does not
' change SurveryItemID, so code that loads a row and attaches its item keeps the two consistent
' itself.
Imports System
Imports SoilNET.Framework.ModelBase.Attributes


Namespace Model


    ''' <summary>
    ''' 表Tunnel_Data的实体类
    ''' </summary>
    <Serializable()> _
    <DatabaseTable("Tunnel_Data")> _
   Public Class Tunnel_DataInfo
       Implements SoilNET.Framework.IDAL.IModelBase


#Region "Model"
        ''' <summary>
        ''' Primary key of the measurement record, assigned by the caller.
        ''' </summary>
        Private m_RingDataID As Guid
        ''' <summary>
        ''' 记录ID
        ''' </summary>
        <DatabaseField(Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> _
        Public Property RingDataID() As Guid
            Get
                Return m_RingDataID
            End Get
            Set(ByVal Value As Guid)
                m_RingDataID = Value
            End Set
        End Property

        ''' <summary>
        ''' Holds a Guid only. The class carries no object for the point and does no lookup.
        ''' </summary>
        Private m_WayID As Guid
        ''' <summary>
        ''' 测点编号
        ''' </summary>
        <DatabaseField(Length:=16, Type:="uniqueidentifier", IsPK:=False, IsIdentity:=False)> _
        Public Property WayID() As Guid
            Get
                Return m_WayID
            End Get
            Set(ByVal Value As Guid)
                m_WayID = Value
            End Set
        End Property

        ''' <summary>
        ''' Holds the key of a Tunnel_ItemInfo row. It is not checked against
        ''' tunnel_ItemInfo.SurveryItemID.
        ''' </summary>
        Private m_SurveryItemID As Guid
        ''' <summary>
        ''' 测量项目编号
        ''' </summary>
        <DatabaseField(Length:=16, Type:="uniqueidentifier", IsPK:=False, IsIdentity:=False)> _
        Public Property SurveryItemID() As Guid
            Get
                Return m_SurveryItemID
            End Get
            Set(ByVal Value As Guid)
                m_SurveryItemID = Value
            End Set
        End Property

        ''' <summary>
        ''' Declared as Int32 with a 4-byte int column, and it defaults to 0 until set.
        ''' </summary>
        Private m_RingID As Int32
        ''' <summary>
        ''' 环数
        ''' </summary>
        <DatabaseField(Length:=4, Type:="int", IsPK:=False, IsIdentity:=False)> _
        Public Property RingID() As Int32
            Get
                Return m_RingID
            End Get
            Set(ByVal Value As Int32)
                m_RingID = Value
            End Set
        End Property

        ''' <summary>
        ''' Any Double is accepted. Comparing it with the item's limit values happens outside this
        ''' class.
        ''' </summary>
        Private m_DataValue As Double
        ''' <summary>
        ''' 测量数值
        ''' </summary>
        <DatabaseField(Length:=8, Type:="float", IsPK:=False, IsIdentity:=False)> _
        Public Property DataValue() As Double
            Get
                Return m_DataValue
            End Get
            Set(ByVal Value As Double)
                m_DataValue = Value
            End Set
        End Property

        ''' <summary>
        ''' Stored as text rather than DateTime, so no parsing or format check happens here.
        ''' Ordering by this property compares strings, not dates.
        ''' </summary>
        Private m_SurveryDate As String
        ''' <summary>
        ''' 测量时间
        ''' </summary>
        <DatabaseField(Length:=250, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property SurveryDate() As String
            Get
                Return m_SurveryDate
            End Get
            Set(ByVal Value As String)
                m_SurveryDate = Value
            End Set
        End Property

        Private m_Remark As String
        ''' <summary>
        ''' 备注
        ''' </summary>
        <DatabaseField(Length:=250, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property Remark() As String
            Get
                Return m_Remark
            End Get
            Set(ByVal Value As String)
                m_Remark = Value
            End Set
        End Property

        ''' <summary>
        ''' Not marked with DatabaseField, so it is not described as a column. It stays Nothing
        ''' until a caller attaches an item.
        ''' </summary>
        Private _tunnel_ItemInfo As Tunnel_ItemInfo
        Public Property tunnel_ItemInfo() As Tunnel_ItemInfo
            Get
                Return _tunnel_ItemInfo
            End Get
            Set(ByVal value As Tunnel_ItemInfo)
                _tunnel_ItemInfo = value
            End Set
        End Property

        ''' <summary>
        ''' A derived, read-only name. With no item attached it returns an empty string, and with an
        ''' item whose SurveryItemName is A it returns A. If the attached item's name is itself
        ''' Nothing, Nothing is returned.
        ''' </summary>
        Public ReadOnly Property Tunnel_ItemName() As String
            Get
                If (tunnel_ItemInfo IsNot Nothing) Then
                    Return tunnel_ItemInfo.SurveryItemName
                End If
                Return ""
            End Get
        End Property
#End Region
    End Class
End Namespace
