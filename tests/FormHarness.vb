' Opens Form1 as the program does, in a folder of its own, and pumps its message loop.
Module FormHarness

    Function OpenForm() As Form1
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "cp2030-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        Environment.CurrentDirectory = folder
        Dim form As New Form1
        form.Show()
        Pump(0.2)
        Return form
    End Function

    ' Runs the message loop for the given seconds, or until the condition holds.
    Function Pump(ByVal seconds As Double, Optional ByVal condition As Func(Of Boolean) = Nothing) As Boolean
        Dim deadline As Date = Date.Now.AddSeconds(seconds)
        While Date.Now < deadline
            Application.DoEvents()
            If condition IsNot Nothing AndAlso condition() Then Return True
            Threading.Thread.Sleep(20)
        End While
        Return condition Is Nothing
    End Function

    ' A left click on the grid at the centre of the given cell.
    Sub ClickCell(ByVal form As Form1, ByVal row As Integer, ByVal col As Integer)
        Dim click As Reflection.MethodInfo = GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        click.Invoke(form.Grid4, New Object() {New MouseEventArgs(MouseButtons.Left, 1, col * 72 + 36, row * 18 + 9, 0)})
    End Sub

    ' Closes nothing: Form1's Closing asks the user, so the form is only hidden and disposed.
    Sub Discard(ByVal form As Form1)
        form.Hide()
        form.Dispose()
    End Sub

End Module
