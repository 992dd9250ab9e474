''' <summary>
''' A modal dialog that edits one Table: its name, plus each column's name, type, key and constraint
''' flags, and join. Display stores the table and owner form, fills the type list and column list,
''' then blocks in ShowDialog. Selecting a row loads that column into curcol, and the edit handlers
''' write changes straight into curcol, so edits take effect at once with no save step. List rows
''' mirror curTable.columns by position, which is why FillColumnsList is rerun after each add or
''' remove. The table name is written back only when the dialog closes.
''' </summary>
Public Class frmTable
    Inherits System.Windows.Forms.Form

    Dim curTable As Table
    ''' <summary>
    ''' Column loaded by the last row selection; it stays set after the list is cleared, so most
    ''' handlers check SelectedIndex before writing to it.
    ''' </summary>
    Dim curcol As Column
    ''' <summary>
    ''' Main form, handed to frmReference for choosing a join target and asked to Unlink columns
    ''' that are removed.
    ''' </summary>
    Dim ownerF As Form1

    Sub Display(ByVal t As Table, ByVal o As Form1, ByVal dataTypes() As String)
        curTable = t
        ownerF = o
        Me.Owner = o
        txtName.Text = t.Name
        Me.cmbType.Items.Clear()
        Me.cmbType.Items.AddRange(dataTypes)
        FillColumnsList()
        Me.ShowDialog()
    End Sub
    Public Sub FillColumnsList()
        Dim col As Column
        lstColumns.Items.Clear()
        For Each col In curTable.columns
            lstColumns.Items.Add(col.Name)
        Next
        ' Clearing the list drops the selection, so the per-column controls stay disabled until a
        ' row is picked again.
        EnableColumnsControls(False)
    End Sub
    Public Sub EnableColumnsControls(ByVal enabled As Boolean)
        Me.cmdRemove.Enabled = enabled
        Me.cmdJoin.Enabled = enabled
        Me.txtCName.Enabled = enabled
        Me.cmbType.Enabled = enabled
        Me.chkPK.Enabled = enabled
        Me.chkFK.Enabled = enabled
        Me.chkNotNull.Enabled = enabled
        Me.chkUnique.Enabled = enabled
    End Sub
    ''' <summary>
    ''' Runs however the dialog is dismissed, so the typed name is always kept.
    ''' </summary>
    Private Sub frmTable_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        curTable.Name = txtName.Text
        curTable.UpdateSize()
    End Sub

    Private Sub lstColumns_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstColumns.SelectedIndexChanged
        ' Clearing the list leaves no row selected.
        If lstColumns.SelectedIndex = -1 Then Exit Sub
        EnableColumnsControls(True)
        ' Row index equals position in curTable.columns because FillColumnsList adds names in that
        ' order.
        curcol = curTable.columns(lstColumns.SelectedIndex)
        txtCName.Text = curcol.Name
        cmbType.Text = curcol.type
        chkNotNull.Checked = curcol.NotNull
        chkUnique.Checked = curcol.UniqueValues
        ' If this flips chkPK to checked, the PK handler also checks not-null and unique, which
        ' copies True into curcol.
        chkPK.Checked = curcol.PK
        chkFK.Checked = curcol.FK
        SetRefCaption(curcol)
    End Sub

    Public Sub SetRefCaption(ByVal curcol As Column)
        ' The join button toggles: no references means it offers to add one, otherwise to remove
        ' it; cmdJoin_Click tests the same count.
        If curcol.References.Count = 0 Then
            cmdJoin.Text = "Join to.."
        Else
            cmdJoin.Text = "Remove join"
        End If
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        If lstColumns.SelectedIndex = -1 Then
            Exit Sub
        End If
        ' height moves with the column count: one less here, one more in cmdAddField_Click.
        curTable.height -= 1
        curcol = curTable.columns(lstColumns.SelectedIndex)
        curTable.removeColumn(curcol)
        ' Joins to and from the removed column go with it.
        ownerF.Unlink(curcol)
        FillColumnsList()
    End Sub

    Private Sub txtCName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCName.TextChanged
        If lstColumns.SelectedIndex > -1 Then
            curcol.Name = txtCName.Text
        End If
    End Sub

    Private Sub cmbType_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbType.TextChanged
        If lstColumns.SelectedIndex > -1 Then
            curcol.type = cmbType.Text
        End If
    End Sub

    Private Sub chkPK_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPK.CheckedChanged
        If lstColumns.SelectedIndex > -1 Then
            curcol.PK = chkPK.Checked
            If chkPK.Checked Then
                ' A primary key implies not-null and unique. The not-null and unique handlers copy
                ' the new state into curcol.
                chkNotNull.Checked = True
                chkUnique.Checked = True
            Else
                chkNotNull.Enabled = curcol.NotNull
                chkUnique.Enabled = curcol.UniqueValues
            End If
            ' These lines decide the final state, so unchecking PK leaves not-null and unique
            ' checked but editable again.
            chkNotNull.Enabled = Not chkPK.Checked
            chkUnique.Enabled = Not chkPK.Checked
        End If
    End Sub

    Private Sub chkFK_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFK.CheckedChanged
        If lstColumns.SelectedIndex > -1 Then
            curcol.FK = chkFK.Checked
        End If
    End Sub

    Private Sub cmbType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbType.SelectedIndexChanged
        If lstColumns.SelectedIndex > -1 Then
            curcol.type = cmbType.Text
        End If
    End Sub

    Private Sub cmdAddField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddField.Click
        Dim c As Column
        ' A new column starts named Untitled with an empty type and four False flags.
        c = New Column(curTable, "Untitled", "", False, False, False, False)
        curTable.height += 1
        curTable.AddColumn(c)
        FillColumnsList()
        ' Rows follow curTable.columns, so the new column's index is its row even when other rows
        ' are also "Untitled". Selecting raises SelectedIndexChanged, which loads curcol.
        lstColumns.SelectedIndex = curTable.columns.IndexOf(c)
        txtCName.Focus()
    End Sub

    Private Sub cmdJoin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdJoin.Click
        If lstColumns.SelectedIndex = -1 Then
            Exit Sub
        End If

        If curcol.References.Count = 0 Then
            Dim fr As New frmReference
            ' The chooser is given the main form; after it returns the column is marked as a
            ' foreign key.
            fr.Display(curcol, ownerF)
            chkFK.Checked = True
            curcol.FK = True
        Else
            ' Drops the back-link on the first referenced column before clearing, so neither side
            ' keeps the join.
            curcol.References(0).referers.Remove(curcol)
            curcol.References.Clear()
            chkFK.Checked = False
            curcol.FK = False
        End If
        SetRefCaption(curcol)
    End Sub

    Private Sub chkNotNull_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNotNull.CheckedChanged
        ' Also runs when the PK handler checks this box, which is how a key column gets NotNull.
        curcol.NotNull = chkNotNull.Checked
    End Sub

    Private Sub chkUnique_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUnique.CheckedChanged
        curcol.UniqueValues = chkUnique.Checked
    End Sub
End Class
