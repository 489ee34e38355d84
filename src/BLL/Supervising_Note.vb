' Retrieves Supervising_NoteInfo records by note number, by a time range, by a single time, by a
' count, by integer id, by unique id as a string or Guid, or all at once. Every method tests
' LocalLogin first. For "1" or "2" it points StationWo at the type named after this class and
' calls a same-named method with the same arguments in the same order. Otherwise it reads through
' myDal or the BLLBase helpers, backed by the DAL object supplied by whichever constructor ran.
' Some methods return one object and others return a list, depending on the DAL call each wraps.
Imports Model = StationDAL.Model
Imports DataAccess = StationDAL.DAL
Imports StationDAL.Model
Imports StationDAL.DAL
Imports System.Collections.Generic
Namespace BLL
Public Class Supervising_Note
    Inherits BLLBase(Of Supervising_NoteInfo, StationDAL.DAL.Supervising_Note)
#Region "GetModel"
    ' <summary>
    ''' 根据流水号得到一个 Supervising_Note 对象实体,DAL向导生成
    ''' </summary>
    ' <param name="noteNum"></param>
    Public Function GetSupervisingNote(noteNum As String) As Supervising_NoteInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return StationWo.callMethod("GetSupervisingNote", New Object() {noteNum})
        Else
            ' The result of the note-number lookup goes through GetSingleObjectFromList, so one
            ' Supervising_NoteInfo is returned rather than the DAL's raw result.
            Return GetSingleObjectFromList(myDal.GetSupervisingNote(noteNum))
        End If
    End Function

    ' <summary>
    ''' 根据时间区域得到n个 Supervising_Note 对象实体,DAL向导生成
    ''' </summary>
    ' <param name="startTime"></param>
    ' <param name="endTime"></param>
    Public Function GetSupervisingNotesByTimeRegion(startTime As Date, endTime As Date) As List(Of Supervising_NoteInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            ' startTime and endTime are placed in the array in that order, matching this method's
            ' parameter order. No check that startTime comes before endTime is made here on either
            ' route.
            Return StationWo.callMethod("GetSupervisingNotesByTimeRegion", New Object() {startTime, endTime})
        Else
            ' The list comes straight from the DAL. How the range bounds and an empty result are
            ' handled depends on that DAL method.
            Return myDal.GetSupervisingNotesByTimeRegion(startTime, endTime)
        End If
    End Function
    ' <summary>
    ''' 根据一个时间点查询历史数据,DAL向导生成
    ''' </summary>
    ' <param name="time"></param>
    Public Function GetSupervisingNotesByTime(time As Date) As Supervising_NoteInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            ' Although the name is plural, this method returns one object, because the DAL result
            ' is passed through GetSingleObjectFromList.
            Return StationWo.callMethod("GetSupervisingNotesByTime", New Object() {time})
        Else
            Return GetSingleObjectFromList(myDal.GetSupervisingNotesByTime(time))
        End If
    End Function
    ' <summary>
    ''' 根据条数查询数据，DAL向导生成
    ''' </summary>
    ' <param name="dataCount"></param>
    Public Function GetSupervisingNotesByCount(dataCount As Integer) As List(Of Supervising_NoteInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            ' dataCount is forwarded unchanged. Zero or negative values reach the called method on
            ' either route without any check here.
            Return StationWo.callMethod("GetSupervisingNotesByCount", New Object() {dataCount})
        Else
            Return myDal.GetSupervisingNotesByCount(dataCount)
        End If

    End Function
#End Region
#Region "构造函数"
    Public Sub New()
        MyBase.New(New StationDAL.DAL.Supervising_Note)
    End Sub

    Public Sub New(cnnString As String)
        ' The connection string goes to the Supervising_Note DAL constructor, and the base class
        ' then reads through that DAL object.
        MyBase.New(New StationDAL.DAL.Supervising_Note(cnnString))
    End Sub
#End Region
#Region "对象模型的得到，更新，删除，查询方法"

    ' <summary>
    ''' 根据流水号得到一个 Supervising_Note 对象实体,MSSQL向导生成
    ''' </summary>
    Public Function GetSupervising_Note(ByVal id As Integer) As Supervising_NoteInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return StationWo.callMethod("GetSupervising_Note", New Object() {id})
        Else
            Return GetObjectByID(id)
        End If

    End Function

    ' <summary>
    ''' 根据主键唯一标识得到一个 Supervising_Note 对象实体,MSSQL向导生成
    ''' </summary>
    Public Function GetSupervising_Note(ByVal uniqueId As String) As Supervising_NoteInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            Return StationWo.callMethod("GetSupervising_Note", New Object() {uniqueId})
        Else
            Return GetObjectByID(uniqueId)
        End If

    End Function

    '<summary>
    ''' 根据主键唯一标识得到一个 Supervising_Note 对象实体,MSSQL向导生成
    ''' </summary>
    Public Function GetSupervising_Note(ByVal uniqueId As Guid) As Supervising_NoteInfo
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            ' The String and Guid overloads forward the same name, "GetSupervising_Note". Only the
            ' type of the single argument-array element tells them apart.
            Return StationWo.callMethod("GetSupervising_Note", New Object() {uniqueId})
        Else
            Return GetObjectByID(uniqueId)
        End If

    End Function

    ' <summary>
    ''' 获取所有的 Supervising_Note 对象实体,MSSQL向导生成
    ''' </summary>
    Public Function GetAllSupervising_Note() As List(Of Supervising_NoteInfo)
        If LocalLogin = "1" Or LocalLogin = "2" Then
            StationWo.setType(System.Type.GetType("StationDAL.BLL." & Me.GetType().Name))
            ' The argument list is Nothing because this call takes no parameters.
            Return StationWo.callMethod("GetAllSupervising_Note", Nothing)
        Else
            Return GetAllObjects()
        End If

    End Function

#End Region

End Class
End Namespace
