Imports System.Drawing.Printing

''' <summary>
''' Painting, the canvas size, join routes and printing.
''' </summary>
Public Class CanvasTests
    ''' <summary>
    ''' Counts pixels with an HSL brightness below 0.3, which includes black lines and text but not
    ''' white or light blue. A fresh Bitmap is transparent black, which also has brightness 0 and so
    ''' counts as dark.
    ''' </summary>
    Friend Shared Function Dark(ByVal page As Bitmap, ByVal area As Rectangle) As Integer
        Dim count As Integer
        For x As Integer = area.Left To area.Right - 1
            For y As Integer = area.Top To area.Bottom - 1
                If page.GetPixel(x, y).GetBrightness() < 0.3 Then count += 1
            Next
        Next
        Return count
    End Function

    <Fact>
    Public Sub PaintFitsTablesAndDrawsEntities()
        ' objects hold the label, Customer, Orders, Product and Sells in file order. Customer is
        ' saved with width 1, but painting refits it.
        Dim f As Form1 = OpenDrawing(LabelXml, TablesXml, ErdXml)
        Using page As New Bitmap(600, 450), g As Graphics = Graphics.FromImage(page)
            f.PaintSchema(g, New Rectangle(0, 0, 600, 450))
            ' A 600 by 450 area holding the 24 by 18 unit canvas gives 25 pixels a unit.
            Dim customer As Table = f.objects(1)
            Assert.InRange(customer.width, 5, 12)
            ' Paint writes each column's 1-based row, in the sorted order.
            Assert.Equal({1, 2}, customer.columns.Cast(Of Column)().Select(Function(c) c.position))
            Dim product As Entity = f.objects(3)
            ' Product's two fields plus its title row make it 3 units high.
            Assert.Equal(3, product.Height)
            ' 25 pixels a unit: the entity's box starts at (50, 225).
            Assert.True(Dark(page, New Rectangle(50, 225, product.Width * 25, 75)) > 100)
            ' The entity ends at row 12, or 300 pixels, so nothing should be dark from 340 down.
            Assert.Equal(0, Dark(page, New Rectangle(0, 340, 600, 110)))
        End Using
    End Sub

    <Fact>
    Public Sub ColumnsSortPrimaryKeysFirstThenByName()
        ' Whatever the order they are added in, the columns end up in Column.CompareTo order: the
        ' key column z first, then a before b.
        Dim t As New Table
        t.AddColumn(New Column(t, "b", "", False, False, False, False))
        t.AddColumn(New Column(t, "z", "", True, False, False, False))
        t.AddColumn(New Column(t, "a", "", False, False, False, False))
        Assert.Equal({"z", "a", "b"}, t.columns.Cast(Of Column)().Select(Function(c) c.Name))
    End Sub

    <Fact>
    Public Sub VerticalJoinLeavesTheSlotItsWidthGives()
        ' DrawJoin is called directly. The two entities are linked both ways by hand, and the
        ' boxes themselves are not painted.
        Dim f As New Form1
        Dim upper As New Entity("A", 2, 2, 8, 2)
        Dim lower As New Entity("B", 2, 8, 8, 2)
        upper.References.Add(lower)
        lower.Referers.Add(upper)
        Using page As New Bitmap(200, 200), g As Graphics = Graphics.FromImage(page)
            ' Clearing to white matters, since Dark would count the transparent black of an
            ' untouched Bitmap.
            g.Clear(Color.White)
            f.DrawJoin(upper, lower, g, New Rectangle(0, 0, 10, 10), False, New Rectangle(0, 0, 200, 200))
            ' One join over a width of 8 leaves at x = 2 + 8 \ 2, straight down to the slot below.
            Assert.Equal(10, Dark(page, New Rectangle(60, 45, 1, 10)))
            ' Only the join line is drawn, so the strip to the left of the slot must stay white.
            Assert.Equal(0, Dark(page, New Rectangle(20, 40, 39, 20)))
        End Using
    End Sub

    <Fact>
    Public Sub CanvasSizeDialogSetsHeightAndRatio()
        ' 30 by 20 in the dialog gives a height of 20 and a ratio of 30 / 20 = 1.5.
        Dim f As New Form1
        Answer(Of frmCanvasSize)(Sub(d)
                                     d.numWidth.Value = 30
                                     d.numHeight.Value = 20
                                     d.cmdOK.PerformClick()
                                 End Sub)
        f.cmSize.PerformClick()
        AssertAnswered()
        Assert.Equal(20, f.modelHeight)
        Assert.Equal(1.5, f.modelRatio, 4)
        ' Without OK, closing the dialog does not return OK, so Display keeps the earlier ratio.
        Answer(Of frmCanvasSize)(Sub(d) d.numWidth.Value = 5)
        f.cmSize.PerformClick()
        Assert.Equal(1.5, f.modelRatio, 4)
    End Sub

    <Fact>
    Public Sub PrintDrawsTheDrawingOnThePageSetUpForIt()
        Dim f As Form1 = OpenDrawing(TablesXml)
        ' PreviewPrintController draws the pages into images, which GetPreviewPageInfo returns
        ' later, and not to a printer.
        f.PrintDocument.PrintController = New PreviewPrintController
        ' The page setup dialog is matched as any Form, and its controls are found by their text.
        Answer(Of Form)(Sub(d)
                            Find(Of RadioButton)(d, "Landscape").Checked = True
                            Find(Of Button)(d, "OK").PerformClick()
                        End Sub)
        f.fmPageSetup.PerformClick()
        AssertAnswered()
        Dim landscape, printed As Boolean
        ' The handler records the page orientation and whether a page was printed at all.
        AddHandler f.PrintDocument.PrintPage, Sub(sender, e)
                                                  landscape = e.PageSettings.Landscape
                                                  printed = True
                                              End Sub
        ' Cancel in the print dialog prints nothing.
        Answer(Of Form)(Pressed("Cancel"))
        f.fmPrint.PerformClick()
        Assert.False(printed)
        Answer(Of Form)(Pressed("OK"))
        f.fmPrint.PerformClick()
        AssertAnswered()
        Dim page As Bitmap = DirectCast(f.PrintDocument.PrintController, PreviewPrintController).GetPreviewPageInfo()(0).Image
        Assert.True(landscape)
        ' The tables stand in the top third of the canvas; nothing is drawn below them.
        Assert.True(Dark(page, New Rectangle(0, 0, page.Width, page.Height \ 3)) > 1000)
        Assert.Equal(0, Dark(page, New Rectangle(0, page.Height \ 2, page.Width, page.Height \ 2)))
    End Sub
