''' <summary>
''' ERD entity: a box with its name and one row for each key field. Like MultiJoin it sits on whole
''' grid units, and it can be a join's start or target.
''' </summary>
Public Class Entity
    Implements CanvasObject, Referable
    ''' <summary>
    ''' Paint draws one row for each field in list order, under the title row. It also resets the
    ''' height to the field count plus one.
    ''' </summary>
    Public Fields As New ArrayList
    Private lReferers, lReferences, lReferenceNames As New ArrayList
    Private lName As String
    ''' <summary>
    ''' Width and height are refitted on every Paint, so they hold the size from the last paint.
    ''' </summary>
    Private lx, ly, lWidth, lHeight As Integer

    ''' <summary>
    ''' Until the first Paint refits it, a new default entity is a 3 by 2 box at (10, 10).
    ''' </summary>
    Public Sub New()
        Me.New("Untitled", 10, 10, 3, 2)
    End Sub

    ''' <summary>
    ''' x and y go through the property setters, so they are cut to whole units. Width and height
    ''' are converted to Integer here, and every Paint replaces them.
    ''' </summary>
    Public Sub New(ByVal name As String, ByVal x As Single, ByVal y As Single, ByVal width As Single, ByVal height As Single)
        lName = name
        Me.x = x
        Me.y = y
        lWidth = width
        lHeight = height
    End Sub

    Public Sub Paint(ByVal g As Graphics, ByVal unitSize As Rectangle, ByVal backing As Boolean, ByVal clip As Rectangle) Implements CanvasObject.Paint
        ' A unit with no width or height would divide by zero in the width fit below, so nothing
        ' is drawn.
        If unitSize.Width < 1 Or unitSize.Height < 1 Then Exit Sub
        ' Text is 70% of a unit's height, and never less than 4 pixels; the title is 1.25 times
        ' that. At 25-pixel units that is 17.5 pixels, and 21.875 for the title.
        Dim fontSize As Single = unitSize.Height * 0.7
        If fontSize < 4 Then fontSize = 4
        Dim titleFont As New Font("Arial", fontSize * 1.25, FontStyle.Regular, GraphicsUnit.Pixel)
        Dim font As New Font("Arial", fontSize, GraphicsUnit.Pixel)
        Dim PKFont As New Font(font, FontStyle.Underline)
        ' Sized to fit the title and the widest field, as Table.Paint sizes a table.
        Dim w As Single = g.MeasureString(lName, titleFont).Width / unitSize.Width + 0.5
        ' Each width is in units, so a text's pixel width is divided by the unit width, with 0.5
        ' unit of padding for the title and 0.4 for fields. A 60-pixel title at 25-pixel units
        ' gives 2.4 + 0.5 = 2.9.
        Dim f As EntityField
        For Each f In Fields
            w = Math.Max(w, g.MeasureString(f.Name, font).Width / unitSize.Width + 0.4)
        Next
        ' Ceiling keeps the box on whole units, so 2.9 becomes 3. The height is the title row plus
        ' one row per field, so two fields give 3.
        lWidth = Math.Ceiling(w)
        lHeight = Fields.Count + 1

        ' clip supplies the pixel origin of the canvas, and the grid position is scaled by the
        ' unit size from there.
        Dim left As Single = clip.X + lx * unitSize.Width
        Dim top As Single = clip.Y + ly * unitSize.Height
        g.FillRectangle(Brushes.White, left, top, lWidth * unitSize.Width, lHeight * unitSize.Height)
        g.DrawRectangle(Pens.Black, left, top, lWidth * unitSize.Width, lHeight * unitSize.Height)
        ' This line marks off the title row, which is one unit high like the field rows.
        g.DrawLine(Pens.Black, left, top + unitSize.Height, left + lWidth * unitSize.Width, top + unitSize.Height)
        ' Centres the title in the box, using the width that was just fitted.
        g.DrawString(lName, titleFont, Brushes.Black, left + (lWidth * unitSize.Width - g.MeasureString(lName, titleFont).Width) / 2, top + 0.1 * unitSize.Height)
        Dim row As Integer = 1
        For Each f In Fields
            Dim curFont As Font = font
            ' Primary key fields are shown underlined.
            If f.PK Then curFont = PKFont
            g.DrawString(f.Name, curFont, Brushes.Black, left + 0.1 * unitSize.Width, top + (row + 0.1) * unitSize.Height)
            row += 1
        Next
        ' The three fonts are made anew on each Paint, so they are released here.
        titleFont.Dispose()
        PKFont.Dispose()
        font.Dispose()
    End Sub

    ''' <summary>
    ''' Hit test in pixels from the canvas origin, without the clip offset Paint adds. Edges count
    ''' as hits. Every hit returns 0 because no row is told apart, and the size used is the one from
    ''' the last Paint.
    ''' </summary>
    Public Function checkClick(ByVal unitSize As Rectangle, ByVal globalX As Integer, ByVal globalY As Integer) As Integer Implements CanvasObject.checkClick
        If globalX < Me.x * unitSize.Width Or globalX > (Me.x + Me.Width) * unitSize.Width Then
            Return -1
        ElseIf globalY < Me.y * unitSize.Height Or globalY > (Me.y + Me.Height) * unitSize.Height Then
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
            ' Int rounds down, so 2.7 becomes 2 and -0.5 becomes -1.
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

    ''' <summary>
    ''' The plain name is the reference name, whereas a column's reference name is prefixed with its
    ''' table's name.
    ''' </summary>
    Public Function GetReferenceName() As String Implements Referable.GetReferenceName
        Return lName
    End Function

    ''' <summary>
    ''' VB names ignore case, so these Referable members cannot also be called x and y. They return
    ''' the same whole-unit position.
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

    Public ReadOnly Property Width() As Single Implements Referable.Width
        Get
            Return lWidth
        End Get
    End Property

    Public ReadOnly Property Height() As Single Implements Referable.Height
        Get
            Return lHeight
        End Get
    End Property

    ''' <summary>
    ''' False sends joins through the top and bottom edges. The 8-wide entity test shows a single
    ''' join leaving at the bottom centre.
    ''' </summary>
    Public ReadOnly Property ArrowHorizontal() As Boolean Implements Referable.ArrowHorizontal
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' True spreads incoming joins along the edge rather than meeting at one point.
    ''' </summary>
    Public ReadOnly Property Rectangular() As Boolean Implements Referable.Rectangular
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property References() As ArrayList Implements Referable.References
        Get
            Return lReferences
        End Get
    End Property

    Public ReadOnly Property Referers() As ArrayList Implements Referable.Referers
        Get
            Return lReferers
        End Get
    End Property

    Public ReadOnly Property ReferenceNames() As ArrayList Implements Referable.ReferenceNames
        Get
            Return lReferenceNames
        End Get
    End Property
End Class
