' Reads and deletes Tunnel_DataInfo measurements, keyed by way ID plus ring number, item ID,
' survey date or time range, and attaches the related tunnel item to results. Every public method
' first checks SharedBLL.LocalLogin. For "1" or "2" it sets SharedBLL.StationWo's type to
' StationDAL.BLL plus this class name and forwards the call by method name; for any other value it
' calls DAL.tunnel_Data. On the local path, query results pass through ExpandProperty or
' ExpandListProperty, and ExpandProperty fills tunnel_ItemInfo using a tunnel_Item business object
' opened on the same connection string.
Imports SoilNET.Framework.Core
Imports StationDAL.Model
Imports StationDAL.DAL


Namespace BLL
    Public Class tunnel_Data
        Inherits BLLBase(Of Tunnel_DataInfo, DAL.tunnel_Data)

#Region " 常用查询 "
        ''' <summary>
        ''' Local results are passed to the base ExpandListProperty before being returned; the
        ''' forwarded result is returned without that step here.
        ''' </summary>
        Public Function GetDataByRingID(ByVal wayID As String, ByVal ringID As Integer) As List(Of Tunnel_DataInfo)
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Return SharedBLL.StationWo.callMethod("GetDataByRingID", wayID, ringID)
            Else
                Return ExpandListProperty(myDal.GetDataByRingID(wayID, ringID))
            End If
        End Function

        ''' <summary>
        ''' Both GetOneData overloads forward under the same name and differ only in argument count.
        ''' Locally, the DAL list is reduced to a single object and then expanded; if that object is
        ''' Nothing, ExpandProperty returns Nothing.
        ''' </summary>
        Public Function GetOneData(ByVal wayID As String, ByVal ringID As Integer, ByVal itemID As String) As Tunnel_DataInfo
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Return SharedBLL.StationWo.callMethod("GetOneData", wayID, ringID, itemID)
            Else
                Return ExpandProperty(GetSingleObjectFromList(myDal.GetOneData(wayID, ringID, itemID)))
            End If
        End Function

        ''' <summary>
        ''' Works like the three-argument form but also passes surveryDate, as a string, to the DAL.
        ''' </summary>
        Public Function GetOneData(ByVal wayID As String, ByVal ringID As Integer, ByVal itemID As String, ByVal surveryDate As String) As Tunnel_DataInfo
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Return SharedBLL.StationWo.callMethod("GetOneData", wayID, ringID, itemID, surveryDate)
            Else
                Return ExpandProperty(GetSingleObjectFromList(myDal.GetOneData(wayID, ringID, itemID, surveryDate)))
            End If
        End Function

        ''' <summary>
        ''' For example, wayID with startRingID 10 and endRingID 20 passes both bounds unchanged to
        ''' the DAL; the range test itself is left to the DAL query.
        ''' </summary>
        Public Function GetDataListByStartRingID(ByVal wayID As String, ByVal startRingID As Integer, ByVal endRingID As Integer) As List(Of Tunnel_DataInfo)
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Return SharedBLL.StationWo.callMethod("GetDataListByStartRingID", wayID, startRingID, endRingID)
            Else
                Return ExpandListProperty(myDal.GetDataListByStartRingID(wayID, startRingID, endRingID))
            End If
        End Function

        ''' <summary>
        ''' The four-argument overload adds itemID before the ring bounds, and the forwarded call
        ''' keeps the same argument order as the signature.
        ''' </summary>
        Public Function GetDataListByStartRingID(ByVal wayID As String, ByVal itemID As String, ByVal startRingID As Integer, ByVal endRingID As Integer) As List(Of Tunnel_DataInfo)
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Return SharedBLL.StationWo.callMethod("GetDataListByStartRingID", wayID, itemID, startRingID, endRingID)
            Else
                Return ExpandListProperty(myDal.GetDataListByStartRingID(wayID, itemID, startRingID, endRingID))
            End If
        End Function
        ''' <summary>
        ''' Start and end times travel as strings, unparsed here, to the DAL or the forwarded call.
        ''' </summary>
        Public Function GetDataListByStartTime(ByVal wayID As String, ByVal startTime As String, ByVal endTime As String) As List(Of Tunnel_DataInfo)
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Return SharedBLL.StationWo.callMethod("GetDataListByStartTime", wayID, startTime, endTime)
            Else
                Return ExpandListProperty(myDal.GetDataListByStartTime(wayID, startTime, endTime))
            End If
        End Function
#End Region
        ''' <summary>
        ''' Nothing is returned in either mode; any value that callMethod produces is discarded.
        ''' </summary>
        Public Sub DeleteRingDataByRingID(ByVal wayID As String, ByVal ringID As Integer)
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                SharedBLL.StationWo.callMethod("DeleteRingDataByRingID", wayID, ringID)
            Else
                myDal.DeleteRingDataByRingID(wayID, ringID)
            End If
        End Sub

        Protected Overrides Function ExpandProperty(obj As Tunnel_DataInfo) As Tunnel_DataInfo
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                ' In forwarding mode the remote ExpandProperty result is stored in lo, and obj is
                ' returned as passed in.
                Dim lo As Tunnel_DataInfo = SharedBLL.StationWo.callMethod("ExpandProperty", obj)
                Return obj
            Else
                ' A missing object stays Nothing, so the SurveryItemID access below is never
                ' reached.
                If obj Is Nothing Then Return Nothing
                ' An empty Guid means there is no linked item, so tunnel_ItemInfo is left
                ' untouched. Otherwise a new tunnel_Item on myDal's connection string loads the
                ' item by ID, which keeps both reads on the same connection string.
                If obj.SurveryItemID <> Guid.Empty Then obj.tunnel_ItemInfo = New BLL.tunnel_Item(myDal.connectionString).GetObjectByID(obj.SurveryItemID)
                Return obj
            End If
        End Function
        '基本操作
        Public Sub New()
            MyBase.New(New DAL.tunnel_Data)

        End Sub
        Public Sub New(ByVal cnnString As String)
            MyBase.New(New DAL.tunnel_Data(cnnString))
        End Sub

#Region "tunnel_Data"

        ''' <summary>
        ''' These key-typed overloads either forward or call the base GetObjectByID, without calling
        ''' ExpandProperty here.
        ''' </summary>
        Public Function Gettunnel_Data(ByVal id As Integer) As Tunnel_DataInfo
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Return SharedBLL.StationWo.callMethod("Gettunnel_Data", id)
            Else
                Return GetObjectByID(id)
            End If
        End Function

        Public Function Gettunnel_Data(ByVal uniqueId As String) As Tunnel_DataInfo
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Return SharedBLL.StationWo.callMethod("Gettunnel_Data", uniqueId)
            Else
                Return GetObjectByID(uniqueId)
            End If
        End Function

        Public Function Gettunnel_Data(ByVal uniqueId As Guid) As Tunnel_DataInfo
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Return SharedBLL.StationWo.callMethod("Gettunnel_Data", uniqueId)
            Else
                Return GetObjectByID(uniqueId)
            End If
        End Function

        Public Function GetAlltunnel_Data() As List(Of Tunnel_DataInfo)
            If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Return SharedBLL.StationWo.callMethod("GetAlltunnel_Data", Nothing)
            Else
                Return GetAllObjects()
            End If

        End Function

#End Region

    End Class
End Namespace
