' Gives callers typed access to SMS_SendSMSInfo records by integer id, by unique id as a string or
' Guid, or as a full list. Every getter first tests LocalLogin. For "1" or "2" it gives StationWo
' a type resolved from "StationDAL.BLL." plus this class's runtime name, then calls, by string, a
' method named exactly like itself with the same arguments. Any other value reads locally through
' the inherited BLLBase helpers, which work on the DAL object handed to the base constructor. On
' the StationWo route, setType has to run before callMethod.
Imports StationDAL.Model
Namespace BLL
Public Class SMS_SendSMS
    Inherits BLLBase(Of SMS_SendSMSInfo, StationDAL.DAL.SMS_SendSMS)

#Region "公共方法"

#Region "扩展方法"



#End Region


#End Region

#Region "构造函数"
    Public Sub New()
        MyBase.New(New StationDAL.DAL.SMS_SendSMS)
    End Sub

    Public Sub New(cnnString As String)
        MyBase.New(New StationDAL.DAL.SMS_SendSMS(cnnString))
    End Sub
#End Region

#Region "对象模型的得到，更新，删除，查询方法"

    ' <summary>
    ''' 根据流水号得到一个 SMS_SendSMS 对象实体,MSSQL向导生成
    ''' </summary>
    Public Function GetSMS_SendSMS(ByVal id As Integer) As SMS_SendSMSInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            ' For this class the built name is "StationDAL.BLL.SMS_SendSMS". Type.GetType returns
            ' Nothing when that name cannot be resolved, and setType then receives Nothing.
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return StationWo.callMethod("GetSMS_SendSMS", New Object() {id})
        Else
            Return GetObjectByID(id)
        End If
    End Function

    ' <summary>
    ''' 根据主键唯一标识得到一个 SMS_SendSMS 对象实体,MSSQL向导生成
    ''' </summary>
    Public Function GetSMS_SendSMS(ByVal uniqueId As String) As SMS_SendSMSInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return StationWo.callMethod("GetSMS_SendSMS", New Object() {uniqueId})
        Else
            Return GetObjectByID(uniqueId)
        End If
    End Function

    '<summary>
    ''' 根据主键唯一标识得到一个 SMS_SendSMS 对象实体,MSSQL向导生成
    ''' </summary>
    Public Function GetSMS_SendSMS(ByVal uniqueId As Guid) As SMS_SendSMSInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return StationWo.callMethod("GetSMS_SendSMS", New Object() {uniqueId})
        Else
            Return GetObjectByID(uniqueId)
        End If
    End Function

    ' <summary>
    ''' 获取所有的 SMS_SendSMS 对象实体,MSSQL向导生成
    ''' </summary>
    Public Function GetAllSMS_SendSMS() As List(Of SMS_SendSMSInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            ' Nothing, not an empty array, is passed as the argument list for this parameterless
            ' call.
            Return StationWo.callMethod("GetAllSMS_SendSMS", Nothing)
        Else
            Return GetAllObjects()
        End If
    End Function

#End Region

End Class
End Namespace
