' Answers sync-status questions by pairing client calls with server-side methods.
' GetServerLocalTime and GetServerDelete always call through SharedBLL.StationWo under the names
' ServerLocalTime and GetServerSynDelete, and those methods read through this class's data-access
' object. GetServerSynTable and GetLocalSynTable go remote only when LocalLogin is "1" or "2".
' IsSynComplete and IsComplete combine a remote server read with a local read on the caller's
' connection string. Each remote call first runs setType so StationWo targets the StationDAL.BLL
' type named after this class.
Imports StationDAL.Model
Imports StationDAL.DAL
Imports StationDAL.BLL

Namespace BLL
    Public Class Syn_table
        Inherits BLLBase(Of Syn_tableInfo, StationDAL.DAL.Syn_table)


        Public Overloads Function GetServerLocalTime() As DataSet
            ' There is no LocalLogin check here. setType must come before callMethod on every
            ' call, because every class in this layer retargets the same SharedBLL.StationWo.
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Dim result As DataSet
            result = SharedBLL.StationWo.callMethod("ServerLocalTime", Nothing)
            Return result
        End Function


        ''' <summary>
        ''' With a table list, the list is serialized to bytes and sent as the only call argument. A
        ''' Nothing list falls back to the same call the parameterless overload makes.
        ''' </summary>
        Public Overloads Function GetServerLocalTime(ByVal tablename As ArrayList) As DataSet
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Dim result As DataSet
            If tablename Is Nothing Then
                result = SharedBLL.StationWo.callMethod("ServerLocalTime", Nothing)
                Return result
            Else
                Dim tablenameBytes As Byte()
                tablenameBytes = Serializer(tablename)
                result = SharedBLL.StationWo.callMethod("ServerLocalTime", New Object() {tablenameBytes})
                Return result
            End If

        End Function

        Public Function GetServerSynTable() As DataSet
            ' A LocalLogin of "1" or "2" sends the request through StationWo. Any other value,
            ' including empty, reads directly through the local data-access object.
            If LocalLogin = "1" Or LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Dim result As DataSet
                result = SharedBLL.StationWo.callMethod("GetServerSynTable", Nothing)
                Return result
            Else
                Return myDal.GetServerSynTable()
            End If

        End Function

        Public Function GetLocalSynTable(ByVal connstring As String) As DataSet
            If LocalLogin = "1" Or LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Dim result As DataSet
                result = SharedBLL.StationWo.callMethod("GetLocalSynTable", connstring)
                Return result
            Else
                Return myDal.GetLocalSynTable(connstring)
            End If

        End Function

        ''' <summary>
        ''' These are the server-side targets reached by the name "ServerLocalTime" in
        ''' GetServerLocalTime, and they read through this instance's data-access object.
        ''' </summary>
        Public Function ServerLocalTime() As DataSet
            Return myDal.GetServerLocalTime()
        End Function


        Public Function ServerLocalTime(ByVal tablename As ArrayList) As DataSet
            Return myDal.GetServerLocalTime(tablename)
        End Function


        Public Function GetLocalTime(ByVal connstring As String) As DataSet
            Return myDal.GetLocalTime(connstring)
        End Function


        Public Function GetLocalTime(ByVal connstring As String, ByVal tablename As ArrayList) As DataSet
            Return myDal.GetLocalTime(connstring, tablename)
        End Function


        ''' <summary>
        ''' Returns True only when the string form of the remotely fetched server result equals that
        ''' of the local result read through connstring.
        ''' </summary>
        Public Function IsSynComplete(ByVal connstring As String) As Boolean
            If GetServerDelete.ToString = GetLocalSynDelete(connstring).ToString Then
                Return True
            Else
                Return False
            End If

        End Function

        '增加判断单表同步时间
        '返回3种状态，3表示不能同步，1表示不需要同步，2表示需要同步
        Public Function IsComplete(ByVal connstring As String, ByVal table As ArrayList) As Integer
            ' Server values come back remotely and client values locally. In both tables, column 0
            ' holds the value compared with CLng and column 1 holds the key that pairs rows.
            Dim serv As DataSet = Me.GetServerLocalTime(table)
            Dim client As DataSet
            client = Me.GetLocalTime(connstring, table)

            ' Rows.Count is an Integer, so comparing it with Nothing compares it with 0. An empty
            ' server table therefore yields 3 before any client row is read.
            If serv.Tables(0).Rows.Count = Nothing Then
                Return 3
            End If

            ' Keying the server table on column 1 lets Rows.Find look rows up by that value.
            ' Duplicate or null values in that column make this assignment throw.
            serv.Tables(0).PrimaryKey = New DataColumn() {serv.Tables(0).Columns(1)}


            For i As Integer = 0 To client.Tables(0).Rows.Count - 1

                ' This is the fast path for when both tables hold the same key at the same index.
                ' The index guard keeps a longer client table from reading past the server rows.
                If i < serv.Tables(0).Rows.Count AndAlso client.Tables(0).Rows(i)(1).ToString() = serv.Tables(0).Rows(i)(1).ToString() Then
                    ' Example: a client value of 100 against a server value of 120 for the same
                    ' key returns 2 at once. Equal or larger client values let the loop continue.
                    If CLng(client.Tables(0).Rows(i)(0).ToString()) < CLng(serv.Tables(0).Rows(i)(0).ToString()) Then

                        Return 2
                    End If
                Else
                    ' A client key with no server row is skipped and cannot trigger a sync.
                    If serv.Tables(0).Rows.Find(client.Tables(0).Rows(i)(1)) Is Nothing OrElse serv.Tables(0).Rows.Find(client.Tables(0).Rows(i)(1))(0) Is Nothing Then

                    Else

                        If CLng(client.Tables(0).Rows(i)(0).ToString()) < CLng(serv.Tables(0).Rows.Find(client.Tables(0).Rows(i)(1))(0).ToString()) Then

                            Return 2
                        End If
                    End If

                End If

            Next
            ' Reached when no client value is behind its server value, including when the client
            ' table is empty. Server keys absent from the client table are never examined.
            Return 1
        End Function

        Public Function GetServerDelete() As Object
            SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            Dim result As Object
            result = SharedBLL.StationWo.callMethod("GetServerSynDelete", Nothing)
            Return result
        End Function

        Public Function GetServerSynDelete() As Object

            Return myDal.GetServerSynDelete()
        End Function

        Public Function GetLocalSynDelete(ByVal connstring As String) As Object
            Return myDal.GetLocalSynDelete(connstring)
        End Function

        Sub New()
            MyBase.New(New StationDAL.DAL.Syn_table())
        End Sub
        Sub New(ByVal cnnString As String)
            MyBase.New(New StationDAL.DAL.Syn_table(cnnString))
        End Sub


        ''' <summary>
        ''' These lookups always use the base-class helpers directly, with no LocalLogin check.
        ''' </summary>
        Public Overloads Function GetSyn_table(ByVal id As Integer) As StationDAL.Model.Syn_tableInfo
            Return GetObjectByID(id)
        End Function

        Public Overloads Function GetSyn_table(ByVal uniqueId As String) As StationDAL.Model.Syn_tableInfo
            Return GetObjectByID(uniqueId)
        End Function

        Public Overloads Function GetSyn_table(ByVal uniqueId As Guid) As StationDAL.Model.Syn_tableInfo
            Return GetObjectByID(uniqueId)
        End Function


        Public Overloads Function GetAllSyn_table() As List(Of Syn_tableInfo)
            Return GetAllObjects()
        End Function
    End Class
End Namespace
