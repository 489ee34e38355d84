Namespace IDAL
    Public Interface IAlertSetting
        ''' <summary>
        ''' The answer for the given alert Guid is a Boolean.
        ''' </summary>
        Function getcountbyAlertId(ByVal aid As Guid) As Boolean
    End Interface
End Namespace
