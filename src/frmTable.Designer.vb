<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTable
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkPK As System.Windows.Forms.CheckBox
    Friend WithEvents chkFK As System.Windows.Forms.CheckBox
    Friend WithEvents cmdAddField As System.Windows.Forms.Button
    Friend WithEvents lstColumns As System.Windows.Forms.ListBox
    Friend WithEvents txtCName As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmdRemove As System.Windows.Forms.Button
    Friend WithEvents cmbType As System.Windows.Forms.ComboBox
    Friend WithEvents cmdJoin As System.Windows.Forms.Button
    Friend WithEvents chkNotNull As System.Windows.Forms.CheckBox
    Friend WithEvents chkUnique As System.Windows.Forms.CheckBox
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkUnique = New System.Windows.Forms.CheckBox
        Me.chkNotNull = New System.Windows.Forms.CheckBox
        Me.cmdJoin = New System.Windows.Forms.Button
        Me.cmdRemove = New System.Windows.Forms.Button
        Me.cmbType = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmdAddField = New System.Windows.Forms.Button
        Me.chkFK = New System.Windows.Forms.CheckBox
        Me.chkPK = New System.Windows.Forms.CheckBox
        Me.txtCName = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.lstColumns = New System.Windows.Forms.ListBox
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Table Name"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(76, 4)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(204, 20)
        Me.txtName.TabIndex = 1
        Me.txtName.Text = ""
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkUnique)
        Me.GroupBox1.Controls.Add(Me.chkNotNull)
        Me.GroupBox1.Controls.Add(Me.cmdJoin)
        Me.GroupBox1.Controls.Add(Me.cmdRemove)
        Me.GroupBox1.Controls.Add(Me.cmbType)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.cmdAddField)
        Me.GroupBox1.Controls.Add(Me.chkFK)
        Me.GroupBox1.Controls.Add(Me.chkPK)
        Me.GroupBox1.Controls.Add(Me.txtCName)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.lstColumns)
        Me.GroupBox1.Location = New System.Drawing.Point(4, 32)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(276, 264)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Fields"
        '
        'chkUnique
        '
        Me.chkUnique.Enabled = False
        Me.chkUnique.Location = New System.Drawing.Point(148, 164)
        Me.chkUnique.Name = "chkUnique"
        Me.chkUnique.Size = New System.Drawing.Size(120, 16)
        Me.chkUnique.TabIndex = 11
        Me.chkUnique.Text = "Unique"
        '
        'chkNotNull
        '
        Me.chkNotNull.Enabled = False
        Me.chkNotNull.Location = New System.Drawing.Point(148, 144)
        Me.chkNotNull.Name = "chkNotNull"
        Me.chkNotNull.Size = New System.Drawing.Size(120, 16)
        Me.chkNotNull.TabIndex = 10
        Me.chkNotNull.Text = "Not Null"
        '
        'cmdJoin
        '
        Me.cmdJoin.Location = New System.Drawing.Point(148, 188)
        Me.cmdJoin.Name = "cmdJoin"
        Me.cmdJoin.Size = New System.Drawing.Size(120, 20)
        Me.cmdJoin.TabIndex = 9
        Me.cmdJoin.Text = "Join to..."
        '
        'cmdRemove
        '
        Me.cmdRemove.Location = New System.Drawing.Point(148, 236)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(120, 20)
        Me.cmdRemove.TabIndex = 8
        Me.cmdRemove.Text = "Remove Column"
        '
        'cmbType
        '
        Me.cmbType.Items.AddRange(New Object() {"varchar(20)", "char(20)", "integer", "date", "dateTime"})
        Me.cmbType.Location = New System.Drawing.Point(148, 76)
        Me.cmbType.Name = "cmbType"
        Me.cmbType.Size = New System.Drawing.Size(124, 21)
        Me.cmbType.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(146, 60)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(116, 14)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Type"
        '
        'cmdAddField
        '
        Me.cmdAddField.Location = New System.Drawing.Point(148, 216)
        Me.cmdAddField.Name = "cmdAddField"
        Me.cmdAddField.Size = New System.Drawing.Size(120, 20)
        Me.cmdAddField.TabIndex = 5
        Me.cmdAddField.Text = "Add Column"
        '
        'chkFK
        '
        Me.chkFK.Location = New System.Drawing.Point(148, 124)
        Me.chkFK.Name = "chkFK"
        Me.chkFK.Size = New System.Drawing.Size(120, 16)
        Me.chkFK.TabIndex = 4
        Me.chkFK.Text = "Foreign Key"
        '
        'chkPK
        '
        Me.chkPK.Location = New System.Drawing.Point(148, 104)
        Me.chkPK.Name = "chkPK"
        Me.chkPK.Size = New System.Drawing.Size(120, 16)
        Me.chkPK.TabIndex = 3
        Me.chkPK.Text = "Primary Key"
        '
        'txtCName
        '
        Me.txtCName.Location = New System.Drawing.Point(148, 36)
        Me.txtCName.Name = "txtCName"
        Me.txtCName.Size = New System.Drawing.Size(120, 20)
        Me.txtCName.TabIndex = 2
        Me.txtCName.Text = ""
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(146, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(78, 12)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Column Name"
        '
        'lstColumns
        '
        Me.lstColumns.Location = New System.Drawing.Point(8, 20)
        Me.lstColumns.Name = "lstColumns"
        Me.lstColumns.Size = New System.Drawing.Size(132, 238)
        Me.lstColumns.TabIndex = 0
        '
        'frmTable
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(286, 300)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTable"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Table"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
