' Reads SupportDataInfo records and support classifications, the latter by name as a list or as a
' DataTable of all entries. Each method checks LocalLogin. For "1" or "2" it sets StationWo's type
' to the one named "StationDAL.BLL." plus this class's runtime name, then invokes a method with
' the same name by string. For any other value it reads locally through myDal or the inherited
' BLLBase helpers, which use the DAL created in a constructor.
Imports StationDAL.Model
Imports StationDAL.DAL
Imports Model = StationDAL.Model
Imports System.Collections.Generic
Namespace BLL
Public Class SupportData
    Inherits BLLBase(Of SupportDataInfo, StationDAL.DAL.SupportData)
#Region "GetModel"
    ''' <summary>
    ''' 获取支撑物分类
    ''' </summary>
    ''' <param name="name">分类名称</param>
    ''' <returns></returns>
    Public Function GetSupportByName(name As String) As List(Of Model.SupportDataInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            ' name is forwarded without any check and returned as a list, so more than one match
            ' can come back.
            Return StationWo.callMethod("GetSupportByName", New Object() {name})
        Else
            Return myDal.GetSupportByName(name)
        End If
    End Function
#End Region
#Region "GetGrid"
    ' <summary>
    ''' 获取所有的支撑物分类
    ''' </summary>
    Public Function getAllSupportList() As DataTable
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            ' The forwarded string keeps this method's lower-case "getAllSupportList" spelling,
            ' while the local branch below calls the DAL's GetAllSupportList. Both routes return
            ' an untyped DataTable, not SupportDataInfo objects.
            Return StationWo.callMethod("getAllSupportList", Nothing)
        Else
            Return myDal.GetAllSupportList()
        End If
    End Function
#End Region
#Region "构造函数"
    Public Sub New()
        MyBase.New(New StationDAL.DAL.SupportData)
    End Sub

    Public Sub New(cnnString As String)
        ' The connection string is passed to the SupportData DAL constructor, and local reads in
        ' this class then use that DAL.
        MyBase.New(New StationDAL.DAL.SupportData(cnnString))
    End Sub
#End Region
#Region "对象模型的得到，更新，删除，查询方法"

    ' <summary>
    ''' 根据流水号得到一个 SupportData 对象实体,MSSQL向导生成
    ''' </summary>
    Public Function GetSupportData(ByVal id As Integer) As SupportDataInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return StationWo.callMethod("GetSupportData", New Object() {id})
        Else
            Return GetObjectByID(id)
        End If

    End Function

    ' <summary>
    ''' 根据主键唯一标识得到一个 SupportData 对象实体,MSSQL向导生成
    ''' </summary>
    Public Function GetSupportData(ByVal uniqueId As String) As SupportDataInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return StationWo.callMethod("GetSupportData", New Object() {uniqueId})
        Else
            Return GetObjectByID(uniqueId)
        End If

    End Function
    '<summary>
    ''' 根据主键唯一标识得到一个 SupportData 对象实体,MSSQL向导生成
    ''' </summary>
    Public Function GetSupportData(ByVal uniqueId As Guid) As SupportDataInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return StationWo.callMethod("GetSupportData", New Object() {uniqueId})
        Else
            ' The integer, String and Guid overloads all end in GetObjectByID locally and forward
            ' the same name remotely, differing only in the argument's type.
            Return GetObjectByID(uniqueId)
        End If

    End Function

    ' <summary>
    ''' 获取所有的 SupportData 对象实体,MSSQL向导生成
    ''' </summary>
    Public Function GetAllSupportData() As List(Of SupportDataInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            ' Nothing is passed as the argument list for this parameterless call.
            Return StationWo.callMethod("GetAllSupportData", Nothing)
        Else
            Return GetAllObjects()
        End If

    End Function

#End Region

End Class
End Namespace
