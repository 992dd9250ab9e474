''' <summary>
''' Builds the pre-export warning list and the CREATE script from the canvas objects.
''' </summary>
Module SQLGen
    Private Const TAB As String = vbTab

    ''' <summary>
    ''' Converts a list of CanvasObjects to SchemaScriptErrors which should be displayed to the user.
    ''' </summary>
    ''' <param name="objects">List of CanvasObjects to be scrutinized</param>
    ''' <param name="typeList">List of data types to be used as the target schema.</param>
    ''' <returns>An array of SchemaScriptError objects</returns>
    ''' <remarks></remarks>
    Public Function CheckObjects(ByVal objects As ArrayList, ByVal typeList() As String) As SchemaScriptError()
        Dim results As ArrayList = New ArrayList
        Dim j As Int16, errors() As SchemaScriptError
        For Each [cobj] As CanvasObject In objects
            ' Labels are dropped without a warning. Any other non-table object is reported as
            ' lost.
            If Not TypeOf [cobj] Is Table And Not TypeOf [cobj] Is Label Then
                results.Add(New SchemaScriptError([cobj].MessageName & " will not be included in the script as it is not a table.", _
                        SchemaScriptError.E_SEVERITY.Warning, SchemaScriptError.E_ERROR_TYPE.ElementLoss))
            ElseIf TypeOf [cobj] Is Table Then
                For Each col As Column In DirectCast([cobj], Table).columns
                    If Not FindType(col.type, typeList) Then
                        results.Add(New SchemaScriptError("Type of " & col.GetReferenceName & " was not found in current type set.", _
                                            SchemaScriptError.E_SEVERITY.Warning, SchemaScriptError.E_ERROR_TYPE.Other))
                    End If
                    If col.References.Count > 0 Then
                        For Each r As Referable In col.References
                            ' Only a reference to another column can become a FOREIGN KEY clause
                            ' in the script.
                            If Not TypeOf r Is Column Then
                                results.Add(New SchemaScriptError("Column " & col.GetReferenceName & " refers to " & r.GetReferenceName & " which will be omitted from script.", _
                                            SchemaScriptError.E_SEVERITY.Critical, SchemaScriptError.E_ERROR_TYPE.BadReference))
                            End If
                        Next
                    End If
                Next
            End If
        Next
        ' The sort uses SchemaScriptError.CompareTo, which puts Critical entries first.
        results.Sort()
        ' With no results this produces an empty array, not Nothing.
        ReDim errors(results.Count - 1)
        For j = 0 To errors.Length - 1
            errors(j) = results(j)
        Next
        Return errors
    End Function

    Private Function FindType(ByVal [type] As String, ByVal dataTypes() As String) As Boolean
        ' A size suffix is ignored and the comparison ignores case on both sides. For example,
        ' "VARCHAR(50)" matches a type set entry "varchar(255)".
        If [type].IndexOfAny("(") > -1 Then
            [type] = [type].Substring(0, [type].IndexOf("("))
        End If
        Dim myType As String, i As Integer
        For i = 0 To dataTypes.Length - 1
            myType = dataTypes(i)
            If myType.IndexOfAny("(") > -1 Then
                myType = myType.Substring(0, myType.IndexOf("("))
            End If
            If myType.ToLower = [type].ToLower Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Generates a SQL Create Table script.
    ''' </summary>
    ''' <param name="objects">An ArrayList of CanvasObjects, which will be examined, culled and printed.</param>
    ''' <param name="fkUpdate">Value for SQLGen, which specifies what should be done in the case of a foreign key table's reference being updated.</param>
    ''' <param name="fkDelete">Value for SQLGen, which specifies what should be done in the case of a foreign key table's reference being deleted.</param>
    ''' <param name="dialect">The dialect of SQL script that should be generated.</param>
    ''' <returns>A String which can be run as a SQL Create script.</returns>
    ''' <remarks></remarks>
    Public Function GenerateCreateScript(ByVal objects As ArrayList, _
    ByVal fkUpdate As CASCADE_ACTION, ByVal fkDelete As CASCADE_ACTION, ByVal dialect As SQL_DIALECT) As String
        Dim outList As ArrayList = New ArrayList 'only tables will go into this
        ' beginTransaction is written before the table section and again before the foreign key
        ' section.
        Dim hasPK As Boolean, fkColumns As ArrayList = New ArrayList
        Dim content As String, beginTransaction As String, refCol As Column

        Dim header As String = ""
        Dim ending As String = "COMMIT;" & vbCrLf

        ' Oracle opens no transaction but still ends each section with COMMIT. None writes
        ' neither.
        Select Case dialect
            Case SQL_DIALECT.None
                beginTransaction = ""
                ending = ""
            Case SQL_DIALECT.TransactSQL
                beginTransaction = "BEGIN TRANSACTION;" & vbCrLf
                header = "Generated for Microsoft SQL Server based databases."
            Case SQL_DIALECT.MySQL
                beginTransaction = "START TRANSACTION;" & vbCrLf
                header = "Generated for MySQL based databases."
            Case SQL_DIALECT.OracleSQL
                beginTransaction = ""
                header = "Generated for Oracle SQL. Please ensure autocommit is off to prevent a partial transaction from being commited."
        End Select

        For Each [cObj] As Object In objects
            ' Anything that is not a Table is skipped here. CheckObjects is where those objects
            ' are reported.
            If TypeOf [cObj] Is Table Then outList.Add([cObj])
        Next

        If header.Length > 0 Then
            ' content starts as Nothing when there is no header. VB concatenation treats Nothing
            ' as an empty string.
            content = "/*" & header & "*/" & vbCrLf
        End If
        content = content & beginTransaction
        For Each tbl As Table In outList
            content = content & "CREATE TABLE " & tbl.Name & "("
            hasPK = False
            For Each Col As Column In tbl.columns
                content = content & vbCrLf & Col.Name & TAB & Col.type
                If Col.NotNull = True Then
                    content = content & TAB & "NOT NULL"
                End If
                If Col.UniqueValues = True Then
                    content = content & TAB & "UNIQUE"
                End If
                ' A comma goes only between column definitions. The primary key constraint adds
                ' its own leading comma.
                If tbl.columns.IndexOf(Col) < tbl.columns.Count - 1 Then
                    content = content & ","
                End If
                If Col.PK Then
                    hasPK = True
                End If
            Next
            If hasPK Then
                'begin adding constraint list
                Dim afterFirstPK As Boolean = False
                ' All PK columns of the table go into one composite constraint named PK_<table>.
                content = content & "," & vbCrLf & "CONSTRAINT PK_" & tbl.Name & " PRIMARY KEY ("
                For Each Col As Column In tbl.columns
                    If Col.PK Then
                        If afterFirstPK Then
                            content = content & ", "
                        End If
                        content = content & Col.Name
                        afterFirstPK = True
                    End If
                Next
                content = content & ")"
            End If
            content = content & ");" & vbCrLf & vbCrLf

        Next
        ' Every CREATE TABLE is committed before any ALTER TABLE runs. This way referenced tables
        ' exist whatever order the tables were listed in.
        content = content & ending & vbCrLf

        content = content & "/*Foreign key constraints are created below*/" & vbCrLf
        content = content & beginTransaction
        For Each tbl As Table In outList
            fkColumns.Clear()
            For Each Col As Column In tbl.columns
                If Col.References.Count > 0 Then fkColumns.Add(Col)
            Next
            If fkColumns.Count > 0 Then
                content = content & "ALTER TABLE " & tbl.Name
                For Each Col As Column In fkColumns
                    ' Only a column's first reference becomes a foreign key. The cast needs a
                    ' Column, which is why CheckObjects flags non-column references as Critical.
                    refCol = Col.References(0)
                    ' The constraint name is built as FK_<table>_<column>, for example
                    ' FK_Orders_CustomerId.
                    content = content & vbCrLf & "ADD CONSTRAINT FK_" & Col.owner.Name & "_" & Col.Name & _
                    " FOREIGN KEY (" & Col.Name & ") REFERENCES " & refCol.owner.Name & "(" & refCol.Name & ")"

                    ' ON UPDATE can be left out, but ON DELETE is always written.
                    If fkUpdate <> CASCADE_ACTION.Omit Then
                        content = content & " ON UPDATE" & GetFKWord(fkUpdate, Col.NotNull)
                    End If

                    content = content & " ON DELETE" & GetFKWord(fkDelete, Col.NotNull)
                    If fkColumns.IndexOf(Col) < fkColumns.Count - 1 Then
                        content = content & ","
                    End If
                Next
                content = content & ";" & vbCrLf & vbCrLf
            End If
        Next
        content = content & ending

        Return content
    End Function

    ''' <summary>
    ''' SET NULL cannot apply to a NOT NULL column, so for such a column it falls back to CASCADE.
    ''' </summary>
    Private Function GetFKWord(ByVal opt As CASCADE_ACTION, ByVal notNull As Boolean) As String
        Select Case opt
            Case CASCADE_ACTION.Cascade
                Return " CASCADE"
            Case CASCADE_ACTION.SetNull
                If notNull = False Then
                    Return " SET NULL"
                Else
                    Return " CASCADE"
                End If
        End Select
    End Function

    Public Enum CASCADE_ACTION
        Omit = 0 'do not produce an ON UPDATE clause
        SetNull = 1 'set null
        Cascade = 2 'cascade
    End Enum

    Public Enum SQL_DIALECT
        None = 0 'no dialect
        TransactSQL = 1 'microsoft
        MySQL = 2 'mysql
        OracleSQL = 3 'Oracle
    End Enum
End Module
