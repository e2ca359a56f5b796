' The program's windows share one message loop, so the tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Drives the program's windows as a user would, on the test's own thread.</summary>
Module Ui
    ' What a handler threw inside a modal dialog's message loop, thrown again when the dialog has closed.
    Private failure As Exception

    Sub New()
        AddHandler Application.ThreadException, Sub(sender, e) failure = e.Exception
    End Sub

    ''' <summary>Pumps messages until done holds or five seconds have passed.</summary>
    Function WaitFor(done As Func(Of Boolean)) As Boolean
        Dim deadline = DateTime.Now.AddSeconds(5)
        Do Until done() OrElse DateTime.Now > deadline
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return done()
    End Function

    Function Named(Of T As Control)(form As Control, name As String) As T
        Return CType(form.Controls.Find(name, True).Single(), T)
    End Function

    Function Descendants(root As Control) As IEnumerable(Of Control)
        Return root.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(Descendants(c)))
    End Function

    Sub Click(root As Control, text As String)
        Descendants(root).OfType(Of Button)().First(Function(b) b.Text = text).PerformClick()
    End Sub

    ''' <summary>Runs click, which opens a modal dialog titled title, and handles the dialog with use.</summary>
    Sub WithDialog(title As String, click As Action, use As Action(Of Form))
        Dim timer As New Timer With {.Interval = 50, .Enabled = True}
        AddHandler timer.Tick, Sub()
                                   Dim dialog = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Text = title AndAlso f.Visible)
                                   If dialog Is Nothing Then Return
                                   timer.Dispose()
                                   Try
                                       use(dialog)
                                   Finally
                                       If dialog.Visible Then dialog.Close()
                                   End Try
                               End Sub
        failure = Nothing
        click()
        timer.Dispose()
        If failure IsNot Nothing Then Throw New Exception("The dialog failed", failure)
    End Sub

    ''' <summary>A new folder holding the given test data files.</summary>
    Function Folder(ParamArray files As String()) As String
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        Directory.CreateDirectory(path)
        For Each file In files
            IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data", file), IO.Path.Combine(path, file))
        Next
        Return path
    End Function

    Sub SaveBitmap(path As String, width As Integer, height As Integer)
        Using picture As New Bitmap(width, height)
            picture.Save(path, If(path.ToLower().EndsWith(".png"), Imaging.ImageFormat.Png, Imaging.ImageFormat.Jpeg))
        End Using
    End Sub
End Module
