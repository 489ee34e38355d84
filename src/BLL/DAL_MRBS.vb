' Each class here is a business-layer wrapper that binds one model info type to its DAL class
' through BLLBase. Almost every method first tests LocalLogin. When it is "1" or "2", the method
' points StationWo at the BLL type of the same name and forwards the call by method name and
' arguments, returning whatever comes back. Otherwise it reads or writes locally through the base
' class or myDal. The exlDataSetting project-setting methods forward through
' StationWoForSetting(station, db_ip, db_wapurl) instead and pass those three values along, while
' their local path ignores them. On every forwarded call, setType runs before callMethod.
Imports StationDAL.DAL
Imports StationDAL.Model
Imports System.Data.SqlClient
Imports StationDAL.BasicOperate

Namespace BLL

#Region "Cost"

    ''' <summary>
    ''' Business wrapper for NewInspectStaggeredSummaryInfo records, backed by
    ''' DAL.NewInspectStaggeredSummary.
    ''' </summary>
    Public Class NewInspectStaggeredSummary
        Inherits BLLBase(Of NewInspectStaggeredSummaryInfo, DAL.NewInspectStaggeredSummary)


        ''' <summary>
        ''' Builds the DAL with its parameterless constructor, so the base class works with whatever
        ''' connection that DAL chooses by default.
        ''' </summary>
        Public Sub New()

            MyBase.New(New DAL.NewInspectStaggeredSummary)

        End Sub
        ''' <summary>
        ''' Hands the connection string to the DAL, letting the same wrapper run against a different
        ''' database than the default one.
        ''' </summary>
        Public Sub New(cnnString As String)
            MyBase.New(New DAL.NewInspectStaggeredSummary(cnnString))
        End Sub

#Region "自动生成代码请勿修改"

#Region "Get"

        ''' <summary>
        ''' LocalLogin is compared as a string, so only exactly "1" or "2" selects the forwarded
        ''' path; any other value, including Nothing, falls through to a local GetObjectByID. For
        ''' example, with LocalLogin = "2" and id = 7, the call becomes
        ''' StationWo.callMethod("GetNewInspectStaggeredSummary", 7).
        ''' </summary>
        Public Function GetNewInspectStaggeredSummary(id As Integer) As NewInspectStaggeredSummaryInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                ' The type name is built from the runtime class name, so it resolves to
                ' StationDAL.BLL.NewInspectStaggeredSummary. Type.GetType with a name that is not
                ' assembly-qualified searches only the calling assembly and mscorlib, and yields
                ' Nothing when the type is not found there.
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                ' The method name is passed as text and must stay identical to this public
                ' method's name, because a rename here would not update the string.
                Dim returnValue As NewInspectStaggeredSummaryInfo = StationWo.callMethod("GetNewInspectStaggeredSummary", id)
                Return returnValue
            Else
                Return MyBase.GetObjectByID(id)
            End If

        End Function

        ''' <summary>
        ''' All three overloads forward the same method name, so only the argument's runtime type
        ''' (String here) tells them apart on the forwarded call.
        ''' </summary>
        Public Function GetNewInspectStaggeredSummary(uniqueId As String) As NewInspectStaggeredSummaryInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Dim returnValue As NewInspectStaggeredSummaryInfo = StationWo.callMethod("GetNewInspectStaggeredSummary", uniqueId)
                Return returnValue
            Else
                Return MyBase.GetObjectByID(uniqueId)
            End If

        End Function

        ''' <summary>
        ''' Guid counterpart of the lookup; locally it goes to the base GetObjectByID overload that
        ''' takes a Guid.
        ''' </summary>
        Public Function GetNewInspectStaggeredSummary(uniqueId As Guid) As NewInspectStaggeredSummaryInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Dim returnValue As NewInspectStaggeredSummaryInfo = StationWo.callMethod("GetNewInspectStaggeredSummary", uniqueId)
                Return returnValue
            Else
                Return MyBase.GetObjectByID(uniqueId)
            End If

        End Function

        ''' <summary>
        ''' No argument exists for this call, so Nothing is sent as the single argument to
        ''' callMethod.
        ''' </summary>
        Public Function GetAllNewInspectStaggeredSummary() As List(Of NewInspectStaggeredSummaryInfo)
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Dim returnValue As List(Of NewInspectStaggeredSummaryInfo) = StationWo.callMethod("GetAllNewInspectStaggeredSummary", Nothing)
                Return returnValue
            Else

                Return MyBase.GetAllObjects()
            End If

        End Function

