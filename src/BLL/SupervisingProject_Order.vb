' Reads SupervisingProject_OrderInfo records by order number, by integer id, by unique id as a
' string or Guid, or all at once. Each method branches on LocalLogin. The values "1" and "2" send
' the call to StationWo under the method's own name, after setType has been given the type
' resolved from this class's runtime name. Every other value queries locally, either through myDal
' or through the BLLBase helpers. The DAL object built in a constructor, with or without a
' connection string, is the one passed to the base class for that local path.
Imports Model = StationDAL.Model
Imports DataAccess = StationDAL.DAL
Imports StationDAL.Model
Imports StationDAL.DAL
Imports System.Collections.Generic

Namespace BLL
Public Class SupervisingProject_Order

    Inherits BLLBase(Of SupervisingProject_OrderInfo, StationDAL.DAL.SupervisingProject_Order)


#Region "GetModel"

    ' <summary>
    ''' 根据流水号得到一个 SupervisingProject_Order 对象实体,DAL向导生成
    ''' </summary>
    ' <param name="orderNum"></param>
    Public Function GetSupervisingProjectOrder(orderNum As String) As SupervisingProject_OrderInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            ' This string must stay identical to the method's own name. Renaming the method
            ' without changing the string would send the StationWo call to a different name or a
            ' missing one.
            Return StationWo.callMethod("GetSupervisingProjectOrder", New Object() {orderNum})
        Else
            ' The DAL lookup by order number goes through GetSingleObjectFromList, so this method
            ' returns one SupervisingProject_OrderInfo rather than the DAL's raw result.
            Return GetSingleObjectFromList(myDal.GetSupervisingProjectOrder(orderNum))
        End If
    End Function

#End Region

#Region "构造函数"
    Public Sub New()
        MyBase.New(New StationDAL.DAL.SupervisingProject_Order)
    End Sub

    Public Sub New(cnnString As String)
        ' The connection string is passed to the DAL constructor, so the local branch of every
        ' method in this class uses the DAL built with it.
        MyBase.New(New StationDAL.DAL.SupervisingProject_Order(cnnString))
    End Sub
#End Region

#Region "对象模型的得到，更新，删除，查询方法"

    ' <summary>
    ''' 根据流水号得到一个 SupervisingProject_Order 对象实体,MSSQL向导生成
    ''' </summary>
    Public Function GetSupervisingProject_Order(ByVal id As Integer) As SupervisingProject_OrderInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return StationWo.callMethod("GetSupervisingProject_Order", New Object() {id})
        Else
            Return GetObjectByID(id)
        End If
    End Function

    ' <summary>
    ''' 根据主键唯一标识得到一个 SupervisingProject_Order 对象实体,MSSQL向导生成
    ''' </summary>
    Public Function GetSupervisingProject_Order(ByVal uniqueId As String) As SupervisingProject_OrderInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return StationWo.callMethod("GetSupervisingProject_Order", New Object() {uniqueId})
        Else
            Return GetObjectByID(uniqueId)
        End If
    End Function

    '<summary>
    ''' 根据主键唯一标识得到一个 SupervisingProject_Order 对象实体,MSSQL向导生成
    ''' </summary>
    Public Function GetSupervisingProject_Order(ByVal uniqueId As Guid) As SupervisingProject_OrderInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            ' All three overloads forward the same name, "GetSupervisingProject_Order". On this
            ' route the only difference between them is the runtime type of the one element in the
            ' argument array: Integer, String or Guid.
            Return StationWo.callMethod("GetSupervisingProject_Order", New Object() {uniqueId})
        Else
            Return GetObjectByID(uniqueId)
        End If
    End Function

    ' <summary>
    ''' 获取所有的 SupervisingProject_Order 对象实体,MSSQL向导生成
    ''' </summary>
    Public Function GetAllSupervisingProject_Order() As List(Of SupervisingProject_OrderInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            ' No arguments are needed, so Nothing is passed instead of an object array.
            Return StationWo.callMethod("GetAllSupervisingProject_Order", Nothing)
        Else
            Return GetAllObjects()
        End If
    End Function

#End Region

End Class
End Namespace
