' Wraps the project basic-info data access class so that each query runs either through a shared
' remote worker or against the local DAL. Each public query checks LocalLogin. For "1" or "2" it
' points SharedBLL.StationWo at this class, calls a method of the same name with the same
' arguments and casts the returned Object. For any other value it calls myDal or the generic
' lookups inherited from BLLBase. The constructor chosen decides which DAL instance, and so which
' connection, the local branch uses.
Imports StationDAL.Model

Namespace BLL
    Public Class ProjectBasicInfo
        Inherits BLLBase(Of ProjectBasicInfoInfo, StationDAL.DAL.ProjectBasicInfo)

        Public Function GetGroupNameList_Distinct() As List(Of String)
            ' LocalLogin is compared as a string, and only the exact values "1" and "2" take the
            ' remote path. Any other value, including an unset one, reads through the local DAL.
            If LocalLogin = "1" Or LocalLogin = "2" Then
                ' The target type is rebuilt on every call from the runtime class name, here
                ' giving "StationDAL.BLL.ProjectBasicInfo". StationWo is shared by all the BLL
                ' classes below, and each one sets its own type, so setType must stay directly
                ' ahead of callMethod. Type.GetType without an assembly name searches only the
                ' calling assembly and the core library, and yields Nothing when nothing matches.
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Dim result As Object = SharedBLL.StationWo.callMethod("GetGroupNameList_Distinct")
                ' DirectCast needs the remote result to be exactly a List(Of String) or Nothing;
                ' any other runtime type throws InvalidCastException instead of being converted.
                Return DirectCast(result, List(Of String))
            Else
                ' The local branch delegates straight to the DAL held by BLLBase.
                Return myDal.GetGroupNameList_Distinct()
            End If
        End Function
        Public Function GetGroupItemListByGroupName(ByVal mGroupName As String) As DataTable
            If LocalLogin = "1" Or LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                ' The group name is forwarded unchanged as the only argument after the method
                ' name.
                Dim result As Object = SharedBLL.StationWo.callMethod("GetGroupItemListByGroupName", mGroupName)
                Return DirectCast(result, DataTable)
            Else
                Return myDal.GetGroupItemListByGroupName(mGroupName)
            End If
        End Function
        Public Function GetSectionListForDiggingProgressInfo(ByVal mPartialSectionName As String) As Dictionary(Of String, Dictionary(Of String, Object))
            If LocalLogin = "1" Or LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Dim result As Object = SharedBLL.StationWo.callMethod("GetSectionListForDiggingProgressInfo", mPartialSectionName)
                ' The nested dictionary type must match exactly on both branches, or the
                ' DirectCast throws.
                Return DirectCast(result, Dictionary(Of String, Dictionary(Of String, Object)))
            Else
                Return myDal.GetSectionListForDiggingProgressInfo(mPartialSectionName)
            End If
        End Function
        Public Function IsRemoteHasRecord(ByVal mCNNString As String) As Boolean
            If LocalLogin = "1" Or LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Dim result As Object = SharedBLL.StationWo.callMethod("IsRemoteHasRecord", mCNNString)
                ' Unlike the DirectCast used elsewhere, CBool converts the result. A Nothing
                ' result becomes False, and a boxed string such as "True" is parsed.
                Return CBool(result)
            Else
                ' The connection string to probe is passed to the DAL as an argument, separate
                ' from the one this instance was built with.
                Return myDal.IsRemoteHasRecord(mCNNString)
            End If
        End Function
        Public Function GetHoleWidth() As List(Of String)
            If LocalLogin = "1" Or LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Dim result As Object = SharedBLL.StationWo.callMethod("GetHoleWidth")
                Return DirectCast(result, List(Of String))
            Else
                Return myDal.GetHoleWidth()
            End If
        End Function

        ''' <summary>
        ''' 获取所有的分站项目信息(无缓存处理)
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks>
        ''' 在界面进行初始化下拉列表信息的时候，奇怪的是控件属性面板中的DataSource为字符串类型属性，会自动弹出来一个下拉列表框（具有所有的上下文实体），
        ''' 要求绑定的是IList类型的数据
        ''' </remarks>
        Public Function GetAllData() As System.Collections.Generic.List(Of StationDAL.Model.ProjectBasicInfoInfo)
            If LocalLogin = "1" Or LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Dim result As Object = SharedBLL.StationWo.callMethod("GetAllData")
                ' The remote result is cast to the same list type that the data-binding remark
                ' above requires (an IList).
                Return DirectCast(result, System.Collections.Generic.List(Of StationDAL.Model.ProjectBasicInfoInfo))
            Else
                ' This method calls the DAL's own GetAllData, while GetAllProjectBasicInfo below
                ' goes through the inherited GetAllObjects.
                Return myDal.GetAllData()
            End If
        End Function

        ''' <summary>
        ''' 创建一个新的项目
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub New()
            ' Builds the DAL with its parameterless constructor, so the local branch uses whatever
            ' connection that DAL takes by default.
            MyBase.New(New StationDAL.DAL.ProjectBasicInfo)
        End Sub

        Public Sub New(ByVal cnnString As String)
            ' Passing cnnString lets callers aim the local branch at a specific database.
            MyBase.New(New StationDAL.DAL.ProjectBasicInfo(cnnString))
        End Sub

#Region " Public Method "

        ''' <summary>
        ''' 根据提供的编号加载一份数据
        ''' </summary>
        ''' <param name="id">项目编号</param>
        ''' <returns>成功返回加载好的项目对象，否则返回空值</returns>

        Public Function GetProjectBasicInfo(ByVal id As Integer) As StationDAL.Model.ProjectBasicInfoInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                ' All three lookup overloads send the same remote method name. Only the argument's
                ' type (Integer, String or Guid) tells them apart at the far end.
                Dim result As Object = SharedBLL.StationWo.callMethod("GetProjectBasicInfo", id)
                Return DirectCast(result, StationDAL.Model.ProjectBasicInfoInfo)
            Else
                ' The inherited GetObjectByID does the lookup here. A Nothing result from the
                ' remote branch passes through DirectCast as Nothing.
                Return MyBase.GetObjectByID(id)
            End If
        End Function
        Public Function GetProjectBasicInfo(ByVal uniqueId As String) As StationDAL.Model.ProjectBasicInfoInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Dim result As Object = SharedBLL.StationWo.callMethod("GetProjectBasicInfo", uniqueId)
                Return DirectCast(result, StationDAL.Model.ProjectBasicInfoInfo)
            Else
                Return MyBase.GetObjectByID(uniqueId)
            End If
        End Function
        Public Function GetProjectBasicInfo(ByVal uniqueId As System.Guid) As StationDAL.Model.ProjectBasicInfoInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Dim result As Object = SharedBLL.StationWo.callMethod("GetProjectBasicInfo", uniqueId)
                Return DirectCast(result, StationDAL.Model.ProjectBasicInfoInfo)
            Else
                Return MyBase.GetObjectByID(uniqueId)
            End If
        End Function

        ''' <summary>
        ''' 获取所有的项目(无缓存处理)
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function GetAllProjectBasicInfo() As List(Of StationDAL.Model.ProjectBasicInfoInfo)
            If LocalLogin = "1" Or LocalLogin = "2" Then
                SharedBLL.StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
                Dim result As Object = SharedBLL.StationWo.callMethod("GetAllProjectBasicInfo")
                Return DirectCast(result, System.Collections.Generic.List(Of StationDAL.Model.ProjectBasicInfoInfo))
            Else
                ' GetAllObjects from BLLBase returns the full list; nothing in this method filters
                ' or caches it.
                Return MyBase.GetAllObjects()
            End If
        End Function
#End Region
    End Class
End Namespace
