' Holds one exlDataSetting row as a serializable object with a Guid key, a second Guid column and
' an Integer column. Each property only stores and returns its private field under a DatabaseField
' attribute.
Namespace Model

''' <summary>
''' Table:exlDataSetting
''' </summary>
<Serializable(), SoilNET.Framework.ModelBase.Attributes.DatabaseTable("exlDataSetting")> Public Class exlDataSettingInfo
    Implements SoilNET.Framework.IDAL.IModelBase
    Private m_exlDataId As Guid
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("exlDataId", Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> Public Property exlDataId() As Guid
        Get
            Return Me.m_exlDataId
        End Get
        Set(ByVal Value As Guid)
            Me.m_exlDataId = Value
        End Set
    End Property

    ''' <summary>
    ''' SurveyItemNameId is a non-key Guid, and nothing here checks it against another table.
    ''' </summary>
    Private m_SurveyItemNameId As Guid
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("SurveyItemNameId", Length:=16, Type:="uniqueidentifier", IsPK:=False, IsIdentity:=False)> Public Property SurveyItemNameId() As Guid
        Get
            Return Me.m_SurveyItemNameId
        End Get
        Set(ByVal Value As Guid)
            Me.m_SurveyItemNameId = Value
        End Set
    End Property

    ''' <summary>
    ''' exlSettingId is an Integer mapped to a 4-byte int with no identity flag, so its value comes
    ''' from the caller rather than from this class.
    ''' </summary>
    Private m_exlSettingId As Integer
    <SoilNET.Framework.ModelBase.Attributes.DatabaseField("exlSettingId", Length:=4, Type:="int", IsPK:=False, IsIdentity:=False)> Public Property exlSettingId() As Integer
        Get
            Return Me.m_exlSettingId
        End Get
        Set(ByVal Value As Integer)
            Me.m_exlSettingId = Value
        End Set
    End Property
End Class
End Namespace
