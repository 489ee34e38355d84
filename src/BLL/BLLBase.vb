Namespace BLL
    ''' <summary>
    ''' Generic business-layer base that serves models of type T through a data-access object of
    ''' type IT. Almost every data method checks SharedBLL.LocalLogin. When it is "1" or "2", the
    ''' call is forwarded through SharedBLL.StationWo to a type named "StationDAL.BLL." plus this
    ''' runtime class name. Otherwise it runs against the local DAL (myDal or the base class). Local
    ''' writes stamp FreshTime/FreshType on the row and LocalTime in Syn_table, and Savebatch
    ''' replays a DataSet of such stamped rows.
    ''' </summary>
    Public Class BLLBase(Of T As SoilNET.Framework.IDAL.IModelBase, IT As SoilNET.Framework.IDAL.IDatabase(Of T))
        Inherits SoilNET.Framework.BLL.Database(Of T, IT)
        Implements IBLLBase

        Public Property BLLInstance As SharedBLL
        ''' <summary>
        ''' When this is 1, UpdateFreshInfo writes the_time instead of a new tick and
        ''' UpdataSyn_Table does nothing. Any other value makes both use GetTicks. It is set through
        ''' set_callmode.
        ''' </summary>
        Public call_mode As Integer = 0
        ''' <summary>
        ''' Timestamp used only when call_mode is 1. Savebatch assigns it before each add, update or
        ''' delete it replays.
        ''' </summary>
        Public the_time As Int64 = 0
        ''' <summary>
        ''' 每个单位需要接收的信息数量。1、可以设置接收信息每单位数量。
        ''' </summary>
        Public number As String = "500"
        Public Sub New(ByVal dal As IT)
            MyBase.New(dal)
        End Sub

        ''' <summary>
        ''' Remote path: serializes obj, calls "Add", then copies SurveryTimeID and ID from the
        ''' returned object onto obj by reflection, so the caller's instance carries the keys set on
        ''' the remote side. A missing property or a Nothing result leaves obj unchanged. Local
        ''' path: base insert, then ClearCache. Both paths return the same obj instance that was
        ''' passed in.
        ''' </summary>
        Public Overloads Function Add(ByVal obj As T) As T
            If (SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2") Then
                ' Type.GetType with a namespace-qualified name and no assembly part only searches
                ' the calling assembly and mscorlib, so a same-named class must be reachable
                ' there; otherwise setType receives Nothing. Every remote branch below builds the
                ' type the same way.
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Dim byt() As Byte = SharedBLL.Serializer(obj)
                Dim result As Object = SharedBLL.StationWo.callMethod("Add", byt)
                If Not result Is Nothing Then
                    Dim timeIdProperty As System.Reflection.PropertyInfo = result.GetType().GetProperty("SurveryTimeID")
                    If Not timeIdProperty Is Nothing Then
                        Dim fieldValue As Object = timeIdProperty.GetValue(result, Nothing)
                        timeIdProperty.SetValue(obj, fieldValue, Nothing)
                    End If
                    Dim idProperty As System.Reflection.PropertyInfo = result.GetType().GetProperty("ID")
                    If Not idProperty Is Nothing Then
                        Dim fieldValue As Object = idProperty.GetValue(result, Nothing)
                        idProperty.SetValue(obj, fieldValue, Nothing)
                    End If
                End If
                Return obj
            Else
                MyBase.Add(obj)
                ClearCache()
                Return obj
            End If

        End Function

        ''' <summary>
        ''' Remote path forwards the serialized obj to "Delete". Local path clears the cache first
        ''' and then runs AfterDelete, which stamps the row with FreshType 2 and refreshes
        ''' Syn_table. FreshType 2 is the value Savebatch turns back into a Delete.
        ''' </summary>
        Public Overrides Sub Delete(ByVal obj As T)
            If (SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2") Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Dim byt() As Byte = SharedBLL.Serializer(obj)
                SharedBLL.StationWo.callMethod("Delete", byt)
            Else
                ClearCache()
                Me.AfterDelete(obj)
            End If

        End Sub

        ''' <summary>
        ''' Remote path forwards the serialized obj to "Update"; local path runs the base update and
        ''' then clears the cache.
        ''' </summary>
        Public Overrides Sub Update(ByVal obj As T)
            If (SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2") Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Dim byt() As Byte = SharedBLL.Serializer(obj)
                SharedBLL.StationWo.callMethod("Update", byt)
            Else
                MyBase.Update(obj)
                ClearCache()
            End If

        End Sub

        ''' <summary>
        ''' Empty hook invoked after the local Add, Update and Delete paths; a subclass that keeps
        ''' cached results overrides it to drop them.
        ''' </summary>
        Public Overridable Sub ClearCache()

        End Sub


        ''' <summary>
        ''' The remote result is cast with DirectCast, so it must already be a List(Of T) or
        ''' Nothing; any other type raises InvalidCastException. The local path hands the condition
        ''' and parameters straight to myDal.
        ''' </summary>
        Public Function GetObjectByCondition(ByVal ConditionString As String, ByVal sqlprameters() As System.Data.SqlClient.SqlParameter) As System.Collections.Generic.List(Of T)
            If (SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2") Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Dim obj As Object = SharedBLL.StationWo.GetObjectByCondition(ConditionString, sqlprameters)
                Dim objs As List(Of T) = DirectCast(obj, System.Collections.Generic.List(Of T))
                Return objs
            Else
                Return myDal.GetObjectByCondition(ConditionString, sqlprameters)
            End If

        End Function

        ''' <summary>
        ''' Same routing as the two-argument overload, with strOrder forwarded on both paths.
        ''' </summary>
        Public Function GetObjectByCondition(ByVal ConditionString As String, ByVal sqlprameters() As System.Data.SqlClient.SqlParameter, ByVal strOrder As String) As System.Collections.Generic.List(Of T)
            If (SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2") Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Dim obj As Object = SharedBLL.StationWo.GetObjectByCondition(ConditionString, sqlprameters, strOrder)
                Dim objs As List(Of T) = DirectCast(obj, System.Collections.Generic.List(Of T))
                Return objs
            Else
                Return myDal.GetObjectByCondition(ConditionString, sqlprameters, strOrder)
            End If
        End Function

        ''' <summary>
        ''' The local branch inserts a literal 0 between the parameters and the order when calling
        ''' the DAL. The remote branch sends only the three caller arguments.
        ''' </summary>
        Public Function GetSimpleObjectByCondition(ByVal ConditionString As String, ByVal sqlprameters() As System.Data.SqlClient.SqlParameter, ByVal strOrder As String) As System.Collections.Generic.List(Of T)
            If (SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2") Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Dim obj As Object = SharedBLL.StationWo.GetSimpleObjectByCondition(ConditionString, sqlprameters, strOrder)
                Dim objs As List(Of T) = DirectCast(obj, System.Collections.Generic.List(Of T))
                Return objs
            Else
                Return myDal.GetSimpleObjectByCondition(ConditionString, sqlprameters, 0, strOrder)
            End If
        End Function

        ''' <summary>
        ''' The method name is also used as the remote method string, so a rename must keep that
        ''' string matching the remote side.
        ''' </summary>
        Public Function GeSimpletALlObjects(ByVal order As String) As System.Collections.Generic.List(Of T)
            If (SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2") Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Dim obj As Object = SharedBLL.StationWo.callMethod("GeSimpletALlObjects", order)
                Dim objs As List(Of T) = DirectCast(obj, System.Collections.Generic.List(Of T))
                Return objs
            Else
                Return myDal.GeSimpletALlObjects(order)
            End If
        End Function

        ''' <summary>
        ''' Both GetObjectByID overloads call the same remote name "GetObjectByID" and differ only
        ''' in the id type sent. CType lets a Nothing result come back as Nothing.
        ''' </summary>
        Public Overrides Function GetObjectByID(ByVal uniqueId As Guid) As T
            If (SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2") Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Dim obj As Object = SharedBLL.StationWo.callMethod("GetObjectByID", uniqueId)
                Dim item As T = CType(obj, T)
                Return item
            Else
                Return MyBase.GetObjectByID(uniqueId)
            End If
        End Function

        ''' <summary>
        ''' String-keyed counterpart of the Guid overload; the local branch defers to the base
        ''' class.
        ''' </summary>
        Public Overrides Function GetObjectByID(ByVal uniqueId As String) As T
            If (SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2") Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Dim obj As Object = SharedBLL.StationWo.callMethod("GetObjectByID", uniqueId)
                Dim item As T = CType(obj, T)
                Return item
            Else
                Return MyBase.GetObjectByID(uniqueId)
            End If
        End Function


        ''' <summary>
        ''' The remote call passes Nothing as its single argument.
        ''' </summary>
        Public Overrides Function GetAllObjects() As List(Of T)
            If (SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2") Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Dim obj As Object = SharedBLL.StationWo.callMethod("GetAllObjects", Nothing)
                Dim objs As List(Of T) = DirectCast(obj, System.Collections.Generic.List(Of T))
                Return objs
            Else
                Return MyBase.GetAllObjects()
            End If
        End Function

        ''' <summary>
        ''' Runs the base hook first, then marks the row with FreshType 2 and bumps the table's
        ''' Syn_table entry.
        ''' </summary>
        Protected Overrides Sub AfterDelete(ByVal obj As T)
            MyBase.AfterDelete(obj)
            Me.UpdateFreshInfo(2, obj)
            Me.UpdataSyn_Table()
        End Sub

        ''' <summary>
        ''' Same sequence as AfterDelete, with FreshType 1.
        ''' </summary>
        Protected Overrides Sub AfterUpdate(ByVal obj As T)
            MyBase.AfterUpdate(obj)
            Me.UpdateFreshInfo(1, obj)
            Me.UpdataSyn_Table()
        End Sub

        ''' <summary>
        ''' Same sequence as AfterDelete, with FreshType 0; the three hooks fix the 0/1/2 codes that
        ''' Savebatch reads back.
        ''' </summary>
        Protected Overrides Sub AfterAdd(ByVal obj As T)
            MyBase.AfterAdd(obj)
            Me.UpdateFreshInfo(0, obj)
            Me.UpdataSyn_Table()
        End Sub

#Region " 外网 修改同步状态 "
        ''' <summary>
        ''' Remote path forwards _type and obj without serializing them. Local path updates only the
        ''' row whose primary key equals obj's key value, setting FreshTime to a timestamp and
        ''' FreshType to _type.
        ''' </summary>
        Public Sub UpdateFreshInfo(ByVal _type As Integer, ByVal obj As T)
            If (SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2") Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                SharedBLL.StationWo.callMethod("UpdateFreshInfo", _type, obj)
            Else
                ' If the model has no property named like the table's key column, nothing is
                ' written and the method returns silently.
                Dim field As System.Reflection.PropertyInfo = obj.GetType().GetProperty(myDal.TablePKFieldName)
                If (field Is Nothing) Then
                    Return
                End If
                ' A Nothing key value makes ToString throw a NullReferenceException here.
                Dim idField As String = field.GetValue(obj, Nothing).ToString()

                ' Table name ({0}), _type ({1}) and key column ({2}) are formatted into the SQL
                ' text, while the time and key value go in as parameters. For example, _type 1
                ' yields "[FreshType]=1".
                Dim sql As String = "Update {0} Set [FreshTime]=@FreshTime, [FreshType]={1} Where {2} = @PKValue"
                Dim tablename As String = myDal.TableName
                Dim id As String = myDal.TablePKFieldName
                Dim fresh As Int64
                ' In call_mode 1 the caller-supplied the_time is written, so a replayed row keeps
                ' its incoming FreshTime. Otherwise a new tick from GetTicks is used.
                If (Me.call_mode = 1) Then
                    fresh = Me.the_time
                Else
                    fresh = Me.GetTicks()
                End If
                sql = String.Format(sql, tablename, _type, id)
                ' FreshTime is passed as the string form of the 15-digit tick.
                Dim parameters() As SqlClient.SqlParameter = New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@FreshTime", fresh.ToString()), New SqlClient.SqlParameter("@PKValue", idField)}
                SoilNET.Framework.Helper.SqlHelper.ExecuteNonQuery(myDal.ConnectionString, System.Data.CommandType.Text, sql, parameters)
            End If
        End Sub
#End Region

#Region " 内网 刷新 Syn_Table Db_Version "
        ''' <summary>
        ''' Records that this table changed by writing a new tick into Syn_table's LocalTime for the
        ''' row whose TableName matches. When call_mode is 1 it returns early and LocalTime is left
        ''' unchanged.
        ''' </summary>
        Public Sub UpdataSyn_Table()
            If (SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2") Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                SharedBLL.StationWo.callMethod("UpdataSyn_Table")
            Else
                If (Me.call_mode = 1) Then
                    Return
                End If
                ' The placeholder order is swapped: {1} takes the tick and {0} the table name.
                ' Both are formatted into quoted text rather than passed as parameters.
                Dim sql As String = "Update Syn_table Set [LocalTime]='{1}' Where [TableName] = '{0}'"
                sql = String.Format(sql, myDal.TableName, Me.GetTicks())
                SoilNET.Framework.Helper.SqlHelper.ExecuteNonQuery(myDal.ConnectionString, System.Data.CommandType.Text, sql)
            End If
        End Sub
#End Region

#Region " 数据库读写技术 callmode 设置 "
        ''' <summary>
        ''' Per-instance state for GetTicks; each BLL instance keeps its own counter, so the
        ''' strictly increasing guarantee holds within one instance only.
        ''' </summary>
        Dim flagTicks As Int64 = 0
        Dim ticks As Int64 = 0
        ''' <summary>
        ''' Formats the current local time as yyMMddHHmmssfff and parses it as a 15-digit number
        ''' that orders like the clock. If that number is not greater than the last value returned,
        ''' it returns last + 1 instead. For example, the first call in a millisecond gives N, a
        ''' second call in the same millisecond gives N+1, and a third gives N+2. Once the clock
        ''' passes that value, the counter jumps to the clock reading.
        ''' </summary>
        Public Function GetTicks() As Int64
            Dim strTicks As String = Now.ToString("yyMMddHHmmssfff")
            Dim nowTicks As Int64 = CLng(strTicks)
            If (nowTicks <= ticks) Then
                ticks = ticks + 1
            Else
                flagTicks = nowTicks
                ticks = nowTicks
            End If
            Return ticks
        End Function

        ''' <summary>
        ''' Stores the mode for the later UpdateFreshInfo and UpdataSyn_Table calls and echoes it
        ''' back.
        ''' </summary>
        Public Function set_callmode(ByVal mode As Integer) As Integer Implements IBLLBase.set_callmode
            call_mode = mode
            Return call_mode
        End Function

#End Region

#Region "内网 数据批量存储"

        ''' <summary>
        ''' 批量存储
        ''' </summary>
        ''' <param name="objs">DataSet</param>
        ''' <returns>存储的结果。n为成功 0为失败</returns>
        Public Function Savebatch(ByVal objs As Object) As Integer Implements IBLLBase.Savebatch
            ''1、获取数据
            ''2、根据fresh判断数据是添加，还是更新，还是删除
            ''3、返回结果；
            If (SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2") Then
                ' Remote path: the whole batch is serialized and sent to "Savebatch", and the
                ' returned object is converted to the count.
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Dim byt() As Byte = SharedBLL.Serializer(objs)
                Dim result As Object = SharedBLL.StationWo.callMethod("Savebatch", byt)
                Return CType(result, Integer)
            End If
            ' A Nothing batch counts as zero rows saved.
            If (objs Is Nothing) Then
                Return 0
            End If
            Dim successCount As Integer = 0
            ' Only the first table of the DataSet is read; an argument that is not a DataSet
            ' raises InvalidCastException.
            Dim dt As DataTable = CType(objs, DataSet).Tables(0)
            ' The DAL converts the rows into models; the same DataTable is queried again below for
            ' each row's FreshTime and FreshType.
            Dim objList As List(Of T) = Me.myDal.ConvertTableToObject(dt)
            Dim pkName As String = String.Empty
            Dim fieldValue As String = String.Empty
            ' Looks for a second key: a property whose first custom attribute is a
            ' DatabaseFieldAttribute with IsPK set and whose name differs from the table key. If
            ' several match, the last one wins, and pkName stays empty when none does.
            If (objList.Count > 0) Then
                '获取pk 字段
                Dim firstItem As T = objList(0)
                Dim itemType As Type = firstItem.GetType()
                For Each pro As System.Reflection.PropertyInfo In itemType.GetProperties()
                    If ((pro.GetCustomAttributes(True).Length > 0 AndAlso DirectCast(pro.GetCustomAttributes(True)(0), SoilNET.Framework.ModelBase.Attributes.DatabaseFieldAttribute).IsPK) _
                        And pro.Name <> myDal.TablePKFieldName) Then
                        pkName = pro.Name
                    End If
                Next
            End If
            ' Each model is either added, deleted or upserted. successCount counts only the items
            ' that reach one of those calls without an exception.
            For Each item As T In objList
                If (item Is Nothing) Then
                    Continue For
                End If
                Dim field As System.Reflection.PropertyInfo = item.GetType().GetProperty(myDal.TablePKFieldName)
                Dim fieldSecond As System.Reflection.PropertyInfo = item.GetType().GetProperty(pkName)
                If (field Is Nothing) Then
                    Continue For
                End If
                Try
                    Dim idField As String = field.GetValue(item, Nothing).ToString()
                    If (fieldSecond IsNot Nothing) Then
                        fieldValue = fieldSecond.GetValue(item, Nothing).ToString()
                    End If
                    ' A row with an empty key is always inserted, without consulting FreshType. In
                    ' call_mode 1 it gets a new tick as the_time first.
                    If idField Is Nothing Or idField = "" Then
                        If Me.call_mode = 1 Then
                            the_time = Me.GetTicks()
                        End If
                        Me.Add(item)
                        successCount = successCount + 1
                        Continue For
                    End If
                    ' Finds the source row by key to read its stamps; the key value is quoted into
                    ' the filter expression. An item with no matching row is skipped and not
                    ' counted.
                    Dim rowArray() As Data.DataRow = dt.Select(myDal.TablePKFieldName & "='" & idField & "'")
                    If (rowArray.Length > 0) Then
                        '查找对应的Freshtime  freshtype
                        Dim fresh As Int64 = CType(rowArray(0).Item("FreshTime"), Int64)
                        Dim freshtype As Integer = CType(rowArray(0).Item("FreshType"), Integer)

                        ' Copies the incoming FreshTime into the_time, so that in call_mode 1 the
                        ' stamp written by UpdateFreshInfo equals the one in the batch.
                        If (Me.call_mode = 1) Then
                            the_time = fresh
                        End If
                        ' FreshType 2 (set by AfterDelete) replays as Delete; 0 and 1 both take
                        ' the upsert path below.
                        If (freshtype = 2) Then
                            ''删除
                            Me.Delete(item)
                        Else
                            ''添加
                            ''更新
                            Dim existingList As List(Of T)
                            ' The existence check uses the table key alone, or the table key plus
                            ' the second key when a second-key value was read.
                            If (fieldValue = String.Empty) Then
                                existingList = Me.GetObjectByCondition(myDal.TablePKFieldName & "=@PKValue", New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@PKValue", idField)})
                            Else
                                existingList = Me.GetObjectByCondition(myDal.TablePKFieldName & "=@PKValue And " & pkName & "=@SecondPKValue", New SqlClient.SqlParameter() {New SqlClient.SqlParameter("@PKValue", idField), New SqlClient.SqlParameter("@SecondPKValue", fieldValue)})
                            End If

                            Dim exists As Boolean = False
                            If Not existingList Is Nothing And existingList.Count > 0 Then
                                exists = True
                            End If
                            ' An existing row is updated and a missing one is inserted, so
                            ' FreshType 0 versus 1 does not decide between add and update.
                            If exists Then ''存在
                                Me.Update(item)
                            Else                   ''不存在
                                Me.Add(item)
                            End If
                        End If
                        ' Counted for delete, update and add alike.
                        successCount = successCount + 1
                    End If
                Catch ex As System.InvalidOperationException
                    Throw ex
                Catch ex As SqlClient.SqlException
                    ' A SqlException whose text contains the duplicate-key or constraint wording
                    ' is ignored: the item is not counted and the loop moves on. For example, a
                    ' three-row batch where the second row breaks a unique constraint returns 2.
                    ' Any other SqlException is rethrown.
                    If ex.ToString().Contains("重复键") Or ex.Message.Contains("约束") Then
                    Else
                        Throw ex
                    End If
                End Try

            Next
            ' Number of items applied; 0 for an empty table.
            Return successCount
        End Function
#End Region

        ''' <summary>
        ''' Reads a property by name and normalizes it. A Nothing obj gives an empty string; a
        ''' DateTime equal to DateTime.MinValue gives CONSTS.DATETIME_NULL; DBNull on a Boolean
        ''' property gives False. Type names are compared in lowercase, so a Nullable(Of DateTime),
        ''' named "Nullable`1", is returned as-is. An unknown property name throws
        ''' NullReferenceException at GetValue.
        ''' </summary>
        Private Shared Function GetPropertyValue(ByVal obj As T, ByVal propertyName As String) As Object
            If obj Is Nothing Then Return String.Empty
            Dim objInfo As System.Reflection.PropertyInfo = obj.GetType().GetProperty(propertyName)
            Dim value As Object = objInfo.GetValue(obj, Nothing)
            Dim propertyType As String = objInfo.PropertyType.Name.ToLower()
            If propertyType = "datetime" Then
                If CDate(value) = DateTime.MinValue Then
                    Return SoilNET.Framework.Helper.CONSTS.DATETIME_NULL
                Else
                    Return value
                End If
            ElseIf propertyType = "boolean" Then
                If IsDBNull(value) Then Return False
            End If
            Return value
        End Function

        ''' <summary>
        ''' Parameters arrive as bytes; WsHelper deserializes them into its key-value form and then
        ''' into SqlParameter objects. This overload and the other byte-array overloads always query
        ''' the local DAL, with no LocalLogin check.
        ''' </summary>
        Public Function GetObjectByCondition(ByVal ConditionString As String, ByVal byteprameters() As Byte) As System.Collections.Generic.List(Of T)
            Dim sqlprameters() As SqlClient.SqlParameter = Utility.WsHelper.ConvertWsKeyValueToSqlParameter(Utility.WsHelper.DeserializeObjectOfBytes(byteprameters))
            Return myDal.GetObjectByCondition(ConditionString, sqlprameters)
        End Function

        ''' <summary>
        ''' Byte-array counterpart of the ordered overload; strOrder is passed through to the DAL.
        ''' </summary>
        Public Function GetObjectByCondition(ByVal ConditionString As String, ByVal byteprameters() As Byte, ByVal strOrder As String) As System.Collections.Generic.List(Of T)
            Dim sqlprameters() As SqlClient.SqlParameter = Utility.WsHelper.ConvertWsKeyValueToSqlParameter(Utility.WsHelper.DeserializeObjectOfBytes(byteprameters))
            Return myDal.GetObjectByCondition(ConditionString, sqlprameters, strOrder)
        End Function

        ''' <summary>
        ''' Forwards to the DAL's parameterless query.
        ''' </summary>
        Public Function GetObjectByCondition() As System.Collections.Generic.List(Of T)
            Return myDal.GetObjectByCondition()
        End Function

        ''' <summary>
        ''' The caller's row index is shifted by one before it reaches the DAL; for example, a
        ''' caller's (0, 20) arrives as (1, 20). Every paged overload below applies the same shift.
        ''' </summary>
        Public Function GetObjectByCondition(ByVal startRowIndex As Integer, ByVal maximumRows As Integer) As System.Collections.Generic.List(Of T)
            Return myDal.GetObjectByCondition(startRowIndex + 1, maximumRows)
        End Function

        ''' <summary>
        ''' Total row count from the DAL, used alongside the paged queries.
        ''' </summary>
        Public Function SelectCount() As Integer
            Return myDal.SelectCount()
        End Function

        ''' <summary>
        ''' The DAL overload takes the paging arguments first and the condition after, the reverse
        ''' of this signature.
        ''' </summary>
        Public Function GetObjectByCondition(ByVal ConditionString As String, ByVal sqlprameters() As SqlClient.SqlParameter, ByVal startRowIndex As Integer, ByVal maximumRows As Integer) As System.Collections.Generic.List(Of T)
            Return myDal.GetObjectByCondition(startRowIndex + 1, maximumRows, ConditionString, sqlprameters)
        End Function

        ''' <summary>
        ''' Count of rows matching the condition, for pairing with the paged query above.
        ''' </summary>
        Public Function SelectCount(ByVal ConditionString As String, ByVal sqlprameters() As SqlClient.SqlParameter) As Integer
            Return myDal.SelectCount(ConditionString, sqlprameters)
        End Function

        ''' <summary>
        ''' Paged and ordered; strOrder goes last in the DAL call.
        ''' </summary>
        Public Function GetObjectByCondition(ByVal ConditionString As String, ByVal sqlprameters() As SqlClient.SqlParameter, ByVal strOrder As String, ByVal startRowIndex As Integer, ByVal maximumRows As Integer) As System.Collections.Generic.List(Of T)
            Return myDal.GetObjectByCondition(startRowIndex + 1, maximumRows, ConditionString, sqlprameters, strOrder)
        End Function

        ''' <summary>
        ''' strOrder does not reach the count query; ordering does not change a count.
        ''' </summary>
        Public Function SelectCount(ByVal ConditionString As String, ByVal sqlprameters() As SqlClient.SqlParameter, ByVal strOrder As String) As Integer
            Return myDal.SelectCount(ConditionString, sqlprameters)
        End Function

        ''' <summary>
        ''' Paged variant of the simple query, using the same index shift and argument order.
        ''' </summary>
        Public Function GetSimpleObjectByCondition(ByVal ConditionString As String, ByVal sqlprameters() As SqlClient.SqlParameter, ByVal strOrder As String, ByVal startRowIndex As Integer, ByVal maximumRows As Integer) As System.Collections.Generic.List(Of T)
            Return myDal.GetSimpleObjectByCondition(startRowIndex + 1, maximumRows, ConditionString, sqlprameters, strOrder)
        End Function

        ''' <summary>
        ''' Deserializes the parameters as in the byte-array overloads above, then runs the paged
        ''' query.
        ''' </summary>
        Public Function GetObjectByCondition(ByVal ConditionString As String, ByVal byteprameters() As Byte, ByVal startRowIndex As Integer, ByVal maximumRows As Integer) As System.Collections.Generic.List(Of T)
            Dim sqlprameters() As SqlClient.SqlParameter = Utility.WsHelper.ConvertWsKeyValueToSqlParameter(Utility.WsHelper.DeserializeObjectOfBytes(byteprameters))
            Return myDal.GetObjectByCondition(startRowIndex + 1, maximumRows, ConditionString, sqlprameters)
        End Function

        ''' <summary>
        ''' Deserialized, paged and ordered query against the local DAL.
        ''' </summary>
        Public Function GetObjectByCondition(ByVal ConditionString As String, ByVal byteprameters() As Byte, ByVal strOrder As String, ByVal startRowIndex As Integer, ByVal maximumRows As Integer) As System.Collections.Generic.List(Of T)
            Dim sqlprameters() As SqlClient.SqlParameter = Utility.WsHelper.ConvertWsKeyValueToSqlParameter(Utility.WsHelper.DeserializeObjectOfBytes(byteprameters))
            Return myDal.GetObjectByCondition(startRowIndex + 1, maximumRows, ConditionString, sqlprameters, strOrder)
        End Function

        ''' <summary>
        ''' Byte-array form of SelectCount; the parameters are deserialized inline.
        ''' </summary>
        Public Function SelectCount(ByVal ConditionString As String, ByVal byteprameters() As Byte) As Integer
            Return myDal.SelectCount(ConditionString, Utility.WsHelper.ConvertWsKeyValueToSqlParameter(Utility.WsHelper.DeserializeObjectOfBytes(byteprameters)))
        End Function

        ''' <summary>
        ''' As above; strOrder is not passed on.
        ''' </summary>
        Public Function SelectCount(ByVal ConditionString As String, ByVal byteprameters() As Byte, ByVal strOrder As String) As Integer
            Return myDal.SelectCount(ConditionString, Utility.WsHelper.ConvertWsKeyValueToSqlParameter(Utility.WsHelper.DeserializeObjectOfBytes(byteprameters)))
        End Function

        ''' <summary>
        ''' Runs the DAL's single-string query and returns the first result, or Nothing when the
        ''' list is empty.
        ''' </summary>
        Public Function GetObjectBySql(ByVal sql As String) As T
            Dim resultList As List(Of T) = myDal.GetObjectByCondition(sql)
            If (resultList.Count > 0) Then
                Return resultList(0)
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' Packs a page and the total into one WSKeyValue: value(0) holds the page list and key(0)
        ''' holds the total count as a string. Both arrays have exactly one element, because New
        ''' String(0) allocates one slot. The count runs as a separate query after the page.
        ''' </summary>
        Public Function GetObjectByConditionWS(ByVal startRowIndex As Integer, ByVal maximumRows As Integer) As Utility.WSKeyValue
            Dim retKeyValue As New Utility.WSKeyValue
            retKeyValue.type = "stationdal query result"
            retKeyValue.key = New String(0) {""}
            retKeyValue.value = New Object(0) {Nothing}
            DirectCast(retKeyValue.value, Object())(0) = myDal.GetObjectByCondition(startRowIndex + 1, maximumRows)
            retKeyValue.key(0) = myDal.SelectCount().ToString()
            Return retKeyValue
        End Function

        ''' <summary>
        ''' Same packing, with the count filtered by the same condition and parameters as the page.
        ''' </summary>
        Public Function GetObjectByConditionWS(ByVal ConditionString As String, ByVal sqlprameters() As SqlClient.SqlParameter, ByVal startRowIndex As Integer, ByVal maximumRows As Integer) As Utility.WSKeyValue
            Dim retKeyValue As New Utility.WSKeyValue
            retKeyValue.type = "stationdal query result"
            retKeyValue.key = New String(0) {""}
            retKeyValue.value = New Object(0) {Nothing}
            DirectCast(retKeyValue.value, Object())(0) = myDal.GetObjectByCondition(startRowIndex + 1, maximumRows, ConditionString, sqlprameters)
            retKeyValue.key(0) = myDal.SelectCount(ConditionString, sqlprameters).ToString()
            Return retKeyValue
        End Function

        ''' <summary>
        ''' Ordered version; the count ignores strOrder.
        ''' </summary>
        Public Function GetObjectByConditionWS(ByVal ConditionString As String, ByVal sqlprameters() As SqlClient.SqlParameter, ByVal strOrder As String, ByVal startRowIndex As Integer, ByVal maximumRows As Integer) As Utility.WSKeyValue
            Dim retKeyValue As New Utility.WSKeyValue
            retKeyValue.type = "stationdal query result"
            retKeyValue.key = New String(0) {""}
            retKeyValue.value = New Object(0) {Nothing}
            DirectCast(retKeyValue.value, Object())(0) = myDal.GetObjectByCondition(startRowIndex + 1, maximumRows, ConditionString, sqlprameters, strOrder)
            retKeyValue.key(0) = myDal.SelectCount(ConditionString, sqlprameters).ToString()
            Return retKeyValue
        End Function

        ''' <summary>
        ''' Same envelope around the simple query, so callers can unpack it identically.
        ''' </summary>
        Public Function GetSimpleObjectByConditionWS(ByVal ConditionString As String, ByVal sqlprameters() As SqlClient.SqlParameter, ByVal strOrder As String, ByVal startRowIndex As Integer, ByVal maximumRows As Integer) As Utility.WSKeyValue
            Dim retKeyValue As New Utility.WSKeyValue
            retKeyValue.type = "stationdal query result"
            retKeyValue.key = New String(0) {""}
            retKeyValue.value = New Object(0) {Nothing}
            DirectCast(retKeyValue.value, Object())(0) = myDal.GetSimpleObjectByCondition(startRowIndex + 1, maximumRows, ConditionString, sqlprameters, strOrder)
            retKeyValue.key(0) = myDal.SelectCount(ConditionString, sqlprameters).ToString()
            Return retKeyValue
        End Function

        ''' <summary>
        ''' Deserializes the byte parameters once and reuses them for both the page and the count.
        ''' </summary>
        Public Function GetObjectByConditionWS(ByVal ConditionString As String, ByVal byteprameters() As Byte, ByVal startRowIndex As Integer, ByVal maximumRows As Integer) As Utility.WSKeyValue
            Dim sqlprameters() As SqlClient.SqlParameter = Utility.WsHelper.ConvertWsKeyValueToSqlParameter(Utility.WsHelper.DeserializeObjectOfBytes(byteprameters))
            Dim retKeyValue As New Utility.WSKeyValue
            retKeyValue.type = "stationdal query result"
            retKeyValue.key = New String(0) {""}
            retKeyValue.value = New Object(0) {Nothing}
            DirectCast(retKeyValue.value, Object())(0) = myDal.GetObjectByCondition(startRowIndex + 1, maximumRows, ConditionString, sqlprameters)
            retKeyValue.key(0) = myDal.SelectCount(ConditionString, sqlprameters).ToString()
            Return retKeyValue
        End Function

        ''' <summary>
        ''' Ordered byte-array version of the same envelope.
        ''' </summary>
        Public Function GetObjectByConditionWS(ByVal ConditionString As String, ByVal byteprameters() As Byte, ByVal strOrder As String, ByVal startRowIndex As Integer, ByVal maximumRows As Integer) As Utility.WSKeyValue
            Dim sqlprameters() As SqlClient.SqlParameter = Utility.WsHelper.ConvertWsKeyValueToSqlParameter(Utility.WsHelper.DeserializeObjectOfBytes(byteprameters))
            Dim retKeyValue As New Utility.WSKeyValue
            retKeyValue.type = "stationdal query result"
            retKeyValue.key = New String(0) {""}
            retKeyValue.value = New Object(0) {Nothing}
            DirectCast(retKeyValue.value, Object())(0) = myDal.GetObjectByCondition(startRowIndex + 1, maximumRows, ConditionString, sqlprameters, strOrder)
            retKeyValue.key(0) = myDal.SelectCount(ConditionString, sqlprameters).ToString()
            Return retKeyValue
        End Function

        ''' <summary>
        ''' Runs arbitrary SQL text through SqlHelper with paging, loads the reader into a DataTable
        ''' named "sql", and returns it in value(0). key(0) reports whatever total holds after
        ''' ExecuteReader; it stays "-1" if that call does not set it. The type tag "sql query
        ''' result" distinguishes this envelope from the model queries.
        ''' </summary>
        Public Function GetDataTableBySql(ByVal sql As String, ByVal SqlParameter() As SqlClient.SqlParameter, ByVal startRowIndex As Integer, ByVal maximumRows As Integer) As Utility.WSKeyValue
            Dim total As Integer = -1
            Dim reader As SqlClient.SqlDataReader = SoilNET.Framework.Helper.SqlHelper.ExecuteReader(total, startRowIndex + 1, maximumRows, myDal.ConnectionString, CommandType.Text, sql, SqlParameter)
            Dim dt As New DataTable("sql")
            dt.Load(reader)
            Dim retKeyValue As New Utility.WSKeyValue
            retKeyValue.type = "sql query result"
            retKeyValue.key = New String(0) {""}
            retKeyValue.value = New Object(0) {Nothing}
            DirectCast(retKeyValue.value, Object())(0) = dt
            retKeyValue.key(0) = total.ToString()
            Return retKeyValue
        End Function
    End Class
End Namespace
