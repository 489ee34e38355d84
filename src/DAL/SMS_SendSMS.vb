' A data access class for SMS_SendSMSInfo that declares only two constructors, one of which passes
' a connection string to SQLBase. All reading and writing comes from the parent.
Imports StationDAL.Model
Imports StationDAL.IDAL
Imports System.Data.SqlClient
Imports SoilNET.Framework.SQLServerDAL
Imports SoilNET.Framework.Helper

Namespace DAL
Public Class SMS_SendSMS
    Inherits SoilNET.Framework.SQLServerDAL.SQLBase(Of Model.SMS_SendSMSInfo)
    Implements IDAL.ISMS_SendSMS

#Region "构造函数"
    Public Sub New(ByVal cnnString As String)
        MyBase.New(cnnString)
    End Sub

    Public Sub New()

    End Sub
#End Region

End Class
End Namespace
