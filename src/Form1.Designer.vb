Partial Class Form1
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents fmSave As System.Windows.Forms.MenuItem
    Friend WithEvents fmOpen As System.Windows.Forms.MenuItem
    Friend WithEvents cdmPrint As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents cmBounds As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents SFD As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OFD As System.Windows.Forms.OpenFileDialog
    Friend WithEvents PrintDocument As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents cmArrows As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents PageSetupDialog As System.Windows.Forms.PageSetupDialog
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents DataTypeSetMenu As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents fmSaveAs As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents emEntity As System.Windows.Forms.MenuItem
    Friend WithEvents menFile As System.Windows.Forms.MenuItem
    Friend WithEvents fmNew As System.Windows.Forms.MenuItem
    Friend WithEvents emMultiJoin As System.Windows.Forms.MenuItem
    Friend WithEvents SchemaMenu As System.Windows.Forms.MenuItem
    Friend WithEvents psGenerateSQL As System.Windows.Forms.MenuItem
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.menFile = New System.Windows.Forms.MenuItem
        Me.fmNew = New System.Windows.Forms.MenuItem
        Me.fmOpen = New System.Windows.Forms.MenuItem
        Me.fmSave = New System.Windows.Forms.MenuItem
        Me.fmSaveAs = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.cdmPrint = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.cmBounds = New System.Windows.Forms.MenuItem
        Me.cmArrows = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.emEntity = New System.Windows.Forms.MenuItem
        Me.emMultiJoin = New System.Windows.Forms.MenuItem
        Me.SchemaMenu = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.DataTypeSetMenu = New System.Windows.Forms.MenuItem
        Me.psGenerateSQL = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.SFD = New System.Windows.Forms.SaveFileDialog
        Me.OFD = New System.Windows.Forms.OpenFileDialog
        Me.PrintDocument = New System.Drawing.Printing.PrintDocument
        Me.PrintDialog = New System.Windows.Forms.PrintDialog
        Me.PageSetupDialog = New System.Windows.Forms.PageSetupDialog
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menFile, Me.MenuItem2, Me.MenuItem12, Me.SchemaMenu, Me.MenuItem9})
        '
        'menFile
        '
        Me.menFile.Index = 0
        Me.menFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.fmNew, Me.fmOpen, Me.fmSave, Me.fmSaveAs, Me.MenuItem13, Me.cdmPrint, Me.MenuItem6})
        Me.menFile.Text = "&File"
        '
        'fmNew
        '
        Me.fmNew.Index = 0
        Me.fmNew.Shortcut = System.Windows.Forms.Shortcut.CtrlN
        Me.fmNew.Text = "New"
        '
        'fmOpen
        '
        Me.fmOpen.Index = 1
        Me.fmOpen.Shortcut = System.Windows.Forms.Shortcut.CtrlO
        Me.fmOpen.Text = "&Open"
        '
        'fmSave
        '
        Me.fmSave.Index = 2
        Me.fmSave.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        Me.fmSave.Text = "&Save"
        '
        'fmSaveAs
        '
        Me.fmSaveAs.Index = 3
        Me.fmSaveAs.Shortcut = System.Windows.Forms.Shortcut.F12
        Me.fmSaveAs.Text = "Save As"
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 4
        Me.MenuItem13.Text = "-"
        '
        'cdmPrint
        '
        Me.cdmPrint.Index = 5
        Me.cdmPrint.Shortcut = System.Windows.Forms.Shortcut.CtrlP
        Me.cdmPrint.Text = "&Print"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 6
        Me.MenuItem6.Text = "Page Setup"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem3, Me.cmBounds, Me.cmArrows, Me.MenuItem7, Me.MenuItem8, Me.MenuItem5})
        Me.MenuItem2.Text = "Canvas"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 0
        Me.MenuItem3.Text = "&Size"
        '
        'cmBounds
        '
        Me.cmBounds.Checked = True
        Me.cmBounds.Index = 1
        Me.cmBounds.Text = "Show Blue Aids"
        '
        'cmArrows
        '
        Me.cmArrows.Checked = True
        Me.cmArrows.Index = 2
        Me.cmArrows.Text = "Show Arrows"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 3
        Me.MenuItem7.Text = "-"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 4
        Me.MenuItem8.Text = "Add Label"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 5
        Me.MenuItem5.Shortcut = System.Windows.Forms.Shortcut.CtrlR
        Me.MenuItem5.Text = "Remove Item (Click on target)"
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 2
        Me.MenuItem12.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.emEntity, Me.emMultiJoin})
        Me.MenuItem12.Text = "ERD"
        '
        'emEntity
        '
        Me.emEntity.Index = 0
        Me.emEntity.Shortcut = System.Windows.Forms.Shortcut.CtrlE
        Me.emEntity.Text = "Add Entity"
        '
        'emMultiJoin
        '
        Me.emMultiJoin.Index = 1
        Me.emMultiJoin.Shortcut = System.Windows.Forms.Shortcut.CtrlM
        Me.emMultiJoin.Text = "Add Multiple Join"
        '
        'SchemaMenu
        '
        Me.SchemaMenu.Index = 3
        Me.SchemaMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem4, Me.DataTypeSetMenu, Me.psGenerateSQL})
        Me.SchemaMenu.Text = "Physical Schema"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 0
        Me.MenuItem4.Shortcut = System.Windows.Forms.Shortcut.CtrlT
        Me.MenuItem4.Text = "Add Table"
        '
        'DataTypeSetMenu
        '
        Me.DataTypeSetMenu.Index = 1
        Me.DataTypeSetMenu.Text = "Data Type Set"
        '
        'psGenerateSQL
        '
        Me.psGenerateSQL.Index = 2
        Me.psGenerateSQL.Text = "Generate SQL Script..."
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 4
        Me.MenuItem9.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem10})
        Me.MenuItem9.Text = "Help"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 0
        Me.MenuItem10.Text = "About"
        '
        'SFD
        '
        Me.SFD.Filter = "D Schema (*.dsx)|*.dsx"
        '
        'OFD
        '
        Me.OFD.Filter = "D Schema (*.dsx)|*.dsx"
        '
        'PrintDialog
        '
        Me.PrintDialog.AllowPrintToFile = False
        Me.PrintDialog.AllowSelection = True
        Me.PrintDialog.AllowSomePages = True
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(564, 433)
        Me.Menu = Me.MainMenu1
        Me.Name = "Form1"
        Me.Text = "D Schema"

    End Sub

End Class
