Partial Class frmEntity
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

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lstReferences As System.Windows.Forms.ListBox
    Friend WithEvents cmdAddReference As System.Windows.Forms.Button
    Friend WithEvents cmdRemoveReference As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lstFields As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtFieldName As System.Windows.Forms.TextBox
    Friend WithEvents cmdAddField As System.Windows.Forms.Button
    Friend WithEvents cmdRemoveField As System.Windows.Forms.Button
    Friend WithEvents chkPK As System.Windows.Forms.CheckBox
    Friend WithEvents cmdConvert As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmdRemoveReference = New System.Windows.Forms.Button
        Me.cmdAddReference = New System.Windows.Forms.Button
        Me.lstReferences = New System.Windows.Forms.ListBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.chkPK = New System.Windows.Forms.CheckBox
        Me.cmdRemoveField = New System.Windows.Forms.Button
        Me.cmdAddField = New System.Windows.Forms.Button
        Me.txtFieldName = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.lstFields = New System.Windows.Forms.ListBox
        Me.cmdConvert = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(4, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Enitity Name:"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(80, 8)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(200, 20)
        Me.txtName.TabIndex = 1
        Me.txtName.Text = ""
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmdRemoveReference)
        Me.GroupBox1.Controls.Add(Me.cmdAddReference)
        Me.GroupBox1.Controls.Add(Me.lstReferences)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 192)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(272, 160)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Relationships (Joins)"
        '
        'cmdRemoveReference
        '
        Me.cmdRemoveReference.Enabled = False
        Me.cmdRemoveReference.Location = New System.Drawing.Point(160, 48)
        Me.cmdRemoveReference.Name = "cmdRemoveReference"
        Me.cmdRemoveReference.Size = New System.Drawing.Size(104, 24)
        Me.cmdRemoveReference.TabIndex = 2
        Me.cmdRemoveReference.Text = "Remove Selected"
        '
        'cmdAddReference
        '
        Me.cmdAddReference.Location = New System.Drawing.Point(160, 16)
        Me.cmdAddReference.Name = "cmdAddReference"
        Me.cmdAddReference.Size = New System.Drawing.Size(104, 24)
        Me.cmdAddReference.TabIndex = 1
        Me.cmdAddReference.Text = "Add..."
        '
        'lstReferences
        '
        Me.lstReferences.Location = New System.Drawing.Point(8, 16)
        Me.lstReferences.Name = "lstReferences"
        Me.lstReferences.Size = New System.Drawing.Size(144, 134)
        Me.lstReferences.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkPK)
        Me.GroupBox2.Controls.Add(Me.cmdRemoveField)
        Me.GroupBox2.Controls.Add(Me.cmdAddField)
        Me.GroupBox2.Controls.Add(Me.txtFieldName)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.lstFields)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 32)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(272, 156)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Key Fields"
        '
        'chkPK
        '
        Me.chkPK.Enabled = False
        Me.chkPK.Location = New System.Drawing.Point(160, 56)
        Me.chkPK.Name = "chkPK"
        Me.chkPK.Size = New System.Drawing.Size(104, 16)
        Me.chkPK.TabIndex = 6
        Me.chkPK.Text = "Primary Key"
        '
        'cmdRemoveField
        '
        Me.cmdRemoveField.Enabled = False
        Me.cmdRemoveField.Location = New System.Drawing.Point(160, 120)
        Me.cmdRemoveField.Name = "cmdRemoveField"
        Me.cmdRemoveField.Size = New System.Drawing.Size(104, 24)
        Me.cmdRemoveField.TabIndex = 5
        Me.cmdRemoveField.Text = "Remove Selected"
        '
        'cmdAddField
        '
        Me.cmdAddField.Location = New System.Drawing.Point(160, 88)
        Me.cmdAddField.Name = "cmdAddField"
        Me.cmdAddField.Size = New System.Drawing.Size(104, 24)
        Me.cmdAddField.TabIndex = 4
        Me.cmdAddField.Text = "Add Field"
        '
        'txtFieldName
        '
        Me.txtFieldName.Enabled = False
        Me.txtFieldName.Location = New System.Drawing.Point(160, 32)
        Me.txtFieldName.Name = "txtFieldName"
        Me.txtFieldName.Size = New System.Drawing.Size(104, 20)
        Me.txtFieldName.TabIndex = 3
        Me.txtFieldName.Text = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(160, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Name:"
        '
        'lstFields
        '
        Me.lstFields.Location = New System.Drawing.Point(8, 16)
        Me.lstFields.Name = "lstFields"
        Me.lstFields.Size = New System.Drawing.Size(144, 134)
        Me.lstFields.TabIndex = 1
        '
        'cmdConvert
        '
        Me.cmdConvert.Location = New System.Drawing.Point(8, 360)
        Me.cmdConvert.Name = "cmdConvert"
        Me.cmdConvert.Size = New System.Drawing.Size(104, 24)
        Me.cmdConvert.TabIndex = 10
        Me.cmdConvert.Text = "Convert to Table"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(120, 360)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(160, 24)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Note: All relationships will be discarded"
        '
        'frmEntity
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(282, 392)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmdConvert)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEntity"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Entity"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
