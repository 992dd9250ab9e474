''' <summary>
''' A key field of an entity; it becomes a column when the entity is converted to a table.
''' </summary>
Public Class EntityField
    Implements IComparable
    Public Name As String = "Untitled"
    Public PK As Boolean

    ''' <summary>
    ''' The same order as Column: primary keys first, then by name.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        Dim f As EntityField = obj
        If PK <> f.PK Then Return IIf(PK, -1, 1)
        Return String.Compare(Name, f.Name)
    End Function
End Class
