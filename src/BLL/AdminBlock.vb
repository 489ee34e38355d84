' Reads admin block records either through a station call or from the local data layer. Each
' lookup first checks SharedBLL.LocalLogin. When it is "1" or "2", the method points the shared
' SharedBLL.StationWo at the StationDAL.BLL type named after this class's runtime type, calls the
' method of the same name with the arguments packed in an object array, and casts the returned
' object. Any other value reads through the base class or myDal. StationWo is shared by every BLL
' class, so setType must run right before each callMethod for the call to reach the right type.
Namespace BLL
Public Class AdminBlock
    Inherits BLLBase(Of Model.AdminBlockInfo, DAL.AdminBlock)

    ''' <summary>
    ''' Builds the data layer with its parameterless constructor; the other constructor passes the
    ''' given connection string on to the data layer instead.
    ''' </summary>
    Public Sub New()
        MyBase.New(New DAL.AdminBlock())
    End Sub


    Public Sub New(ByVal cnnString As String)
        MyBase.New(New DAL.AdminBlock(cnnString))
    End Sub
    ''' <summary>
    ''' Returns the same object it receives, so records come back with no related data added.
    ''' </summary>
    Protected Overrides Function ExpandProperty(ByVal obj As Model.AdminBlockInfo) As Model.AdminBlockInfo
        '需要的话，可以重写次函数，对关联表进行查询
        Return obj
    End Function

    Public Overloads Function GetAdminBlock(ByVal id As Integer) As Model.AdminBlockInfo
        ' VB's Or evaluates both comparisons. Any LocalLogin value other than "1" or "2", Nothing
        ' included, falls through to the local read.
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            ' Type.GetType with a name that is not assembly-qualified searches only the calling
            ' assembly and the core library. The name is built from the runtime type, so a
            ' subclass would be looked up under its own name.
            SharedBLL.StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Dim o As Object = SharedBLL.StationWo.callMethod("GetAdminBlock", New Object() {id})
            ' CType yields Nothing when the call returns Nothing, and throws InvalidCastException
            ' when it returns any other type.
            Dim resultInfo As Model.AdminBlockInfo = CType(o, Model.AdminBlockInfo)
            Return resultInfo
        Else
            Return Me.GetObjectByID(id)
        End If
    End Function
    Public Overloads Function GetAdminBlock(ByVal uniqueId As String) As Model.AdminBlockInfo
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Dim o As Object = SharedBLL.StationWo.callMethod("GetAdminBlock", New Object() {uniqueId})
            Dim resultInfo As Model.AdminBlockInfo = CType(o, Model.AdminBlockInfo)
            Return resultInfo
        Else
            Return Me.GetObjectByID(uniqueId)
        End If
    End Function
    Public Overloads Function GetAdminBlock(ByVal uniqueId As Guid) As Model.AdminBlockInfo
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Dim o As Object = SharedBLL.StationWo.callMethod("GetAdminBlock", New Object() {uniqueId})
            Dim resultInfo As Model.AdminBlockInfo = CType(o, Model.AdminBlockInfo)
            Return resultInfo
        Else
            Return Me.GetObjectByID(uniqueId)
        End If
    End Function
    Public Function GetAllAdminBlock() As List(Of Model.AdminBlockInfo)
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            ' Passes Nothing rather than an empty array as the argument list for the parameterless
            ' method.
            Dim o As Object = SharedBLL.StationWo.callMethod("GetAllAdminBlock", Nothing)
            Dim list As List(Of Model.AdminBlockInfo) = CType(o, List(Of Model.AdminBlockInfo))
            Return list
        Else
            Return Me.GetAllObjects()
        End If
    End Function

    Public Function GetBlockID(ByVal BlockID As Integer) As Model.AdminBlockInfo
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Dim o As Object = SharedBLL.StationWo.callMethod("GetBlockID", New Object() {BlockID})
            Dim obj As Model.AdminBlockInfo = CType(o, Model.AdminBlockInfo)
            Return obj
        Else
            ' Fetches the rows whose BlockID column equals the argument and reduces them to one
            ' object through the base class's GetSingleObjectFromList.
            Return GetSingleObjectFromList(myDal.GetObjectByFieldName("BlockID", BlockID))
        End If
    End Function
    Public Function GetLayerIDList(ByVal LayerID As Integer) As List(Of Model.AdminBlockInfo)
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Dim o As Object = SharedBLL.StationWo.callMethod("GetLayerIDList", New Object() {LayerID})
            Dim list As List(Of Model.AdminBlockInfo) = CType(o, List(Of Model.AdminBlockInfo))
            Return list
        Else
            Return myDal.GetLayerIDList(LayerID)
        End If
    End Function

    Public Function GetLayerIDAndBlockID(ByVal LayerID As Integer, ByVal BlockID As Integer) As List(Of Model.AdminBlockInfo)
        If SharedBLL.LocalLogin = "1" Or SharedBLL.LocalLogin = "2" Then
            SharedBLL.StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            ' The array order LayerID then BlockID must match the parameter order of the called
            ' method.
            Dim o As Object = SharedBLL.StationWo.callMethod("GetLayerIDAndBlockID", New Object() {LayerID, BlockID})
            Dim list As List(Of Model.AdminBlockInfo) = CType(o, List(Of Model.AdminBlockInfo))
            Return list
        Else
            Return myDal.GetLayerIDAndBlockID(LayerID, BlockID)
        End If
    End Function
End Class
End Namespace
