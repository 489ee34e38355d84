' Serves shield ring data (dig line names, per-line ring tables and rings by key) through either
' the remote worker or the local DAL. As in the other BLL classes, LocalLogin "1" or "2" makes
' each method point SharedBLL.StationWo at StationDAL.BLL.ShieldRing and call the same-named
' method. Any other value goes to myDal or the BLLBase lookups. The line-and-time query differs:
' its DateTime is serialized to bytes before the remote call, and its local branch calls a DAL
' method with a different name.
Imports StationDAL.Model

Namespace BLL
    Public Class ShieldRing
        Inherits BLLBase(Of ShieldRingInfo, StationDAL.DAL.ShieldRing)

        Public Function GetDigLineName() As List(Of String)
            If LocalLogin = "1" Or LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Dim result As Object = SharedBLL.StationWo.callMethod("GetDigLineName")
                Return DirectCast(result, List(Of String))
            Else
                ' Returns the DAL's list as is, with no sorting or de-duplication here.
                Return myDal.GetDigLineName()
            End If
        End Function
        Public Function GetShieldRingData(ByVal digLineName As String) As DataTable
            If LocalLogin = "1" Or LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                ' The line name is forwarded unchanged; a Nothing name is passed on as Nothing.
                Dim result As Object = SharedBLL.StationWo.callMethod("GetShieldRingData", digLineName)
                Return DirectCast(result, DataTable)
            Else
                Return myDal.GetShieldRingData(digLineName)
            End If
        End Function
        Public Function GetShieldRingDataByLineAndTime(ByVal digLineName As String, ByVal time As DateTime) As List(Of ShieldRingInfo)
            If LocalLogin = "1" Or LocalLogin = "2" Then
                '需要传输时间参数
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                ' This is the only method that converts an argument before the remote call. The
                ' DateTime goes through SharedBLL.Serializer and travels as a byte array, while
                ' strings, integers and Guids elsewhere are passed directly.
                Dim timeBytes As Byte() = SharedBLL.Serializer(time)
                ' The remote method name matches this method, not the DAL's
                ' GetShieldRingDataByLineAndName used below, so renaming either side affects only
                ' one branch.
                Dim result As Object = SharedBLL.StationWo.callMethod("GetShieldRingDataByLineAndTime", digLineName, timeBytes)
                Return DirectCast(result, List(Of ShieldRingInfo))
            Else
                ' Locally the DateTime is handed over as a value, not serialized.
                Return myDal.GetShieldRingDataByLineAndName(digLineName, time)
            End If
        End Function
        ''' <summary>
        ''' 创建一个新的盾环
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            ' Uses the DAL's parameterless constructor and its default connection.
            MyBase.New(New StationDAL.DAL.ShieldRing)
        End Sub
        Public Sub New(ByVal cnnString As String)
            ' The given connection string goes to the DAL used by every local branch.
            MyBase.New(New StationDAL.DAL.ShieldRing(cnnString))
        End Sub
#Region "Public Method"
        ''' <summary>
        ''' 根据提供的编号加载一份数据
        ''' </summary>
        ''' <param name="id">盾环编号</param>
        ''' <returns>成功返回加载好的盾环对象，否则返回空值</returns>

        Public Function GetShieldRing(ByVal id As Integer) As StationDAL.Model.ShieldRingInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                ' The three GetShieldRing overloads share one remote name and differ only by key
                ' type.
                Dim result As Object = SharedBLL.StationWo.callMethod("GetShieldRing", id)
                Return DirectCast(result, StationDAL.Model.ShieldRingInfo)
            Else
                ' A failed load returns Nothing, as the summary states, and both branches pass
                ' that through.
                Return MyBase.GetObjectByID(id)
            End If
        End Function
        Public Function GetShieldRing(ByVal uniqueId As String) As StationDAL.Model.ShieldRingInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Dim result As Object = SharedBLL.StationWo.callMethod("GetShieldRing", uniqueId)
                Return DirectCast(result, StationDAL.Model.ShieldRingInfo)
            Else
                Return MyBase.GetObjectByID(uniqueId)
            End If
        End Function
        Public Function GetShieldRing(ByVal uniqueId As System.Guid) As StationDAL.Model.ShieldRingInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Dim result As Object = SharedBLL.StationWo.callMethod("GetShieldRing", uniqueId)
                Return DirectCast(result, StationDAL.Model.ShieldRingInfo)
            Else
                Return MyBase.GetObjectByID(uniqueId)
            End If
        End Function

        ''' <summary>
        ''' 获取所有的盾环(无缓存处理)
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetAllShieldRing() As List(Of StationDAL.Model.ShieldRingInfo)
            If LocalLogin = "1" Or LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Dim result As Object = SharedBLL.StationWo.callMethod("GetAllShieldRing")
                Return DirectCast(result, System.Collections.Generic.List(Of StationDAL.Model.ShieldRingInfo))
            Else
                ' The full list comes from BLLBase with no caching, as the summary notes.
                Return MyBase.GetAllObjects()
            End If
        End Function
#End Region
    End Class
End Namespace
