' Models one row of the SlantStatus table: a text description, a depth, a brace location and a
' hole-top displacement, tied to a survey time and a survey group by Guid columns. Besides those
' two key properties, it holds the object references SurveryTime and SurveryGroupEntity. These
' carry no DatabaseField attribute and are set and read independently of the IDs.
Imports SoilNET.Framework.ModelBase.Attributes
Namespace Model
<Serializable()> _
  <DatabaseTable("SlantStatus")> _
Public Class SlantStatusInfo
    Implements SoilNET.Framework.IDAL.IModelBase
    ''' <summary>
    ''' These two reference fields back the object properties at the end of the class. Because the
    ''' class is Serializable, serializing an instance also serializes whatever objects they point
    ''' to.
    ''' </summary>
    Private _SurveryTime As SurveryTimeInfo
    Private _SurveryGroupEntity As SurveryGroupInfo

    Private m_SlantStatusID As Guid

    ''' <summary>
    ''' Key column, and the only DatabaseField here flagged True.
    ''' </summary>
    <DatabaseField("SlantStatusID", 16, "uniqueidentifier", True)> _
    Public Property SlantStatusID() As Guid
        Get
            Return m_SlantStatusID
        End Get
        Set(ByVal value As Guid)
            m_SlantStatusID = value
        End Set
    End Property

    Private m_SlantStatus As String

    ''' <summary>
    ''' 斜侧情况
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("SlantStatus", 16, "ntext")> _
    Public Property SlantStatus() As String
        Get
            Return m_SlantStatus
        End Get
        Set(ByVal value As String)
            m_SlantStatus = value
        End Set
    End Property

    ''' <summary>
    ''' SlantDepth, BraceLocation and HoleTopDisplacement are whole numbers held in int columns, so
    ''' a fractional reading has to become an integer before assignment.
    ''' </summary>
    Private m_SlantDepth As Int32

    ''' <summary>
    ''' 密斜深度
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("SlantDepth", 4, "int")> _
    Public Property SlantDepth() As Int32
        Get
            Return m_SlantDepth
        End Get
        Set(ByVal value As Int32)
            m_SlantDepth = value
        End Set
    End Property

    Private m_BraceLocation As Int32

    ''' <summary>
    ''' 支撑部位
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("BraceLocation", 4, "int")> _
    Public Property BraceLocation() As Int32
        Get
            Return m_BraceLocation
        End Get
        Set(ByVal value As Int32)
            m_BraceLocation = value
        End Set
    End Property

    Private m_HoleTopDisplacement As Int32

    ''' <summary>
    ''' 孔顶位移
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <DatabaseField("HoleTopDisplacement", 4, "int")> _
    Public Property HoleTopDisplacement() As Int32
        Get
            Return m_HoleTopDisplacement
        End Get
        Set(ByVal value As Int32)
            m_HoleTopDisplacement = value
        End Set
    End Property

    ''' <summary>
    ''' SurveryTimeID and the SurveryTime object are separate, and assigning one never updates the
    ''' other. A caller that sets both must keep them matching.
    ''' </summary>
    Private m_SurveryTimeID As Guid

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
    ''' Holds a group key in a column whose name matches the key column of SurveryGroupInfo.
    ''' </summary>
    Private m_SurveryGroup As Guid

    <DatabaseField("SurveryGroup", 16, "uniqueidentifier")> _
    Public Property SurveryGroup() As Guid
        Get
            Return m_SurveryGroup
        End Get
        Set(ByVal value As Guid)
            m_SurveryGroup = value
        End Set
    End Property

    Public Property SurveryTime() As SurveryTimeInfo
        Get
            Return _SurveryTime
        End Get
        Set(ByVal value As SurveryTimeInfo)
            _SurveryTime = value
        End Set
    End Property


    ''' <summary>
    ''' Returns the SurveryGroupInfo object last assigned, or Nothing if none was assigned. Nothing
    ''' here loads it on demand from SurveryGroup.
    ''' </summary>
    Public Property SurveryGroupEntity() As SurveryGroupInfo
        Get
            Return _SurveryGroupEntity
        End Get
        Set(ByVal value As SurveryGroupInfo)
            _SurveryGroupEntity = value
        End Set
    End Property
End Class
End Namespace
