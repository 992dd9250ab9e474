''' <summary>
''' A movable text caption on the canvas, placed and sized in grid units rather than pixels. Paint
''' measures the caption with a font scaled to the unit cell and writes the result back into width
''' and height, so checkClick tests against the size from the last paint. Before any paint it uses
''' the constructor's 3 by 0.7 default. x and y read and write the public lx and ly fields.
''' </summary>
Public Class Label
    Implements CanvasObject
    Public lx, ly, height, width As Single
    Public caption As String
    Public Sub New(ByVal capt As String)
        Me.x = 5
        Me.y = 5
        Me.width = 3
        Me.height = 0.7
        Me.caption = capt
    End Sub

    Public Sub Paint(ByVal g As Graphics, ByVal unitSize As Rectangle, ByVal backing As Boolean, ByVal clip As Rectangle) Implements CanvasObject.Paint
        Dim font As Font
        Dim fontSize As Single
        Dim backBrush As Brush = System.Drawing.Brushes.White
        If backing Then backBrush = System.Drawing.Brushes.AliceBlue
        ' A cell narrower or shorter than one pixel draws nothing and leaves width and height at
        ' their previous values.
        If unitSize.Width < 1 Or unitSize.Height < 1 Then Exit Sub
        'First, we have to get the size of the text.
        fontSize = unitSize.Height * 0.7
        ' The font is 70% of a cell's height but never below 4 pixels: a 10-pixel cell gives 7, a
        ' 5-pixel cell gives 4 rather than 3.5.
        If fontSize < 4 Then fontSize = 4
        font = New Font("Arial", fontSize, GraphicsUnit.Pixel)
        ' Pixel extents are divided by the cell size to give grid units, so a 60-pixel-wide
        ' caption in 12-pixel cells gets a width of 5.
        width = g.MeasureString(caption, font).Width / unitSize.Width
        height = g.MeasureString(caption, font).Height / unitSize.Height
        Dim backRect As Rectangle
        If backing Then
            backRect = New Rectangle(clip.X + (x * unitSize.Width), _
            clip.Y + (y * unitSize.Height), _
            (width * unitSize.Width), (Me.height * unitSize.Height))
            g.FillRectangle(backBrush, backRect)
        End If
        g.DrawString(caption, font, System.Drawing.Brushes.Black, clip.X + x * unitSize.Width, clip.Y + y * unitSize.Height)
        font.Dispose()
    End Sub

    Function checkClick(ByVal unitSize As Rectangle, ByVal globalX As Integer, ByVal globalY As Integer) As Integer Implements CanvasObject.checkClick
        ' Edges count as hits, and the clip offset that Paint adds is not applied here. 0 means a
        ' hit and -1 a miss.
        If globalX < Me.x * unitSize.Width Or globalX > (Me.x + Me.width) * unitSize.Width Then
            Return -1
        ElseIf globalY < Me.y * unitSize.Height Or globalY > (Me.y + Me.height) * unitSize.Height Then
            Return -1
        Else
            Return 0
        End If
    End Function

    Public Property x() As Single Implements CanvasObject.x
        Get
            Return lx
        End Get
        Set(ByVal Value As Single)
            lx = Value
        End Set
    End Property

    Public Property y() As Single Implements CanvasObject.y
        Get
            Return ly
        End Get
        Set(ByVal Value As Single)
            ly = Value
        End Set
    End Property

    Public ReadOnly Property MessageName() As String Implements CanvasObject.MessageName
        Get
            Return "this label"
        End Get
    End Property

    Public Property Name() As String Implements CanvasObject.Name
        Get
            ' Math.Min keeps Substring in range, so captions shorter than 30 characters are shown
            ' whole.
            Return "Label: " & caption.Substring(0, Math.Min(30, caption.Length))
        End Get
        Set(ByVal Value As String)

        End Set
    End Property

End Class
