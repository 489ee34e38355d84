' Holds one row of the SyncFieldsMap table, pairing a server-side model property name with a
' client-side one under a SyncItemId. Each property pairs a DatabaseField attribute with a private
' backing field, and the class adds no logic.
Imports SoilNET.Framework.ModelBase
Imports SoilNET.Framework.ModelBase.Attributes

Namespace Model
    <Serializable()> _
    <DatabaseTable("SyncFieldsMap")> _
    Public Class SyncFieldsMapInfo
        Implements SoilNET.Framework.IDAL.IModelBase

        ''' <summary>
        ''' Primary key for the map row itself. IsIdentity is False, so the caller supplies it.
        ''' </summary>
        <DatabaseField("SyncFieldsMapID", Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> _
        Public Property SyncFieldsMapID() As System.Guid
            Get
                Return m_SyncFieldsMapID
            End Get
            Set(ByVal value As System.Guid)
                m_SyncFieldsMapID = value
            End Set
        End Property
        Private m_SyncFieldsMapID As System.Guid

        ''' <summary>
        ''' Not part of the key, so any number of map rows may share one SyncItemId.
        ''' </summary>
        <DatabaseField("SyncItemId", Length:=16, Type:="uniqueidentifier", IsPK:=False, IsIdentity:=False)> _
        Public Property SyncItemId() As System.Guid
            Get
                Return m_SyncItemId
            End Get
            Set(ByVal value As System.Guid)
                m_SyncItemId = value
            End Set
        End Property
        Private m_SyncItemId As System.Guid

        ''' <summary>
        ''' Property names are stored as plain strings of up to 255 characters, and nothing here
        ''' checks that they name real properties.
        ''' </summary>
        <DatabaseField("ServerModelPropertyName", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property ServerModelPropertyName() As String
            Get
                Return m_ServerModelPropertyName
            End Get
            Set(ByVal value As String)
                m_ServerModelPropertyName = value
            End Set
        End Property
        Private m_ServerModelPropertyName As String

        <DatabaseField("ClientModelPropertyName", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property ClientModelPropertyName() As String
            Get
                Return m_ClientModelPropertyName
            End Get
            Set(ByVal value As String)
                m_ClientModelPropertyName = value
            End Set
        End Property
        Private m_ClientModelPropertyName As String

    End Class
End Namespace
