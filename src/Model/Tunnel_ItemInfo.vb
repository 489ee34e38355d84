' Maps one row of the Tunnel_Item table, describing a measurement item by its name, unit, two
' upper and two lower limit values and a remark. Tunnel_DataInfo refers to it through its
' tunnel_ItemInfo property and reads SurveryItemName from it. The limits are plain Double fields
' mapped to float columns. The class stores them as given and compares nothing itself.
Imports System
Imports SoilNET.Framework.ModelBase.Attributes


Namespace Model


    ''' <summary>
    ''' 表Tunnel_Item的实体类
    ''' </summary>
    <Serializable()> _
    <DatabaseTable("Tunnel_Item")> _
  Public Class Tunnel_ItemInfo
      Implements SoilNET.Framework.IDAL.IModelBase


#Region "Model"

        ''' <summary>
        ''' Primary key, matching the SurveryItemID held on Tunnel_DataInfo rows. Nothing here
        ''' generates or validates it.
        ''' </summary>
        Private m_SurveryItemID As Guid
        ''' <summary>
        ''' 测点项目编号
        ''' </summary>
        <DatabaseField(Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> _
        Public Property SurveryItemID() As Guid
            Get
                Return m_SurveryItemID
            End Get
            Set(ByVal Value As Guid)
                m_SurveryItemID = Value
            End Set
        End Property

        ''' <summary>
        ''' Read by Tunnel_DataInfo.Tunnel_ItemName. A value of Nothing here makes that property
        ''' return Nothing rather than an empty string.
        ''' </summary>
        Private m_SurveryItemName As String
        ''' <summary>
        ''' 测量项目名称
        ''' </summary>
        <DatabaseField(Length:=250, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property SurveryItemName() As String
            Get
                Return m_SurveryItemName
            End Get
            Set(ByVal Value As String)
                m_SurveryItemName = Value
            End Set
        End Property

        ''' <summary>
        ''' Declared as a fixed-length char column of 10, unlike the nvarchar fields. The property
        ''' returns whatever string was last assigned, with no padding or trimming in this class.
        ''' </summary>
        Private m_Unit As String
        ''' <summary>
        ''' 测量单位
        ''' </summary>
        <DatabaseField(Length:=10, Type:="char", IsPK:=False, IsIdentity:=False)> _
        Public Property Unit() As String
            Get
                Return m_Unit
            End Get
            Set(ByVal Value As String)
                m_Unit = Value
            End Set
        End Property

        ''' <summary>
        ''' The four limits are independent and default to 0. The class enforces no order between
        ''' upper and lower, or between alert and pre-alert, so callers comparing readings cannot
        ''' rely on one.
        ''' </summary>
        Private m_UpperLimitAlertValue As Double
        ''' <summary>
        ''' 上限报警值
        ''' </summary>
        <DatabaseField(Length:=8, Type:="float", IsPK:=False, IsIdentity:=False)> _
        Public Property UpperLimitAlertValue() As Double
            Get
                Return m_UpperLimitAlertValue
            End Get
            Set(ByVal Value As Double)
                m_UpperLimitAlertValue = Value
            End Set
        End Property

        Private m_UpperLimitPreAlertValue As Double
        ''' <summary>
        ''' 上限预警
        ''' </summary>
        <DatabaseField(Length:=8, Type:="float", IsPK:=False, IsIdentity:=False)> _
        Public Property UpperLimitPreAlertValue() As Double
            Get
                Return m_UpperLimitPreAlertValue
            End Get
            Set(ByVal Value As Double)
                m_UpperLimitPreAlertValue = Value
            End Set
        End Property

        Private m_LowerLimitAlertValue As Double
        ''' <summary>
        ''' 下限报警值
        ''' </summary>
        <DatabaseField(Length:=8, Type:="float", IsPK:=False, IsIdentity:=False)> _
        Public Property LowerLimitAlertValue() As Double
            Get
                Return m_LowerLimitAlertValue
            End Get
            Set(ByVal Value As Double)
                m_LowerLimitAlertValue = Value
            End Set
        End Property

        Private m_LowerLimitPreAlertValue As Double
        ''' <summary>
        ''' 下限预警
        ''' </summary>
        <DatabaseField(Length:=8, Type:="float", IsPK:=False, IsIdentity:=False)> _
        Public Property LowerLimitPreAlertValue() As Double
            Get
                Return m_LowerLimitPreAlertValue
            End Get
            Set(ByVal Value As Double)
                m_LowerLimitPreAlertValue = Value
            End Set
        End Property

        ''' <summary>
        ''' The column is declared at 250 characters. The setter does not cut longer text.
        ''' </summary>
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
#End Region
    End Class
End Namespace
