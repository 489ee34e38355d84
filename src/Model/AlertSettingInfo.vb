' Maps a row of the AlertSetting table holding a named pair of alert limits and a pair of
' pre-alert limits, each with an upper and a lower value, plus a remark. Each property reads or
' writes its backing field under a DatabaseFieldAttribute. That attribute gives the column name,
' declared type and length, and marks AlertSettingID as the only key.
Imports SoilNET.Framework.ModelBase.Attributes

Namespace Model
<Serializable()>
<DatabaseTableAttribute("AlertSetting")>
Public Class AlertSettingInfo
    Implements SoilNET.Framework.IDAL.IModelBase

	''' <summary>
	''' This stays Guid.Empty until set, since the key is declared with IsIdentity false.
	''' </summary>
	Private m_AlertSettingID As Guid
	<DatabaseFieldAttribute("AlertSettingID", Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)>
	Public Property AlertSettingID() As Guid
		Get
			Return Me.m_AlertSettingID
		End Get
		Set(ByVal value As Guid)
			Me.m_AlertSettingID = value
		End Set
	End Property

	Private m_AlertSettingName As String
	<DatabaseFieldAttribute("AlertSettingName", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)>
	Public Property AlertSettingName() As String
		Get
			Return Me.m_AlertSettingName
		End Get
		Set(ByVal value As String)
			Me.m_AlertSettingName = value
		End Set
	End Property

	''' <summary>
	''' The four limits are Double in code but declared decimal in the column metadata, so values
	''' cross between binary and decimal form. A Double such as 0.1 is not held exactly.
	''' </summary>
	Private m_UpperLimitAlertValue As Double
	<DatabaseFieldAttribute("UpperLimitAlertValue", Length:=12, Type:="decimal", IsPK:=False, IsIdentity:=False)>
	Public Property UpperLimitAlertValue() As Double
		Get
			Return Me.m_UpperLimitAlertValue
		End Get
		Set(ByVal value As Double)
			Me.m_UpperLimitAlertValue = value
		End Set
	End Property

	Private m_LowerLimitAlertValue As Double
	<DatabaseFieldAttribute("LowerLimitAlertValue", Length:=12, Type:="decimal", IsPK:=False, IsIdentity:=False)>
	Public Property LowerLimitAlertValue() As Double
		Get
			Return Me.m_LowerLimitAlertValue
		End Get
		Set(ByVal value As Double)
			Me.m_LowerLimitAlertValue = value
		End Set
	End Property

	''' <summary>
	''' No setter checks that lower limits sit below upper limits, or that the pre-alert limits lie
	''' inside the alert limits. Unset limits read as 0.
	''' </summary>
	Private m_UpperLimitPreAlertValue As Double
	<DatabaseFieldAttribute("UpperLimitPreAlertValue", Length:=12, Type:="decimal", IsPK:=False, IsIdentity:=False)>
	Public Property UpperLimitPreAlertValue() As Double
		Get
			Return Me.m_UpperLimitPreAlertValue
		End Get
		Set(ByVal value As Double)
			Me.m_UpperLimitPreAlertValue = value
		End Set
	End Property

	Private m_LowerLimitPreAlertValue As Double
	<DatabaseFieldAttribute("LowerLimitPreAlertValue", Length:=12, Type:="decimal", IsPK:=False, IsIdentity:=False)>
	Public Property LowerLimitPreAlertValue() As Double
		Get
			Return Me.m_LowerLimitPreAlertValue
		End Get
		Set(ByVal value As Double)
			Me.m_LowerLimitPreAlertValue = value
		End Set
	End Property

	Private m_AlertSettingRemark As String
	<DatabaseFieldAttribute("AlertSettingRemark", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)>
	Public Property AlertSettingRemark() As String
		Get
			Return Me.m_AlertSettingRemark
		End Get
		Set(ByVal value As String)
			Me.m_AlertSettingRemark = value
		End Set
	End Property

End Class
End Namespace
