''' <summary>
''' Sets the canvas size in grid units. OK writes it back to the main form; Cancel leaves it.
''' </summary>
Public Class frmCanvasSize

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Sub Display(ByVal o As Form1)
        Owner = o
        numWidth.Value = Math.Max(1, CInt(o.modelHeight * o.modelRatio))
        numHeight.Value = Math.Max(1, o.modelHeight)
        If ShowDialog() = DialogResult.OK Then
            o.modelHeight = numHeight.Value
            o.modelRatio = numWidth.Value / numHeight.Value
        End If
    End Sub
End Class
