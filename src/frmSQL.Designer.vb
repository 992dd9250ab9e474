Partial Class frmSQL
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

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdGenerate As System.Windows.Forms.Button
    Friend WithEvents lstIssues As System.Windows.Forms.ListView
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbUpdate As System.Windows.Forms.ComboBox
    Friend WithEvents cmbDelete As System.Windows.Forms.ComboBox
    Friend WithEvents ImageList As System.Windows.Forms.ImageList
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbDialect As System.Windows.Forms.ComboBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSQL))
        Me.lstIssues = New System.Windows.Forms.ListView
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdGenerate = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbUpdate = New System.Windows.Forms.ComboBox
        Me.cmbDelete = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmbDialect = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'lstIssues
        '
        Me.lstIssues.Location = New System.Drawing.Point(4, 20)
        Me.lstIssues.MultiSelect = False
        Me.lstIssues.Name = "lstIssues"
        Me.lstIssues.Size = New System.Drawing.Size(468, 144)
        Me.lstIssues.SmallImageList = Me.ImageList
        Me.lstIssues.TabIndex = 0
        Me.lstIssues.View = System.Windows.Forms.View.List
        '
        'ImageList
        '
        Me.ImageList.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList.ImageStream = CType(resources.GetObject("ImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList.TransparentColor = System.Drawing.Color.Transparent
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(4, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(372, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Issues Detected:"
        '
        'cmdGenerate
        '
        Me.cmdGenerate.Location = New System.Drawing.Point(376, 244)
        Me.cmdGenerate.Name = "cmdGenerate"
        Me.cmdGenerate.Size = New System.Drawing.Size(96, 24)
        Me.cmdGenerate.TabIndex = 2
        Me.cmdGenerate.Text = "Create Script"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(4, 172)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(220, 16)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "When updating the parent of a foreign key:"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(4, 196)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(220, 16)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "When deleting the parent of a foreign key:"
        '
        'cmbUpdate
        '
        Me.cmbUpdate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUpdate.Items.AddRange(New Object() {"Cascade (copy parent)", "Set to Null (if able, otherwise ", "Omit update action from script"})
        Me.cmbUpdate.Location = New System.Drawing.Point(288, 168)
        Me.cmbUpdate.Name = "cmbUpdate"
        Me.cmbUpdate.Size = New System.Drawing.Size(184, 21)
        Me.cmbUpdate.TabIndex = 6
        '
        'cmbDelete
        '
        Me.cmbDelete.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDelete.Items.AddRange(New Object() {"Cascade (also delete)", "Set to Null (if able, otherwise cascade)"})
        Me.cmbDelete.Location = New System.Drawing.Point(288, 192)
        Me.cmbDelete.Name = "cmbDelete"
        Me.cmbDelete.Size = New System.Drawing.Size(184, 21)
        Me.cmbDelete.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(4, 220)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(244, 16)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Use transaction control for the following dialect:"
        '
        'cmbDialect
        '
        Me.cmbDialect.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDialect.Items.AddRange(New Object() {"Don't use transactions", "Microsoft Transact SQL", "MySQL", "Oracle SQL"})
        Me.cmbDialect.Location = New System.Drawing.Point(288, 216)
        Me.cmbDialect.Name = "cmbDialect"
        Me.cmbDialect.Size = New System.Drawing.Size(184, 21)
        Me.cmbDialect.TabIndex = 9
        '
        'frmSQL
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(474, 272)
        Me.Controls.Add(Me.cmbDialect)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmbDelete)
        Me.Controls.Add(Me.cmbUpdate)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmdGenerate)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lstIssues)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSQL"
        Me.Text = "Generate SQL Script"
        Me.ResumeLayout(False)

    End Sub

End Class
