Namespace IDAL
    Public Interface ISupervising_Note
        Function GetSupervisingNote(ByVal noteNum As String) As System.Collections.Generic.List(Of Model.Supervising_NoteInfo)
        ''' <summary>
        ''' The bounds here are Date values, not strings.
        ''' </summary>
        Function GetSupervisingNotesByTimeRegion(ByVal startTime As Date, ByVal endTime As Date) As System.Collections.Generic.List(Of Model.Supervising_NoteInfo)
        ''' <summary>
        ''' A single Date selects the notes here, in contrast to the start-and-end pair above.
        ''' </summary>
        Function GetSupervisingNotesByTime(ByVal time As Date) As System.Collections.Generic.List(Of Model.Supervising_NoteInfo)
        ''' <summary>
        ''' Takes an Integer dataCount rather than a time, and what that count selects is set by the
        ''' implementation.
        ''' </summary>
        Function GetSupervisingNotesByCount(ByVal dataCount As Integer) As System.Collections.Generic.List(Of Model.Supervising_NoteInfo)
    End Interface
End Namespace
