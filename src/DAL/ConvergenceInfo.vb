' Links ConvergenceInfoInfo records to SQLBase. This class adds only constructors, with or without
' a connection string.
Imports SoilNET.Framework.SQLServerDAL
Imports SoilNET.Framework.Helper
Imports StationDAL.Model
Imports StationDAL.IDAL

Namespace DAL
    Partial Public Class ConvergenceInfo
        Inherits SQLBase(Of ConvergenceInfoInfo)
        Implements IConvergenceInfo
        Public Sub New(ByVal cnnString As String)
            MyBase.New(cnnString)
        End Sub
        Public Sub New()
        End Sub
    End Class

End Namespace
