' Declares three serializable record classes, each implementing IModelBase and carrying attributes
' that give its table name and, per mapped property, the column name, length, SQL type and key
' flags. Every mapped property is a plain get/set over a private field, with no validation,
' conversion or change tracking. Tunnel_RingInfo also holds an unmapped Tunnel_WayInfo object and
' exposes its name through a read-only property that falls back to an empty string. TunnelInfoInfo
' and TunnelInfomationInfo are flat column holders with no links to the other classes.
Option Explicit On
Imports SoilNET.Framework.ModelBase
Imports SoilNET.Framework.ModelBase.Attributes
Imports System
Namespace Model
''' <summary>
''' Ring record: RingInfoID is the only property flagged IsPK. Unset fields keep their .NET
''' defaults: Guid.Empty for the Guids, 0 for RingID, Nothing for the strings.
''' </summary>
<DatabaseTableAttribute("Tunnel_RingInfo")> _
<Serializable()> _
Public Class Tunnel_RingInfo
    Implements SoilNET.Framework.IDAL.IModelBase

    ''' <summary>
    ''' Flagged IsPK but not IsIdentity, and nothing in this class assigns it, so it stays
    ''' Guid.Empty until a caller sets it.
    ''' </summary>
    Private m_RingInfoID As Guid
    <DatabaseFieldAttribute("RingInfoID", Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> _
    Public Property RingInfoID() As Guid
        Get
            Return m_RingInfoID
        End Get
        Set(ByVal value As Guid)
            m_RingInfoID = value
        End Set
    End Property

    ''' <summary>
    ''' WayID and the Tunnel_WayInfo object below are stored separately. Setting one never changes
    ''' the other, so a caller that needs both must fill each itself.
    ''' </summary>
    Private m_WayID As Guid
    <DatabaseFieldAttribute("WayID", Length:=16, Type:="uniqueidentifier", IsPK:=False, IsIdentity:=False)> _
    Public Property WayID() As Guid
        Get
            Return m_WayID
        End Get
        Set(ByVal value As Guid)
            m_WayID = value
        End Set
    End Property

    ''' <summary>
    ''' RingID is a plain Int32 column, not a key. A new instance holds 0, and nothing here checks
    ''' its range or uniqueness.
    ''' </summary>
    Private m_RingID As System.Int32
    <DatabaseFieldAttribute("RingID", Length:=4, Type:="int", IsPK:=False, IsIdentity:=False)> _
    Public Property RingID() As System.Int32
        Get
            Return m_RingID
        End Get
        Set(ByVal value As System.Int32)
            m_RingID = value
        End Set
    End Property

    ''' <summary>
    ''' StartDate, EndDate, StartTime and EndTime are nvarchar(50) strings, not date types. Whatever
    ''' text the caller assigns is held as-is, with no parsing or format check.
    ''' </summary>
    Private m_StartDate As String
    <DatabaseFieldAttribute("StartDate", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property StartDate() As String
        Get
            Return m_StartDate
        End Get
        Set(ByVal value As String)
            m_StartDate = value
        End Set
    End Property

    Private m_EndDate As String
    <DatabaseFieldAttribute("EndDate", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property EndDate() As String
        Get
            Return m_EndDate
        End Get
        Set(ByVal value As String)
            m_EndDate = value
        End Set
    End Property

    Private m_StartTime As String
    <DatabaseFieldAttribute("StartTime", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property StartTime() As String
        Get
            Return m_StartTime
        End Get
        Set(ByVal value As String)
            m_StartTime = value
        End Set
    End Property

    Private m_EndTime As String
    <DatabaseFieldAttribute("EndTime", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property EndTime() As String
        Get
            Return m_EndTime
        End Get
        Set(ByVal value As String)
            m_EndTime = value
        End Set
    End Property

    ''' <summary>
    ''' DateUp and UpUser are also free-text nvarchar(50) values. This class never fills them
    ''' automatically.
    ''' </summary>
    Private m_DateUp As String
    <DatabaseFieldAttribute("DateUp", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property DateUp() As String
        Get
            Return m_DateUp
        End Get
        Set(ByVal value As String)
            m_DateUp = value
        End Set
    End Property

    Private m_UpUser As String
    <DatabaseFieldAttribute("UpUser", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property UpUser() As String
        Get
            Return m_UpUser
        End Get
        Set(ByVal value As String)
            m_UpUser = value
        End Set
    End Property

    ''' <summary>
    ''' Remark is declared with length 250, wider than the 50 used by the other text columns of this
    ''' class.
    ''' </summary>
    Private m_Remark As String
    <DatabaseFieldAttribute("Remark", Length:=250, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property Remark() As String
        Get
            Return m_Remark
        End Get
        Set(ByVal value As String)
            m_Remark = value
        End Set
    End Property

    ''' <summary>
    ''' This field has no DatabaseFieldAttribute, unlike every other field in the class, so the
    ''' attributes describe no column for it. It is Nothing until a caller assigns a Tunnel_WayInfo.
    ''' </summary>
    Private _Tunnel_WayInfo As Tunnel_WayInfo
    Public Property Tunnel_WayInfo() As Tunnel_WayInfo
        Get
            Return _Tunnel_WayInfo
        End Get
        Set(ByVal value As Tunnel_WayInfo)
            _Tunnel_WayInfo = value
        End Set
    End Property
    ''' <summary>
    ''' Reads through the attached Tunnel_WayInfo and returns its WayName when an object is
    ''' attached. When none is attached it returns String.Empty instead of Nothing. For example, a
    ''' fresh instance yields an empty string, while an attached object whose WayName is Nothing
    ''' yields Nothing.
    ''' </summary>
    Public ReadOnly Property Tunnel_WayInfoName() As String
        Get
            If Not Me.Tunnel_WayInfo Is Nothing Then
                Return Me.Tunnel_WayInfo.WayName
            End If
            Return String.Empty
        End Get
    End Property


End Class


''' <summary>
''' Maps to the TunnelInfo table. None of its properties is flagged IsPK, including id.
''' </summary>
<Serializable()> _
<DatabaseTableAttribute("TunnelInfo")> _
Public Class TunnelInfoInfo
    Implements SoilNET.Framework.IDAL.IModelBase

#Region "Model"

    ''' <summary>
    ''' id is a uniqueidentifier column marked IsPK False and IsIdentity False. It stays Guid.Empty
    ''' unless a caller sets it.
    ''' </summary>
    Private m_id As System.Guid
    <DatabaseFieldAttribute("id", Length:=16, Type:="uniqueidentifier", IsPK:=False, IsIdentity:=False)> _
    Public Property id() As System.Guid
        Get
            Return m_id
        End Get
        Set(ByVal value As System.Guid)
            m_id = value
        End Set
    End Property

    Private m_LineName As String
    <DatabaseFieldAttribute("LineName", Length:=50, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property LineName() As String
        Get
            Return m_LineName
        End Get
        Set(ByVal value As String)
            m_LineName = value
        End Set
    End Property

    ''' <summary>
    ''' StartLoopCount, ProcessLoop and LoopCount are independent Int32 columns that default to 0.
    ''' No rule between them, such as one staying within another, is enforced here.
    ''' </summary>
    Private m_StartLoopCount As System.Int32
    <DatabaseFieldAttribute("StartLoopCount", Length:=4, Type:="int", IsPK:=False, IsIdentity:=False)> _
    Public Property StartLoopCount() As System.Int32
        Get
            Return m_StartLoopCount
        End Get
        Set(ByVal value As System.Int32)
            m_StartLoopCount = value
        End Set
    End Property

    Private m_ProcessLoop As System.Int32
    <DatabaseFieldAttribute("ProcessLoop", Length:=4, Type:="int", IsPK:=False, IsIdentity:=False)> _
    Public Property ProcessLoop() As System.Int32
        Get
            Return m_ProcessLoop
        End Get
        Set(ByVal value As System.Int32)
            m_ProcessLoop = value
        End Set
    End Property

    Private m_LoopCount As System.Int32
    <DatabaseFieldAttribute("LoopCount", Length:=4, Type:="int", IsPK:=False, IsIdentity:=False)> _
    Public Property LoopCount() As System.Int32
        Get
            Return m_LoopCount
        End Get
        Set(ByVal value As System.Int32)
            m_LoopCount = value
        End Set
    End Property

    ''' <summary>
    ''' Memon is declared as ntext with Length 16, while the property itself is an ordinary string
    ''' of any length.
    ''' </summary>
    Private m_Memon As String
    <DatabaseFieldAttribute("Memon", Length:=16, Type:="ntext", IsPK:=False, IsIdentity:=False)> _
    Public Property Memon() As String
        Get
            Return m_Memon
        End Get
        Set(ByVal value As String)
            m_Memon = value
        End Set
    End Property

#End Region

End Class

''' <summary>
''' Maps to the TunnelInfomation table, keyed by TunnelID. Every text column in it is declared
''' nvarchar(255).
''' </summary>
<Serializable()> _
<DatabaseTableAttribute("TunnelInfomation")> _
Public Class TunnelInfomationInfo
    Implements SoilNET.Framework.IDAL.IModelBase

#Region "Model"

    ''' <summary>
    ''' TunnelID is the only IsPK property of this class, with IsIdentity False. A new instance
    ''' holds Guid.Empty until a caller sets it.
    ''' </summary>
    Private m_TunnelID As Guid
    <DatabaseFieldAttribute("TunnelID", Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> _
    Public Property TunnelID() As Guid
        Get
            Return m_TunnelID
        End Get
        Set(ByVal value As Guid)
            m_TunnelID = value
        End Set
    End Property

    Private m_ProgramName As String
    <DatabaseFieldAttribute("ProgramName", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property ProgramName() As String
        Get
            Return m_ProgramName
        End Get
        Set(ByVal value As String)
            m_ProgramName = value
        End Set
    End Property

    Private m_TunnelName As String
    <DatabaseFieldAttribute("TunnelName", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property TunnelName() As String
        Get
            Return m_TunnelName
        End Get
        Set(ByVal value As String)
            m_TunnelName = value
        End Set
    End Property

    ''' <summary>
    ''' TunnelStatus is free text, so no fixed set of status values is enforced by this class.
    ''' </summary>
    Private m_TunnelStatus As String
    <DatabaseFieldAttribute("TunnelStatus", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property TunnelStatus() As String
        Get
            Return m_TunnelStatus
        End Get
        Set(ByVal value As String)
            m_TunnelStatus = value
        End Set
    End Property

    Private m_TunnelAddr As String
    <DatabaseFieldAttribute("TunnelAddr", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property TunnelAddr() As String
        Get
            Return m_TunnelAddr
        End Get
        Set(ByVal value As String)
            m_TunnelAddr = value
        End Set
    End Property

    ''' <summary>
    ''' InspectComp and wardshipComp are independent free-text columns, each limited by its declared
    ''' length of 255.
    ''' </summary>
    Private m_InspectComp As String
    <DatabaseFieldAttribute("InspectComp", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property InspectComp() As String
        Get
            Return m_InspectComp
        End Get
        Set(ByVal value As String)
            m_InspectComp = value
        End Set
    End Property

    Private m_wardshipComp As String
    <DatabaseFieldAttribute("wardshipComp", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property wardshipComp() As String
        Get
            Return m_wardshipComp
        End Get
        Set(ByVal value As String)
            m_wardshipComp = value
        End Set
    End Property

    Private m_TunnelInnerPathway As String
    <DatabaseFieldAttribute("TunnelInnerPathway", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property TunnelInnerPathway() As String
        Get
            Return m_TunnelInnerPathway
        End Get
        Set(ByVal value As String)
            m_TunnelInnerPathway = value
        End Set
    End Property

    Private m_TunnelOutPathway As String
    <DatabaseFieldAttribute("TunnelOutPathway", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property TunnelOutPathway() As String
        Get
            Return m_TunnelOutPathway
        End Get
        Set(ByVal value As String)
            m_TunnelOutPathway = value
        End Set
    End Property

    ''' <summary>
    ''' This and the burial-depth and station-distance properties that follow are strings, so
    ''' numeric measurements are held as text with no unit, parsing or range check.
    ''' </summary>
    Private m_DistanceOfTwoTunnel As String
    <DatabaseFieldAttribute("DistanceOfTwoTunnel", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property DistanceOfTwoTunnel() As String
        Get
            Return m_DistanceOfTwoTunnel
        End Get
        Set(ByVal value As String)
            m_DistanceOfTwoTunnel = value
        End Set
    End Property

    Private m_BuryDepthOfUpTunnel As String
    <DatabaseFieldAttribute("BuryDepthOfUpTunnel", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property BuryDepthOfUpTunnel() As String
        Get
            Return m_BuryDepthOfUpTunnel
        End Get
        Set(ByVal value As String)
            m_BuryDepthOfUpTunnel = value
        End Set
    End Property

    Private m_BuryDepthOfDownTunnel As String
    <DatabaseFieldAttribute("BuryDepthOfDownTunnel", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property BuryDepthOfDownTunnel() As String
        Get
            Return m_BuryDepthOfDownTunnel
        End Get
        Set(ByVal value As String)
            m_BuryDepthOfDownTunnel = value
        End Set
    End Property

    Private m_DisOfStationAndUpTunnel As String
    <DatabaseFieldAttribute("DisOfStationAndUpTunnel", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property DisOfStationAndUpTunnel() As String
        Get
            Return m_DisOfStationAndUpTunnel
        End Get
        Set(ByVal value As String)
            m_DisOfStationAndUpTunnel = value
        End Set
    End Property

    Private m_DisOfStationAndDownTunnel As String
    <DatabaseFieldAttribute("DisOfStationAndDownTunnel", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property DisOfStationAndDownTunnel() As String
        Get
            Return m_DisOfStationAndDownTunnel
        End Get
        Set(ByVal value As String)
            m_DisOfStationAndDownTunnel = value
        End Set
    End Property

    ''' <summary>
    ''' MEMO is nvarchar(255) here, unlike the ntext Memon column of TunnelInfoInfo.
    ''' </summary>
    Private m_MEMO As String
    <DatabaseFieldAttribute("MEMO", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
    Public Property MEMO() As String
        Get
            Return m_MEMO
        End Get
        Set(ByVal value As String)
            m_MEMO = value
        End Set
    End Property

#End Region

End Class


End Namespace