#End Region

#Region "Public Methods"

        ''' <summary>
        ''' Looks up one record by its number rather than by key, using a query specific to this
        ''' DAL.
        ''' </summary>
        Public Function GetNewInspectStaggeredSummarybyNum(NewInspectStaggeredSummaryNum As String) As NewInspectStaggeredSummaryInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Dim returnValue As NewInspectStaggeredSummaryInfo = StationWo.callMethod("GetNewInspectStaggeredSummarybyNum", NewInspectStaggeredSummaryNum)
                Return returnValue
            Else

                ' The DAL returns a list of matches for the number, and GetSingleObjectFromList
                ' reduces it to the one object returned here.
                Return GetSingleObjectFromList(myDal.GetNewInspectStaggeredSummarybyNum(NewInspectStaggeredSummaryNum))
            End If

        End Function

#End Region


#End Region

    End Class

    ''' <summary>
    ''' Business wrapper for NewInspectSumupReportInfo records, built the same way as the summary
    ''' class above but backed by DAL.NewInspectSumupReport.
    ''' </summary>
    Public Class NewInspectSumupReport
        Inherits BLLBase(Of NewInspectSumupReportInfo, DAL.NewInspectSumupReport)


        Public Sub New()

            MyBase.New(New DAL.NewInspectSumupReport)

        End Sub
        Public Sub New(cnnString As String)
            MyBase.New(New DAL.NewInspectSumupReport(cnnString))
        End Sub

#Region "自动生成代码请勿修改"

#Region "Get"

        ''' <summary>
        ''' With LocalLogin "1" or "2", the call is forwarded as "GetNewInspectSumupReport" with the
        ''' integer id. Otherwise the base class loads the record locally by that id.
        ''' </summary>
        Public Function GetNewInspectSumupReport(id As Integer) As NewInspectSumupReportInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Dim returnValue As NewInspectSumupReportInfo = StationWo.callMethod("GetNewInspectSumupReport", id)
                Return returnValue
            Else
                Return MyBase.GetObjectByID(id)
            End If

        End Function

        Public Function GetNewInspectSumupReport(uniqueId As String) As NewInspectSumupReportInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Dim returnValue As NewInspectSumupReportInfo = StationWo.callMethod("GetNewInspectSumupReport", uniqueId)
                Return returnValue
            Else
                Return MyBase.GetObjectByID(uniqueId)
            End If

        End Function

        Public Function GetNewInspectSumupReport(uniqueId As Guid) As NewInspectSumupReportInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Dim returnValue As NewInspectSumupReportInfo = StationWo.callMethod("GetNewInspectSumupReport", uniqueId)
                Return returnValue
            Else
                Return MyBase.GetObjectByID(uniqueId)
            End If

        End Function

        ''' <summary>
        ''' Forwards with Nothing as the argument in remote mode. Locally it returns every record
        ''' the base class loads.
        ''' </summary>
        Public Function GetAllNewInspectSumupReport() As List(Of NewInspectSumupReportInfo)
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Dim returnValue As List(Of NewInspectSumupReportInfo) = StationWo.callMethod("GetAllNewInspectSumupReport", Nothing)
                Return returnValue
            Else

                Return MyBase.GetAllObjects()
            End If

        End Function

#End Region

#Region "Public Methods"

        ''' <summary>
        ''' Lookup by report number, forwarded under the name "GetNewInspectSumupReportbyNum" when
        ''' LocalLogin selects the forwarded path.
        ''' </summary>
        Public Function GetNewInspectSumupReportbyNum(NewInspectSumupReportNum As String) As NewInspectSumupReportInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Dim returnValue As NewInspectSumupReportInfo = StationWo.callMethod("GetNewInspectSumupReportbyNum", NewInspectSumupReportNum)
                Return returnValue
            Else

                ' The DAL query yields a list, and GetSingleObjectFromList reduces it to a single
                ' report.
                Return GetSingleObjectFromList(myDal.GetNewInspectSumupReportbyNum(NewInspectSumupReportNum))
            End If

        End Function

#End Region


#End Region

    End Class

