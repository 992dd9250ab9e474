''' <summary>
''' The table, entity, SQL and About dialogs, opened from Form1's menus and answered as a user would.
''' </summary>
Public Class DialogTests
    <Fact>
    Public Sub AddTableNamesItAndAddsAJoinedPrimaryKeyColumn()
        ' The join dialog opens from inside the table dialog, so its answer is queued first and
        ' waits for it.
        Dim f As Form1 = OpenDrawing(TablesXml)
        Answer(Of frmReference)(Sub(r)
                                    r.cmbTables.SelectedItem = "Customer"
                                    r.cmbColumns.SelectedItem = "Id"
                                    r.cmdOK.PerformClick()
                                End Sub)
        Answer(Of frmTable)(Sub(d)
                                d.txtName.Text = "Line Item"
                                d.cmdAddField.PerformClick()
                                d.cmbType.Text = "Date"
                                ' The new column is the one edited, not the older "Untitled".
                                d.cmdAddField.PerformClick()
                                d.txtCName.Text = "Customer"
                                d.cmbType.Text = "Integer"
                                d.chkPK.Checked = True
                                d.cmdJoin.PerformClick()
                            End Sub)
        f.psAddTable.PerformClick()
        AssertAnswered()
        Dim t As Table = f.objects(2)
        ' The space in the typed name is stored as an underscore.
        Assert.Equal("Line_Item", t.Name)
        ' The key column sorts ahead of the Date column added first, so it is at index 0.
        Dim c As Column = t.columns(0)
        Assert.Equal("Integer", c.type)
        Assert.True(c.PK And c.NotNull And c.UniqueValues And c.FK)
        Assert.Equal("Date", DirectCast(t.columns(1), Column).type)
        Assert.Same(f.FindReference("Customer.Id"), c.References(0))
    End Sub

    <Fact>
    Public Sub JoinWithNoObjectOrNoColumnChosenAddsNoJoin()
        ' Customer sorts Id first, so row 1 is Name, which the table dialog selects below.
        Dim f As Form1 = OpenDrawing(TablesXml)
        Dim name As Column = DirectCast(f.objects(0), Table).columns(1)
        Answer(Of frmTable)(Sub(d)
                                d.lstColumns.SelectedIndex = 1
                                ' Each join answer is queued inside the table answer, just before
                                ' cmdJoin opens the join dialog. The first leaves everything
                                ' unselected; the second picks a table but no column.
                                Answer(Of frmReference)(Sub(r) r.cmdOK.PerformClick())
                                d.cmdJoin.PerformClick()
                                Answer(Of frmReference)(Sub(r)
                                                            r.cmbTables.SelectedItem = "Orders"
                                                            r.cmdOK.PerformClick()
                                                        End Sub)
                                d.cmdJoin.PerformClick()
                            End Sub)
        f.EditTable(f.objects(0))
        AssertAnswered()
        Assert.Empty(name.References)
    End Sub

    <Fact>
    Public Sub EntityDialogAddsAPrimaryKeyAndAJoinThenConvertsToATable()
        Dim f As Form1 = OpenDrawing(LabelXml, TablesXml, ErdXml)
        ' Part is added to objects directly, without the drawing file.
        Dim part As New Entity("Part", 2, 14, 3, 2)
        f.objects.Add(part)
        Answer(Of frmReference)(Sub(r)
                                    r.cmbTables.SelectedItem = "Sells"
                                    r.cmdOK.PerformClick()
                                End Sub)
        ' A table dialog also opens during this flow, and it is closed with no changes.
        Answer(Of frmTable)()
        Answer(Of frmEntity)(Sub(d)
                                 d.cmdAddField.PerformClick()
                                 ' Primary Key is ticked on the first field, so the converted
                                 ' table's columns read {True, False} in sorted order.
                                 d.chkPK.Checked = True
                                 d.cmdAddField.PerformClick()
                                 d.cmdAddReference.PerformClick()
                                 d.cmdConvert.PerformClick()
                             End Sub)
        f.EditEntity(part)
        AssertAnswered()
        Assert.Same(f.FindReference("Sells"), part.References(0))
        Dim t As Table = f.objects.OfType(Of Table)().Single(Function(x) x.Name = "Part")
        Assert.False(f.objects.Contains(part))
        Assert.Equal({True, False}, t.columns.Cast(Of Column)().Select(Function(c) c.PK))
    End Sub

    <Fact>
    Public Sub EntityFieldsKeepTheirRowsAfterARename()
        Dim f As New Form1
        Dim person As New Entity("Person", 2, 2, 3, 2)
        Answer(Of frmEntity)(Sub(d)
                                 For Each name As String In {"Name", "Id"}
                                     d.cmdAddField.PerformClick()
                                     d.txtFieldName.Text = name
                                     ' As a click on Primary Key or Remove Selected takes the focus.
                                     d.chkPK.Focus()
                                     Application.DoEvents()
                                 Next
                                 ' This ticks the last added field, Id, which is still selected.
                                 d.chkPK.Checked = True
                                 d.lstFields.SelectedIndex = d.lstFields.Items.IndexOf("Name")
                                 d.cmdRemoveField.Focus()
                                 d.cmdRemoveField.PerformClick()
                             End Sub)
        f.EditEntity(person)
        AssertAnswered()
        Dim id As EntityField = person.Fields.Cast(Of EntityField)().Single()
        Assert.Equal("Id", id.Name)
        Assert.True(id.PK)
    End Sub

    <Fact>
    Public Sub ScriptIsBlockedByAColumnJoinedToAMultipleJoin()
        ' Sales.Amount refers to the multiple join Sells, and Money is its type.
        Dim f As Form1 = OpenDrawing(LabelXml, TablesXml, ErdXml, _
            "<Table name=""Sales"" x=""1"" y=""14"" width=""8"" height=""2""><Column name=""Amount"" dataType=""Money"" pk=""False"" fk=""True"">" & _
            "<Reference target=""Sells"" /></Column></Table>")
        Dim sql As New frmSQL
        ' The answer just closes the SQL dialog after Display has filled its issue list.
        Answer(Of frmSQL)()
        sql.Display(f)
        Dim issues As String() = sql.lstIssues.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray()
        Assert.Equal("Column Sales.Amount refers to Sells which will be omitted from script.", issues(0))
        ' The first issue, the reference to Sells, carries image 0 and blocks Generate.
        Assert.Equal(0, sql.lstIssues.Items(0).ImageIndex)
        Assert.Equal(4, issues.Length)
        Assert.Contains("Type of Sales.Amount was not found in current type set.", issues)
        Assert.Contains("Product will not be included in the script as it is not a table.", issues)
        Assert.Contains("Sells will not be included in the script as it is not a table.", issues)
        Assert.False(sql.cmdGenerate.Enabled)
    End Sub

    <Fact>
    Public Sub CreateScriptWritesTablesKeysAndTheChosenActions()
        Dim f As Form1 = OpenDrawing(TablesXml)
        Dim enabled As Boolean
        Dim script As String = Nothing
        ' GetTempFileName creates an empty file, so reading "" later shows that the cancelled Save
        ' As wrote nothing.
        Dim saved As String = IO.Path.GetTempFileName()
        Dim cancelled As String = Nothing
        Answer(Of frmQueryWindow)(Sub(q)
                                      script = q.txtQuery.Text
                                      ' Save As cancelled writes nothing, not even to the file chosen before.
                                      q.SFD.FileName = saved
                                      Answer(Of Form)(Pressed("Cancel"), "Save As")
                                      q.fmSaveAs.PerformClick()
                                      cancelled = File.ReadAllText(saved)
                                      ' SaveFile then writes the script itself, which the final
                                      ' assert compares.
                                      q.SaveFile(saved)
                                  End Sub)
        Answer(Of frmSQL)(Sub(d)
                              enabled = d.cmdGenerate.Enabled
                              ' Update choice 1 and dialect 2 produce the MySQL header and ON
                              ' UPDATE SET NULL asserted below.
                              d.cmbUpdate.SelectedIndex = 1
                              d.cmbDialect.SelectedIndex = 2
                              d.cmdGenerate.PerformClick()
                          End Sub)
        f.psGenerateSQL.PerformClick()
        AssertAnswered()
        Assert.True(enabled)
        Assert.Equal("", cancelled)
        Assert.StartsWith("/*Generated for MySQL based databases.*/" & vbCrLf & "START TRANSACTION;" & vbCrLf & "CREATE TABLE Customer(", script)
        Assert.Contains("CONSTRAINT PK_Customer PRIMARY KEY (Id));", script)
        ' The foreign key constraint is named FK_ followed by the table and the column.
        Assert.Contains("ALTER TABLE Orders" & vbCrLf & "ADD CONSTRAINT FK_Orders_CustomerId FOREIGN KEY (CustomerId) REFERENCES Customer(Id) ON UPDATE SET NULL ON DELETE CASCADE;", script)
        Assert.EndsWith("COMMIT;" & vbCrLf, script)
        Assert.Equal(script, File.ReadAllText(saved))
    End Sub

    <Fact>
    Public Sub AboutOpensAndItsButtonClosesIt()
        Dim f As New Form1
        ' No answer is queued, because the About form is found among the open forms right after
        ' the click returns.
        f.hmAbout.PerformClick()
        Dim about As frmAbout = Application.OpenForms.OfType(Of frmAbout)().Single()
        about.cmdOK.PerformClick()
        Assert.True(about.IsDisposed)
    End Sub
End Class
