' Holds one row of the SurveryTime table: a key, a timestamp, a ring number, a count and a remark,
' each property paired with a DatabaseField attribute and a private backing field. The three log
' classes hold an instance of it through their SurveryTime property and read its timestamp from
' there for their Time text.
Imports SoilNET.Framework.ModelBase
Imports SoilNET.Framework.ModelBase.Attributes

Namespace Model
    <Serializable()> _
    <DatabaseTable("SurveryTime")> _
    Public Class SurveryTimeInfo
        Implements SoilNET.Framework.IDAL.IModelBase

        <DatabaseField("SurveryTimeID", Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> _
        Public Property SurveryTimeID() As System.Guid
            Get
                Return m_SurveryTimeID
            End Get
            Set(ByVal value As System.Guid)
                m_SurveryTimeID = value
            End Set
        End Property
        Private m_SurveryTimeID As System.Guid

        ''' <summary>
        ''' DateTime is a value type, so an unset time reads as DateTime.MinValue rather than
        ''' Nothing.
        ''' </summary>
        <DatabaseField("SurveryTime", Length:=16, Type:="datetime", IsPK:=False, IsIdentity:=False)> _
        Public Property SurveryTime() As DateTime
            Get
                Return m_SurveryTime
            End Get
            Set(ByVal value As DateTime)
                m_SurveryTime = value
            End Set
        End Property
        Private m_SurveryTime As DateTime

        ''' <summary>
        ''' Declared as a decimal column of length 12 but held as Double.
        ''' </summary>
        <DatabaseField("RingNumber", Length:=12, Type:="decimal", IsPK:=False, IsIdentity:=False)> _
        Public Property RingNumber() As Double
            Get
                Return m_RingNumber
            End Get
            Set(ByVal value As Double)
                m_RingNumber = value
            End Set
        End Property
        Private m_RingNumber As Double

        ''' <summary>
        ''' An int column held as Int32, so an unset count reads as 0.
        ''' </summary>
        <DatabaseField("SurveryCount", Length:=4, Type:="int", IsPK:=False, IsIdentity:=False)> _
        Public Property SurveryCount() As Int32
            Get
                Return m_SurveryCount
            End Get
            Set(ByVal value As Int32)
                m_SurveryCount = value
            End Set
        End Property
        Private m_SurveryCount As Int32

        <DatabaseField("SurveryTimeRemark", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property SurveryTimeRemark() As String
            Get
                Return m_SurveryTimeRemark
            End Get
            Set(ByVal value As String)
                m_SurveryTimeRemark = value
            End Set
        End Property
        Private m_SurveryTimeRemark As String
        ''' <summary>
        ''' Formats SurveryTime with DateTime.ToString(), so the text follows the current culture;
        ''' the Time properties of the log classes produce the same text.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return SurveryTime.ToString()
        End Function
    End Class
End Namespace
