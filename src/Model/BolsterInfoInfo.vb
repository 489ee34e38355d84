' Holds one row of the BolsterInfo table: a Guid key, a type and name, BolsterX, BolsterY,
' BolsterZ and BolsterR as doubles, an AxesForce text, start and end dates, a memo, and an
' attached SlantStatusInfo object. Each mapped property is a plain get/set over its private field.
' Its DatabaseField attribute declares the column name, SQL type, length and key flag. Only two
' kinds of getter add logic. BolsterType falls back to a fixed default. The DisPlay read-only
' properties turn the two dates into yyyy-MM-dd text and return an empty string for 1900-01-01.
Imports SoilNET.Framework.ModelBase.Attributes

Namespace Model
''' <summary>
''' Binds the class to the BolsterInfo table. Serializable applies to every field, so binary
''' serialization of an instance also needs the SlantStatusInfo it references to be serializable.
''' </summary>
<DatabaseTable("BolsterInfo")> _
<Serializable()> _
Public Class BolsterInfoInfo
    Implements SoilNET.Framework.IDAL.IModelBase
#Region "Model"

    ''' <summary>
    ''' This is the primary key with IsIdentity:=False, so the Guid must be set on the object. A new
    ''' instance holds Guid.Empty until then.
    ''' </summary>
    Private m_BolsterID As Guid
    ''' <summary>
    ''' BolsterID
    ''' </summary>
    <DatabaseField("BolsterID", Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> _
Public Property BolsterID() As Guid
        Get
            Return m_BolsterID
        End Get
        Set(ByVal value As Guid)
            m_BolsterID = value
        End Set
    End Property

    Private m_BolsterType As String
    ''' <summary>
    ''' BolsterType
    ''' </summary>
    <DatabaseField("BolsterType", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
Public Property BolsterType() As String
        Get
            ' In VB, = against "" is also true for Nothing, so both an unset field and a blank
            ' value read back as the default. After BolsterType = Nothing the getter returns 钢支撑,
            ' while "ABC" returns ABC. The setter stores the raw value, so the field itself can
            ' still hold Nothing.
            If m_BolsterType = "" Then
                Return "钢支撑"
            End If
            Return m_BolsterType
        End Get
        Set(ByVal value As String)
            m_BolsterType = value
        End Set
    End Property

    Private m_BolsterName As String
    ''' <summary>
    ''' BolsterName
    ''' </summary>
    <DatabaseField("BolsterName", Length:=20, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
Public Property BolsterName() As String
        Get
            Return m_BolsterName
        End Get
        Set(ByVal value As String)
            m_BolsterName = value
        End Set
    End Property

    ''' <summary>
    ''' The X, Y, Z and R coordinates map SQL float to VB Double. A new instance reads 0 for each.
    ''' </summary>
    Private m_BolsterX As Double
    ''' <summary>
    ''' BolsterX
    ''' </summary>
    <DatabaseField("BolsterX", Length:=8, Type:="float", IsPK:=False, IsIdentity:=False)> _
Public Property BolsterX() As Double
        Get
            Return m_BolsterX
        End Get
        Set(ByVal value As Double)
            m_BolsterX = value
        End Set
    End Property

    Private m_BolsterY As Double
    ''' <summary>
    ''' BolsterY
    ''' </summary>
    <DatabaseField("BolsterY", Length:=8, Type:="float", IsPK:=False, IsIdentity:=False)> _
Public Property BolsterY() As Double
        Get
            Return m_BolsterY
        End Get
        Set(ByVal value As Double)
            m_BolsterY = value
        End Set
    End Property

    Private m_BolsterZ As Double
    ''' <summary>
    ''' BolsterZ
    ''' </summary>
    <DatabaseField("BolsterZ", Length:=8, Type:="float", IsPK:=False, IsIdentity:=False)> _
Public Property BolsterZ() As Double
        Get
            Return m_BolsterZ
        End Get
        Set(ByVal value As Double)
            m_BolsterZ = value
        End Set
    End Property

    Private m_BolsterR As Double
    ''' <summary>
    ''' BolsterR
    ''' </summary>
    <DatabaseField("BolsterR", Length:=8, Type:="float", IsPK:=False, IsIdentity:=False)> _
Public Property BolsterR() As Double
        Get
            Return m_BolsterR
        End Get
        Set(ByVal value As Double)
            m_BolsterR = value
        End Set
    End Property

    ''' <summary>
    ''' AxesForce is kept as text of at most 50 characters in its column. No numeric parsing happens
    ''' in this class.
    ''' </summary>
    Private m_AxesForce As String
    ''' <summary>
    ''' AxesForce
    ''' </summary>
    <DatabaseField("AxesForce", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
Public Property AxesForce() As String
        Get
            Return m_AxesForce
        End Get
        Set(ByVal value As String)
            m_AxesForce = value
        End Set
    End Property

    ''' <summary>
    ''' An unset StartTime is DateTime.MinValue (0001-01-01), not 1900-01-01. DisPlayStartTime
    ''' therefore prints 0001-01-01 rather than an empty string.
    ''' </summary>
    Private m_StartTime As DateTime
    ''' <summary>
    ''' StartTime
    ''' </summary>
    <DatabaseField("StartTime", Length:=16, Type:="datetime", IsPK:=False, IsIdentity:=False)> _
Public Property StartTime() As DateTime
        Get
            Return m_StartTime
        End Get
        Set(ByVal value As DateTime)
            m_StartTime = value
        End Set
    End Property

    Private m_EndTime As DateTime
    ''' <summary>
    ''' EndTime
    ''' </summary>
    <DatabaseField("EndTime", Length:=16, Type:="datetime", IsPK:=False, IsIdentity:=False)> _
Public Property EndTime() As DateTime
        Get
            Return m_EndTime
        End Get
        Set(ByVal value As DateTime)
            m_EndTime = value
        End Set
    End Property

    ''' <summary>
    ''' BolsterMemo is declared ntext, so unlike BolsterType and BolsterName it has no 50- or
    ''' 20-character nvarchar cap.
    ''' </summary>
    Private m_BolsterMemo As String
    ''' <summary>
    ''' BolsterMemo
    ''' </summary>
    <DatabaseField("BolsterMemo", Length:=16, Type:="ntext", IsPK:=False, IsIdentity:=False)> _
Public Property BolsterMemo() As String
        Get
            Return m_BolsterMemo
        End Get
        Set(ByVal value As String)
            m_BolsterMemo = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike every property above it, SlantStatus carries no DatabaseField attribute, so it is not
    ''' declared as a BolsterInfo column. It is only an in-memory reference set through this
    ''' property.
    ''' </summary>
    Private _SlantStatus As SlantStatusInfo
    ''' <summary>
    ''' SlantStatus
    ''' </summary>
    Public Property SlantStatus() As SlantStatusInfo
        Get
            Return _SlantStatus
        End Get
        Set(ByVal value As SlantStatusInfo)
            _SlantStatus = value
        End Set
    End Property
     
#End Region

    ''' <summary>
    ''' Formats StartTime first and compares the text, so only the date part decides. A value of
    ''' 1900-01-01 14:30 still yields an empty string, while any other day comes back in yyyy-MM-dd
    ''' form.
    ''' </summary>
    Public ReadOnly Property DisPlayStartTime As String
        Get
            If Me.StartTime.ToString("yyyy-MM-dd") = "1900-01-01" Then
                Return String.Empty
            End If
            Return Me.StartTime.ToString("yyyy-MM-dd")
        End Get
    End Property

    ''' <summary>
    ''' Applies the same rule to EndTime. A row whose EndTime holds 1900-01-01 shows an empty end
    ''' date even when its start date is filled.
    ''' </summary>
    Public ReadOnly Property DisPlayEndTime As String
        Get
            If Me.EndTime.ToString("yyyy-MM-dd") = "1900-01-01" Then
                Return String.Empty
            End If
            Return Me.EndTime.ToString("yyyy-MM-dd")
        End Get
    End Property


End Class
End Namespace
