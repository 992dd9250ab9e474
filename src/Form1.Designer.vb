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
    Friend WithEvents fmPrint As System.Windows.Forms.MenuItem
    Friend WithEvents CanvasMenu As System.Windows.Forms.MenuItem
    Friend WithEvents cmSize As System.Windows.Forms.MenuItem
    Friend WithEvents cmBounds As System.Windows.Forms.MenuItem
    Friend WithEvents psAddTable As System.Windows.Forms.MenuItem
    Friend WithEvents cmRemoveItem As System.Windows.Forms.MenuItem
    Friend WithEvents SFD As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OFD As System.Windows.Forms.OpenFileDialog
    Friend WithEvents PrintDocument As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog As System.Windows.Forms.PrintDialog
    Friend WithEvents cmArrows As System.Windows.Forms.MenuItem
    Friend WithEvents cmSeparator As System.Windows.Forms.MenuItem
    Friend WithEvents PageSetupDialog As System.Windows.Forms.PageSetupDialog
    Friend WithEvents fmPageSetup As System.Windows.Forms.MenuItem
    Friend WithEvents cmAddLabel As System.Windows.Forms.MenuItem
    Friend WithEvents HelpMenu As System.Windows.Forms.MenuItem
    Friend WithEvents hmAbout As System.Windows.Forms.MenuItem
    Friend WithEvents DataTypeSetMenu As System.Windows.Forms.MenuItem
    Friend WithEvents fmSeparator As System.Windows.Forms.MenuItem
    Friend WithEvents fmSaveAs As System.Windows.Forms.MenuItem
    Friend WithEvents ERDMenu As System.Windows.Forms.MenuItem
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
        Me.fmSeparator = New System.Windows.Forms.MenuItem
        Me.fmPrint = New System.Windows.Forms.MenuItem
        Me.fmPageSetup = New System.Windows.Forms.MenuItem
        Me.CanvasMenu = New System.Windows.Forms.MenuItem
        Me.cmSize = New System.Windows.Forms.MenuItem
        Me.cmBounds = New System.Windows.Forms.MenuItem
        Me.cmArrows = New System.Windows.Forms.MenuItem
        Me.cmSeparator = New System.Windows.Forms.MenuItem
        Me.cmAddLabel = New System.Windows.Forms.MenuItem
        Me.cmRemoveItem = New System.Windows.Forms.MenuItem
        Me.ERDMenu = New System.Windows.Forms.MenuItem
        Me.emEntity = New System.Windows.Forms.MenuItem
        Me.emMultiJoin = New System.Windows.Forms.MenuItem
        Me.SchemaMenu = New System.Windows.Forms.MenuItem
        Me.psAddTable = New System.Windows.Forms.MenuItem
        Me.DataTypeSetMenu = New System.Windows.Forms.MenuItem
        Me.psGenerateSQL = New System.Windows.Forms.MenuItem
        Me.HelpMenu = New System.Windows.Forms.MenuItem
        Me.hmAbout = New System.Windows.Forms.MenuItem
        Me.SFD = New System.Windows.Forms.SaveFileDialog
        Me.OFD = New System.Windows.Forms.OpenFileDialog
        Me.PrintDocument = New System.Drawing.Printing.PrintDocument
        Me.PrintDialog = New System.Windows.Forms.PrintDialog
        Me.PageSetupDialog = New System.Windows.Forms.PageSetupDialog
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menFile, Me.CanvasMenu, Me.ERDMenu, Me.SchemaMenu, Me.HelpMenu})
        '
        'menFile
        '
        Me.menFile.Index = 0
        Me.menFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.fmNew, Me.fmOpen, Me.fmSave, Me.fmSaveAs, Me.fmSeparator, Me.fmPrint, Me.fmPageSetup})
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
        'fmSeparator
        '
        Me.fmSeparator.Index = 4
        Me.fmSeparator.Text = "-"
        '
        'fmPrint
        '
        Me.fmPrint.Index = 5
        Me.fmPrint.Shortcut = System.Windows.Forms.Shortcut.CtrlP
        Me.fmPrint.Text = "&Print"
        '
        'fmPageSetup
        '
        Me.fmPageSetup.Index = 6
        Me.fmPageSetup.Text = "Page Setup"
        '
        'CanvasMenu
        '
        Me.CanvasMenu.Index = 1
        Me.CanvasMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cmSize, Me.cmBounds, Me.cmArrows, Me.cmSeparator, Me.cmAddLabel, Me.cmRemoveItem})
        Me.CanvasMenu.Text = "Canvas"
        '
        'cmSize
        '
        Me.cmSize.Index = 0
        Me.cmSize.Text = "&Size"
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
        'cmSeparator
        '
        Me.cmSeparator.Index = 3
        Me.cmSeparator.Text = "-"
        '
        'cmAddLabel
        '
        Me.cmAddLabel.Index = 4
        Me.cmAddLabel.Text = "Add Label"
        '
        'cmRemoveItem
        '
        Me.cmRemoveItem.Index = 5
        Me.cmRemoveItem.Shortcut = System.Windows.Forms.Shortcut.CtrlR
        Me.cmRemoveItem.Text = "Remove Item (Click on target)"
        '
        'ERDMenu
        '
        Me.ERDMenu.Index = 2
        Me.ERDMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.emEntity, Me.emMultiJoin})
        Me.ERDMenu.Text = "ERD"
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
        Me.SchemaMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.psAddTable, Me.DataTypeSetMenu, Me.psGenerateSQL})
        Me.SchemaMenu.Text = "Physical Schema"
        '
        'psAddTable
        '
        Me.psAddTable.Index = 0
        Me.psAddTable.Shortcut = System.Windows.Forms.Shortcut.CtrlT
        Me.psAddTable.Text = "Add Table"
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
        'HelpMenu
        '
        Me.HelpMenu.Index = 4
        Me.HelpMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.hmAbout})
        Me.HelpMenu.Text = "Help"
        '
        'hmAbout
        '
        Me.hmAbout.Index = 0
        Me.hmAbout.Text = "About"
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
