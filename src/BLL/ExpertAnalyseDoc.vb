' Serves expert analysis documents by id, unique key or document number. On each call it either
' sends the request through StationWo when LocalLogin is "1" or "2", or reads locally. Local id
' lookups use the inherited BLLBase helpers, while the document-number lookup asks the DAL
' directly and reduces its result to one object.
Namespace BLL
Public Class ExpertAnalyseDoc
    Inherits StationDAL.BLL.BLLBase(Of Model.ExpertAnalyseDocInfo, DAL.ExpertAnalyseDoc)

    Public Sub New()
        MyBase.New(New DAL.ExpertAnalyseDoc())
    End Sub

    Public Sub New(ByVal cnnString As String)
        MyBase.New(New DAL.ExpertAnalyseDoc(cnnString))
    End Sub
    ''' <summary>
    ''' The Integer, String and Guid overloads all send the same method name, so only the type of
    ''' the boxed argument differs between them.
    ''' </summary>
    Public Function GetExpertAnalyseDoc(ByVal id As Integer) As Model.ExpertAnalyseDocInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            Dim o As Object
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            o = StationWo.callMethod("GetExpertAnalyseDoc", New Object() {id})
            Return o
        Else
            Return MyBase.GetObjectByID(id)
        End If
    End Function
    Public Function GetExpertAnalyseDoc(ByVal uniqueId As String) As Model.ExpertAnalyseDocInfo
       If LocalLogin = "1" Or LocalLogin = "2" Then
            Dim o As Object
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            o = StationWo.callMethod("GetExpertAnalyseDoc", New Object() {uniqueId})
            Return o
        Else
            Return MyBase.GetObjectByID(uniqueId)
        End If
    End Function
    Public Function GetExpertAnalyseDoc(ByVal uniqueId As Guid) As Model.ExpertAnalyseDocInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            Dim o As Object
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            o = StationWo.callMethod("GetExpertAnalyseDoc", New Object() {uniqueId})
            Return o
        Else
            Return MyBase.GetObjectByID(uniqueId)
        End If
    End Function
    Public Function GetAllExpertAnalyseDoc() As List(Of Model.ExpertAnalyseDocInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            Dim o As Object
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            o = StationWo.callMethod("GetAllExpertAnalyseDoc", Nothing)
            Return o
        Else
            Return MyBase.GetAllObjects()
        End If
    End Function
    Public Function GetExpertDocbyDocNum(mDocNum As String) As Model.ExpertAnalyseDocInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            Dim o As Object
            StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType.Name))
            ' The forwarded name keeps this method's own casing, which differs from the DAL's
            ' GetExpertDocByDocNum used on the local path.
            o = StationWo.callMethod("GetExpertDocbyDocNum", New Object() {mDocNum})
            Return o
        Else
            ' The DAL result is handed to the inherited GetSingleObjectFromList, so that one
            ' object rather than a collection is returned.
            Return GetSingleObjectFromList(MyDal.GetExpertDocByDocNum(mDocNum))
        End If
    End Function
End Class
End Namespace
