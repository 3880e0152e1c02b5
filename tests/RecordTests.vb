<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class RecordTests
    Inherits FormFixture

    ' Opens the program against a meter reading 1.5 V and waits for the reading.
    Private Sub Reading()
        form = OpenForm()
        meter = Connect(form, 2, "99")
        meter.Command("input 1.5")
        meter.Command("input2 21")
        ' 1.5 is shown with four decimals, as 1.5000.
        Assert.That(Pump(8, Function() form.TextBox1.Text = "1.5000" And form.BN_Manual.Enabled), [Is].True, form.TextBox1.Text)
        form.TabControl1.SelectedIndex = 1
    End Sub

    Private Function Row(ByVal i As Integer) As String()
        ' Gives the texts of one list row, in the order asserted below: number, time, primary and
        ' secondary reading.
        Return form.ListView1.Items(i).SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text).ToArray()
    End Function

    <Test>
    Public Sub ManualAddsARowAndClearEmptiesTheList()
        Reading()
        form.BN_Manual.PerformClick()
        Dim cells() As String = Row(0)
        Assert.That(cells(0), [Is].EqualTo("1"))
        Assert.That(cells(1), Does.Match("^\d\d:\d\d:\d\d$"))
        Assert.That(cells(2), [Is].EqualTo("1.5000 V;DCV"))
        ' The secondary 21 is padded to 0021.0 with its unit and function.
        Assert.That(cells(3), [Is].EqualTo("0021.0 C;Temperature"))
        ' A report that cannot be written is reported, and the rows stay.
        Dim yes As New DialogAnswer("Yes")
        ' The answers are chained: "yes" accepts the offer to save, the next answer types a file
        ' in a folder that does not exist and clicks Save, and "failed" then confirms the error
        ' box, whose caption begins "Save Data".
        Dim failed As New DialogAnswer("OK", Nothing, New DialogAnswer("Save", IO.Path.Combine(Environment.CurrentDirectory, "missing", "report.csv"), yes))
        form.BN_Clear.PerformClick()
        Assert.That(failed.Shown, Does.StartWith("Save Data|"))
        Assert.That(form.ListView1.Items.Count, [Is].EqualTo(1))
        Dim answer As New DialogAnswer("No")
        ' This time the save offer is refused, so the list is cleared without writing.
        form.BN_Clear.PerformClick()
        Assert.That(answer.Shown, Does.Contain("save data before clearing"))
        Assert.That(form.ListView1.Items.Count, [Is].EqualTo(0))
    End Sub

    <Test>
    Public Sub TimedRecordingStopsAtTheBuffer()
        Reading()
        form.CB_Time.SelectedIndex = 1
        ' With a buffer of 3, the rows are stamped 00:00:00 to 00:00:02; then recording stops by
        ' itself, Stop is disabled and Start offers to continue.
        form.TB_Buffer.Text = "3"
        form.BN_Start.PerformClick()
        Assert.That(form.BN_Stop.Enabled, [Is].True)
        Assert.That(Pump(6, Function() Not form.BN_Stop.Enabled), [Is].True)
        Assert.That(form.ListView1.Items.Count, [Is].EqualTo(3))
        Assert.That(Row(0)(1), [Is].EqualTo("00:00:00"))
        Assert.That(Row(2)(1), [Is].EqualTo("00:00:02"))
        Assert.That(form.BN_Start.Text, [Is].EqualTo("Con&tinue"))
        ' A further 1.5 s of pumping proves that no row is added once the buffer is full.
        Pump(1.5)
        Assert.That(form.ListView1.Items.Count, [Is].EqualTo(3))
    End Sub

    <Test>
    Public Sub TypingCleansIntervalAndBuffer()
        form = OpenForm()
        Dim key As New KeyEventArgs(Keys.D5)
        form.IntervalS.Text = "a5"
        Raise(form.IntervalS, "OnKeyUp", key)
        ' "a5" comes back as "05" on key up.
        Assert.That(form.IntervalS.Text, [Is].EqualTo("05"))
        form.IntervalH.Text = "0" : form.IntervalM.Text = "00" : form.IntervalS.Text = "0"
        Raise(form.IntervalS, "OnKeyUp", key)
        ' An all-zero interval, 0:00:0, is raised to one second.
        Assert.That(form.IntervalS.Text, [Is].EqualTo("1"))
        form.TB_Buffer.Text = ""
        Raise(form.TB_Buffer, "OnKeyUp", New KeyEventArgs(Keys.Back))
        ' An empty buffer is filled with 65525, and 70000 is cut down to the same limit.
        Assert.That(form.TB_Buffer.Text, [Is].EqualTo("65525"))
        form.TB_Buffer.Text = "70000"
        Raise(form.TB_Buffer, "OnKeyUp", key)
        Assert.That(form.TB_Buffer.Text, [Is].EqualTo("65525"))
    End Sub

    <Test>
    Public Sub ReportWritesHeaderAndRowsWithOverloadAsNumber()
        Reading()
        form.TB_Company.Text = "Acme"
        form.BN_Manual.PerformClick()
        meter.Command("input 2000")
        Assert.That(Pump(4, Function() form.TextBox1.Text = "OL"), [Is].True)
        form.BN_Manual.PerformClick()
        Dim report As String = IO.Path.Combine(Environment.CurrentDirectory, "report.csv")
        ' The file name is typed into the save dialog's combo box in place of "Default".
        Dim answer As New DialogAnswer("Save", report)
        form.MU_Save.PerformClick()
        Dim lines() As String = IO.File.ReadAllLines(report)
        Assert.That(lines(2), [Is].EqualTo("""Company:"",""Acme"""))
        Assert.That(lines(4), [Is].EqualTo("""Multimeter:"",""Fabrikam DMM-99, S/N: 00099017"""))
        Assert.That(lines(9), [Is].EqualTo("""Record:"",""2"""))
        Assert.That(lines(11), Does.StartWith("""1"",""").And.EndWith(""",""1.5000"",""V"",""DCV"",""0021.0"",""C"",""Temperature"""))
        ' The OL reading is written as the number +9.90000000E+37, not as text.
        Assert.That(lines(12), Does.Contain(",""+9.90000000E+37"",""V"",""DCV"","))
        Assert.That(lines.Length, [Is].EqualTo(13))
    End Sub

End Class
