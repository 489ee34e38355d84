' Models one survey location row: a key, a display name, a remark and a column index. ToString
' returns the name, and each property is a plain get/set over its private field.
Imports SoilNET.Framework.ModelBase.Attributes

Namespace Model
<Serializable()> _
<DatabaseTable("SurveryLocate")> _
Public Class SurveryLocateInfo
    Implements SoilNET.Framework.IDAL.IModelBase


    ''' <summary>
    ''' Returns SurveryLocateName, or Nothing if no name was set. It is defined before the fields it
    ''' reads, which VB allows.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Me.SurveryLocateName
    End Function

    ''' <summary>
    ''' Key column, and the only property here whose DatabaseField passes True.
    ''' </summary>
    Private m_SurveryLocateID As Guid
    ''' <summary>
    ''' 监测点位ID，主键标识
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("SurveryLocateID", 16, "uniqueidentifier", True)> _
    Public Property SurveryLocateID() As Guid
        Get
            Return m_SurveryLocateID
        End Get
        Set(ByVal value As Guid)
            m_SurveryLocateID = value
        End Set
    End Property
    Private m_SurveryLocateName As String
    ''' <summary>
    ''' 监测点位名称，例如：BJH13，BJH1-3
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("SurveryLocateName", 50, "nvarchar")> _
    Public Property SurveryLocateName() As String
        Get
            Return m_SurveryLocateName
        End Get
        Set(ByVal value As String)
            m_SurveryLocateName = value
        End Set
    End Property
    Private m_SurveryLocateRemark As String
    ''' <summary>
    ''' 监测点位备注
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("SurveryLocateRemark", 255, "nvarchar")> _
    Public Property SurveryLocateRemark() As String
        Get
            Return m_SurveryLocateRemark
        End Get
        Set(ByVal value As String)
            m_SurveryLocateRemark = value
        End Set
    End Property

    ''' <summary>
    ''' The field is m_columIndex, while the property and the column use ColumIndex. An unset index
    ''' reads 0, and no range check is applied.
    ''' </summary>
    Private m_columIndex As Int32
    ''' <summary>
    ''' 列索引
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("ColumIndex", 4, "int")> _
    Public Property ColumIndex() As Int32
        Get
            Return m_columIndex
        End Get
        Set(ByVal value As Int32)
            m_columIndex = value
        End Set
    End Property
End Class
End Namespace
