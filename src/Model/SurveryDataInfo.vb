' Models one measurement row of the SurveryData table. It links a survey point and a survey time
' by Guid keys and stores the reading as an integer part, a decimal part and a spare string. It
' also holds SurveryPoint and SurveryTime objects that carry no DatabaseField attribute. These are
' plain references, set separately from SurveryPointID and SurveryTimeID and never kept in step
' with them.
Imports SoilNET.Framework.ModelBase.Attributes

Namespace Model
<Serializable()> _
<DatabaseTable("SurveryData")> _
Public Class SurveryDataInfo
    Implements SoilNET.Framework.IDAL.IModelBase

    ''' <summary>
    ''' Object reference for the point. As a field of a Serializable class, it is serialized along
    ''' with the instance.
    ''' </summary>
    Private _SurveryPoint As SurveryPointInfo
    Public Property SurveryPoint() As SurveryPointInfo
        Get
            Return _SurveryPoint
        End Get
        Set(ByVal value As SurveryPointInfo)
            _SurveryPoint = value
        End Set
    End Property
    Private _SurveryTime As SurveryTimeInfo

    Public Property SurveryTime() As SurveryTimeInfo
        Get
            Return _SurveryTime
        End Get
        Set(ByVal value As SurveryTimeInfo)
            _SurveryTime = value
        End Set
    End Property

    ''' <summary>
    ''' Primary key. The True flag in its attribute appears on no other property of this class.
    ''' </summary>
    Private m_SurveryDataID As Guid
    ''' <summary>
    ''' 监测数据ID，主键标识
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("SurveryDataID", 16, "uniqueidentifier", True)> _
    Public Property SurveryDataID() As Guid
        Get
            Return m_SurveryDataID
        End Get
        Set(ByVal value As Guid)
            m_SurveryDataID = value
        End Set
    End Property
    Private m_SurveryPointID As Guid
    ''' <summary>
    ''' 监测点ID，外键，关联SurveryPoint
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("SurveryPointID", 16, "uniqueidentifier")> _
    Public Property SurveryPointID() As Guid
        Get
            Return m_SurveryPointID
        End Get
        Set(ByVal value As Guid)
            m_SurveryPointID = value
        End Set
    End Property
    Private m_SurveryTimeID As Guid
    ''' <summary>
    ''' 监测时间ID外键，关联SurveryTime表
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("SurveryTimeID", 16, "uniqueidentifier")> _
    Public Property SurveryTimeID() As Guid
        Get
            Return m_SurveryTimeID
        End Get
        Set(ByVal value As Guid)
            m_SurveryTimeID = value
        End Set
    End Property

    ''' <summary>
    ''' The reading is split across two columns, and the class never combines them. A caller
    ''' rebuilding the value adds the two parts: for example, 12 and 0.345 give 12.345.
    ''' </summary>
    Private m_SurveryPointIntValue As Int32
    ''' <summary>
    ''' 监测数据整数部分
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("SurveryPointIntValue", 4, "int")> _
    Public Property SurveryPointIntValue() As Int32
        Get
            Return m_SurveryPointIntValue
        End Get
        Set(ByVal value As Int32)
            m_SurveryPointIntValue = value
        End Set
    End Property

    ''' <summary>
    ''' Typed Double in code but mapped to a decimal column of size 12. The class does no rounding
    ''' or conversion itself.
    ''' </summary>
    Private m_SurveryPointDecimalValue As Double
    ''' <summary>
    ''' 监测数据小数部分
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("SurveryPointDecimalValue", 12, "decimal")> _
    Public Property SurveryPointDecimalValue() As Double
        Get
            Return m_SurveryPointDecimalValue
        End Get
        Set(ByVal value As Double)
            m_SurveryPointDecimalValue = value
        End Set
    End Property

    ''' <summary>
    ''' Up to 500 characters per its attribute, and it stays Nothing when unused.
    ''' </summary>
    Private m_SurveryPointStringValue As String
    ''' <summary>
    ''' 备用监测数据字符串，供后期扩展
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("SurveryPointStringValue", 500, "nvarchar")> _
    Public Property SurveryPointStringValue() As String
        Get
            Return m_SurveryPointStringValue
        End Get
        Set(ByVal value As String)
            m_SurveryPointStringValue = value
        End Set
    End Property


End Class
End Namespace
