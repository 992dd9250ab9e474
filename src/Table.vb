''' <summary>
''' A table drawn on the canvas as a box. Position and size are in grid units, which are multiplied
''' by unitSize to get pixels.
''' </summary>
Public Class Table : Implements CanvasObject
    Public Const PROP_OFFSET As Int16 = 3
    Public columns As ArrayList
    Public lName As String
    Public lx As Integer
    Public ly As Integer
    Public width As Integer
    Public height As Integer

    Public Sub New()
        Name = "Untitled"
        x = 4
        y = 4
        width = 3
        height = 3
        columns = New ArrayList
    End Sub

    Public Sub New(ByVal tName As String, ByVal tx As Integer, ByVal ty As Integer, Optional ByVal twidth As Integer = 8, Optional ByVal theight As Integer = 1)
        Name = tName
        x = tx
        y = ty
        width = twidth
        height = theight
        columns = New ArrayList
    End Sub

    Public Sub AddColumn(ByVal c As Column)
        c.owner = Me
        columns.Add(c)
        ' Columns are kept in their own IComparable order. Paint numbers the rows and checkClick
        ' picks rows in this same order.
        columns.Sort()
    End Sub

    Public Sub removeColumn(ByVal c As Column)
        columns.Remove(c)
    End Sub

    Public Sub UpdateSize()
        columns.Sort()
        ' One row for the title plus one row per column. For example, 4 columns give a height of
        ' 5.
        height = columns.Count + 1
    End Sub

    Public Sub Paint(ByVal g As Graphics, ByVal unitSize As Rectangle, ByVal backing As Boolean, ByVal clip As Rectangle) Implements CanvasObject.Paint
        Dim myColumn As Column
        Dim numOffset As Int16
        Dim rowOffset As Integer = 1
        ' Nothing can be measured at zero size, and the width calculation below divides by
        ' unitSize.Width.
        If unitSize.Width < 1 Or unitSize.Height < 1 Then Return
        ' Text is 70% of a row's height, with a floor of 4 px. For example, a 20 px row gives 14
        ' px column text, a 17.5 px title and 7 px markers.
        Dim fontSize As Single = unitSize.Height * 0.7
        If fontSize < 4 Then
            fontSize = 4
        End If
        Dim secFont As Font
        Dim PKFont As Font
        Dim titleFont As Font = New Font("Arial", fontSize * 1.25, FontStyle.Regular, GraphicsUnit.Pixel)
        secFont = New Font("Arial", fontSize, GraphicsUnit.Pixel)
        PKFont = New Font(secFont, FontStyle.Underline)
        Dim minorFont As Font = New Font("Arial", fontSize / 2, GraphicsUnit.Pixel)

        Dim colName As String
        Dim w As Single
        Dim stringSize As Single
        Dim RightSide As Single


        'finding the width of the table
        stringSize = g.MeasureString(Name, titleFont).Width / unitSize.Width + 0.5
        For Each c As Column In columns 'box will have a minimum width of some
            colName = c.Name
            If c.type.Length > 0 Then
                colName = colName & ": " & c.type
            End If
            ' Width in units is the text width plus the PK/FK cell plus a 0.4 margin.
            ' For example, 150 px of text on 20 px units gives 7.5 + 3.4 = 10.9, which rounds up
            ' to a width of 11.
            w = g.MeasureString(colName, secFont).Width / unitSize.Width + PROP_OFFSET + 0.4
            If w > stringSize Then
                stringSize = w
            End If
        Next

        ' Width is recalculated on every paint, so checkClick tests against the width from the
        ' last paint.
        width = Math.Ceiling(stringSize)

        'drawing onto the canvas
        g.FillRectangle(Brushes.White, clip.X + x * unitSize.Width, clip.Y + y * unitSize.Height, width * unitSize.Width, height * unitSize.Height) 'background of table
        g.FillRectangle(Brushes.AliceBlue, clip.X + x * unitSize.Width, clip.Y + y * unitSize.Height, width * unitSize.Width, unitSize.Height) 'title background
        g.DrawRectangle(Pens.Black, clip.X + x * unitSize.Width, clip.Y + y * unitSize.Height, width * unitSize.Width, height * unitSize.Height) 'border of table
        g.DrawLine(Pens.Black, clip.X + x * unitSize.Width, clip.Y + (y + 1) * unitSize.Height, clip.X + (x + width) * unitSize.Width, clip.Y + (y + 1) * unitSize.Height) 'lower edge of title
        ' The divider sits PROP_OFFSET units from the left, as in the width calculation and the x
        ' offset of the column name text.
        g.DrawLine(Pens.Black, clip.X + (x + PROP_OFFSET) * unitSize.Width, clip.Y + (y + 1) * unitSize.Height, clip.X + (x + PROP_OFFSET) * unitSize.Width, clip.Y + (y + height) * unitSize.Height) 'line between PK values and names
        Dim titleX As Integer
        titleX = clip.X + x * unitSize.Width + (width * unitSize.Width - g.MeasureString(Name, titleFont).Width) / 2 'adjusting the x so the title appears in a centered position
        g.DrawString(Name, titleFont, Brushes.Black, titleX, clip.Y + (y + 0.1) * unitSize.Height) 'title text

        Dim keyLabel As String
        For Each myColumn In columns
            numOffset = numOffset + 1
            ' Position is the 1-based row in the sorted list. It is rewritten on every paint.
            myColumn.position = numOffset
            keyLabel = ""
            If myColumn.PK = True Then
                keyLabel = "PK"
            End If
            If myColumn.FK = True Then
                keyLabel = "FK"
            End If
            ' A column that is both a key and a reference shows both labels.
            If myColumn.PK And myColumn.FK Then
                keyLabel = "PK, FK"
            End If

            colName = myColumn.Name
            If myColumn.type.Length > 0 Then
                colName = colName & ": " & myColumn.type
            End If

            Dim curFont As Font
            curFont = secFont
            If myColumn.PK Then
                curFont = PKFont
            End If
            g.DrawString(colName, curFont, Brushes.Black, clip.X + (x + PROP_OFFSET + 0.1) * unitSize.Width, clip.Y + (y + rowOffset + 0.1) * unitSize.Height) 'name
            g.DrawString(keyLabel, curFont, Brushes.Black, clip.X + (x + 0.1) * unitSize.Width, clip.Y + (y + rowOffset + 0.1) * unitSize.Height) 'PK literal
            ' The N and U markers share one right-aligned slot. U is drawn half a row lower than
            ' N.
            RightSide = clip.X + (x + width - 0.1) * unitSize.Width - g.MeasureString("N", minorFont).Width
            ' A primary key column always shows as not null and unique, whatever its own flags
            ' are.
            If myColumn.NotNull = True Or myColumn.PK = True Then
                g.DrawString("N", minorFont, Brushes.Black, RightSide, clip.Y + (y + rowOffset + 0.1) * unitSize.Height) 'Not null informative markers
            End If
            If myColumn.UniqueValues = True Or myColumn.PK = True Then
                g.DrawString("U", minorFont, Brushes.Black, RightSide, clip.Y + (y + rowOffset + 0.5) * unitSize.Height) 'Unique informative markers
            End If
            rowOffset = rowOffset + 1
        Next
        titleFont.Dispose()
        PKFont.Dispose()
        secFont.Dispose()
        minorFont.Dispose()
    End Sub

    Public Function checkClick(ByVal unitSize As Rectangle, ByVal globalX As Integer, ByVal globalY As Integer) As Integer Implements CanvasObject.checkClick
        ' Unlike Paint, no clip offset is added here, so callers pass positions relative to the
        ' canvas.
        If globalX < x * unitSize.Width Or globalX > (x + width) * unitSize.Width Then
            Return -1
        End If
        If globalY < y * unitSize.Height Or globalY > (y + height) * unitSize.Height Then
            Return -1
        End If
        globalY = globalY - (y * unitSize.Height)
        Dim result As Int16
        ' Int takes the whole rows above the point and the title row is taken off, so 50 px below
        ' the top with 20 px rows is row 2, the second column, index 1.
        result = Int(globalY / unitSize.Height) - 1 'giving index of the clicked column
        ' With no columns, or on the title row, this gives -1, and the check below turns that into
        ' 0.
        If result >= columns.Count Then
            result = columns.Count - 1
        End If
        If result < 0 Then
            result = 0 'just in case
        End If
        Return result
    End Function

    ''' <summary>
    ''' Positions are stored as whole units. Int rounds down, so 2.7 becomes 2 and -0.5 becomes -1.
    ''' </summary>
    Public Overloads Property x() As Single Implements CanvasObject.x
        Get
            Return lx
        End Get
        Set(ByVal Value As Single)
            lx = Int(Value)
        End Set
    End Property

    Public Overloads Property y() As Single Implements CanvasObject.y
        Get
            Return ly
        End Get
        Set(ByVal Value As Single)
            ly = Int(Value)
        End Set
    End Property

    Public ReadOnly Property MessageName() As String Implements CanvasObject.MessageName
        Get
            Return Name
        End Get
    End Property

    Public Overloads Property Name() As String Implements CanvasObject.Name
        Get
            Return lName
        End Get
        Set(ByVal Value As String)
            ' Spaces become underscores because SQLGen writes the name unquoted into CREATE TABLE
            ' and constraint names.
            lName = SafeName(Value)
        End Set
    End Property

    Public Shared Function SafeName(ByVal source As String)
        source = source.Replace(" ", "_")
        Return source
    End Function
End Class
