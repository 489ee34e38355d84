' Holds one row of the SurveyItem table, with each column property paired with a DatabaseField
' attribute and a private backing field. CurveColorID stores the colour row's key, while
' CurveColor holds the colour object itself. CurveColor has no column attribute, and nothing in
' the class loads it from the key. CurveColorName reads through that object and falls back to an
' empty string, and ToString shows the item name.
Imports SoilNET.Framework.ModelBase
Imports SoilNET.Framework.ModelBase.Attributes

Namespace Model
    <Serializable()> _
    <DatabaseTable("SurveyItem")> _
    Public Class SurveyItemInfo
        Implements SoilNET.Framework.IDAL.IModelBase

        <DatabaseField("SurveryItemID", Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> _
        Public Property SurveryItemID() As System.Guid
            Get
                Return m_SurveryItemID
            End Get
            Set(ByVal value As System.Guid)
                m_SurveryItemID = value
            End Set
        End Property
        Private m_SurveryItemID As System.Guid

        <DatabaseField("SurveryItemName", Length:=40, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property SurveryItemName() As String
            Get
                Return m_SurveryItemName
            End Get
            Set(ByVal value As String)
                m_SurveryItemName = value
            End Set
        End Property
        Private m_SurveryItemName As String

        ''' <summary>
        ''' Key only. Changing it does not replace or reload the CurveColor object.
        ''' </summary>
        <DatabaseField("CurveColorID", Length:=16, Type:="uniqueidentifier", IsPK:=False, IsIdentity:=False)> _
        Public Property CurveColorID() As System.Guid
            Get
                Return m_CurveColorID
            End Get
            Set(ByVal value As System.Guid)
                m_CurveColorID = value
            End Set
        End Property
        Private m_CurveColorID As System.Guid


        ''' <summary>
        ''' Backing field for CurveColor, set only through its setter and outside the column
        ''' mapping.
        ''' </summary>
        Private _CurveColor As CurveColorInfo
        Public Property CurveColor() As CurveColorInfo
            Get
                Return _CurveColor
            End Get
            Set(ByVal value As CurveColorInfo)
                _CurveColor = value
            End Set
        End Property


        ''' <summary>
        ''' CurveType and ValueType are int columns held as Int32, and the class puts no range on
        ''' their values.
        ''' </summary>
        <DatabaseField("CurveType", Length:=4, Type:="int", IsPK:=False, IsIdentity:=False)> _
        Public Property CurveType() As Int32
            Get
                Return m_CurveType
            End Get
            Set(ByVal value As Int32)
                m_CurveType = value
            End Set
        End Property
        Private m_CurveType As Int32

        <DatabaseField("ValueType", Length:=4, Type:="int", IsPK:=False, IsIdentity:=False)> _
        Public Property ValueType() As Int32
            Get
                Return m_ValueType
            End Get
            Set(ByVal value As Int32)
                m_ValueType = value
            End Set
        End Property
        Private m_ValueType As Int32

        <DatabaseField("SurveryItemRemark", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property SurveryItemRemark() As String
            Get
                Return m_SurveryItemRemark
            End Get
            Set(ByVal value As String)
                m_SurveryItemRemark = value
            End Set
        End Property
        Private m_SurveryItemRemark As String

        ''' <summary>
        ''' Returns String.Empty rather than Nothing when CurveColor is unset, so a missing colour
        ''' object never makes this property throw.
        ''' </summary>
        Public ReadOnly Property CurveColorName() As String
            Get
                If CurveColor IsNot Nothing Then
                    Return CurveColor.CurveColorName
                End If
                Return String.Empty
            End Get
        End Property

        ''' <summary>
        ''' Shows the item by name, and gives Nothing if no name was set.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return SurveryItemName
        End Function
    End Class
End Namespace
