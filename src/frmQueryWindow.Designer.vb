Partial Class frmQueryWindow
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents fmSaveAs As System.Windows.Forms.MenuItem
    Friend WithEvents fmSave As System.Windows.Forms.MenuItem
    Friend WithEvents txtQuery As System.Windows.Forms.TextBox
    Friend WithEvents SFD As System.Windows.Forms.SaveFileDialog
    Friend WithEvents emSelectAll As System.Windows.Forms.MenuItem
    Friend WithEvents emCopy As System.Windows.Forms.MenuItem
    Friend WithEvents em As System.Windows.Forms.MenuItem

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.fmSave = New System.Windows.Forms.MenuItem
        Me.fmSaveAs = New System.Windows.Forms.MenuItem
        Me.em = New System.Windows.Forms.MenuItem
        Me.emCopy = New System.Windows.Forms.MenuItem
        Me.emSelectAll = New System.Windows.Forms.MenuItem
        Me.txtQuery = New System.Windows.Forms.TextBox
        Me.SFD = New System.Windows.Forms.SaveFileDialog
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.em})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.fmSave, Me.fmSaveAs})
        Me.MenuItem1.Text = "&File"
        '
        'fmSave
        '
        Me.fmSave.Index = 0
        Me.fmSave.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        Me.fmSave.Text = "&Save"
        '
        'fmSaveAs
        '
        Me.fmSaveAs.Index = 1
        Me.fmSaveAs.Shortcut = System.Windows.Forms.Shortcut.F12
        Me.fmSaveAs.Text = "Save &As"
        '
        'em
        '
        Me.em.Index = 1
        Me.em.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.emCopy, Me.emSelectAll})
        Me.em.Text = "&Edit"
        '
        'emCopy
        '
        Me.emCopy.Index = 0
        Me.emCopy.Shortcut = System.Windows.Forms.Shortcut.CtrlC
        Me.emCopy.Text = "&Copy"
        '
        'emSelectAll
        '
        Me.emSelectAll.Index = 1
        Me.emSelectAll.Shortcut = System.Windows.Forms.Shortcut.CtrlA
        Me.emSelectAll.Text = "Select &All"
        '
        'txtQuery
        '
        Me.txtQuery.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtQuery.Location = New System.Drawing.Point(0, 0)
        Me.txtQuery.Multiline = True
        Me.txtQuery.Name = "txtQuery"
        Me.txtQuery.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtQuery.Size = New System.Drawing.Size(412, 380)
        Me.txtQuery.TabIndex = 0
        Me.txtQuery.Text = ""
        Me.txtQuery.WordWrap = False
        '
        'SFD
        '
        Me.SFD.Filter = "SQL Script (*.sql)|*.sql|Text File (*.txt)|*.txt"
        '
        'frmQueryWindow
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(412, 381)
        Me.Controls.Add(Me.txtQuery)
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Name = "frmQueryWindow"
        Me.Text = "Create Script"
        Me.ResumeLayout(False)

    End Sub

End Class
