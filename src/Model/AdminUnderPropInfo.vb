' Maps one row of the AdminUnderProp table to a serializable object through DatabaseTableAttribute
' and one DatabaseFieldAttribute per property. It carries a Guid key, a layer and underprop number
' pair, and two text fields. Each property only reads or writes its backing field, with no checks.
Imports SoilNET.Framework.ModelBase.Attributes
Namespace Model
<Serializable()>
<DatabaseTableAttribute("AdminUnderProp")> Public Class AdminUnderPropInfo
    Implements SoilNET.Framework.IDAL.IModelBase
	''' <summary>
	''' This is the key column, declared with IsIdentity false. If it is never set, it stays
	''' Guid.Empty.
	''' </summary>
	Private m_AdminUnderPropID As Guid
	''' <summary>
	''' 是否是管理员的块盾
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	<DatabaseFieldAttribute("AdminUnderPropID", Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> _
	Public Property AdminUnderPropID() As Guid
		Get
			Return Me.m_AdminUnderPropID
		End Get
		Set(ByVal value As Guid)
			Me.m_AdminUnderPropID = value
		End Set
	End Property

	''' <summary>
	''' When unset, LayerID and UnderPropID stay 0. The pair has the same names as the filter in
	''' UserUnderProp.GetLayerIDAndUnderPropID.
	''' </summary>
	Private m_LayerID As Integer
	<DatabaseFieldAttribute("LayerID", Length:=4, Type:="int", IsPK:=False, IsIdentity:=False)> _
	Public Property LayerID() As Integer
		Get
			Return Me.m_LayerID
		End Get
		Set(ByVal value As Integer)
			Me.m_LayerID = value
		End Set
	End Property

	Private m_UnderPropID As Integer
	<DatabaseFieldAttribute("UnderPropID", Length:=4, Type:="int", IsPK:=False, IsIdentity:=False)> _
	Public Property UnderPropID() As Integer
		Get
			Return Me.m_UnderPropID
		End Get
		Set(ByVal value As Integer)
			Me.m_UnderPropID = value
		End Set
	End Property

	''' <summary>
	''' This is held as nvarchar text of up to 255 characters rather than as a Date, so no time
	''' parsing or range check happens here.
	''' </summary>
	Private m_AbidanceTime As String
	''' <summary>
	''' 管理员管理本工点的时间
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	<DatabaseFieldAttribute("AbidanceTime", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
	Public Property AbidanceTime() As String
		Get
			Return Me.m_AbidanceTime
		End Get
		Set(ByVal value As String)
			Me.m_AbidanceTime = value
		End Set
	End Property

	Private m_Remark As String
	''' <summary>
	''' 备注
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	<DatabaseFieldAttribute("Remark", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
	Public Property Remark() As String
		Get
			Return Me.m_Remark
		End Get
		Set(ByVal value As String)
			Me.m_Remark = value
		End Set
	End Property

End Class
End Namespace
