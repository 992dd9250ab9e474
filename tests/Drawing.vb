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

    ''' <summary>
    ''' The timers of answers still waiting for their dialog.
    ''' </summary>
    Private ReadOnly waiting As New Collections.Generic.List(Of Timer)

    Public Function OpenDrawing(ByVal ParamArray parts() As String) As Form1
        Dim path As String = IO.Path.GetTempFileName()
        File.WriteAllText(path, "<Schema width=""24"" height=""18"">" & String.Concat(parts) & "</Schema>")
        Dim f As New Form1
        f.Open(path)
        Return f
    End Function

    ''' <summary>
    ''' Runs answer on the first dialog of type T, and with this title if one is given, that is
    ''' shown from now on, then closes it.
    ''' </summary>
    Public Sub Answer(Of T As Form)(Optional ByVal answer As Action(Of T) = Nothing, Optional ByVal title As String = Nothing)
        Dim timer As New Timer With {.Interval = 50}
        waiting.Add(timer)
        AddHandler timer.Tick, _
            Sub()
                Dim d As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible AndAlso Not TypeOf x Is Form1 AndAlso (title Is Nothing OrElse x.Text = title))
                If d Is Nothing Then Return
                timer.Stop()
                waiting.Remove(timer)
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

    ''' <summary>
    ''' Fails if an answer failed or found no dialog; answers still waiting are dropped.
    ''' </summary>
    Public Sub AssertAnswered()
        Dim ex As Exception = Failure
        Dim unanswered As Integer = waiting.Count
        Failure = Nothing
        waiting.ForEach(Sub(t) t.Stop())
        waiting.Clear()
        If ex IsNot Nothing Then Throw New Exception("The dialog failed.", ex)
        Assert.Equal(0, unanswered)
    End Sub

    ''' <summary>
    ''' Raises f's own mouse event (OnMouseDown, OnMouseMove or OnMouseUp) for the left button at (x, y).
    ''' </summary>
    Public Sub Mouse(ByVal f As Form1, ByVal raise As String, ByVal x As Integer, ByVal y As Integer)
        Dim method As Reflection.MethodInfo = GetType(Control).GetMethod(raise, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        method.Invoke(f, New Object() {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
    End Sub

    ''' <summary>
    ''' A press at (x, y), one move by (dx, dy) and the release there; with no offset, a click.
    ''' </summary>
    Public Sub Drag(ByVal f As Form1, ByVal x As Integer, ByVal y As Integer, Optional ByVal dx As Integer = 0, Optional ByVal dy As Integer = 0)
        Mouse(f, "OnMouseDown", x, y)
        Mouse(f, "OnMouseMove", x + dx, y + dy)
        Mouse(f, "OnMouseUp", x + dx, y + dy)
    End Sub

    ''' <summary>
    ''' Presses the button with this text in a message box or file dialog.
    ''' </summary>
    Public Function Pressed(ByVal button As String) As Action(Of Form)
        Return Sub(d) Find(Of Button)(d, button).PerformClick()
    End Function

    ''' <summary>
    ''' Types text into an input box and presses OK.
    ''' </summary>
    Public Function Typed(ByVal text As String) As Action(Of Form)
        Return Sub(d)
                   d.Controls.OfType(Of TextBox)().Single().Text = text
                   Find(Of Button)(d, "OK").PerformClick()
               End Sub
    End Function

    Public Function Find(Of T As Control)(ByVal parent As Control, ByVal text As String) As T
        For Each c As Control In parent.Controls
            If TypeOf c Is T AndAlso c.Text.Replace("&", "") = text Then Return c
            Dim inner As T = Find(Of T)(c, text)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function
End Module
