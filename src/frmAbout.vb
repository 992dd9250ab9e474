''' <summary>
''' Shows the program's name and version.
''' </summary>
Public Class frmAbout

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        lblName.Text = Application.ProductName & " " & Application.ProductVersion
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Close()
    End Sub
End Class