#End Region

    ''' <summary>
    ''' Wrapper for per-project spreadsheet data settings. Unlike the other classes, several methods
    ''' here take station, db_ip and db_wapurl so the forwarded call can be routed per station.
    ''' </summary>
    Public Class exlDataSetting
        Inherits BLLBase(Of exlDataSettingInfo, DAL.exlDataSetting)

        ''' <summary>
        ''' In remote mode, the station, IP and URL values pick the StationWoForSetting target and
        ''' are also forwarded, so the receiving GetProjectSetting gets all four arguments. Locally
        ''' only SurveyItemNameId reaches the DAL.
        ''' </summary>
        Public Function GetProjectSetting(station As String, db_ip As String, db_wapurl As String, SurveyItemNameId As Guid) As List(Of exlDataSettingInfo)
            If LocalLogin = "1" Or LocalLogin = "2" Then
                ' Type registration comes first so the following callMethod resolves
                ' "GetProjectSetting" on StationDAL.BLL.exlDataSetting.
                StationWoForSetting(station, db_ip, db_wapurl).setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Dim returnValue As List(Of exlDataSettingInfo) = StationWoForSetting(station, db_ip, db_wapurl).callMethod("GetProjectSetting", station, db_ip, db_wapurl, SurveyItemNameId)
                Return returnValue
            Else
                ' The local query is keyed only on SurveyItemNameId; the three routing parameters
                ' play no part here.
                Return myDal.GetProjectSetting(SurveyItemNameId)
            End If
        End Function

        ''' <summary>
        ''' Despite taking a station, the local branch returns every project setting the DAL holds.
        ''' Station, db_ip and db_wapurl matter only for routing the forwarded call.
        ''' </summary>
        Public Function GetALLProjectSettingByStation(station As String, db_ip As String, db_wapurl As String) As List(Of exlDataSettingInfo)
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWoForSetting(station, db_ip, db_wapurl).setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Dim returnValue As List(Of exlDataSettingInfo) = StationWoForSetting(station, db_ip, db_wapurl).callMethod("GetALLProjectSettingByStation", station, db_ip, db_wapurl)
                Return returnValue
            Else
                Return myDal.GetAllProjectSetting()
            End If
        End Function

        ''' <summary>
        ''' Takes no routing parameters, so it forwards through the shared StationWo rather than
        ''' StationWoForSetting.
        ''' </summary>
        Public Function GetALLSettingItemByStation() As DataTable
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Dim returnValue As DataTable = StationWo.callMethod("GetALLSettingItemByStation", Nothing)
                Return returnValue
            Else
                ' Returns a DataTable straight from the DAL rather than a list of info objects, so
                ' callers read columns by name.
                Return myDal.GetAllItem()
            End If
        End Function

        ''' <summary>
        ''' The Boolean result reports the outcome from either path: the remote method's return
        ''' value, or the DAL insert's own result.
        ''' </summary>
        Public Function InsertProjectSetting(station As String, db_ip As String, db_wapurl As String, exlSettingId As Integer, SurveyItemNameId As Guid) As Boolean
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWoForSetting(station, db_ip, db_wapurl).setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                ' Arguments are forwarded in declaration order: the three routing values, then
                ' exlSettingId and SurveyItemNameId. The receiving method must accept the same
                ' order.
                Dim returnValue As Boolean = StationWoForSetting(station, db_ip, db_wapurl).callMethod("InsertProjectSetting", station, db_ip, db_wapurl, exlSettingId, SurveyItemNameId)
                Return returnValue
            Else

                ' The local insert needs only the setting id and the survey item id.
                Return myDal.InsertProjectSetting(exlSettingId, SurveyItemNameId)
            End If

        End Function


        ''' <summary>
        ''' Mirrors InsertProjectSetting with the same routing and argument order, but changes an
        ''' existing link instead of adding one.
        ''' </summary>
        Public Function UpdateProjectSetting(station As String, db_ip As String, db_wapurl As String, exlSettingId As Integer, SurveyItemNameId As Guid) As Boolean
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWoForSetting(station, db_ip, db_wapurl).setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Dim returnValue As Boolean = StationWoForSetting(station, db_ip, db_wapurl).callMethod("UpdateProjectSetting", station, db_ip, db_wapurl, exlSettingId, SurveyItemNameId)
                Return returnValue
            Else

                ' The Boolean comes straight from the DAL update.
                Return myDal.UpdateProjectSetting(exlSettingId, SurveyItemNameId)
            End If

        End Function


        ''' <summary>
        ''' Builds the default DAL.exlDataSetting for the base class; the cnnString overload below
        ''' supplies a specific connection instead.
        ''' </summary>
        Public Sub New()

            MyBase.New(New DAL.exlDataSetting)

        End Sub
        Public Sub New(cnnString As String)
            MyBase.New(New DAL.exlDataSetting(cnnString))
        End Sub

#Region "自动生成代码请勿修改"

#Region "Get"

        ''' <summary>
        ''' Standard key lookup, forwarded through StationWo by name in remote mode and served by
        ''' the base GetObjectByID otherwise.
        ''' </summary>
        Public Function GetexlDataSetting(id As Integer) As exlDataSettingInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Dim returnValue As exlDataSettingInfo = StationWo.callMethod("GetexlDataSetting", id)
                Return returnValue
            Else
                Return MyBase.GetObjectByID(id)
            End If

        End Function

        Public Function GetexlDataSetting(uniqueId As String) As exlDataSettingInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Dim returnValue As exlDataSettingInfo = StationWo.callMethod("GetexlDataSetting", uniqueId)
                Return returnValue
            Else
                Return MyBase.GetObjectByID(uniqueId)
            End If

        End Function

        Public Function GetexlDataSetting(uniqueId As Guid) As exlDataSettingInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Dim returnValue As exlDataSettingInfo = StationWo.callMethod("GetexlDataSetting", uniqueId)
                Return returnValue
            Else
                Return MyBase.GetObjectByID(uniqueId)
            End If

        End Function

        ''' <summary>
        ''' Returns every exlDataSetting record locally, or forwards with Nothing as the argument in
        ''' remote mode.
        ''' </summary>
        Public Function GetAllexlDataSetting() As List(Of exlDataSettingInfo)
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Dim returnValue As List(Of exlDataSettingInfo) = StationWo.callMethod("GetAllexlDataSetting", Nothing)
                Return returnValue
            Else

                Return MyBase.GetAllObjects()
            End If

        End Function

#End Region

#End Region


    End Class

    ''' <summary>
    ''' Wrapper for ProgramInfoInfo, adding GetProgram on top of the usual key and list lookups.
    ''' </summary>
    Public Class ProgramInfo
        Inherits BLLBase(Of ProgramInfoInfo, DAL.ProgramInfo)

        ''' <summary>
        ''' Returns the single program record. In remote mode the whole call is forwarded as
        ''' "GetProgram" rather than being rebuilt from GetAllProgramInfo.
        ''' </summary>
        Public Function GetProgram() As ProgramInfoInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Dim returnValue As ProgramInfoInfo = StationWo.callMethod("GetProgram", Nothing)
                Return returnValue
            Else
                ' Reuses GetAllProgramInfo, which reaches its local branch as well because
                ' LocalLogin already failed the test. GetSingleObjectFromList then reduces that
                ' list to one record.
                Return GetSingleObjectFromList(Me.GetAllProgramInfo)
            End If
        End Function

        Public Sub New()

            MyBase.New(New DAL.ProgramInfo)

        End Sub
        Public Sub New(cnnString As String)
            MyBase.New(New DAL.ProgramInfo(cnnString))
        End Sub

