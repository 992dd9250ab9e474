''' <summary>
''' A diamond-shaped join node on the canvas that other objects can link to and from. It fills a
''' fixed 5 by 3 grid box whose corner is held as whole numbers, so setting x or y floors the value.
''' The References and Referers lists hold outgoing and incoming links. They are handed out
''' directly, so callers such as frmReference add to them in pairs. Its reference name is simply its
''' Name.
''' </summary>
Public Class MultiJoin
    Implements CanvasObject, Referable
    Private Const MJ_HEIGHT As Integer = 3
    Private Const MJ_WIDTH As Integer = 5
    ''' <summary>
    ''' Each of the three names gets its own New ArrayList, so the lists start empty and are not
    ''' shared.
    ''' </summary>
    Private lReferers, lReferences, lReferenceNames As New ArrayList
    Private lName As String
    Private lx, ly, lWidth As Integer
    Public Sub New()
        lName = "Untitled"
        lx = 10
        ly = 10
    End Sub
    Public Sub New(ByVal name As String, ByVal x As Single, ByVal y As Single)
        lName = name
        ' x and y go into Integer fields, so fractional positions passed here are converted to
        ' whole units.
        lx = x
        ly = y
    End Sub
    Public Function checkClick(ByVal unitSize As Rectangle, ByVal globalX As Integer, ByVal globalY As Integer) As Integer Implements CanvasObject.checkClick
        ' Hit test against the fixed box in grid units. Edges count as hits, and the clip offset
        ' used by Paint is not added.
        If globalX < Me.x * unitSize.Width Or globalX > (Me.x + Me.Width) * unitSize.Width Then
            Return -1
        ElseIf globalY < Me.y * unitSize.Height Or globalY > (Me.y + Me.Height) * unitSize.Height Then
            Return -1
        Else
            Return 0
        End If
    End Function

    Public ReadOnly Property MessageName() As String Implements CanvasObject.MessageName
        Get
            Return lName
        End Get
    End Property

    Public Property Name() As String Implements CanvasObject.Name, Referable.Name
        Get
            Return lName
        End Get
        Set(ByVal Value As String)
            lName = Value
        End Set
    End Property

    Public Sub Paint(ByVal g As System.Drawing.Graphics, ByVal unitSize As System.Drawing.Rectangle, ByVal backing As Boolean, ByVal clip As Rectangle) Implements CanvasObject.Paint
        Dim titleFont As Font
        Dim fontSize As Single
        Dim i As Short
        Dim points(3) As PointF
        Dim halfHeight, halfWidth As Single
        If unitSize.Width < 1 Or unitSize.Height < 1 Then Exit Sub
        halfHeight = Height / 2
        halfWidth = Width / 2
        ' The whole bounding box is filled white first, which clears whatever lies behind the
        ' corners outside the diamond.
        g.FillRectangle(System.Drawing.Brushes.White, clip.X + x * unitSize.Width, clip.Y + y * unitSize.Height, Width * unitSize.Width, Height * unitSize.Height)
        ' The corners are the midpoints of the box's left, top, right and bottom edges. At x=10,
        ' y=10 they are (10,11.5), (12.5,10), (15,11.5) and (12.5,13). With 8-pixel cells and the
        ' clip at 0,0, the loop turns them into (80,92), (100,80), (120,92) and (100,104).
        points(0).X = x
        points(0).Y = y + halfHeight
        points(1).X = x + halfWidth
        points(1).Y = y
        points(2).X = x + Width
        points(2).Y = y + halfHeight
        points(3).X = x + halfWidth
        points(3).Y = y + Height
        For i = 0 To 3
            points(i).X = clip.X + points(i).X * unitSize.Width
            points(i).Y = clip.Y + points(i).Y * unitSize.Height
        Next
        g.FillPolygon(System.Drawing.Brushes.White, points)
        g.DrawPolygon(System.Drawing.Pens.Black, points)
        ' The name is drawn only when backing is set, in blue at 1.25 times the Label font size. A
        ' 10-pixel cell gives an 8.75-pixel title.
        If backing Then
            fontSize = unitSize.Height * 0.7
            If fontSize < 4 Then fontSize = 4
            titleFont = New Font("Arial", fontSize * 1.25, FontStyle.Regular, GraphicsUnit.Pixel)
            Dim titleX As Single
            Dim titleHeight As Single
            ' The measured text width is centred in the box's pixel width, and the text height is
            ' converted to units so it is centred vertically too. A name wider than the box starts
            ' left of the node.
            titleX = clip.X + Me.x * unitSize.Width + (Me.Width * unitSize.Width - g.MeasureString(Name, titleFont).Width) / 2
            titleHeight = g.MeasureString(Name, titleFont).Height / unitSize.Height
            g.DrawString(Name, titleFont, System.Drawing.Brushes.Blue, titleX, clip.Y + ((y + (Me.Height - titleHeight) / 2) * unitSize.Height))
            titleFont.Dispose()
        End If
    End Sub

    Public Property x() As Single Implements CanvasObject.x
        Get
            Return lx
        End Get
        Set(ByVal Value As Single)
            ' Int floors toward negative infinity, so 3.7 becomes 3 and -0.5 becomes -1. This
            ' keeps the node on whole grid positions.
            lx = Int(Value)
        End Set
    End Property

    Public Property y() As Single Implements CanvasObject.y
        Get
            Return ly
        End Get
        Set(ByVal Value As Single)
            ly = Int(Value)
        End Set
    End Property

    Public ReadOnly Property ArrowHorizontal() As Boolean Implements Referable.ArrowHorizontal
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property Rectangular() As Boolean Implements Referable.Rectangular
        Get
            Return False
        End Get
    End Property

    Public Function GetReferenceName() As String Implements Referable.GetReferenceName
        Return lName
    End Function

    Public ReadOnly Property Height() As Single Implements Referable.Height
        Get
            Return MJ_HEIGHT
        End Get
    End Property

    Public ReadOnly Property ReferenceNames() As System.Collections.ArrayList Implements Referable.ReferenceNames
        Get
            Return lReferenceNames
        End Get
    End Property

    Public ReadOnly Property References() As System.Collections.ArrayList Implements Referable.References
        Get
            Return lReferences
        End Get
    End Property

    Public ReadOnly Property Referers() As System.Collections.ArrayList Implements Referable.Referers
        Get
            Return lReferers
        End Get
    End Property

    Public ReadOnly Property Width() As Single Implements Referable.Width
        Get
            Return MJ_WIDTH
        End Get
    End Property

    ''' <summary>
    ''' These return the same stored corner as x and y.
    ''' </summary>
    Public ReadOnly Property X1() As Single Implements Referable.X
        Get
            Return lx
        End Get
    End Property

    Public ReadOnly Property Y1() As Single Implements Referable.Y
        Get
            Return ly
        End Get
    End Property

End Class
