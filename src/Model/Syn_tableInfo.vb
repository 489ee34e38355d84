' Holds one row of the Syn_table table: a TableName string, four bigint time values, a sync type,
' a sync order and a KeyFields string. Each property pairs a DatabaseField attribute with a
' private backing field, and the class adds no logic, derived values or related objects. No field
' sets IsPK to True, so the attributes name no primary key for this table.
Imports SoilNET.Framework.ModelBase
Imports SoilNET.Framework.ModelBase.Attributes

Namespace Model
    <Serializable()> _
    <DatabaseTable("Syn_table")> _
    Public Class Syn_tableInfo
        Implements SoilNET.Framework.IDAL.IModelBase

        ''' <summary>
        ''' Declared as varchar rather than nvarchar, so the column is set up for non-Unicode text
        ''' of up to 50 characters.
        ''' </summary>
        <DatabaseField("TableName", Length:=50, Type:="varchar", IsPK:=False, IsIdentity:=False)> _
        Public Property TableName() As String
            Get
                Return m_TableName
            End Get
            Set(ByVal value As String)
                m_TableName = value
            End Set
        End Property
        Private m_TableName As String

        ''' <summary>
        ''' ServerTime, ReceiveServerTime, LocalTime and SendLocalTime are bigint columns held as
        ''' Int64, so the property range matches the column exactly; their unit is not fixed here.
        ''' </summary>
        <DatabaseField("ServerTime", Length:=8, Type:="bigint", IsPK:=False, IsIdentity:=False)> _
        Public Property ServerTime() As Int64
            Get
                Return m_ServerTime
            End Get
            Set(ByVal value As Int64)
                m_ServerTime = value
            End Set
        End Property
        Private m_ServerTime As Int64

        <DatabaseField("ReceiveServerTime", Length:=8, Type:="bigint", IsPK:=False, IsIdentity:=False)> _
        Public Property ReceiveServerTime() As Int64
            Get
                Return m_ReceiveServerTime
            End Get
            Set(ByVal value As Int64)
                m_ReceiveServerTime = value
            End Set
        End Property
        Private m_ReceiveServerTime As Int64

        <DatabaseField("LocalTime", Length:=8, Type:="bigint", IsPK:=False, IsIdentity:=False)> _
        Public Property LocalTime() As Int64
            Get
                Return m_LocalTime
            End Get
            Set(ByVal value As Int64)
                m_LocalTime = value
            End Set
        End Property
        Private m_LocalTime As Int64

        <DatabaseField("SendLocalTime", Length:=8, Type:="bigint", IsPK:=False, IsIdentity:=False)> _
        Public Property SendLocalTime() As Int64
            Get
                Return m_SendLocalTime
            End Get
            Set(ByVal value As Int64)
                m_SendLocalTime = value
            End Set
        End Property
        Private m_SendLocalTime As Int64

        ''' <summary>
        ''' A smallint column held as Int32, so values outside -32768 to 32767 pass the property
        ''' unchecked.
        ''' </summary>
        <DatabaseField("SynType", Length:=2, Type:="smallint", IsPK:=False, IsIdentity:=False)> _
        Public Property SynType() As Int32
            Get
                Return m_SynType
            End Get
            Set(ByVal value As Int32)
                m_SynType = value
            End Set
        End Property
        Private m_SynType As Int32

        ''' <summary>
        ''' SynOrder follows the same smallint-in-Int32 pattern, and the class does not sort or
        ''' compare rows by it.
        ''' </summary>
        <DatabaseField("SynOrder", Length:=2, Type:="smallint", IsPK:=False, IsIdentity:=False)> _
        Public Property SynOrder() As Int32
            Get
                Return m_SynOrder
            End Get
            Set(ByVal value As Int32)
                m_SynOrder = value
            End Set
        End Property
        Private m_SynOrder As Int32

        ''' <summary>
        ''' A single varchar of up to 200 characters; any splitting of several key names is left to
        ''' the code that reads it.
        ''' </summary>
        <DatabaseField("KeyFields", Length:=200, Type:="varchar", IsPK:=False, IsIdentity:=False)> _
        Public Property KeyFields() As String
            Get
                Return m_KeyFields
            End Get
            Set(ByVal value As String)
                m_KeyFields = value
            End Set
        End Property
        Private m_KeyFields As String

    End Class
End Namespace
