Option Strict On
Option Explicit On

Public Class frmSQL

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Dim ownerForm As Form1



    Public Sub Display(ByVal ownerF As Form1)
        Me.Owner = ownerF
        ownerForm = ownerF
        cmbUpdate.SelectedIndex = 0
        cmbDelete.SelectedIndex = 0
        cmbDialect.SelectedIndex = 0
        ' ownerForm must be set before this, since the report reads its objects.
        GetReport()
        Me.ShowDialog()
    End Sub

    Public Sub GetReport()
        'load the report into the listbox, performing other UI stuff

        Dim issuesFound() As SchemaScriptError
        Dim thisItem As ListViewItem
        Dim li As Short
        Dim criticalFound As Boolean

        issuesFound = SQLGen.CheckObjects(ownerForm.objects, ownerForm.TypeSet)
        lstIssues.Clear()
        criticalFound = False
        ' An empty issue list runs no iterations and leaves generation enabled.
        For li = 0 To CShort(issuesFound.Length - 1)
            thisItem = New ListViewItem(issuesFound(li).Description)
            Select Case issuesFound(li).Severity
                Case SchemaScriptError.E_SEVERITY.Critical
                    ' Image indexes follow the ImageList order: critical, warning, information.
                    thisItem.ImageIndex = 0
                    criticalFound = True
                Case SchemaScriptError.E_SEVERITY.Warning
                    thisItem.ImageIndex = 1
                Case SchemaScriptError.E_SEVERITY.Information
                    thisItem.ImageIndex = 2
            End Select
            lstIssues.Items.Add(thisItem)
        Next

        'cant generate on critical error
        cmdGenerate.Enabled = Not criticalFound
    End Sub


    Private Sub cmdGenerate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGenerate.Click
        'user hit generate script
        Dim qWindow As New frmQueryWindow()

        ' Display blocks until the query window closes, after which this form is closed.
        Me.Hide()
        ' Combo order is the reverse of CASCADE_ACTION, so index 0 (Cascade) becomes 2 and index 2
        ' (Omit) becomes 0; the delete combo only yields 2 or 1.
        qWindow.Display(SQLGen.GenerateCreateScript(ownerForm.objects, CType(2 - cmbUpdate.SelectedIndex, SQLGen.CASCADE_ACTION), _
            CType(2 - cmbDelete.SelectedIndex, SQLGen.CASCADE_ACTION), _
                CType(cmbDialect.SelectedIndex, SQLGen.SQL_DIALECT)), ownerForm)
        Me.Close()
    End Sub

    Private Sub cmbDialect_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDialect.SelectedIndexChanged
        ' The dialect combo follows SQL_DIALECT; for Oracle the update combo is moved to "Omit update
        ' action".
        If cmbDialect.SelectedIndex = SQLGen.SQL_DIALECT.OracleSQL Then
            'Oracle - omit cascade
            cmbUpdate.SelectedIndex = 2
        End If
    End Sub
End Class
