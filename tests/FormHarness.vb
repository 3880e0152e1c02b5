' Opens Form1 as the program does, in a folder of its own, and pumps its message loop.
Module FormHarness

    Function OpenForm(Optional ByVal sameFolder As Boolean = False) As Form1
        If Not sameFolder Then
            Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "cp2030-" & Guid.NewGuid().ToString("N"))
            IO.Directory.CreateDirectory(folder)
            Environment.CurrentDirectory = folder
        End If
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
        Raise(form.Grid4, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, col * 72 + 36, row * 18 + 9, 0))
    End Sub

    ' Starts a meter stand-in on COM n and picks that port in the Setting tab's list.
    Function Connect(ByVal form As Form1, ByVal com As Integer, ByVal model As String, Optional ByVal dial As Integer = 2) As MeterStandIn.Meter
        Dim meter As New MeterStandIn.Meter(com, model)
        meter.Command("dial " & dial)
        meter.Start()
        form.CB_COM.SelectedIndex = com - 1
        Return meter
    End Function

    ' Whether the meter has received this command line.
    Function Sent(ByVal meter As MeterStandIn.Meter, ByVal line As String) As Boolean
        SyncLock meter
            Return meter.Received.Contains(line)
        End SyncLock
    End Function

    ' Calls a control's protected On... method, as a mouse or key event would.
    Sub Raise(ByVal control As Control, ByVal method As String, ByVal e As EventArgs)
        control.GetType().GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(control, New Object() {e})
    End Sub

    ' Closes nothing: Form1's Closing asks the user, so the form is only hidden and disposed.
    Sub Discard(ByVal form As Form1, Optional ByVal meter As MeterStandIn.Meter = Nothing)
        form.AxMSComm1.PortOpen = False
        If meter IsNot Nothing Then meter.Stop()
        form.Hide()
        form.Dispose()
    End Sub

End Module

' Holds the form and the meter a test opens, and discards both after it.
Public MustInherit Class FormFixture

    Protected form As Form1
    Protected meter As MeterStandIn.Meter

    <TearDown>
    Public Sub Done()
        Discard(form, meter)
        meter = Nothing
    End Sub

End Class
