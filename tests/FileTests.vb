''' <summary>
''' Start, New, Open, Save and Close, as Form1 runs them.
''' </summary>
Public Class FileTests
    <Fact>
    Public Sub StartListsTypeSetsBesideTheProgramAndLoadsTheChosenOne()
        ' The type set file goes beside the executable before the form is created, so the menu
        ' shown at start can list it under its name without the extension; the Finally block
        ' deletes it even when an assert fails.
        Dim dts As String = IO.Path.Combine(IO.Path.GetDirectoryName(Application.ExecutablePath), "Tiny.dts")
        ' Each line of the file is one type name, which is why TypeSet is expected to be exactly
        ' {"Money", "Text"}.
        File.WriteAllText(dts, "Money" & vbCrLf & "Text")
        Try
            Using f As New Form1
                f.Show()
                ' Single fails if the menu lacks the Tiny entry or lists it twice.
                Dim item As MenuItem = f.DataTypeSetMenu.MenuItems.Cast(Of MenuItem)().Single(Function(m) m.Text = "Tiny")
                item.PerformClick()
                Assert.Equal({"Money", "Text"}, f.TypeSet)
                Assert.True(item.Checked)
                ' Only one set is checked at a time, so choosing Tiny unchecks the first item.
                Assert.False(f.DataTypeSetMenu.MenuItems(0).Checked)
                ' A drawing saved with the set loads it again.
                f.DataTypeSetMenu.MenuItems(0).PerformClick()
                ' Switching back to the first set beforehand means the TypeSet checked after Open
                ' can only come from the drawing's typeSet attribute.
                Dim drawing As String = IO.Path.GetTempFileName()
                File.WriteAllText(drawing, "<Schema width=""20"" height=""15"" typeSet=""Tiny"" />")
                f.Open(drawing)
                Assert.Equal({"Money", "Text"}, f.TypeSet)
                Assert.True(item.Checked)
                Assert.False(f.DataTypeSetMenu.MenuItems(0).Checked)
                ' New returns to the first set and unchecks Tiny.
                f.fmNew.PerformClick()
                Assert.True(f.DataTypeSetMenu.MenuItems(0).Checked)
                Assert.False(item.Checked)
            End Using
        Finally
            File.Delete(dts)
        End Try
    End Sub

    <Fact>
    Public Sub OpenBuildsEveryKindOfObjectWithItsJoins()
        ' The label comes before the entity, whose join to the multiple join must still be found.
        Dim f As Form1 = OpenDrawing(LabelXml, TablesXml, ErdXml)
        ' The expected values are those of a 24 by 18 schema: modelRatio is width over height,
        ' 24/18 ≈ 1.3333, compared to 4 decimal places.
        Assert.Equal(18, f.modelHeight)
        Assert.Equal(24 / 18, f.modelRatio, 4)
        ' Objects keep file order: the label at 0, then Customer at 1 and Orders at 2.
        Assert.Equal("Orders schema", DirectCast(f.objects(0), Label).caption)
        Dim orders As Table = f.objects(2)
        Dim fk As Column = orders.columns(1)
        Assert.Equal("CustomerId", fk.Name)
        Assert.True(fk.FK)
        ' A join is kept on both ends: the key column lists its target in References, and the
        ' target lists the key column in its Referers.
        Dim id As Column = fk.References(0)
        Assert.Equal("Customer.Id", id.GetReferenceName())
        Assert.True(id.NotNull And id.UniqueValues)
        Assert.True(id.Referers.Contains(fk))
        Dim product As Entity = f.objects(3)
        Assert.Equal({"Sku", "Code"}, product.Fields.Cast(Of EntityField)().Select(Function(x) x.Name))
        Assert.True(product.Fields(0).PK)
        ' Assert.Same needs the entity to hold the very MultiJoin object. The join sits after the
        ' entity in the list, so the reference must be resolved after the later object is read.
        Assert.Same(f.objects(4), product.References(0))
        Assert.True(DirectCast(f.objects(4), MultiJoin).Referers.Contains(product))
    End Sub

    <Fact>
    Public Sub OpenDropsAJoinToAColumnThatIsNotThere()
        ' Renaming the target points the key at a column Customer lacks. Open still succeeds and
        ' leaves References empty.
        Dim f As Form1 = OpenDrawing(TablesXml.Replace("Customer.Id", "Customer.Code"))
        Assert.Empty(DirectCast(f.objects(1), Table).columns(1).References)
    End Sub

    <Fact>
    Public Sub SaveThenOpenKeepsTheDrawing()
        Dim first As String = IO.Path.GetTempFileName()
        Dim second As String = IO.Path.GetTempFileName()
        ' References are written by name, "Table.Column" for a column and the bare name for a
        ' multiple join.
        OpenDrawing(LabelXml, TablesXml, ErdXml).Save(first)
        Dim text As String = File.ReadAllText(first)
        Assert.Contains("<Reference target=""Customer.Id"" />", text)
        Assert.Contains("<Reference target=""Sells"" />", text)
        Assert.Contains("<Field name=""Sku"" pk=""True"" />", text)
        Dim f As New Form1
        f.Open(first)
        f.Save(second)
        ' Saving a reopened drawing must give the same text, so the written output is stable
        ' across a round trip.
        Assert.Equal(text, File.ReadAllText(second))
    End Sub

    <Fact>
    Public Sub NewEmptiesTheDrawingAndResetsTheCanvas()
        Dim path As String = IO.Path.GetTempFileName()
        File.WriteAllText(path, "<Schema width=""24"" height=""18"">" & TablesXml & "</Schema>")
        Dim f As Form1 = Opened(path)
        f.fmNew.PerformClick()
        Assert.Empty(f.objects)
        ' New restores the default 20 by 15 canvas: height 15 and ratio 4/3.
        Assert.Equal(15, f.modelHeight)
        Assert.Equal(4 / 3, f.modelRatio, 4)
        ' The new drawing has no file: Save asks for a name and leaves the opened file alone.
        Dim original As String = File.ReadAllText(path)
        ' A drawing from New has no file, so Save shows a dialog. Cancelling it must not write to
        ' the file opened earlier.
        Answer(Of Form)(Pressed("Cancel"))
        f.fmSave.PerformClick()
        AssertAnswered()
        Assert.Equal(original, File.ReadAllText(path))
    End Sub

    ''' <summary>
    ''' Shows a Form1 and opens path through File > Open.
    ''' </summary>
    Private Shared Function Opened(ByVal path As String) As Form1
        ' A 600 by 450 client area over a 24 by 18 schema gives 25 pixels per unit. A 100 pixel
        ' drag therefore moves an object 4 units.
        Dim f As New Form1 With {.ClientSize = New Size(600, 450)}
        f.Show()
        f.OFD.FileName = path
        Answer(Of Form)(Pressed("Open"))
        f.fmOpen.PerformClick()
        f.Repaint()
        Return f
    End Function

    <Fact>
    Public Sub ClosingAfterAScriptAsksToSave()
        Dim path As String = IO.Path.GetTempFileName()
        File.WriteAllText(path, "<Schema width=""24"" height=""18"">" & TablesXml & "</Schema>")
        Dim f As Form1 = Opened(path)
        ' The query window needs no answer. On the SQL dialog only Generate is pressed.
        Answer(Of frmQueryWindow)()
        Answer(Of frmSQL)(Sub(d) d.cmdGenerate.PerformClick())
        f.psGenerateSQL.PerformClick()
        ' Customer's title row, from (1, 2) to (5, 6).
        Drag(f, 50, 60, 100, 100)
        ' Cancel at the save prompt keeps the form open.
        Answer(Of Form)(Pressed("Cancel"))
        f.Close()
        Assert.False(f.IsDisposed)
        ' Yes writes the moved table, now at (5, 6), to the opened path and then closes.
        Answer(Of Form)(Pressed("Yes"))
        f.Close()
        AssertAnswered()
        Assert.True(f.IsDisposed)
        Dim saved As String = File.ReadAllText(path)
        Assert.Contains("<Table name=""Customer"" x=""5"" y=""6""", saved)
        f = Opened(path)
        ' Dragging back by 100 pixels changes the drawing again. No closes without writing, so the
        ' file keeps the saved text.
        Drag(f, 150, 160, -100, -100)
        Answer(Of Form)(Pressed("No"))
        f.Close()
        AssertAnswered()
        Assert.True(f.IsDisposed)
        Assert.Equal(saved, File.ReadAllText(path))
    End Sub

    <Fact>
    Public Sub CancelledOrFailedFileCommandsKeepTheChanges()
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(folder)
        Dim path As String = IO.Path.Combine(folder, "drawing.dsx")
        File.WriteAllText(path, "<Schema width=""24"" height=""18"">" & TablesXml & "</Schema>")
        Dim f As Form1 = Opened(path)
        Drag(f, 50, 60, 100, 100)
        ' Open cancelled, then a file chosen but its save prompt cancelled.
        Answer(Of Form)(Pressed("Cancel"))
        f.fmOpen.PerformClick()
        ' Once Open is pressed, the next dialog is the prompt to save the changes. Cancelling it
        ' keeps the drawing, so Customer stays at x = 5.
        Answer(Of Form)(Sub(d)
                            Answer(Of Form)(Pressed("Cancel"))
                            Pressed("Open")(d)
                        End Sub)
        f.fmOpen.PerformClick()
        AssertAnswered()
        Assert.Equal(5, DirectCast(f.objects(0), Table).x)
        ' Save As cancelled writes nothing, not even to the file chosen before.
        Dim original As String = File.ReadAllText(path)
        ' The Save As dialog starts with the existing path filled in. Cancelling must still write
        ' nothing there.
        f.SFD.FileName = path
        Answer(Of Form)(Pressed("Cancel"))
        f.fmSaveAs.PerformClick()
        AssertAnswered()
        Assert.Equal(original, File.ReadAllText(path))
        ' A save into a folder that has gone says so, and closing with Yes then keeps the window.
        IO.Directory.Delete(folder, True)
        Answer(Of Form)(Pressed("OK"))
        f.fmSave.PerformClick()
        ' Yes at the closing prompt tries to save and fails, so after OK the window stays open.
        Answer(Of Form)(Sub(d)
                            Answer(Of Form)(Pressed("OK"))
                            Pressed("Yes")(d)
                        End Sub)
        f.Close()
        AssertAnswered()
        Assert.False(f.IsDisposed)
        ' No closes without saving.
        Answer(Of Form)(Pressed("No"))
        f.Close()
        AssertAnswered()
    End Sub
End Class
