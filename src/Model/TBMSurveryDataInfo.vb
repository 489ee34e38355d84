Imports SoilNET.Framework.ModelBase.Attributes

Namespace Model
''' <summary>
''' TBMSurveryDataInfo object for database table 'TBMSurveryData'.
''' </summary>
<Serializable(), DatabaseTable("TBMSurveryData")> _
Public Class TBMSurveryDataInfo
    Implements SoilNET.Framework.IDAL.IModelBase
#Region "Member Variables"

    ''' <summary>
    ''' TBMRingInfo and TBMSurveryItem carry no DatabaseField attribute. Their setters do not change
    ''' TBMRingsInfoID or TBMSurveryItemID, which are the attributed link columns, so both sides
    ''' must be set for them to agree.
    ''' </summary>
    Private _TBMRingInfo As TBMRingInfoInfo
    Private _TBMSurveryItem As TBMSurveryItemInfo
    ''' <summary>
    ''' TBMSurveryDataID is the key and is not an identity. It stays Guid.Empty until assigned.
    ''' </summary>
    Private m_TBMSurveryDataID As Guid
    ''' <summary>
    ''' A Double defaults to 0.0, which cannot be told apart from a real reading of zero. The value
    ''' maps to an 8-byte float column.
    ''' </summary>
    Private m_TBMSurveryDataValue As Double
    ''' <summary>
    ''' If this is never set, it holds DateTime.MinValue, which falls outside the SQL datetime
    ''' range.
    ''' </summary>
    Private m_TBMSurveryTime As DateTime
    ''' <summary>
    ''' Memo is Nothing until set. The setter does not enforce the 255-character column limit.
    ''' </summary>
    Private m_Memo As String
    Private m_TBMRingsInfoID As Guid
    Private m_TBMSurveryItemID As Guid

#End Region

    ''' <summary>
    ''' Default ctor
    ''' </summary>
    Public Sub New()
    End Sub

#Region "Public Properties"

    ''' <summary>
    ''' Object property for database table 'TBMRingInfo'.
    ''' </summary>
    Public Property TBMRingInfo() As TBMRingInfoInfo
        Get
            Return _TBMRingInfo
        End Get
        Set(ByVal Value As TBMRingInfoInfo)
            _TBMRingInfo = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table 'TBMSurveryItem'.
    ''' </summary>
    Public Property TBMSurveryItem() As TBMSurveryItemInfo
        Get
            Return _TBMSurveryItem
        End Get
        Set(ByVal Value As TBMSurveryItemInfo)
            _TBMSurveryItem = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'TBMSurveryDataID'.
    ''' </summary>
    <DatabaseField("TBMSurveryDataID", Length:=16, Type:="uniqueidentifier", isPK:=True, isIdentity:=False)> _
    Public Property TBMSurveryDataID() As Guid
        Get
            Return m_TBMSurveryDataID
        End Get
        Set(ByVal Value As Guid)
            m_TBMSurveryDataID = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'TBMSurveryDataValue'.
    ''' </summary>
    <DatabaseField("TBMSurveryDataValue", Length:=8, Type:="float", isPK:=False, isIdentity:=False)> _
    Public Property TBMSurveryDataValue() As Double
        Get
            Return m_TBMSurveryDataValue
        End Get
        Set(ByVal Value As Double)
            m_TBMSurveryDataValue = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'TBMSurveryTime'.
    ''' </summary>
    <DatabaseField("TBMSurveryTime", Length:=16, Type:="datetime", isPK:=False, isIdentity:=False)> _
    Public Property TBMSurveryTime() As DateTime
        Get
            Return m_TBMSurveryTime
        End Get
        Set(ByVal Value As DateTime)
            m_TBMSurveryTime = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'Memo'.
    ''' </summary>
    <DatabaseField("Memo", Length:=255, Type:="nvarchar", isPK:=False, isIdentity:=False)> _
    Public Property Memo() As String
        Get
            Return m_Memo
        End Get
        Set(ByVal Value As String)
            m_Memo = Value
        End Set
    End Property
    ''' <summary>
    ''' Object property for database table column 'TBMRingsInfoID'.
    ''' </summary>
    <DatabaseField("TBMRingsInfoID", Length:=16, Type:="uniqueidentifier", isPK:=False, isIdentity:=False)> _
    Public Property TBMRingsInfoID() As Guid
        Get
            Return m_TBMRingsInfoID
        End Get
        Set(ByVal Value As Guid)
            m_TBMRingsInfoID = Value
        End Set
    End Property

    ''' <summary>
    ''' Object property for database table column 'TBMSurveryItemID'.
    ''' </summary>
    <DatabaseField("TBMSurveryItemID", Length:=16, Type:="uniqueidentifier", isPK:=False, isIdentity:=False)> _
    Public Property TBMSurveryItemID() As Guid
        Get
            Return m_TBMSurveryItemID
        End Get
        Set(ByVal Value As Guid)
            m_TBMSurveryItemID = Value
        End Set
    End Property

#End Region

End Class
End Namespace