End Class

''' <summary>
''' The Canvas and ERD menus and the mouse on the canvas; one unit is 25 pixels.
''' </summary>
Public Class MouseTests
    ''' <summary>
    ''' A fixed 600 by 450 client for the 24 by 18 canvas, repainted before any mouse event is
    ''' raised.
    ''' </summary>
    Private Shared Function Canvas(ByVal ParamArray parts() As String) As Form1
        Dim f As Form1 = OpenDrawing(parts)
        f.ClientSize = New Size(600, 450)
        f.Repaint()
        Return f
    End Function

    <Fact>
    Public Sub BlueAidsAndArrowsAreDrawnOnlyWhileTicked()
        Dim f As Form1 = OpenDrawing(TablesXml)
        ' The first pass uses the defaults. The second comes after both menu items have been
        ' clicked once.
        Dim ticked(1) As Boolean
        Dim blue(1), dark(1) As Integer
        For pass As Integer = 0 To 1
            ticked(pass) = f.cmBounds.Checked And f.cmArrows.Checked
            Using page As New Bitmap(700, 450), g As Graphics = Graphics.FromImage(page)
                f.PaintSchema(g, New Rectangle(0, 0, 700, 450))
                ' The canvas is 24 units wide, so its bounds stand at x = 600.
                If page.GetPixel(600, 200).ToArgb() = Color.LightBlue.ToArgb() Then blue(pass) = 1
                dark(pass) = CanvasTests.Dark(page, New Rectangle(0, 0, 700, 450))
            End Using
            f.cmBounds.PerformClick()
            f.cmArrows.PerformClick()
        Next
        Assert.Equal({True, False}, ticked)
        Assert.Equal({1, 0}, blue)
        ' With arrows turned off, the page has more than 10 fewer dark pixels.
        Assert.True(dark(0) > dark(1) + 10)
    End Sub

    <Fact>
    Public Sub AddLabelAndAddMultipleJoinTakeTheTypedNames()
        Dim f As New Form1
        ' The form is shown so that Close raises the save prompt below.
        f.Show()
        Answer(Of Form)(Typed("Buys"))
        f.emMultiJoin.PerformClick()
        ' The new join is a change that closing offers to save.
        Answer(Of Form)(Pressed("Cancel"))
        f.Close()
        Answer(Of Form)(Typed("Billing"))
        f.cmAddLabel.PerformClick()
        AssertAnswered()
        Assert.False(f.IsDisposed)
        Assert.Equal("Buys", DirectCast(f.objects(0), MultiJoin).Name)
        Assert.Equal("Billing", DirectCast(f.objects(1), Label).caption)
        ' No closes the form without saving.
        Answer(Of Form)(Pressed("No"))
        f.Close()
        AssertAnswered()
    End Sub

    <Fact>
    Public Sub RemoveItemDeletesTheObjectPressedOnlyWhenConfirmed()
        ' The label spans 25 to 150 pixels across and 0 to 25 down, so a press at (50, 10) hits
        ' it.
        Dim f As Form1 = Canvas(LabelXml, TablesXml)
        Dim l As Label = f.objects(0)
        Answer(Of Form)(Pressed("No"))
        f.cmRemoveItem.PerformClick()
        Mouse(f, "OnMouseDown", 50, 10)
        Assert.Same(l, f.objects(0))
        Answer(Of Form)(Pressed("Yes"))
        f.cmRemoveItem.PerformClick()
        Mouse(f, "OnMouseDown", 50, 10)
        AssertAnswered()
        Assert.False(f.objects.Contains(l))
        ' A deleted table takes the joins to its columns with it.
        Dim fk As Column = DirectCast(f.objects(1), Table).columns(1)
        Answer(Of Form)(Pressed("Yes"))
        f.cmRemoveItem.PerformClick()
        ' (50, 60) falls inside Customer, which starts at (25, 50).
        Mouse(f, "OnMouseDown", 50, 60)
        AssertAnswered()
        Assert.Equal(1, f.objects.Count)
        Assert.Empty(fk.References)
    End Sub

    <Fact>
    Public Sub DraggingMovesAnObjectAndAClickOpensItsEditor()
        Dim f As Form1 = Canvas(LabelXml)
        Dim l As Label = f.objects(0)
        ' A move of 100 pixels is 4 units, so the label goes from (1, 0) to (5, 4).
        Drag(f, 50, 10, 100, 100)
        Assert.Equal(5, l.x)
        Assert.Equal(4, l.y)
        Assert.Equal("Orders schema", l.caption)
        Answer(Of Form)(Typed("Totals"))
        ' With no offset this is a click on the label's new place, and it opens the caption input
        ' box.
        Drag(f, 150, 110)
        AssertAnswered()
        Assert.Equal("Totals", l.caption)
        Assert.Equal(5, l.x)
    End Sub
End Class