#Region "自动生成代码请勿修改"

#Region "Get"

        ''' <summary>
        ''' Integer-key lookup, forwarded or served locally by the base class depending on
        ''' LocalLogin.
        ''' </summary>
        Public Function GetProgramInfo(id As Integer) As ProgramInfoInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Dim returnValue As ProgramInfoInfo = StationWo.callMethod("GetProgramInfo", id)
                Return returnValue
            Else
                Return MyBase.GetObjectByID(id)
            End If

        End Function

        Public Function GetProgramInfo(uniqueId As String) As ProgramInfoInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Dim returnValue As ProgramInfoInfo = StationWo.callMethod("GetProgramInfo", uniqueId)
                Return returnValue
            Else
                Return MyBase.GetObjectByID(uniqueId)
            End If

        End Function

        Public Function GetProgramInfo(uniqueId As Guid) As ProgramInfoInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Dim returnValue As ProgramInfoInfo = StationWo.callMethod("GetProgramInfo", uniqueId)
                Return returnValue
            Else
                Return MyBase.GetObjectByID(uniqueId)
            End If

        End Function

        ''' <summary>
        ''' Also feeds GetProgram's local path, so a change to what this returns changes which
        ''' record GetProgram yields.
        ''' </summary>
        Public Function GetAllProgramInfo() As List(Of ProgramInfoInfo)
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Dim returnValue As List(Of ProgramInfoInfo) = StationWo.callMethod("GetAllProgramInfo", Nothing)
                Return returnValue
            Else

                Return MyBase.GetAllObjects()
            End If

        End Function

