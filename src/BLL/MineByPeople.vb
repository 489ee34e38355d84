' Gives business-layer access to MineByPeopleInfo records, switching on SharedBLL.LocalLogin as
' LocateSurveryItem does. With "1" or "2", each lookup forwards its method name and arguments to
' the SharedBLL.StationWo proxy and casts the result. Otherwise it reads through BLLBase or the
' DAL.MineByPeople data object. Date arguments are turned into bytes with SharedBLL.Serializer
' before a remote call, while integer, string and Guid arguments go as they are. ExpandProperty
' returns its input, so no related entities are ever attached.
Imports StationDAL.Model
Imports StationDAL.DAL

Namespace BLL

''' <summary>
''' Binds BLLBase to MineByPeopleInfo and DAL.MineByPeople.
''' </summary>
Public Class MineByPeople
    Inherits BLLBase(Of MineByPeopleInfo, DAL.MineByPeople)

#Region "Constructor"


    Public Sub New()

        MyBase.New(New DAL.MineByPeople)

    End Sub

    ''' <summary>
    ''' The given connection string is handed to the data object, so every local query here uses
    ''' that database.
    ''' </summary>
    Public Sub New(ByVal cnnString As String)

        MyBase.New(New DAL.MineByPeople(cnnString))

    End Sub

#End Region

    ''' <summary>
    ''' BLLBase requires this override. It returns obj untouched, including Nothing, so any
    ''' expansion through the base helpers adds nothing.
    ''' </summary>
    Protected Overrides Function ExpandProperty(ByVal obj As Model.MineByPeopleInfo) As StationDAL.Model.MineByPeopleInfo
        Return obj
    End Function

#Region "Method"
    Public Function GetMineByPeople(ByVal id As Integer) As MineByPeopleInfo

        ' "1" and "2" select remote mode. Any other value reads locally.
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Dim obj As Object = SharedBLL.StationWo.callMethod("GetMineByPeople", id)
            Dim localObj As MineByPeopleInfo = CType(obj, MineByPeopleInfo)
            Return localObj
        End If

        ' In local mode the record comes from BLLBase unchanged, since ExpandProperty does nothing
        ' here.
        Return MyBase.GetObjectByID(id)

    End Function

    Public Function GetMineByPeople(ByVal uniqueId As String) As MineByPeopleInfo
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Dim obj As Object = SharedBLL.StationWo.callMethod("GetMineByPeople", uniqueId)
            Dim localObj As MineByPeopleInfo = CType(obj, MineByPeopleInfo)
            Return localObj
        End If

        Return MyBase.GetObjectByID(uniqueId)
    End Function

    Public Function GetMineByPeople(ByVal uniqueId As Guid) As MineByPeopleInfo

        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Dim obj As Object = SharedBLL.StationWo.callMethod("GetMineByPeople", uniqueId)
            Dim localObj As MineByPeopleInfo = CType(obj, MineByPeopleInfo)
            Return localObj
        End If

        Return MyBase.GetObjectByID(uniqueId)

    End Function

    Public Function GetAllMineByPeople() As List(Of MineByPeopleInfo)

        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            ' Nothing is passed as the argument because the remote method takes no parameters.
            Dim obj As Object = SharedBLL.StationWo.callMethod("GetAllMineByPeople", Nothing)
            Dim localObj As List(Of MineByPeopleInfo) = CType(obj, List(Of MineByPeopleInfo))
            Return localObj
        End If

        Return MyBase.GetAllObjects

    End Function

    ''' <summary>
    ''' 列表(从blockID 字段排序)
    ''' block 是个矿坑编号 然后进行枚举 排序
    ''' </summary>
    Public Function GetAllBlockIDlistDESC(ByVal BlockID As Integer) As List(Of MineByPeopleInfo)
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            ' BlockID is an Integer and goes to the proxy without conversion.
            Dim obj As Object = SharedBLL.StationWo.callMethod("GetAllBlockIDlistDESC", BlockID)
            Dim localObj As List(Of MineByPeopleInfo) = CType(obj, List(Of MineByPeopleInfo))
            Return localObj
        End If

        ' The ordering described in the summary is done by the DAL method. This layer only passes
        ' BlockID through.
        Return myDal.GetAllBlockIDlistDESC(BlockID)
    End Function

    ''' <summary>
    ''' 列表(最后调查时间顺序排序)
    ''' </summary>
    Public Function GetAllByTimeDESC(ByVal Time As Date) As List(Of MineByPeopleInfo)

        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            ' The Date is serialized before sending, unlike the integer arguments, so the remote
            ' GetAllByTimeDESC receives a byte array rather than a Date.
            Dim timeBytes() As Byte = SharedBLL.Serializer(Time)
            Dim obj As Object = SharedBLL.StationWo.callMethod("GetAllByTimeDESC", timeBytes)
            Dim localObj As List(Of MineByPeopleInfo) = CType(obj, List(Of MineByPeopleInfo))
            Return localObj
        End If

        ' The local path hands the Date to the DAL directly, with no serialization.
        Return myDal.GetAllByTimeDESC(Time)
    End Function

    ''' <summary>
    '''根据矿坑ID 和 时间顺序排序 来列表 
    ''' </summary>
    Public Function GetAllByBlockAndTimeDESC(ByVal BlockID As Integer, ByVal Time As Date) As List(Of MineByPeopleInfo)
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            ' The arguments are mixed: BlockID goes as an Integer and Time as bytes, in this
            ' method's parameter order.
            Dim timeBytes() As Byte = SharedBLL.Serializer(Time)
            Dim obj As Object = SharedBLL.StationWo.callMethod("GetAllByBlockAndTimeDESC", BlockID, timeBytes)
            Dim localObj As List(Of MineByPeopleInfo) = CType(obj, List(Of MineByPeopleInfo))
            Return localObj
        End If

        ' Filtering by block and ordering by time are both done by the DAL.
        Return myDal.GetAllByBlockAndTimeDESC(BlockID, Time)
    End Function

#End Region

End Class

End Namespace
