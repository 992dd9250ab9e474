' Keeps a schema drawing in memory as a list of objects (tables with columns, labels, entities and
' multiple joins) and paints it scaled to the window or to a printed page. Joins between Referable
' objects are drawn as right-angled polylines with optional arrowheads, and each join end's place
' along an edge depends on its index in the References or Referers list. A mouse press picks the
' first object hit, a drag moves it in model units, and a release without movement opens that
' object's editor. Saving writes XML in which joins are stored as target names. Opening rebuilds
' the objects first and then resolves those names with SetReferences, so every target exists
' before any link is made. The modified flag drives the save prompt before closing, opening or
' starting a new drawing.
Imports System.Drawing.Printing
Imports System.Xml

Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region "D Schema Data Model"
    ''' <summary>
    ''' Ratio of model width to model height. The width in units is modelHeight * modelRatio; Save
    ''' writes that product as "width", and Open divides it back by the height.
    ''' </summary>
    Public modelRatio As Single = DEFAULT_MODEL_RATIO
    ''' <summary>
    ''' Model height in grid units. PaintSchema divides the available pixel height by this to get
    ''' the pixel size of one unit.
    ''' </summary>
    Public modelHeight As Integer = DEFAULT_MODEL_HEIGHT
    ''' <summary>
    ''' Drawing objects in paint order: later objects are painted over earlier ones, and hit testing
    ''' and FindReference return the first match in this order.
    ''' </summary>
    Public objects As New ArrayList
    ''' <summary>
    ''' Pixel size of one model unit, square, recomputed by every PaintSchema call. Mouse handlers
    ''' read whatever the latest call left here, whether it painted the screen or a printed page.
    ''' </summary>
    Private unitSize As Rectangle
    Private dragging As Boolean
    ''' <summary>
    ''' Pixel offset from the object's top-left corner to the press point, so a dragged object keeps
    ''' its position relative to the cursor.
    ''' </summary>
    Private startX, startY As Integer
    Private dragObj As CanvasObject
    ''' <summary>
    ''' Set by the Remove Item command. The next mouse press deletes the object under the cursor
    ''' after confirmation, and the press clears the flag whether or not anything was hit.
    ''' </summary>
    Private deleting As Boolean
    ''' <summary>
    ''' Set once the cursor has drifted more than 5 pixels during a drag. Mouse up then treats the
    ''' gesture as a move rather than a click that opens an editor.
    ''' </summary>
    Private moved As Boolean
    Private pageSettings As New PageSettings
    Private printSettings As New PrinterSettings
    ''' <summary>
    ''' Data type names passed to the table editor. ChangeTypeSet replaces this array.
    ''' </summary>
    Private dataTypes() As String = Split(DEFAULT_DATA_TYPES, vbCrLf)
    Private activeTypeSet As String = DEFAULT_TYPE_SET_LABEL
    ''' <summary>
    ''' An empty path means the drawing has no file yet, and fmSave_Click then falls through to Save
    ''' As.
    ''' </summary>
    Private curFilePath As String = ""
    Private modified As Boolean
    ''' <summary>
    ''' Set when Open meets an element it has no loader for. NewDocument clears it.
    ''' </summary>
    Private elementLoss As Boolean

    ' -- Constants
    Private Const DEFAULT_DATA_TYPES As String = _
                    "Boolean" & vbCrLf & _
                    "Char(20)" & vbCrLf & _
                    "Varchar(20)" & vbCrLf & _
                    "Numeric" & vbCrLf & _
                    "Decimal" & vbCrLf & _
                    "Integer" & vbCrLf & _
                    "Smallint" & vbCrLf & _
                    "Float" & vbCrLf & _
                    "Real" & vbCrLf & _
                    "Double" & vbCrLf & _
                    "Date" & vbCrLf & _
                    "Time" & vbCrLf & _
                    "TimeStamp" & vbCrLf & _
                    "Interval" & vbCrLf & _
                    "Char Large Object" & vbCrLf & _
                    "Binary Large Object"
    Private Const DEFAULT_TYPE_SET_LABEL As String = "ISO Standard SQL Data Types"
    Private Const TYPE_SET_EXTENSION As String = ".dts"
    Private Const REFERENCE_NODE_NAME As String = "Reference"
    Private Const REFERENCE_NODE_ATTRIB As String = "target"
    ''' <summary>
    ''' With the default height of 15 units this gives a model 20 units wide.
    ''' </summary>
    Private Const DEFAULT_MODEL_RATIO As Single = 4 / 3
    Private Const DEFAULT_MODEL_HEIGHT As Integer = 15
    ''' <summary>
    ''' Arrowhead size in model units: the base reaches ARROW_WIDTH to each side of the line, and
    ''' the head is ARROW_HEIGHT long.
    ''' </summary>
    Private Const ARROW_WIDTH As Single = 0.15
    Private Const ARROW_HEIGHT As Single = 0.4
    ''' <summary>
    ''' Fraction of the page width and height used as the left and top offset of the printed
    ''' drawing.
    ''' </summary>
    Private Const PAGE_BORDER As Double = 0.03


    ''' <summary>
    ''' Paints at once through CreateGraphics over the whole client area instead of invalidating the
    ''' form, so every caller sees the new picture immediately.
    ''' </summary>
    Public Sub Repaint()
        Dim g As Graphics = Me.CreateGraphics()
        PaintSchema(g, New Rectangle(0, 0, Me.ClientSize.Width, Me.ClientSize.Height))
        g.Dispose()
    End Sub
    Public Sub Repaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Repaint()
    End Sub
    ''' <summary>
    ''' Fits the model into clip by its limiting side. For a 600x600 client, 600 * 4/3 = 800 is
    ''' wider than 600, so oH becomes 450 and one unit is 450 / 15 = 30 pixels. For an 800x450
    ''' client, 450 * 4/3 = 600 fits, so oH stays 450.
    ''' </summary>
    Public Sub PaintSchema(ByVal g As Graphics, ByVal clip As Rectangle)
        g.FillRectangle(Brushes.White, clip)
        Dim oH As Integer
        oH = clip.Height
        If oH * modelRatio > clip.Width Then
            oH = CSng(clip.Width / modelRatio)
        End If
        unitSize.Height = oH / modelHeight
        unitSize.Width = unitSize.Height
        unitSize.X = 0
        unitSize.Y = 0
        Dim showArrows As Boolean = cmArrows.Checked
        Dim obj As Object
        ' Each object is painted and then its joins are drawn, so a later object's body can cover
        ' joins drawn before it.
        For Each obj In objects
            Dim rObj As Referable
            If TypeOf (obj) Is CanvasObject Then
                DirectCast(obj, CanvasObject).Paint(g, unitSize, cmBounds.Checked, clip)
            End If
            If TypeOf (obj) Is Referable Then
                rObj = DirectCast(obj, Referable)
                Dim r As Referable
                For Each r In DirectCast(obj, Referable).References
                    DrawJoin(rObj, r, g, unitSize, showArrows, clip)
                Next
            End If
            ' Table joins start at columns, not at the table itself, so each column's References
            ' are drawn separately.
            If TypeOf (obj) Is Table Then
                Dim c As Column
                For Each c In DirectCast(obj, Table).columns
                    rObj = c
                    Dim r As Referable
                    For Each r In c.References
                        DrawJoin(rObj, r, g, unitSize, showArrows, clip)
                    Next
                Next
            End If
        Next
        ' Outlines the model area from the clip origin: model width times unit width by model
        ' height times unit height.
        If cmBounds.Checked Then
            g.DrawRectangle(New Pen(Color.LightBlue), New Rectangle(clip.X, clip.Y, modelHeight * modelRatio * unitSize.Width, modelHeight * unitSize.Height))
        End If
    End Sub

    ''' <summary>
    ''' Picks a route from how the two boxes overlap. xDir is true when their horizontal extents
    ''' overlap, for example start X=2 W=4 and dest X=5 W=3 (5+3 &gt; 2 and 5 &lt; 6). yDir is the
    ''' same test vertically. When the boxes are stacked, the ArrowHorizontal flags choose the
    ''' route. When they sit side by side, the route is always a horizontal three-segment path. In
    ''' the remaining cases (diagonal, or overlapping both ways) it is a three-segment path when
    ''' both ends are horizontal and an L-shape otherwise.
    ''' </summary>
    Public Sub DrawJoin(ByVal start As Referable, ByVal dest As Referable, ByVal g As Graphics, ByVal unitSize As Rectangle, ByVal arrows As Boolean, ByVal clip As Rectangle)
        Dim xDir As Boolean
        Dim yDir As Boolean

        xDir = (dest.X + dest.Width > start.X) And (dest.X < start.X + start.Width)
        yDir = (dest.Y + dest.Height > start.Y) And (dest.Y < start.Y + start.Height)
        If xDir And Not yDir Then
            If start.ArrowHorizontal And Not dest.ArrowHorizontal Then
                Draw4StartHLine(start, dest, g, unitSize, arrows, clip)
            ElseIf Not start.ArrowHorizontal And dest.ArrowHorizontal Then
                Draw4DestHLine(start, dest, g, unitSize, arrows, clip)
            ElseIf start.ArrowHorizontal And dest.ArrowHorizontal Then
                Draw3HLine(start, dest, g, unitSize, arrows, clip)
            Else
                Draw3VLine(start, dest, g, unitSize, arrows, clip)
            End If
        ElseIf Not xDir And yDir Then
            Draw3HLine(start, dest, g, unitSize, arrows, clip)
        Else
            If start.ArrowHorizontal And dest.ArrowHorizontal Then
                Draw3HLine(start, dest, g, unitSize, arrows, clip)
            Else
                Draw2Line(start, dest, g, unitSize, arrows, clip, start.ArrowHorizontal, dest.ArrowHorizontal)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Draws an L-shaped join through three points: out of one box along one axis, a single corner,
    ''' then into the other box along the other axis.
    ''' </summary>
    Public Sub Draw2Line(ByVal start As Referable, ByVal dest As Referable, ByVal g As Graphics, ByVal unitSize As Rectangle, ByVal arrow As Boolean, ByVal clip As Rectangle, Optional ByVal startHorizontal As Boolean = False, Optional ByVal destHorizontal As Boolean = False)
        Dim points(2) As PointF
        Dim slant As Boolean

        slant = True
        ' Multiplies the sign of the x difference by the sign of the y difference. The product is
        ' -1 when dest lies up-right or down-left of start.
        slant = CSng((start.X - dest.X) / Math.Abs(start.X - dest.X) * ((start.Y - dest.Y) / Math.Abs(start.Y - dest.Y))) = -1

        ' Vertical-first branch: the line leaves start's top or bottom edge and enters dest from
        ' the side.
        If (slant Or destHorizontal) And Not startHorizontal Then
            ' Spreads join ends along start's edge by their position in References. For width 6
            ' with 2 references, the second one (index 1) sits at 6 \ 3 * 2 = 4 units from
            ' start.X.
            points(1).X = start.X + (start.Width \ (start.References.Count + 1)) * (start.References.IndexOf(dest) + 1)
            points(1).Y = dest.Y + 0.5 * dest.Height
            If dest.Rectangular Then
                ' Spreads arriving joins along dest's edge by their position in Referers. For
                ' height 4 with 3 referers, index 0 lands at 4 \ 4 * 1 - 2 = -1 from the centre,
                ' that is dest.Y + 1.
                points(1).Y += (dest.Height \ (dest.Referers.Count + 1)) * (dest.Referers.IndexOf(start) + 1) - 0.5 * dest.Height
            End If
            points(0).X = points(1).X
            points(0).Y = start.Y
            ' The line leaves from start's bottom edge when the corner lies below start's top, and
            ' from the top edge otherwise.
            If points(1).Y > start.Y Then
                points(0).Y = start.Y + start.Height
            End If
            points(2).Y = points(1).Y
            points(2).X = dest.X
            ' The line enters dest's right edge when the corner is right of dest's left edge, and
            ' the left edge otherwise.
            If points(1).X > dest.X Then
                points(2).X = dest.X + dest.Width
            End If
        Else
            ' Horizontal-first mirror of the branch above: the line leaves start's left or right
            ' side and enters dest's top or bottom.
            points(1).Y = start.Y + (start.Height \ (start.References.Count + 1)) * (start.References.IndexOf(dest) + 1)
            points(1).X = dest.X + 0.5 * dest.Width
            If dest.Rectangular Then
                points(1).X += (dest.Width \ (dest.Referers.Count + 1)) * (dest.Referers.IndexOf(start) + 1) - 0.5 * dest.Width
            End If
            points(0).Y = points(1).Y
            points(0).X = start.X
            If points(1).X > start.X Then
                points(0).X = start.X + start.Width
            End If
            points(2).X = points(1).X
            points(2).Y = dest.Y
            If points(1).Y > dest.Y Then
                points(2).Y = dest.Y + dest.Height
            End If
        End If
        DrawLine(points, g, unitSize, arrow, clip)
    End Sub
    ''' <summary>
    ''' Draws a four-point join for boxes stacked vertically: a vertical run out of start, a
    ''' horizontal jog, and a vertical run into dest. The jog sits midway between the facing edges.
    ''' For start Y=2 H=3 and dest Y=9, the line runs from 5 to 9 and the jog is at 7.
    ''' </summary>
    Public Sub Draw3VLine(ByVal start As Referable, ByVal dest As Referable, ByVal g As Graphics, ByVal unitSize As Rectangle, ByVal arrow As Boolean, ByVal clip As Rectangle)
        Dim points(3) As PointF
        Dim centre As Boolean

        centre = True
        points(0).Y = start.Y
        points(3).Y = dest.Y
        ' The strict comparisons leave centre True when the edges touch, and the jog then goes one
        ' unit above the higher of the two top edges.
        If points(0).Y + start.Height < points(3).Y Then
            points(0).Y += start.Height
            centre = False
        End If
        If points(3).Y + dest.Height < points(0).Y Then
            points(3).Y += dest.Height
            centre = False
        End If

        points(0).X = start.X + (start.Width \ (start.References.Count + 1)) * (start.References.IndexOf(dest) + 1)
        points(3).X = dest.X + 0.5 * dest.Width
        If dest.Rectangular Then
            points(3).X += (dest.Width \ (dest.Referers.Count + 1)) * (dest.Referers.IndexOf(start) + 1) - 0.5 * dest.Width
        End If

        If centre Then
            points(1).Y = points(0).Y - 1
            If points(3).Y < points(0).Y Then
                points(1).Y = points(3).Y - 1
            End If
        Else
            points(1).Y = (points(0).Y + points(3).Y) / 2
        End If
        points(2).Y = points(1).Y

        points(1).X = points(0).X
        points(2).X = points(3).X

        DrawLine(points, g, unitSize, arrow, clip)
    End Sub
    ''' <summary>
    ''' Horizontal counterpart of Draw3VLine. The jog is midway between the facing sides, or one
    ''' unit left of the leftmost left edge when the boxes do not clear each other.
    ''' </summary>
    Public Sub Draw3HLine(ByVal start As Referable, ByVal dest As Referable, ByVal g As Graphics, ByVal unitSize As Rectangle, ByVal arrow As Boolean, ByVal clip As Rectangle)
        Dim points(3) As PointF
        Dim centre As Boolean

        centre = True
        points(0).X = start.X
        points(3).X = dest.X
        If points(0).X + start.Width < points(3).X Then
            points(0).X += start.Width
            centre = False
        End If
        If points(3).X + dest.Width < points(0).X Then
            points(3).X += dest.Width
            centre = False
        End If

        ' The start end is spread down start's side by its index in References, and the dest end
        ' sits at dest's centre or is spread by its index in Referers.
        points(0).Y = start.Y + (start.Height \ (start.References.Count + 1)) * (start.References.IndexOf(dest) + 1)
        points(3).Y = dest.Y + 0.5 * dest.Height
        If dest.Rectangular Then
            points(3).Y += (dest.Height \ (dest.Referers.Count + 1)) * (dest.Referers.IndexOf(start) + 1) - 0.5 * dest.Height
        End If

        If centre Then
            points(1).X = points(0).X - 1
            If points(3).X < points(0).X Then
                points(1).X = points(3).X - 1
            End If
        Else
            points(1).X = (points(0).X + points(3).X) / 2
        End If

        points(2).X = points(1).X
        points(1).Y = points(0).Y
        points(2).Y = points(3).Y
        DrawLine(points, g, unitSize, arrow, clip)
    End Sub
    ''' <summary>
    ''' Draws five points: vertically out of start's top or bottom to the height midway between the
    ''' two ends, across to one unit left of dest, vertically to the entry height, then right into
    ''' dest's left edge.
    ''' </summary>
    Public Sub Draw4DestHLine(ByVal start As Referable, ByVal dest As Referable, ByVal g As Graphics, ByVal unitSize As Rectangle, ByVal arrow As Boolean, ByVal clip As Rectangle)
        Dim points(4) As PointF
        Dim below As Boolean
        ' Compares top edges only, so it decides whether the line leaves from start's bottom or
        ' top.
        below = dest.Y > start.Y
        If below Then
            points(0).Y = start.Y + start.Height
        Else
            points(0).Y = start.Y
        End If
        points(3).Y = dest.Y + 0.5 * dest.Height
        If dest.Rectangular Then
            points(3).Y += (dest.Height \ (dest.Referers.Count + 1)) * (dest.Referers.IndexOf(start) + 1) - 0.5 * dest.Height
        End If
        points(4).Y = points(3).Y
        points(1).Y = (points(0).Y + points(4).Y) * 0.5
        points(2).Y = points(1).Y

        points(0).X = start.X + (start.Width \ (start.References.Count + 1)) * (start.References.IndexOf(dest) + 1)
        points(1).X = points(0).X
        points(2).X = dest.X - 1
        points(3).X = points(2).X
        points(4).X = dest.X

        DrawLine(points, g, unitSize, arrow, clip)
    End Sub
    ''' <summary>
    ''' Draws five points: from start's left edge one unit further left, vertically to the midway
    ''' height, across to dest's entry x, then vertically into dest's top (dest below) or bottom
    ''' (dest above).
    ''' </summary>
    Public Sub Draw4StartHLine(ByVal start As Referable, ByVal dest As Referable, ByVal g As Graphics, ByVal unitSize As Rectangle, ByVal arrow As Boolean, ByVal clip As Rectangle)
        Dim points(4) As PointF
        Dim below As Boolean
        below = dest.Y > start.Y
        points(0).Y = start.Y + (start.Height \ (start.References.Count + 1)) * (start.References.IndexOf(dest) + 1)
        points(1).Y = points(0).Y
        If below Then
            points(4).Y = dest.Y
        Else
            points(4).Y = dest.Y + dest.Height
        End If
        points(2).Y = (points(0).Y + points(4).Y) * 0.5
        points(3).Y = points(2).Y

        points(0).X = start.X
        points(1).X = start.X - 1
        points(2).X = points(1).X
        points(3).X = dest.X + 0.5 * dest.Width
        If dest.Rectangular Then
            points(3).X += (dest.Width \ (dest.Referers.Count + 1)) * (dest.Referers.IndexOf(start) + 1) - 0.5 * dest.Width
        End If
        points(4).X = points(3).X
        DrawLine(points, g, unitSize, arrow, clip)
    End Sub
    ''' <summary>
    ''' Points are in model units. Each is scaled by unitSize and shifted by the clip origin, which
    ''' lets the same routing serve both screen and printer.
    ''' </summary>
    Private Sub DrawLine(ByVal points() As PointF, ByVal g As Graphics, ByVal unitSize As Rectangle, ByVal arrow As Boolean, ByVal clip As Rectangle)
        Dim arrowHead(2) As PointF
        Dim vertical As Boolean = False
        Dim i As Int16
        For i = 1 To points.Length - 1
            g.DrawLine(Pens.Black, points(i - 1).X * unitSize.Width + clip.X, points(i - 1).Y * unitSize.Height + clip.Y, points(i).X * unitSize.Width + clip.X, points(i).Y * unitSize.Height + clip.Y)
        Next
        If arrow Then
            Dim usgn As Single
            ' The arrowhead follows the last segment. It points vertically when that segment
            ' changes y more than x.
            vertical = Math.Abs(points(points.Length - 1).X - points(points.Length - 2).X) < Math.Abs(points(points.Length - 1).Y - points(points.Length - 2).Y)
            arrowHead(0) = points(points.Length - 1)
            If vertical Then
                ' usgn is +1 or -1 for the direction of the last segment. For a last segment from
                ' (5,3) to (5,7), usgn is 1 and the base corners sit at (4.85,6.6) and (5.15,6.6),
                ' 0.4 units back from the tip.
                usgn = (points(points.Length - 1).Y - points(points.Length - 2).Y) / Math.Abs(points(points.Length - 1).Y - points(points.Length - 2).Y)
                arrowHead(1).X = arrowHead(0).X - ARROW_WIDTH
                arrowHead(2).X = arrowHead(0).X + ARROW_WIDTH
                arrowHead(1).Y = arrowHead(0).Y - ARROW_HEIGHT * usgn
                arrowHead(2).Y = arrowHead(0).Y - ARROW_HEIGHT * usgn
            Else
                usgn = (points(points.Length - 1).X - points(points.Length - 2).X) / Math.Abs(points(points.Length - 1).X - points(points.Length - 2).X)
                arrowHead(1).Y = arrowHead(0).Y - ARROW_WIDTH
                arrowHead(2).Y = arrowHead(0).Y + ARROW_WIDTH
                arrowHead(1).X = arrowHead(0).X - ARROW_HEIGHT * usgn
                arrowHead(2).X = arrowHead(0).X - ARROW_HEIGHT * usgn
            End If
            Dim j As Int16
            For j = 0 To 2
                ' Converts the head to pixels only after it has been built in model units, so its
                ' size scales with the drawing.
                arrowHead(j).X = arrowHead(j).X * unitSize.Width + clip.X
                arrowHead(j).Y = arrowHead(j).Y * unitSize.Height + clip.Y
            Next
            g.FillPolygon(Brushes.Black, arrowHead)
        End If
    End Sub

    ''' <summary>
    ''' Ends a drag. A press that hit an object and did not move opens the editor matching its type.
    ''' Both an edit and a move re-sort every join list with ReferenceYSorter, which changes the
    ''' indexes the Draw methods use to spread join ends along edges.
    ''' </summary>
    Private Sub Form1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        dragging = False
        If dragObj IsNot Nothing AndAlso Not moved Then
            ' -- Show dialog
            If TypeOf (dragObj) Is Table Then
                ' Table is tested first, so an object that is both a Table and one of the other
                ' types opens the table editor.
                EditTable(dragObj)
            ElseIf TypeOf (dragObj) Is Label Then
                EditLabel(dragObj)
            ElseIf TypeOf (dragObj) Is Entity Then
                EditEntity(dragObj)
            ElseIf TypeOf (dragObj) Is MultiJoin Then
                EditMultijoin(dragObj)
            End If
            SortReferers()
            modified = True
        End If
        If moved Then
            SortReferers()
            modified = True
        End If
        Repaint()
    End Sub

    ''' <summary>
    ''' The table dialog receives the current dataTypes array, so a type set change is visible the
    ''' next time a table is edited.
    ''' </summary>
    Public Sub EditTable(ByVal t As Table)
        Dim d As New frmTable
        d.Display(t, Me, dataTypes)
        Repaint()
    End Sub
    Public Sub EditLabel(ByVal l As Label)
        Dim newCaption As String
        ' InputBox returns an empty string on Cancel, so both Cancel and an empty answer keep the
        ' old caption.
        newCaption = InputBox("What should the label say?", "Label", l.caption)
        If newCaption.Length > 0 Then
            l.caption = newCaption
        End If
    End Sub
    Public Sub EditEntity(ByVal e As Entity)
        Dim entForm As New frmEntity
        entForm.Display(e, Me)
        Repaint()
    End Sub

    Public Sub EditMultijoin(ByVal m As MultiJoin)
        Dim newName As String
        ' An empty answer or Cancel keeps the old name.
        newName = InputBox("What should the join be named?", "Multiple Join", m.Name)
        If newName.Length > 0 Then
            m.Name = newName
        End If
    End Sub

    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Repaint()
    End Sub