#End Region

#End Region


    End Class

    ''' <summary>
    ''' Wrapper for ProgramOrgInfoInfo. It is the only class here that redeclares Add, Delete and
    ''' Update.
    ''' </summary>
    Public Class ProgramOrgInfo
        Inherits BLLBase(Of ProgramOrgInfoInfo, DAL.ProgramOrgInfo)

        ''' <summary>
        ''' Declared Overloads, not Overrides, so it adds a member with this exact parameter type
        ''' that hands the object to BLLBase.Add. Like Delete and Update, it runs no LocalLogin
        ''' check itself.
        ''' </summary>
        Public Overloads Sub Add(obj As ProgramOrgInfoInfo)
            MyBase.Add(obj)
        End Sub

        ''' <summary>
        ''' Overrides the base Delete and passes the object through unchanged. Any mode handling
        ''' happens only in BLLBase.
        ''' </summary>
        Public Overloads Overrides Sub Delete(obj As ProgramOrgInfoInfo)
            MyBase.Delete(obj)
        End Sub

        ''' <summary>
        ''' Overrides the base Update and passes the object through unchanged, the same as Delete.
        ''' </summary>
        Public Overloads Overrides Sub Update(obj As ProgramOrgInfoInfo)
            MyBase.Update(obj)
        End Sub

        ''' <summary>
        ''' Uses the default DAL.ProgramOrgInfo; the next constructor takes an explicit connection
        ''' string.
        ''' </summary>
        Public Sub New()

            MyBase.New(New DAL.ProgramOrgInfo)

        End Sub
        Public Sub New(cnnString As String)
            MyBase.New(New DAL.ProgramOrgInfo(cnnString))
        End Sub

#Region "自动生成代码请勿修改"

#Region "Get"

        ''' <summary>
        ''' Key lookup forwarded as "GetProgramOrgInfo" in remote mode, or served by the base
        ''' GetObjectByID otherwise.
        ''' </summary>
        Public Function GetProgramOrgInfo(id As Integer) As ProgramOrgInfoInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Dim returnValue As ProgramOrgInfoInfo = StationWo.callMethod("GetProgramOrgInfo", id)
                Return returnValue
            Else
                Return MyBase.GetObjectByID(id)
            End If

        End Function

        Public Function GetProgramOrgInfo(uniqueId As String) As ProgramOrgInfoInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Dim returnValue As ProgramOrgInfoInfo = StationWo.callMethod("GetProgramOrgInfo", uniqueId)
                Return returnValue
            Else
                Return MyBase.GetObjectByID(uniqueId)
            End If

        End Function

        Public Function GetProgramOrgInfo(uniqueId As Guid) As ProgramOrgInfoInfo
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Dim returnValue As ProgramOrgInfoInfo = StationWo.callMethod("GetProgramOrgInfo", uniqueId)
                Return returnValue
            Else
                Return MyBase.GetObjectByID(uniqueId)
            End If

        End Function

        ''' <summary>
        ''' Lists all ProgramOrgInfo rows locally, or forwards with Nothing as the argument when
        ''' LocalLogin is "1" or "2".
        ''' </summary>
        Public Function GetAllProgramOrgInfo() As List(Of ProgramOrgInfoInfo)
            If LocalLogin = "1" Or LocalLogin = "2" Then
                StationWo.setType(Type.GetType("StationDAL.BLL." & Me.GetType().Name))
                Dim returnValue As List(Of ProgramOrgInfoInfo) = StationWo.callMethod("GetAllProgramOrgInfo", Nothing)
                Return returnValue
            Else

                Return MyBase.GetAllObjects()
            End If

        End Function

#End Region

#End Region

    End Class

End Namespace
