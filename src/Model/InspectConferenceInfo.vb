Imports System
Imports SoilNET.Framework.ModelBase.Attributes
Namespace Model

    ''' <summary>
    ''' InspectConference object for table [InspectConference]
    ''' </summary>
    <Serializable()> _
    <DatabaseTableAttribute("InspectConference")> _
    Public Class InspectConferenceInfo
        Implements SoilNET.Framework.IDAL.IModelBase
#Region " Private Members "
        ''' <summary>
        ''' A meeting record in InspectConference. Because the class is Serializable, the ntext
        ''' Content is included whenever an instance is serialized.
        ''' </summary>
        Private m_ConferenceInfoID As Guid
        Private m_ConferenceNum As String
        Private m_ConferenceName As String
        Private m_Time As DateTime
        Private m_ConferenceType As String
        Private m_Content As String
        Private m_Memo As String
        Private m_FreshType As Integer
#End Region
        ''' <summary>
        ''' Database Field info: ConferenceInfoID
        ''' Original database data type: uniqueidentifier
        ''' Original column length: 16
        ''' Column property IsPK: True        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("ConferenceInfoID", Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> _
        Public Property ConferenceInfoID() As Guid
            Get
                ' This is the key and is not an identity, so it stays Guid.Empty until a caller
                ' assigns it.
                Return m_ConferenceInfoID
            End Get
            Set(ByVal value As Guid)
                m_ConferenceInfoID = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: ConferenceNum
        ''' Original database data type: nvarchar
        ''' Original column length: 100
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("ConferenceNum", Length:=100, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property ConferenceNum() As String
            Get
                ' Free text of up to 100 characters, not a number, so "10" sorts before "9".
                Return m_ConferenceNum
            End Get
            Set(ByVal value As String)
                m_ConferenceNum = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: ConferenceName
        ''' Original database data type: nvarchar
        ''' Original column length: 255
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("ConferenceName", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property ConferenceName() As String
            Get
                Return m_ConferenceName
            End Get
            Set(ByVal value As String)
                m_ConferenceName = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: Time
        ''' Original database data type: datetime
        ''' Original column length: 16
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("Time", Length:=16, Type:="datetime", IsPK:=False, IsIdentity:=False)> _
        Public Property Time() As DateTime
            Get
                ' Unset, this reads as DateTime.MinValue, below the datetime column's lower bound
                ' of 1753.
                Return m_Time
            End Get
            Set(ByVal value As DateTime)
                m_Time = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: ConferenceType
        ''' Original database data type: nvarchar
        ''' Original column length: 100
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("ConferenceType", Length:=100, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property ConferenceType() As String
            Get
                ' Stored as free text of up to 100 characters. No list of allowed values is kept
                ' in this class.
                Return m_ConferenceType
            End Get
            Set(ByVal value As String)
                m_ConferenceType = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: Content
        ''' Original database data type: ntext
        ''' Original column length: 16
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("Content", Length:=16, Type:="ntext", IsPK:=False, IsIdentity:=False, IsComplexField:=True)> _
        Public Property Content() As String
            Get
                ' The 16 is not a cap on the text, since ntext holds long text. This field is
                ' flagged IsComplexField.
                Return m_Content
            End Get
            Set(ByVal value As String)
                m_Content = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: Memo
        ''' Original database data type: nvarchar
        ''' Original column length: 255
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("Memo", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property Memo() As String
            Get
                ' The column allows 255 characters, but the setter stores longer strings without a
                ' check.
                Return m_Memo
            End Get
            Set(ByVal value As String)
                m_Memo = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: FreshType
        ''' Original database data type: int
        ''' Original column length: 4
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("FreshType", Length:=4, Type:="int", IsPK:=False, IsIdentity:=False)> _
        Public Property FreshType() As Integer
            Get
                ' Reads 0 when unset, because an Integer cannot hold Nothing.
                Return m_FreshType
            End Get
            Set(ByVal value As Integer)
                m_FreshType = value
            End Set
        End Property

    End Class
End Namespace
