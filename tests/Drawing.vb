<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drawings opened through Form1.Open, and dialogs answered from a timer while the code under
''' test holds them modal.
''' </summary>
Friend Module Drawing
    Public Const LabelXml As String = "<Label caption=""Orders schema"" x=""1"" y=""0"" width=""5"" height=""1"" />"
    Public Const TablesXml As String = _
        "<Table name=""Customer"" x=""1"" y=""2"" width=""1"" height=""3"">" & _
        "<Column name=""Name"" dataType=""Varchar(20)"" pk=""False"" fk=""False"" />" & _
        "<Column name=""Id"" dataType=""Integer"" pk=""True"" fk=""False"" notnull=""True"" unique=""True"" /></Table>" & _
        "<Table name=""Orders"" x=""12"" y=""2"" width=""8"" height=""3"">" & _
        "<Column name=""OrderId"" dataType=""Integer"" pk=""True"" fk=""False"" />" & _
        "<Column name=""CustomerId"" dataType=""Integer"" pk=""False"" fk=""True""><Reference target=""Customer.Id"" /></Column></Table>"
    Public Const ErdXml As String = _
        "<Entity name=""Product"" x=""2"" y=""9""><Field name=""Code"" pk=""False"" /><Field name=""Sku"" pk=""True"" />" & _
        "<Reference target=""Sells"" /></Entity><MultiJoin name=""Sells"" x=""12"" y=""10"" />"

    ''' <summary>
    ''' An exception thrown while a dialog was answered; the dialog is closed all the same.
    ''' </summary>
    Public Failure As Exception

    Public Function OpenDrawing(ByVal ParamArray parts() As String) As Form1
        Dim path As String = IO.Path.GetTempFileName()
        File.WriteAllText(path, "<Schema width=""24"" height=""18"">" & String.Concat(parts) & "</Schema>")
        Dim f As New Form1
        f.Open(path)
        Return f
    End Function

    ''' <summary>
    ''' Runs answer on the first dialog of type T that is shown from now on, then closes it.
    ''' </summary>
    Public Sub Answer(Of T As Form)(Optional ByVal answer As Action(Of T) = Nothing)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, _
            Sub()
                Dim d As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible AndAlso Not TypeOf x Is Form1)
                If d Is Nothing Then Return
                timer.Stop()
                Try
                    If answer IsNot Nothing Then answer(d)
                Catch ex As Exception
                    Failure = ex
                Finally
                    If Not d.IsDisposed Then d.Close()
                End Try
            End Sub
        timer.Start()
    End Sub

    Public Sub AssertAnswered()
        Dim ex As Exception = Failure
        Failure = Nothing
        If ex IsNot Nothing Then Throw New Exception("The dialog failed.", ex)
    End Sub

    Public Function Find(Of T As Control)(ByVal parent As Control, ByVal text As String) As T
        For Each c As Control In parent.Controls
            If TypeOf c Is T AndAlso c.Text.Replace("&", "") = text Then Return c
            Dim inner As T = Find(Of T)(c, text)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function
End Module
