' Holds one row of the SurveryPoint table together with objects that travel with it. Each column
' property pairs a DatabaseField attribute with a private backing field; the attribute gives the
' column name, length, SQL type and key flags. SurveryGroupEntity, SurveryGroupName and
' AlertSetting carry no column attribute, and nothing in the class fills them, so a caller must
' assign them. The four limit properties read through AlertSetting, so they report real limits
' only once that object is assigned, and yield 0 until then.
Imports SoilNET.Framework.ModelBase
Imports SoilNET.Framework.ModelBase.Attributes

Namespace Model
    <Serializable()> _
    <DatabaseTable("SurveryPoint")> _
    Public Class SurveryPointInfo
        Implements SoilNET.Framework.IDAL.IModelBase


        ''' <summary>
        ''' Primary key column. IsIdentity is False and the class creates no key, so any key value
        ''' comes from the caller.
        ''' </summary>
        <DatabaseField("SurveryPointID", Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> _
        Public Property SurveryPointID() As System.Guid
            Get
                Return m_SurveryPointID
            End Get
            Set(ByVal value As System.Guid)
                m_SurveryPointID = value
            End Set
        End Property
        Private m_SurveryPointID As System.Guid

        <DatabaseField("SurveryPointName", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property SurveryPointName() As String
            Get
                Return m_SurveryPointName
            End Get
            Set(ByVal value As String)
                m_SurveryPointName = value
            End Set
        End Property
        Private m_SurveryPointName As String

        ''' <summary>
        ''' Declared as a decimal column but held as Double, so values pass through binary floating
        ''' point; the same holds for Y, Z and Eccentricity.
        ''' </summary>
        <DatabaseField("SurveryPointX", Length:=20, Type:="decimal", IsPK:=False, IsIdentity:=False)> _
        Public Property SurveryPointX() As Double
            Get
                Return m_SurveryPointX
            End Get
            Set(ByVal value As Double)
                m_SurveryPointX = value
            End Set
        End Property
        Private m_SurveryPointX As Double
        ''' <summary>
        ''' Backing field for SurveryGroupEntity, declared here among the column fields but carrying
        ''' no attribute of its own.
        ''' </summary>
        Private _SurveryGroup As SurveryGroupInfo

        <DatabaseField("SurveryPointY", Length:=20, Type:="decimal", IsPK:=False, IsIdentity:=False)> _
        Public Property SurveryPointY() As Double
            Get
                Return m_SurveryPointY
            End Get
            Set(ByVal value As Double)
                m_SurveryPointY = value
            End Set
        End Property
        Private m_SurveryPointY As Double

        ''' <summary>
        ''' Holds only the group's key. It is independent of SurveryGroupEntity and
        ''' SurveryGroupName, and nothing here keeps the three in step.
        ''' </summary>
        <DatabaseField("SurveryGroup", Length:=16, Type:="uniqueidentifier", IsPK:=False, IsIdentity:=False)> _
        Public Property SurveryGroup() As System.Guid
            Get
                Return m_SurveryGroup
            End Get
            Set(ByVal value As System.Guid)
                m_SurveryGroup = value
            End Set
        End Property
        Private m_SurveryGroup As System.Guid

        <DatabaseField("SurveryPointZ", Length:=12, Type:="decimal", IsPK:=False, IsIdentity:=False)> _
        Public Property SurveryPointZ() As Double
            Get
                Return m_SurveryPointZ
            End Get
            Set(ByVal value As Double)
                m_SurveryPointZ = value
            End Set
        End Property
        Private m_SurveryPointZ As Double

        <DatabaseField("Eccentricity", Length:=20, Type:="decimal", IsPK:=False, IsIdentity:=False)> _
        Public Property Eccentricity() As Double
            Get
                Return m_Eccentricity
            End Get
            Set(ByVal value As Double)
                m_Eccentricity = value
            End Set
        End Property
        Private m_Eccentricity As Double

        ''' <summary>
        ''' Key of the alert setting row. Assigning it does not load or replace the AlertSetting
        ''' object that the limit properties read.
        ''' </summary>
        <DatabaseField("AlertSettingID", Length:=16, Type:="uniqueidentifier", IsPK:=False, IsIdentity:=False)> _
        Public Property AlertSettingID() As System.Guid
            Get
                Return m_AlertSettingID
            End Get
            Set(ByVal value As System.Guid)
                m_AlertSettingID = value
            End Set
        End Property
        Private m_AlertSettingID As System.Guid

        ''' <summary>
        ''' Group object for this point; setting it leaves the SurveryGroup key unchanged.
        ''' </summary>
        Public Property SurveryGroupEntity() As SurveryGroupInfo
            Get
                Return _SurveryGroup
            End Get
            Set(ByVal value As SurveryGroupInfo)
                _SurveryGroup = value
            End Set
        End Property

        ''' <summary>
        ''' Shows the point by its name, so a point with no name set gives Nothing.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return SurveryPointName
        End Function

        ''' <summary>
        ''' Group name held as a plain string, separate from SurveryGroupEntity; no code here copies
        ''' one into the other.
        ''' </summary>
        Private _SurveryGroupName As String
        Public Property SurveryGroupName() As String
            Get
                Return _SurveryGroupName
            End Get
            Set(ByVal value As String)
                _SurveryGroupName = value
            End Set
        End Property

        ''' <summary>
        ''' Alert setting object read by A_Upper, A_Lower, W_Upper and W_Lower, each of which tests
        ''' it for Nothing on every read.
        ''' </summary>
        Private _AlertSettring As AlertSettingInfo

        Public Property AlertSetting() As AlertSettingInfo
            Get
                Return _AlertSettring
            End Get
            Set(ByVal value As AlertSettingInfo)
                _AlertSettring = value
            End Set
        End Property

        ''' <summary>
        ''' Returns AlertSetting.UpperLimitAlertValue. With no AlertSetting, Return Nothing in a
        ''' Double property gives 0.0, so 0 comes back both when the limit is zero and when no
        ''' setting is attached.
        ''' </summary>
        Public ReadOnly Property A_Upper() As Double
            Get
                If (AlertSetting IsNot Nothing) Then
                    Return AlertSetting.UpperLimitAlertValue
                End If
                Return Nothing
            End Get
        End Property
        ''' <summary>
        ''' Same pattern as A_Upper for LowerLimitAlertValue, giving 0.0 when AlertSetting is
        ''' Nothing.
        ''' </summary>
        Public ReadOnly Property A_Lower() As Double
            Get
                If (AlertSetting IsNot Nothing) Then
                    Return AlertSetting.LowerLimitAlertValue
                End If
                Return Nothing
            End Get
        End Property
        ''' <summary>
        ''' Reads UpperLimitPreAlertValue and falls back to 0.0 like the others.
        ''' </summary>
        Public ReadOnly Property W_Upper() As Double
            Get
                If (AlertSetting IsNot Nothing) Then
                    Return AlertSetting.UpperLimitPreAlertValue
                End If
                Return Nothing
            End Get
        End Property
        ''' <summary>
        ''' Reads LowerLimitPreAlertValue. A caller that needs to tell a missing setting from a zero
        ''' limit must check AlertSetting itself.
        ''' </summary>
        Public ReadOnly Property W_Lower() As Double
            Get
                If (AlertSetting IsNot Nothing) Then
                    Return AlertSetting.LowerLimitPreAlertValue
                End If
                Return Nothing
            End Get
        End Property
    End Class
End Namespace
