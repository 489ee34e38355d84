Imports System
Imports SoilNET.Framework.ModelBase.Attributes
Namespace Model

    ''' <summary>
    ''' Inspect_MonthReport object for table [月报表]
    ''' </summary>
    <Serializable()> _
    <DatabaseTableAttribute("Inspect_MonthReport")> _
    Public Class Inspect_MonthReportInfo
        Implements SoilNET.Framework.IDAL.IModelBase
#Region " Private Members "
        ''' <summary>
        ''' A monthly report row in Inspect_MonthReport. Because the class is Serializable, the long
        ''' ntext body goes with every serialized copy.
        ''' </summary>
        Private m_ReportID As Guid
        Private m_ReportNum As String
        Private m_ReportWirter As String
        Private m_Time As DateTime
        Private m_ReportContent As String
        Private m_Memo As String
        Private m_FreshType As Integer
#End Region
        ''' <summary>
        ''' Database Field info: 上报表报告ID
        ''' Original database data type: uniqueidentifier
        ''' Original column length: 16
        ''' Column property IsPK: True        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("ReportID", Length:=16, Type:="uniqueidentifier", IsPK:=True, IsIdentity:=False)> _
        Public Property ReportID() As Guid
            Get
                ' This is the key and is not an identity, so it stays Guid.Empty until a caller
                ' assigns it.
                Return m_ReportID
            End Get
            Set(ByVal value As Guid)
                m_ReportID = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: 月报表报告序列
        ''' Original database data type: nvarchar
        ''' Original column length: 100
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("ReportNum", Length:=100, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property ReportNum() As String
            Get
                Return m_ReportNum
            End Get
            Set(ByVal value As String)
                m_ReportNum = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: 报告编写
        ''' Original database data type: nvarchar
        ''' Original column length: 255
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("ReportWirter", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property ReportWirter() As String
            Get
                ' The column name comes from the attribute string. Renaming the property alone
                ' leaves the mapping on ReportWirter.
                Return m_ReportWirter
            End Get
            Set(ByVal value As String)
                m_ReportWirter = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: 时间
        ''' Original database data type: datetime
        ''' Original column length: 16
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("Time", Length:=16, Type:="datetime", IsPK:=False, IsIdentity:=False)> _
        Public Property Time() As DateTime
            Get
                ' DateTime is a value type, so an unset Time reads as DateTime.MinValue (year 1).
                ' That is below the 1753 lower bound of the SQL Server datetime type.
                Return m_Time
            End Get
            Set(ByVal value As DateTime)
                m_Time = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: 报告内容
        ''' Original database data type: ntext
        ''' Original column length: 16
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("ReportContent", Length:=16, Type:="ntext", IsPK:=False, IsIdentity:=False, IsComplexField:=True)> _
        Public Property ReportContent() As String
            Get
                ' The 16 is not a cap on the text, since ntext holds far longer strings. This is
                ' the only field here flagged IsComplexField.
                Return m_ReportContent
            End Get
            Set(ByVal value As String)
                m_ReportContent = value
            End Set
        End Property
        ''' <summary>
        ''' Database Field info: 备注
        ''' Original database data type: nvarchar
        ''' Original column length: 255
        ''' Column property IsPK: False        Column property IsIdentity: False
        ''' </summary>
        <DatabaseFieldAttribute("Memo", Length:=255, Type:="nvarchar", IsPK:=False, IsIdentity:=False)> _
        Public Property Memo() As String
            Get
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
                ' Reads 0 when unset. The meaning of its values is not defined in this class.
                Return m_FreshType
            End Get
            Set(ByVal value As Integer)
                m_FreshType = value
            End Set
        End Property

    End Class
End Namespace
