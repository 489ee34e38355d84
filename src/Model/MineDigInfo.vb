' Holds one MineDig row as a serializable object, with each property wrapping a private field
' under a DatabaseField attribute that names its column, SQL type, declared length and key flags.
' The column names match MineByPeopleInfo almost one for one. Here, though, the measurement
' columns are Integer mapped to 4-byte SQL int, and the class adds HandMessage as an nchar column.
' Getters return what setters stored without checks, so any limits come from the database or the
' caller.
Namespace Model

''' <summary>
''' Table:MineDig
''' </summary>
<Serializable(), SoilNET.Framework.ModelBase.Attributes.DatabaseTable("MineDig")> Public Class MineDigInfo
    Implements SoilNET.Framework.IDAL.IModelBase
    ''' <summary>
    ''' MineDigID is the only column flagged IsPK, and it is not an identity. Its value comes from
    ''' whoever fills the object; nothing in this class creates one.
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

    ''' <summary>
    ''' AreaID and BlockID are plain Integer columns with no key flag, and this class does not check
    ''' them against any other row.
    ''' </summary>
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
    ''' Integer limits these columns to whole numbers between Integer.MinValue and Integer.MaxValue.
    ''' A fractional source value must be converted before it is assigned; for example, CInt(7.6)
    ''' gives 8.
    ''' </summary>
    Private m_BeginDig As Integer
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("BeginDig", Length:=4, Type:="int", IsPK:=False, IsIdentity:=False)> Public Property BeginDig() As Integer
        Get
            Return Me.m_BeginDig
        End Get
        Set(ByVal Value As Integer)
            Me.m_BeginDig = Value
        End Set
    End Property

    Private m_FirstUnderProp As Integer
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("FirstUnderProp", Length:=4, Type:="int", IsPK:=False, IsIdentity:=False)> Public Property FirstUnderProp() As Integer
        Get
            Return Me.m_FirstUnderProp
        End Get
        Set(ByVal Value As Integer)
            Me.m_FirstUnderProp = Value
        End Set
    End Property

    Private m_SecondLiner As Integer
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("SecondLiner", Length:=4, Type:="int", IsPK:=False, IsIdentity:=False)> Public Property SecondLiner() As Integer
        Get
            Return Me.m_SecondLiner
        End Get
        Set(ByVal Value As Integer)
            Me.m_SecondLiner = Value
        End Set
    End Property

    Private m_TemporaryUnderProp As Integer
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("TemporaryUnderProp", Length:=4, Type:="int", IsPK:=False, IsIdentity:=False)> Public Property TemporaryUnderProp() As Integer
        Get
            Return Me.m_TemporaryUnderProp
        End Get
        Set(ByVal Value As Integer)
            Me.m_TemporaryUnderProp = Value
        End Set
    End Property

    Private m_UpArch As Integer
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("UpArch", Length:=4, Type:="int", IsPK:=False, IsIdentity:=False)> Public Property UpArch() As Integer
        Get
            Return Me.m_UpArch
        End Get
        Set(ByVal Value As Integer)
            Me.m_UpArch = Value
        End Set
    End Property

    Private m_PreventWater As Integer
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("PreventWater", Length:=4, Type:="int", IsPK:=False, IsIdentity:=False)> Public Property PreventWater() As Integer
        Get
            Return Me.m_PreventWater
        End Get
        Set(ByVal Value As Integer)
            Me.m_PreventWater = Value
        End Set
    End Property

    ''' <summary>
    ''' Time is a Date structure, so it cannot hold a null. An unassigned value is Date.MinValue,
    ''' which is below the SQL datetime range.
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

    Private m_BackUpOne As Integer
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("BackUpOne", Length:=4, Type:="int", IsPK:=False, IsIdentity:=False)> Public Property BackUpOne() As Integer
        Get
            Return Me.m_BackUpOne
        End Get
        Set(ByVal Value As Integer)
            Me.m_BackUpOne = Value
        End Set
    End Property

    Private m_BackUpTwo As Integer
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("BackUpTwo", Length:=4, Type:="int", IsPK:=False, IsIdentity:=False)> Public Property BackUpTwo() As Integer
        Get
            Return Me.m_BackUpTwo
        End Get
        Set(ByVal Value As Integer)
            Me.m_BackUpTwo = Value
        End Set
    End Property

    ''' <summary>
    ''' nchar is fixed-width, so text shorter than the column length is padded with trailing spaces
    ''' when stored and comes back padded. Trim HandMessage before comparing or displaying it,
    ''' unlike Remark below, which is nvarchar.
    ''' </summary>
    Private m_HandMessage As String
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("HandMessage", Length:=255, Type:="nchar", IsPK:=False, IsIdentity:=False)> Public Property HandMessage() As String
        Get
            Return Me.m_HandMessage
        End Get
        Set(ByVal Value As String)
            Me.m_HandMessage = Value
        End Set
    End Property

    ''' <summary>
    ''' Remark defaults to Nothing, and the setter accepts any length without comparing it to the
    ''' 255 given in the attribute.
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
