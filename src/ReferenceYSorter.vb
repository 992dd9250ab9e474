''' <summary>
''' Orders objects by ascending y for sorting, putting Nothing before any object and treating a pair
''' as equal when either is not Referable.
''' </summary>
Public Class ReferenceYSorter : Implements IComparer
#Region "IComparer Members"

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        If x Is Nothing And y Is Nothing Then
            Return 0
        ElseIf x Is Nothing And y IsNot Nothing Then
            Return -1
        ElseIf x IsNot Nothing And y Is Nothing Then
            Return 1
        ElseIf TypeOf x IsNot Referable Or TypeOf y IsNot Referable Then
            Return 0
        End If

        ' The y members are read through late binding on Object, so y values of 3 and 5 return -1.
        If x.y < y.y Then
            Return -1
        ElseIf x.y > y.y Then
            Return 1
        End If
        Return 0
    End Function

#End Region
End Class
