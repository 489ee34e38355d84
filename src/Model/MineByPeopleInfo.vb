' Holds one MineByPeople row as a serializable object. Each property wraps a private field and
' carries a DatabaseField attribute naming the column, SQL type, declared length and key flags. No
' property validates, converts or computes: a getter returns exactly what the setter stored, so
' range and length rules rest with the database and the callers. MineDigID is the only column
' flagged as primary key. The eight measurement columns are Double mapped to SQL float, unlike the
' Integer columns of the same names in MineDigInfo.
Namespace Model

''' <summary>
''' Table:MineByPeople
''' </summary>
<Serializable(), SoilNET.Framework.ModelBase.Attributes.DatabaseTable("MineByPeople")> Public Class MineByPeopleInfo
    Implements SoilNET.Framework.IDAL.IModelBase
    ''' <summary>
    ''' Nothing in this class generates the key, so it holds the Guid default until a caller assigns
    ''' MineDigID. The Serializable attribute makes binary serialization store private fields by
    ''' name, so renaming any m_ field breaks reading objects serialized before the rename.
    ''' </summary>
    Private m_MineDigID As Guid
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("MineDigID", Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> Public Property MineDigID() As Guid
        Get
            Return Me.m_MineDigID
        End Get
        Set(ByVal Value As Guid)
            Me.m_MineDigID = Value
        End Set
    End Property

    Private m_AreaID As Integer
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("AreaID", Length:=4, Type:="int", IsPK:=False, IsIdentity:=False)> Public Property AreaID() As Integer
        Get
            Return Me.m_AreaID
        End Get
        Set(ByVal Value As Integer)
            Me.m_AreaID = Value
        End Set
    End Property

    Private m_BlockID As Integer
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("BlockID", Length:=4, Type:="int", IsPK:=False, IsIdentity:=False)> Public Property BlockID() As Integer
        Get
            Return Me.m_BlockID
        End Get
        Set(ByVal Value As Integer)
            Me.m_BlockID = Value
        End Set
    End Property

    ''' <summary>
    ''' Double maps to an 8-byte SQL float, so a value such as 12.5 survives a round trip to the
    ''' column. Moving it into MineDigInfo, where BeginDig is Integer, needs an explicit rounding
    ''' choice, because Visual Basic CInt rounds 12.5 to 12 and 13.5 to 14.
    ''' </summary>
    Private m_BeginDig As Double
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("BeginDig", Length:=8, Type:="float", IsPK:=False, IsIdentity:=False)> Public Property BeginDig() As Double
        Get
            Return Me.m_BeginDig
        End Get
        Set(ByVal Value As Double)
            Me.m_BeginDig = Value
        End Set
    End Property

    Private m_FirstUnderProp As Double
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("FirstUnderProp", Length:=8, Type:="float", IsPK:=False, IsIdentity:=False)> Public Property FirstUnderProp() As Double
        Get
            Return Me.m_FirstUnderProp
        End Get
        Set(ByVal Value As Double)
            Me.m_FirstUnderProp = Value
        End Set
    End Property

    Private m_SecondLiner As Double
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("SecondLiner", Length:=8, Type:="float", IsPK:=False, IsIdentity:=False)> Public Property SecondLiner() As Double
        Get
            Return Me.m_SecondLiner
        End Get
        Set(ByVal Value As Double)
            Me.m_SecondLiner = Value
        End Set
    End Property

    Private m_TemporaryUnderProp As Double
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("TemporaryUnderProp", Length:=8, Type:="float", IsPK:=False, IsIdentity:=False)> Public Property TemporaryUnderProp() As Double
        Get
            Return Me.m_TemporaryUnderProp
        End Get
        Set(ByVal Value As Double)
            Me.m_TemporaryUnderProp = Value
        End Set
    End Property

    Private m_UpArch As Double
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("UpArch", Length:=8, Type:="float", IsPK:=False, IsIdentity:=False)> Public Property UpArch() As Double
        Get
            Return Me.m_UpArch
        End Get
        Set(ByVal Value As Double)
            Me.m_UpArch = Value
        End Set
    End Property

    Private m_PreventWater As Double
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("PreventWater", Length:=8, Type:="float", IsPK:=False, IsIdentity:=False)> Public Property PreventWater() As Double
        Get
            Return Me.m_PreventWater
        End Get
        Set(ByVal Value As Double)
            Me.m_PreventWater = Value
        End Set
    End Property

    ''' <summary>
    ''' An unassigned Time holds Date.MinValue, which is below the lowest value a SQL datetime
    ''' column accepts. A row saved without setting Time can therefore be rejected by the database.
    ''' </summary>
    Private m_Time As Date
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("Time", Length:=16, Type:="datetime", IsPK:=False, IsIdentity:=False)> Public Property Time() As Date
        Get
            Return Me.m_Time
        End Get
        Set(ByVal Value As Date)
            Me.m_Time = Value
        End Set
    End Property

    Private m_BackUpOne As Double
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("BackUpOne", Length:=8, Type:="float", IsPK:=False, IsIdentity:=False)> Public Property BackUpOne() As Double
        Get
            Return Me.m_BackUpOne
        End Get
        Set(ByVal Value As Double)
            Me.m_BackUpOne = Value
        End Set
    End Property

    Private m_BackUpTwo As Double
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("BackUpTwo", Length:=8, Type:="float", IsPK:=False, IsIdentity:=False)> Public Property BackUpTwo() As Double
        Get
            Return Me.m_BackUpTwo
        End Get
        Set(ByVal Value As Double)
            Me.m_BackUpTwo = Value
        End Set
    End Property

    ''' <summary>
    ''' Remark starts as Nothing, and the setter stores text of any length. The 255 in the attribute
    ''' is declared metadata only; nothing here trims values or checks them against it.
    ''' </summary>
    Private m_Remark As String
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("Remark", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> Public Property Remark() As String
        Get
            Return Me.m_Remark
        End Get
        Set(ByVal Value As String)
            Me.m_Remark = Value
        End Set
    End Property
End Class
End Namespace
