''' <summary>
''' A modal dialog for editing one Entity's name, references and fields for a Form1 owner. Display
''' must be called first: it stores the entity and owner, fills both lists and then blocks in
''' ShowDialog. Every handler after that writes straight into curEntity, so changes apply at once
''' rather than on confirmation. Each row in a list mirrors the item at the same index in References
''' or Fields, and the handlers rely on this to map the selected row to its object. Each reference
''' change asks the owner to repaint, while the entity name is written back only when the form
''' closes.
''' </summary>
Public Class frmEntity

    Private ownerF As Form1
    Private curEntity As Entity

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Sub Display(ByVal e As Entity, ByVal o As Form1)
        curEntity = e
        ownerF = o
        Owner = o
        Me.txtName.Text = curEntity.Name

        ' The lists are filled before ShowDialog because that call does not return until the
        ' dialog closes.
        Call FillReferenceList()
        Call FillFieldList()

        ShowDialog()
    End Sub

    Private Sub cmdAddReference_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddReference.Click
        Dim fR As New frmReference
        fR.Display(curEntity, ownerF)

        ' The list is refilled once fR.Display returns, so a reference it added appears as a new
        ' row.
        Call FillReferenceList()
        ownerF.Repaint()
    End Sub

    Public Sub FillReferenceList()
        Dim ref As Referable

        lstReferences.Items.Clear()
        For Each ref In curEntity.References
            lstReferences.Items.Add(ref.GetReferenceName)
        Next
    End Sub

    Public Sub FillFieldList()
        Dim f As EntityField

        lstFields.Items.Clear()
        For Each f In curEntity.Fields
            lstFields.Items.Add(f.Name)
        Next

        ' The editors stay disabled until a row is selected, and lstFields_SelectedIndexChanged
        ' enables them again.
        Me.txtFieldName.Enabled = False
        Me.chkPK.Enabled = False
    End Sub

    Private Sub cmdRemoveReference_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveReference.Click
        If Me.lstReferences.SelectedIndex = -1 Then Exit Sub

        ' The link is removed on both sides: the entity leaves the target's Referers, and the
        ' target leaves the entity's References.
        Dim deadRef As Referable = curEntity.References(Me.lstReferences.SelectedIndex)
        deadRef.Referers.Remove(curEntity)
        curEntity.References.Remove(deadRef)

        Call FillReferenceList()
        ownerF.Repaint()

        ' Refilling clears the selection, so Remove stays disabled until another row is picked.
        Me.cmdRemoveReference.Enabled = False
    End Sub

    Private Sub lstReferences_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstReferences.SelectedIndexChanged
        Me.cmdRemoveReference.Enabled = True
    End Sub

    Private Sub frmEntity_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' An empty name is ignored, so the entity keeps its previous name.
        If Me.txtName.Text.Length > 0 Then
            curEntity.Name = Me.txtName.Text
        End If
    End Sub

    Private Sub cmdAddField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddField.Click
        Dim newField As New EntityField
        curEntity.Fields.Add(newField)
        lstFields.Items.Add(newField.Name)
        ' Selecting the new row triggers lstFields_SelectedIndexChanged, which loads the field
        ' into the editors and focuses its name box.
        lstFields.SelectedIndex = lstFields.Items.Count - 1
    End Sub

    Private Sub lstFields_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstFields.SelectedIndexChanged
        If Me.lstFields.SelectedIndex = -1 Then Exit Sub

        Dim f As EntityField = curEntity.Fields(Me.lstFields.SelectedIndex)
        Me.txtFieldName.Text = f.Name
        ' Setting Checked here triggers chkPK_CheckedChanged, which writes the same value back to
        ' the field.
        Me.chkPK.Checked = f.PK

        Me.cmdRemoveField.Enabled = True
        Me.txtFieldName.Enabled = True
        Me.chkPK.Enabled = True

        Me.txtFieldName.Focus()
        Me.txtFieldName.SelectAll()
    End Sub

    Private Sub chkPK_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPK.CheckedChanged
        If Me.lstFields.SelectedIndex > -1 Then
            curEntity.Fields(lstFields.SelectedIndex).PK = Me.chkPK.Checked
        End If
    End Sub

    Private Sub cmdRemoveField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveField.Click
        If Me.lstFields.SelectedIndex = -1 Then Exit Sub

        curEntity.Fields.RemoveAt(lstFields.SelectedIndex)

        Call FillFieldList()
    End Sub

    Private Sub txtFieldName_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFieldName.LostFocus
        If Me.txtFieldName.Text.Length > 0 Then
            ' A selected row is assumed here, because txtFieldName is enabled only once a row has
            ' been chosen.
            curEntity.Fields(lstFields.SelectedIndex).Name = Me.txtFieldName.Text
        End If
        ' The sort waits until the click that took the focus has been handled, so that click still
        ' finds the field on the row it was made on.
        BeginInvoke(New MethodInvoker(AddressOf SortFields))
    End Sub

    Private Sub SortFields()
        ' The rows follow the new order, and the field selected by then stays selected.
        Dim selected As EntityField = Nothing
        If Me.lstFields.SelectedIndex > -1 Then selected = curEntity.Fields(lstFields.SelectedIndex)
        curEntity.Fields.Sort()
        For i As Integer = 0 To curEntity.Fields.Count - 1
            lstFields.Items(i) = curEntity.Fields(i).Name
        Next
        ' For example, with fields "b" and "c" and "c" renamed to "a", the sort gives "a", "b" and
        ' the selection moves to index 0. With nothing selected, IndexOf returns -1, which clears
        ' the selection.
        lstFields.SelectedIndex = curEntity.Fields.IndexOf(selected)
    End Sub

    Private Sub cmdConvert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConvert.Click
        ' Closing only runs once the entity has been converted, so a name typed in txtName does not
        ' reach the new table on this path.
        Me.Hide()
        ownerF.ConvertEntity2Table(curEntity)
        Me.Close()
    End Sub
End Class
