' A modal dialog that links one Referable object to another object on the owner form. Display
' stores the target and owner, then collects every non-Label object from the owner's objects into
' refSet, sorts it by name and lists the names. Because of that order, a combo index is also a
' refSet index. Picking a Table reveals its columns. OK resolves the chosen name, or a
' Table.Column pair, through FindReference and records the link in both directions.
Option Strict Off
Option Explicit On
Public Class frmReference

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Private setRef As Referable
    Private ownerF As Form1
    Private refSet As New ArrayList
    Public Sub Display(ByVal obj As Referable, ByVal o As Form1)
        setRef = obj
        ownerF = o
        PopulateRefSet()
        FillRefList()
        ' ShowDialog blocks until OK or Cancel closes the form.
        Me.ShowDialog()
    End Sub

    Public Sub PopulateRefSet()
        Dim curObj As CanvasObject
        For Each curObj In ownerF.objects
            If Not TypeOf (curObj) Is Label Then
                refSet.Add(curObj)
            End If
        Next
        ' The list must be sorted before FillRefList runs, because the selection handler reads
        ' refSet by the combo's index.
        refSet.Sort(New NameSorter)
    End Sub

    Public Sub FillRefList()
        cmbTables.Items.Clear()
        Dim curObj As CanvasObject
        For Each curObj In refSet
            cmbTables.Items.Add(curObj.Name)
        Next
    End Sub

    Public Sub FillColList(ByVal curTable As Table)
        cmbColumns.Items.Clear()
        Dim curCol As Column
        For Each curCol In curTable.columns
            cmbColumns.Items.Add(curCol.Name)
        Next
    End Sub

    Private Sub cmbTables_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTables.SelectedIndexChanged
        ' Only tables offer columns. For any other object the column picker is hidden, and
        ' AddReference reads that as no field chosen.
        If TypeOf (refSet(cmbTables.SelectedIndex)) Is Table Then
            FillColList(refSet(cmbTables.SelectedIndex))
            cmbColumns.Visible = True
            lblColumns.Visible = True
        Else
            cmbColumns.Visible = False
            lblColumns.Visible = False
        End If
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        AddReference()
        Me.Close()
    End Sub

    Public Sub AddReference()
        Dim refName As String
        Dim ref As Referable
        ' With no object chosen there is nothing to join to.
        If cmbTables.SelectedIndex = -1 Then Exit Sub
        If cmbColumns.Visible Then 'we have a field
            ' For example, table Orders with column Id is looked up as Orders.Id.
            refName = cmbTables.SelectedItem & "." & cmbColumns.SelectedItem
            ref = ownerF.FindReference(refName)
        Else 'we have a table
            ref = ownerF.FindReference(cmbTables.SelectedItem)
        End If
        ' A table chosen without one of its columns names nothing.
        If ref Is Nothing Then Exit Sub
        ' The target gains an outgoing reference and the chosen object gains the target as a
        ' referer. Choosing the same object again adds another entry to both lists.
        setRef.References.Add(ref)
        ref.Referers.Add(setRef)
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub
End Class

Public Class NameSorter
    Implements IComparer

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        ' Nothing sorts before any object, and two objects that are not CanvasObject compare as
        ' equal.
        If x Is Nothing And y Is Nothing Then
            Return 0
        ElseIf x Is Nothing And Not (y Is Nothing) Then
            Return -1
        ElseIf Not (x Is Nothing) And y Is Nothing Then
            Return 1
        Else
            If Not TypeOf (x) Is CanvasObject Or Not TypeOf (y) Is CanvasObject Then
                Return 0
            Else
                Dim hx, hy As CanvasObject
                hx = x
                hy = y
                ' Names are ordered with String.CompareTo, which is culture-sensitive.
                Return hx.Name.CompareTo(hy.Name)
            End If
        End If
    End Function

End Class
