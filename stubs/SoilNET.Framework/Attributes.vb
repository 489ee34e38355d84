' Stand-in for the maker's ORM framework (not to be had): table and column attributes read by SQLBase.
Namespace ModelBase.Attributes

    <AttributeUsage(AttributeTargets.Class)>
    Public Class DatabaseTableAttribute
        Inherits Attribute
        Public Property Name As String
        Public Sub New(name As String)
            Me.Name = name
        End Sub
    End Class

    ''' <summary>A field with no name maps the property's own name.</summary>
    <AttributeUsage(AttributeTargets.Property)>
    Public Class DatabaseFieldAttribute
        Inherits Attribute
        Public Property Name As String
        Public Property Length As Integer
        Public Property Type As String
        Public Property IsPK As Boolean
        Public Property IsIdentity As Boolean
        Public Property IsComplexField As Boolean
        Public Sub New()
        End Sub
        Public Sub New(name As String)
            Me.Name = name
        End Sub
        Public Sub New(name As String, length As Integer, type As String, Optional isPK As Boolean = False)
            Me.Name = name : Me.Length = length : Me.Type = type : Me.IsPK = isPK
        End Sub
    End Class

End Namespace
