Imports System
Imports SoilNET.Framework.ModelBase.Attributes
Namespace Model

    ''' <summary>
    ''' LocateSurveryItem 实体
    ''' 测站巡检值实体
    ''' 与巡检点对应,是测站的基础
    ''' </summary>
    <Serializable()> _
    <DatabaseTableAttribute("LocateSurveryItem")> _
    Public Class LocateSurveryItemInfo
        Implements SoilNET.Framework.IDAL.IModelBase
#Region " Private Members "
        ''' <summary>
        ''' A survey item at a survey point, holding the keys of its location, item, alert setting
        ''' and name definition. It also keeps four object references for display. Being
        ''' Serializable, it serializes those referenced objects with it, so their types must be
        ''' serializable too.
        ''' </summary>
        Private m_LocateSurveryItem As Guid
        Private m_SurveryLocateID As Guid
        Private m_SurveryItemID As Guid
        Private m_AlertSettingID As Guid
        Private m_SurveryItemNameDefine As Guid
        Private m_DetailledName As String
        Private m_DetailledAtribuites As String
        Private m_Dimension As String
        Private m_Remark As String
        Private m_StanderdPoint As String
        Private _SurveryLocate As SurveryLocateInfo
        Private _AlertSetting As AlertSettingInfo
        Private _SurveryItemNameDefine As SurveryItemNameDefineInfo
        Private _SurveyItem As SurveyItemInfo
#End Region
        ''' <summary>
        '''  Database Field info: LocateSurveryItem
        ''' Original database data type: uniqueidentifier
        ''' Original column length: 16
        ''' Column property IsPK: True        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("LocateSurveryItem", Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> _
        Public Property LocateSurveryItem() As Guid
            Get
                ' The key column is named LocateSurveryItem without an ID suffix. It is not an
                ' identity, so it is Guid.Empty until assigned.
                Return m_LocateSurveryItem
            End Get
            Set(ByVal value As Guid)
                m_LocateSurveryItem = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: SurveryLocateID
        ''' Original database data type: uniqueidentifier
        ''' Original column length: 16
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("SurveryLocateID", Length:=16, Type:="uniqueidentifier", IsPK:=False, IsIdentity:=False)> _
        Public Property SurveryLocateID() As Guid
            Get
                Return m_SurveryLocateID
            End Get
            Set(ByVal value As Guid)
                m_SurveryLocateID = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: SurveryItemID
        ''' Original database data type: uniqueidentifier
        ''' Original column length: 16
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("SurveryItemID", Length:=16, Type:="uniqueidentifier", IsPK:=False, IsIdentity:=False)> _
        Public Property SurveryItemID() As Guid
            Get
                Return m_SurveryItemID
            End Get
            Set(ByVal value As Guid)
                m_SurveryItemID = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: AlertSettingID
        ''' Original database data type: uniqueidentifier
        ''' Original column length: 16
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("AlertSettingID", Length:=16, Type:="uniqueidentifier", IsPK:=False, IsIdentity:=False)> _
        Public Property AlertSettingID() As Guid
            Get
                ' Only this Guid is mapped. The AlertSetting object below is separate, and setting
                ' either never updates the other.
                Return m_AlertSettingID
            End Get
            Set(ByVal value As Guid)
                m_AlertSettingID = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: SurveryItemNameDefine
        ''' Original database data type: uniqueidentifier
        ''' Original column length: 16
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("SurveryItemNameDefine", Length:=16, Type:="uniqueidentifier", IsPK:=False, IsIdentity:=False)> _
        Public Property SurveryItemNameDefine() As Guid
            Get
                Return m_SurveryItemNameDefine
            End Get
            Set(ByVal value As Guid)
                m_SurveryItemNameDefine = value
            End Set
        End Property
        ''' <summary>
        '''  Database Field info: DetailledName
        ''' Original database data type: nvarchar
        ''' Original column length: 250
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("DetailledName", Length:=250, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property DetailledName() As String
            Get
                ' When this is Nothing or empty, ToString falls back to the survey item name.
                Return m_DetailledName
            End Get
            Set(ByVal value As String)
                m_DetailledName = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: DetailledAtribuites
        ''' Original database data type: nvarchar
        ''' Original column length: 250
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("DetailledAtribuites", Length:=250, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property DetailledAtribuites() As String
            Get
                Return m_DetailledAtribuites
            End Get
            Set(ByVal value As String)
                m_DetailledAtribuites = value
            End Set
        End Property
        ''' <summary>
        '''  Database Field info: Dimension
        ''' Original database data type: nvarchar
        ''' Original column length: 50
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("Dimension", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property Dimension() As String
            Get
                Return m_Dimension
            End Get
            Set(ByVal value As String)
                m_Dimension = value
            End Set
        End Property
        ''' <summary>
        '''  Database Field info: Remark
        ''' Original database data type: nvarchar
        ''' Original column length: 250
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("Remark", Length:=250, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property Remark() As String
            Get
                Return m_Remark
            End Get
            Set(ByVal value As String)
                m_Remark = value
            End Set
        End Property
        ''' <summary>
        '''  Database Field info: StanderdPoint
        ''' Original database data type: nvarchar
        ''' Original column length: 50
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("StanderdPoint", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property StanderdPoint() As String
            Get
                ' Stored as text of up to 50 characters, not as a numeric value.
                Return m_StanderdPoint
            End Get
            Set(ByVal value As String)
                m_StanderdPoint = value
            End Set
        End Property
#Region " property for ui "
        ''' <summary>
        ''' None of these reference properties carries a column attribute. Nothing in this class
        ''' fills them, so they stay Nothing until a caller sets them.
        ''' </summary>
        Public Property SurveryLocate() As SurveryLocateInfo
            Get
                Return _SurveryLocate
            End Get
            Set(ByVal value As SurveryLocateInfo)
                _SurveryLocate = value
            End Set
        End Property
        ''' <summary>
        ''' Setting this does not change AlertSettingID, so the two can disagree. The four limit
        ''' properties below read only this object.
        ''' </summary>
        Public Property AlertSetting() As AlertSettingInfo
            Get
                Return _AlertSetting
            End Get
            Set(ByVal value As AlertSettingInfo)
                _AlertSetting = value
            End Set
        End Property
        ''' <summary>
        ''' The Entity suffix is needed because VB names are case-insensitive and
        ''' SurveryItemNameDefine is already the Guid property. A class cannot have two properties
        ''' with that name.
        ''' </summary>
        Public Property SurveryItemNameDefineEntity() As SurveryItemNameDefineInfo
            Get
                Return _SurveryItemNameDefine
            End Get
            Set(ByVal value As SurveryItemNameDefineInfo)
                _SurveryItemNameDefine = value
            End Set
        End Property
        Public Property SurveyItem() As SurveyItemInfo
            Get
                Return _SurveyItem
            End Get
            Set(ByVal value As SurveyItemInfo)
                _SurveyItem = value
            End Set
        End Property
        Public ReadOnly Property SurveyItemName() As String
            Get
                ' Returns an empty string instead of failing when SurveyItem was never set.
                If Me.SurveyItem Is Nothing Then
                    Return String.Empty
                Else
                    Return Me.SurveyItem.SurveryItemName
                End If
            End Get
        End Property
        ''' <summary>
        ''' 报警上限
        ''' </summary>
        Public ReadOnly Property A_Upper() As Double
            Get
                ' With no AlertSetting attached, every limit reads 0.0, so a real limit of 0 and a
                ' missing setting look the same. For example, a reading of 0.5 compares above an
                ' upper limit of 0 either way.
                If Me.AlertSetting Is Nothing Then
                    Return 0.0R
                Else
                    Return Me.AlertSetting.UpperLimitAlertValue
                End If
            End Get

        End Property
        ''' <summary>
        ''' 报警下限
        ''' </summary>
        Public ReadOnly Property A_Lower() As Double
            Get
                If Me.AlertSetting Is Nothing Then
                    Return 0.0R
                Else
                    Return Me.AlertSetting.LowerLimitAlertValue
                End If
            End Get

        End Property
        ''' <summary>
        '''  预警上限
        ''' </summary>
        Public ReadOnly Property W_Upper() As Double
            Get
                ' W_Upper and W_Lower read the pre-alert values, while A_Upper and A_Lower read
                ' the alert values. All four fall back to 0.0.
                If Me.AlertSetting Is Nothing Then
                    Return 0.0R
                Else
                    Return Me.AlertSetting.UpperLimitPreAlertValue
                End If
            End Get
        End Property
        ''' <summary>
        ''' 预警下限
        ''' </summary>
        Public ReadOnly Property W_Lower() As Double
            Get
                If Me.AlertSetting Is Nothing Then
                    Return 0.0R
                Else
                    Return Me.AlertSetting.LowerLimitPreAlertValue
                End If
            End Get
        End Property


        Public ReadOnly Property Location() As String
            Get
                ' Returns an empty string when no SurveryLocate is attached, so callers get text
                ' instead of a null reference error.
                If Me.SurveryLocate Is Nothing Then
                    Return String.Empty
                Else
                    Return Me.SurveryLocate.SurveryLocateName
                End If
            End Get
        End Property
        Public Overrides Function ToString() As String
            ' In VB, Nothing = String.Empty is True, so an unset DetailledName also takes this
            ' branch. With no SurveyItem either, the result is "". A name of a single space is not
            ' empty and is returned as is.
            If Me.DetailledName = String.Empty Then
                Return Me.SurveyItemName
            Else
                Return Me.DetailledName
            End If

        End Function
#End Region

    End Class
End Namespace