#End Region

    ''' <summary>
    ''' Repaints afterwards so that any change the size dialog makes to the model dimensions shows
    ''' at once.
    ''' </summary>
    Private Sub cmSize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmSize.Click
        Dim d As New frmCanvasSize
        d.Display(Me)
        Repaint()
    End Sub

    Private Sub cmBounds_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmBounds.Click
        ' The menu item's check mark is toggled by hand and is read as state by PaintSchema.
        cmBounds.Checked = Not cmBounds.Checked
        Repaint()
    End Sub

    ''' <summary>
    ''' Hit tests objects in list order and takes the first one whose checkClick returns an index
    ''' above -1. When Remove Item was chosen beforehand, the press deletes the object instead of
    ''' starting a drag.
    ''' </summary>
    Private Sub Form1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        dragObj = Nothing
        dragging = True
        moved = False
        Dim obj As Object
        For Each obj In objects
            If TypeOf (obj) Is Table AndAlso DirectCast(obj, Table).checkClick(unitSize, e.X, e.Y) > -1 Then
                Dim colInd As Int16
                colInd = DirectCast(obj, Table).checkClick(unitSize, e.X, e.Y)
                If colInd >= 0 Then
                    dragObj = obj
                    Exit For
                End If
            ElseIf TypeOf (obj) Is CanvasObject Then
                ' Called late-bound on Object, so it relies on the CanvasObject's checkClick
                ' taking the same arguments as Table's.
                If obj.checkClick(unitSize, e.X, e.Y) > -1 Then
                    dragObj = obj
                    Exit For
                End If
            End If
        Next
        If dragObj IsNot Nothing Then
            ' Example: a press at x 200 px on an object at x 5 with 30 px units gives startX = 50,
            ' and MouseMove subtracts this offset again.
            startX = e.X - (dragObj.x * unitSize.Width)
            startY = e.Y - (dragObj.y * unitSize.Height)
        End If
        If deleting AndAlso dragObj IsNot Nothing AndAlso _
            MsgBox("Are you sure you want to delete " & dragObj.MessageName & "?", MsgBoxStyle.YesNo, "Delete?") = MsgBoxResult.Yes Then
            ' The object's joins are removed from the other objects' lists by Unlink, so no join
            ' keeps pointing at the deleted object.
            objects.Remove(dragObj)
            ' Joins to and from the deleted object, or from its columns, go with it.
            If TypeOf dragObj Is Table Then
                For Each c As Column In DirectCast(dragObj, Table).columns
                    Unlink(c)
                Next
            ElseIf TypeOf dragObj Is Referable Then
                Unlink(dragObj)
            End If
            ' Clearing these stops MouseMove and MouseUp from acting on the removed object.
            dragObj = Nothing
            dragging = False
        End If
        deleting = False
    End Sub

    Private Sub psAddTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles psAddTable.Click
        modified = True
        Dim t As Table
        t = New Table("Untitled", 1, 1, 8, 1)
        objects.Add(t)
        EditTable(t)
        Repaint()
    End Sub

    ''' <summary>
    ''' Takes r out of the joins of every object that it joins or that joins it.
    ''' </summary>
    Public Sub Unlink(ByVal r As Referable)
        For Each other As Referable In r.Referers
            other.References.Remove(r)
        Next
        ' Only the other side's lists change; r's own References and Referers are left as they
        ' are.
        For Each other As Referable In r.References
            other.Referers.Remove(r)
        Next
    End Sub

    Private Sub cmRemoveItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmRemoveItem.Click
        ' Only arms the next mouse press. modified is set now, even if that press hits nothing or
        ' the deletion is declined.
        deleting = True
        modified = True
    End Sub

    ''' <summary>
    ''' Builds a Schema root holding the model size and type set name, then one element per Table,
    ''' Label, Entity or MultiJoin. With ratio 4/3 and height 15 the root's width attribute is 20.
    ''' Joins are written as Reference child elements holding target names, and Open turns those
    ''' back into links.
    ''' </summary>
    Public Sub Save(ByVal fPath As String)
        Dim doc As New XmlDocument
        Dim root As XmlElement
        root = doc.CreateElement("Schema")
        doc.AppendChild(root)
        AddAttribute(root, root, "width", modelRatio * modelHeight)
        AddAttribute(root, root, "height", modelHeight)
        AddAttribute(root, root, "typeSet", activeTypeSet)
        Dim obj As CanvasObject
        Dim el, att As XmlElement
        For Each obj In objects
            If TypeOf obj Is Table Then
                Dim curT As Table
                Dim curC As Column
                curT = obj
                el = doc.CreateElement("Table")
                AddAttribute(root, el, "name", curT.Name)
                AddAttribute(root, el, "x", curT.x)
                AddAttribute(root, el, "y", curT.y)
                AddAttribute(root, el, "width", curT.width)
                AddAttribute(root, el, "height", curT.height)
                For Each curC In curT.columns
                    att = doc.CreateElement("Column")
                    AddAttribute(root, att, "name", curC.Name)
                    AddAttribute(root, att, "dataType", curC.type)
                    AddAttribute(root, att, "pk", curC.PK)
                    AddAttribute(root, att, "fk", curC.FK)
                    AddAttribute(root, att, "notnull", curC.NotNull)
                    AddAttribute(root, att, "unique", curC.UniqueValues)
                    ' A column's joins are stored under its Column element, which matches what
                    ' LoadTable reads back.
                    SaveReferences(root, att, curC)
                    el.AppendChild(att)
                Next
                root.AppendChild(el)
            End If
            If TypeOf obj Is Label Then
                Dim curL As Label
                curL = DirectCast(obj, Label)
                el = doc.CreateElement("Label")
                AddAttribute(root, el, "caption", curL.caption)
                AddAttribute(root, el, "x", curL.x)
                AddAttribute(root, el, "y", curL.y)
                AddAttribute(root, el, "width", curL.width)
                AddAttribute(root, el, "height", curL.height)
                root.AppendChild(el)
            End If
            If TypeOf obj Is Entity Then
                Dim curE As Entity
                curE = obj
                el = doc.CreateElement("Entity")
                AddAttribute(root, el, "name", curE.Name)
                AddAttribute(root, el, "x", curE.x)
                AddAttribute(root, el, "y", curE.y)
                SaveReferences(root, el, curE)
                Dim fld As EntityField
                For Each fld In curE.Fields
                    att = doc.CreateElement("Field")
                    AddAttribute(root, att, "name", fld.Name)
                    AddAttribute(root, att, "pk", fld.PK)
                    el.AppendChild(att)
                Next
                root.AppendChild(el)
            End If
            If TypeOf obj Is MultiJoin Then
                Dim curM As MultiJoin
                curM = DirectCast(obj, MultiJoin)
                el = doc.CreateElement("MultiJoin")
                AddAttribute(root, el, "name", curM.Name)
                AddAttribute(root, el, "x", curM.x)
                AddAttribute(root, el, "y", curM.y)
                root.AppendChild(el)
            End If
        Next
        ' A failed save says so and leaves the drawing marked as modified.
        Try
            doc.Save(fPath)
        Catch ex As Exception
            MsgBox("The save failed, due to the following error:" & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Save Failed")
            Exit Sub
        End Try
        ' Reached only after a successful write, so a failed save leaves the drawing marked as
        ' modified.
        modified = False
    End Sub
    ''' <summary>
    ''' Writes one Reference element per target using GetReferenceName. FindReference parses that
    ''' name on load, as either Table.Column or a plain name.
    ''' </summary>
    Private Sub SaveReferences(ByVal rootNode As XmlElement, ByVal element As XmlElement, ByVal obj As Referable)
        Dim el As XmlElement
        Dim r As Referable
        For Each r In obj.References
            el = rootNode.OwnerDocument.CreateElement(REFERENCE_NODE_NAME)
            AddAttribute(rootNode, el, REFERENCE_NODE_ATTRIB, r.GetReferenceName())
            element.AppendChild(el)
        Next
    End Sub
    ''' <summary>
    ''' rootNode is only used to reach the owning document. The value is converted to text on the
    ''' way in, so numbers and Booleans are stored in their string form.
    ''' </summary>
    Private Sub AddAttribute(ByVal rootNode As XmlElement, ByVal element As XmlElement, ByVal name As String, ByVal value As String)
        Dim att As XmlAttribute
        att = rootNode.OwnerDocument.CreateAttribute(name)
        att.Value = value
        element.Attributes.Append(att)
    End Sub

    ''' <summary>
    ''' Clears the current drawing before loading. doc.Load sits outside any Try, so an unreadable
    ''' file raises its error to the caller after the old drawing has already been cleared.
    ''' </summary>
    Public Sub Open(ByVal fPath As String)
        Dim doc As New XmlDocument
        Dim el As XmlElement
        NewDocument()
        doc.Load(fPath)


        Try
            ' The height is parsed first because the ratio is width divided by height: width 20
            ' and height 15 give 4/3. If either attribute is missing, the values not yet assigned
            ' keep their defaults.
            modelHeight = CInt(CSng(doc.ChildNodes(0).Attributes.GetNamedItem("height").Value))
            modelRatio = CSng(doc.ChildNodes(0).Attributes.GetNamedItem("width").Value) / modelHeight
        Catch e As Exception
        End Try
        Try
            activeTypeSet = doc.ChildNodes(0).Attributes.GetNamedItem("typeSet").Value
            ' Reloads the named set only when the menu lists it; otherwise the defaults set by
            ' NewDocument stay in use.
            UpdateTypeSet()
        Catch e As Exception
        End Try

        For Each el In doc.ChildNodes(0).ChildNodes
            ' An element whose loader throws is skipped. Every loader adds its object last, so a
            ' failed element leaves nothing half-built in the drawing.
            Try
                Select Case el.Name
                    Case "Table"
                        LoadTable(el)
                    Case "Label"
                        LoadLabel(el)
                    Case "Entity"
                        LoadEntity(el)
                    Case "MultiJoin"
                        LoadMultijoin(el)
                    Case Else
                        elementLoss = True
                End Select
            Catch
            End Try
        Next
        ' Runs only after every element is loaded, because a Reference can name an object that
        ' appears later in the file.
        SetReferences()
        If elementLoss Then
            MsgBox("This document appears to contain elements that are not recognised by this version of D Schema. Saving the document using this version is likely to result in the loss of those elements - only what you can see will be saved.", MsgBoxStyle.Exclamation, "Warning")
            ' Clearing the path makes the next Save ask for a new file name instead of overwriting
            ' the file that had unrecognised elements.
            curFilePath = ""
        End If
    End Sub
    ''' <summary>
    ''' Reads a Table and treats every child node as a column. name, x, y, width and height are
    ''' required, and a missing one throws, which Open's Try catches. notnull and unique are
    ''' optional and default to False.
    ''' </summary>
    Private Sub LoadTable(ByVal element As XmlElement)
        Dim curCol As Column
        Dim curE As XmlElement
        Dim curT As Table
        With element.Attributes
            curT = New Table(.GetNamedItem("name").Value, .GetNamedItem("x").Value, .GetNamedItem("y").Value, .GetNamedItem("width").Value, .GetNamedItem("height").Value)
        End With
        For Each curE In element.ChildNodes
            With curE.Attributes
                curCol = New Column(curT, .GetNamedItem("name").Value, .GetNamedItem("dataType").Value, .GetNamedItem("pk").Value, .GetNamedItem("fk").Value, False, False)
                Try
                    curCol.NotNull = .GetNamedItem("notnull").Value
                Catch e As Exception
                End Try
                Try
                    curCol.UniqueValues = .GetNamedItem("unique").Value
                Catch f As Exception
                End Try
                Try
                    ' Also accepts a single reference attribute on the column, alongside Reference
                    ' child elements.
                    curCol.ReferenceNames.Add(.GetNamedItem("reference").Value)
                Catch
                End Try
            End With
            LoadReferences(curCol, curE)
            curT.AddColumn(curCol)
        Next
        objects.Add(curT)
    End Sub
    Private Sub LoadLabel(ByVal element As XmlElement)
        Dim curL As Label
        With element.Attributes
            curL = New Label(.GetNamedItem("caption").Value)
            curL.x = .GetNamedItem("x").Value
            curL.y = .GetNamedItem("y").Value
            curL.width = .GetNamedItem("width").Value
            curL.height = .GetNamedItem("height").Value
        End With
        objects.Add(curL)
    End Sub
    ''' <summary>
    ''' Only Field children become fields. Reference children are collected as names, and the fields
    ''' are sorted with their own comparison before the entity is added.
    ''' </summary>
    Private Sub LoadEntity(ByVal element As XmlElement)
        Dim curE As XmlElement
        Dim curField As EntityField
        Dim curEn As New Entity
        curEn.Name = element.Attributes.GetNamedItem("name").Value
        curEn.x = CInt(element.Attributes.GetNamedItem("x").Value)
        curEn.y = CInt(element.Attributes.GetNamedItem("y").Value)

        For Each curE In element.ChildNodes
            If curE.Name = "Field" Then
                curField = New EntityField
                curField.Name = curE.Attributes.GetNamedItem("name").Value
                curField.PK = curE.Attributes.GetNamedItem("pk").Value
                curEn.Fields.Add(curField)
            End If
        Next
        LoadReferences(curEn, element)
        curEn.Fields.Sort()
        objects.Add(curEn)

    End Sub
    ''' <summary>
    ''' Reads only the name and position; no Reference children are collected for a multiple join.
    ''' </summary>
    Private Sub LoadMultijoin(ByVal element As XmlElement)
        Dim curMultijoin As New MultiJoin
        curMultijoin.Name = element.Attributes.GetNamedItem("name").Value
        curMultijoin.x = CInt(element.Attributes.GetNamedItem("x").Value)
        curMultijoin.y = CInt(element.Attributes.GetNamedItem("y").Value)
        objects.Add(curMultijoin)
    End Sub
    ''' <summary>
    ''' Collects target names only. The actual links are made later by SetReferences, once all
    ''' objects exist. Children with another name, or without a target attribute, are skipped.
    ''' </summary>
    Public Sub LoadReferences(ByVal curRef As Referable, ByVal curElement As XmlElement)
        Dim e As XmlElement
        For Each e In curElement
            Try
                If e.Name = REFERENCE_NODE_NAME Then
                    curRef.ReferenceNames.Add(e.Attributes.GetNamedItem(REFERENCE_NODE_ATTRIB).Value)
                End If
            Catch
            End Try
        Next
    End Sub
    ''' <summary>
    ''' Tables contribute their columns rather than themselves, matching how joins are stored and
    ''' drawn.
    ''' </summary>
    Public Sub SetReferences()
        Dim obj As Object
        Dim colRef As Referable
        Dim curT As Table
        For Each obj In objects
            If TypeOf (obj) Is Table Then
                curT = obj
                For Each colRef In curT.columns
                    ResolveReferences(colRef)
                Next
            Else
                If TypeOf (obj) Is Referable Then
                    colRef = obj
                    ResolveReferences(colRef)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Turns each stored name into a two-way link. Empty names are skipped, and a name listed twice
    ''' is linked twice.
    ''' </summary>
    Private Sub ResolveReferences(ByVal obj As Referable)
        ' -- Parse nref and find reference object
        Dim n As String
        Dim rO As Referable
        For Each n In obj.ReferenceNames
            If n <> "" Then
                Try
                    rO = FindReference(n)
                    ' The back-link comes first, so a name that matches nothing throws before a
                    ' reference to Nothing is kept.
                    rO.Referers.Add(obj)
                    obj.References.Add(rO)
                Catch
                End Try
            End If
        Next
        ' Clearing the names means a second call does not add the same links again.
        obj.ReferenceNames.Clear()
    End Sub
    ''' <summary>
    ''' A name with one dot is Table.Column, and a name without a dot matches a Referable object (an
    ''' entity or a multiple join) by GetReferenceName. The first match is returned; any other form
    ''' gives Nothing.
    ''' </summary>
    Public Function FindReference(ByVal rName As String) As Referable
        ' Example: "Orders.Id" splits into two parts and is looked up as table Orders, column Id.
        Dim sp() As String = rName.Split(".")
        Dim obj As Object
        Dim t As Table
        Dim col As Column
        Dim r As Referable
        Select Case sp.Length
            ' -- Column reference
            Case 2
                For Each obj In objects
                    If TypeOf (obj) Is Table Then
                        t = obj
                        If t.Name = sp(0) Then
                            For Each col In t.columns
                                If col.Name = sp(1) Then
                                    Return col
                                End If
                            Next
                        End If
                    End If
                Next
            Case 1
                For Each obj In objects
                    If TypeOf (obj) Is Referable Then
                        r = DirectCast(obj, Referable)
                        If r.GetReferenceName() = sp(0) Then
                            Return r
                        End If
                    End If
                Next
        End Select
        Return Nothing
    End Function

#Region "Type Sets"
    ''' <summary>
    ''' Builds the Data Type Set menu: the built-in set first and checked, then one item per .dts
    ''' file in the executable's directory, labelled with the file name minus its extension, so
    ''' "MyTypes.dts" becomes "MyTypes". EndsWith is case-sensitive here, so only a lower-case
    ''' extension is listed.
    ''' </summary>
    Public Sub PopulateTypeSetMenu()
        ' -- Add the default type set
        Dim tempTypeSet As New MenuItem
        tempTypeSet.Text = DEFAULT_TYPE_SET_LABEL
        tempTypeSet.Checked = True
        DataTypeSetMenu.MenuItems.Add(tempTypeSet)
        AddHandler tempTypeSet.Click, AddressOf ChangeTypeSetHandler

        ' -- Scan the directory containing the executable for .dts files
        Dim fList() As String
        Dim curF As String
        curF = Application.ExecutablePath
        curF = curF.Substring(0, curF.LastIndexOf(IO.Path.DirectorySeparatorChar))

        fList = System.IO.Directory.GetFiles(curF)
        For Each curF In fList
            If curF.EndsWith(TYPE_SET_EXTENSION) Then
                tempTypeSet = New MenuItem
                curF = curF.Substring(curF.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)
                tempTypeSet.Text = curF.Substring(0, curF.LastIndexOf(TYPE_SET_EXTENSION))
                DataTypeSetMenu.MenuItems.Add(tempTypeSet)
                AddHandler tempTypeSet.Click, AddressOf ChangeTypeSetHandler
            End If
        Next
    End Sub
    ' -- Event handler linked to menu items in the Data Type Set menu.
    Private Sub ChangeTypeSetHandler(ByVal sender As Object, ByVal e As EventArgs)
        If Not (TypeOf sender Is MenuItem) Then Exit Sub

        Dim m, senderItem As MenuItem
        senderItem = DirectCast(sender, MenuItem)
        ' Loads the set first, then checks only the clicked item among its siblings.
        ChangeTypeSet(senderItem.Text)
        For Each m In senderItem.Parent.MenuItems
            m.Checked = (m Is senderItem)
        Next
    End Sub
    ''' <summary>
    ''' Reloads only when a menu item has the name of the active set; otherwise dataTypes is left as
    ''' it is. Then only the item of the set in use stays checked.
    ''' </summary>
    Public Sub UpdateTypeSet()
        Dim m As MenuItem
        ' -- Ensure that Menu and set in use both reflect the same type set name
        For Each m In DataTypeSetMenu.MenuItems
            If m.Text = activeTypeSet Then
                ' -- reload set
                ChangeTypeSet(activeTypeSet)
            End If
        Next
        For Each m In DataTypeSetMenu.MenuItems
            m.Checked = (m.Text = activeTypeSet)
        Next
    End Sub
    ''' <summary>
    ''' Loads a set by menu label: the built-in list, or the file of that name plus ".dts" in the
    ''' executable's directory, split into one type per CRLF-separated line. Any failure, such as a
    ''' missing file, falls back to the built-in list and label.
    ''' </summary>
    Private Sub ChangeTypeSet(ByVal name As String)
        Dim curPath As String
        Dim sr As System.IO.StreamReader
        Dim inFile As String
        Try
            curPath = Application.ExecutablePath
            curPath = curPath.Substring(0, curPath.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)
            Select Case name
                Case DEFAULT_TYPE_SET_LABEL
                    dataTypes = Split(DEFAULT_DATA_TYPES, vbCrLf)
                Case Else
                    sr = New System.IO.StreamReader(curPath & name & TYPE_SET_EXTENSION)
                    inFile = sr.ReadToEnd()
                    sr.Close()
                    dataTypes = Split(inFile, vbCrLf)
            End Select

            ' -- set updated succesfully - update activeTypeSet property
            activeTypeSet = name
        Catch
            ' -- Revert to default set
            dataTypes = Split(DEFAULT_DATA_TYPES, vbCrLf)
            activeTypeSet = DEFAULT_TYPE_SET_LABEL
        End Try
    End Sub
#End Region

    Private Sub fmSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fmSave.Click
        ' A path of length 0 or 1 counts as no file, and the user is sent to Save As instead.
        If curFilePath.Length > 1 Then
            Save(curFilePath)
        Else
            fmSaveAs_Click(sender, e)
        End If

    End Sub

    Private Sub fmOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fmOpen.Click
        If OFD.ShowDialog() = DialogResult.OK AndAlso OFD.FileName <> "" Then
            ' Unsaved changes are offered for saving first, as for a new document.
            If Not MayDiscardChanges() Then Exit Sub
            curFilePath = OFD.FileName
            Open(OFD.FileName)
        End If
    End Sub

    ''' <summary>
    ''' Offsets the drawing by 3% of the page size at the top and left. For a 1000-unit wide page,
    ''' clip starts at 30 with width 970; PaintSchema then fits the model inside that area.
    ''' </summary>
    Private Sub PrintDocument_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument.PrintPage
        Dim clip As Rectangle
        clip.X = e.PageBounds.Width * PAGE_BORDER
        clip.Y = e.PageBounds.Height * PAGE_BORDER
        clip.Width = e.PageBounds.Width * (1 - PAGE_BORDER)
        clip.Height = e.PageBounds.Height * (1 - PAGE_BORDER)
        PaintSchema(e.Graphics, clip)
    End Sub

    Private Sub fmPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fmPrint.Click
        ' printSettings and pageSettings are shared with Page Setup, so choices made in either
        ' dialog carry over to the next print.
        PrintDialog.PrinterSettings = printSettings
        If PrintDialog.ShowDialog() <> DialogResult.OK Then Exit Sub
        PrintDocument.PrinterSettings = PrintDialog.PrinterSettings
        PrintDocument.DefaultPageSettings = pageSettings
        PrintDocument.Print()
    End Sub

    Private Sub cmArrows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmArrows.Click
        cmArrows.Checked = Not cmArrows.Checked
        Repaint()
    End Sub
    Private Sub fmPageSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fmPageSetup.Click
        PageSetupDialog.PrinterSettings = printSettings
        PageSetupDialog.PageSettings = pageSettings
        PageSetupDialog.ShowDialog()
    End Sub

    Private Sub cmAddLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmAddLabel.Click
        ' No repaint here; the new label shows at the next paint, for example when the mouse is
        ' next released.
        Dim l As New Label("Untitled")
        objects.Add(l)
        EditLabel(l)
        modified = True
    End Sub

    Private Sub hmAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles hmAbout.Click
        Dim about As New frmAbout
        about.Show()
    End Sub

    ''' <summary>
    ''' The menu is built before any file is opened, so UpdateTypeSet can find the file's type set.
    ''' The whole command line, with quotes removed, is treated as one file path.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PopulateTypeSetMenu()
        Dim cFile As String = Command().Trim
        cFile = cFile.Replace("""", "")
        If cFile.Length > 0 Then
            If System.IO.File.Exists(cFile) Then
                ' The path is set first, so Open can clear it when the file loses elements.
                curFilePath = cFile
                Open(cFile)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves the dragged object while a button is held, repainting at most once per DragTimer
    ''' interval. Any error jumps to MoveDone; when the press hit nothing, dragObj is Nothing and
    ''' the distance test raises, so nothing moves.
    ''' </summary>
    Private Sub Form1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        Static DragTimer As Date
        On Error GoTo MoveDone
        If dragging AndAlso DragTimer < Now() Then
            Dim newX As Single
            Dim newY As Single

            newX = CSng((e.X - startX) / unitSize.Width)
            newY = CSng((e.Y - startY) / unitSize.Height)

            ' Sums the x and y pixel distances between the cursor and where the object's offset
            ' would put it. More than 5 marks the gesture as a move.
            If Math.Abs(e.X - dragObj.x * unitSize.Width - startX) + Math.Abs(e.Y - dragObj.y * unitSize.Height - startY) > 5 Then
                moved = True
            End If
            If dragObj IsNot Nothing Then
                ' Keeps the object's corner inside the model area. With the defaults, x stays
                ' between 0 and 19 and y between 0 and 14. Out-of-range positions are ignored
                ' rather than clamped.
                If newX < 0 Or newX > modelHeight * modelRatio - 1 Then Exit Sub
                If newY < 0 Or newY > modelHeight - 1 Then Exit Sub
                dragObj.x = newX
                dragObj.y = newY
            End If
            Repaint()
            DragTimer = DateAdd(DateInterval.Second, 0.5, Now)
        End If
MoveDone:
    End Sub

    ''' <summary>
    ''' Sorts both join lists of each column and each other Referable with ReferenceYSorter. Sorting
    ''' changes the indexes the Draw methods use to order join ends along edges.
    ''' </summary>
    Public Sub SortReferers()
        Dim y As New ReferenceYSorter
        Dim o As Object
        Dim r As Referable
        For Each o In objects
            If TypeOf o Is Table Then
                For Each r In DirectCast(o, Table).columns
                    r.Referers.Sort(y)
                    r.References.Sort(y)
                Next
            ElseIf TypeOf o Is Referable Then
                r = o
                r.Referers.Sort(y)
                r.References.Sort(y)
            End If
        Next
    End Sub

    Private Sub fmSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fmSaveAs.Click
        If SFD.ShowDialog() = DialogResult.OK AndAlso SFD.FileName <> "" Then
            Save(SFD.FileName)
            curFilePath = SFD.FileName
        End If
    End Sub

    Private Sub Form1_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Closing is cancelled when the user picks Cancel or when the chosen save does not
        ' succeed.
        e.Cancel = Not MayDiscardChanges()
    End Sub

    Private Sub emEntity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles emEntity.Click
        ' The second and third arguments work out near the middle of the model area: 20 / 2 - 1 =
        ' 9 and 15 / 2 - 1 = 6.5 with the default size.
        Dim curE As New Entity("Untitled", modelHeight * modelRatio / 2 - 1, modelHeight / 2 - 1, 3, 2)
        objects.Add(curE)
        EditEntity(curE)
        modified = True
    End Sub

    Private Sub fmNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fmNew.Click
        ' Cancel leaves the current document untouched. The new drawing has no file yet, so the
        ' next Save asks for a name.
        If MayDiscardChanges() Then
            NewDocument()
            curFilePath = ""
        End If
    End Sub

    Public Function ShowSavePrompt() As MsgBoxResult
        Return MsgBox("Would you like to save before exiting?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "Save?")
    End Function

    ''' <summary>
    ''' Asks before the drawing is closed or replaced. True when nothing is unsaved, on No, or when
    ''' Yes saved it; False on Cancel, or when the save failed or was cancelled.
    ''' </summary>
    Private Function MayDiscardChanges() As Boolean
        If Not modified Then Return True
        Select Case ShowSavePrompt()
            Case MsgBoxResult.Yes
                ' fmSave_Click falls through to Save As when there is no path. A failed or
                ' cancelled save leaves modified True, so the answer becomes False.
                fmSave_Click(Me, New EventArgs())
                Return Not modified
            Case MsgBoxResult.No
                Return True
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Resets objects, type set, model size and flags, but not curFilePath; each caller sets or
    ''' clears the path itself.
    ''' </summary>
    Public Sub NewDocument()
        objects.Clear()
        activeTypeSet = DEFAULT_TYPE_SET_LABEL
        UpdateTypeSet()
        modelRatio = DEFAULT_MODEL_RATIO
        modelHeight = DEFAULT_MODEL_HEIGHT
        modified = False
        elementLoss = False
    End Sub

    Private Sub emMultiJoin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles emMultiJoin.Click
        Dim curE As New MultiJoin("Untitled", modelHeight * modelRatio / 2 - 1, modelHeight / 2 - 1)
        objects.Add(curE)
        EditMultijoin(curE)
        modified = True
    End Sub
    ''' <summary>
    ''' Replaces an entity with a table at the same place, made wider by Table.PROP_OFFSET. Each
    ''' field becomes a column with an empty type that keeps the field's PK flag. Links pointing at
    ''' the entity are removed from the objects that held them, and the new table and its columns
    ''' start with no joins.
    ''' </summary>
    Public Sub ConvertEntity2Table(ByVal e As Entity)
        Dim t As New Table
        t.Name = e.Name
        t.x = e.x
        t.y = e.y
        t.height = e.Height
        t.width = e.Width + Table.PROP_OFFSET
        For Each r As Referable In e.Referers
            r.References.Remove(e)
        Next
        For Each f As EntityField In e.Fields
            Dim c As New Column(t, f.Name, "", f.PK, False, False, False)
            t.AddColumn(c)
        Next
        objects.Remove(e)
        objects.Add(t)
        EditTable(t)
    End Sub

    Private Sub psGenerateSQL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles psGenerateSQL.Click
        Dim sql As New frmSQL
        sql.Display(Me)
    End Sub
#Region "Properties"
    Public ReadOnly Property TypeSet() As String()
        Get
            ' Returns the array held in dataTypes itself, not a copy, so callers see the set that
            ' is active when they read it.
            Return dataTypes
        End Get
    End Property
#End Region
End Class
