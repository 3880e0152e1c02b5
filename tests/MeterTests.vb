<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class MeterTests
    Inherits FormFixture

    Private Function Connected() As Boolean
        ' Pump returns False if five seconds pass before the status label ends with "Connected".
        Return Pump(5, Function() form.LB_COM.Text.EndsWith("Connected"))
    End Function

    <Test>
    Public Sub ConnectsAndListsTheDialFunctions()
        form = OpenForm()
        meter = Connect(form, 2, "99")
        Assert.That(Connected(), [Is].True, form.LB_COM.Text)
        Assert.That(form.CB_Mode1.Items.Cast(Of String)(), [Is].EqualTo({"DC", "AC", "ACDC"}))
        Assert.That(form.CB_Range1.Items.Cast(Of String)(), [Is].EqualTo({"Auto", "5.0000 V", "50.000 V", "500.00 V", "1000.0 V"}))
        Assert.That(form.TabControl1.TabPages.Count, [Is].EqualTo(4))
        ' The dial is turned on the meter side, so the form only notices by polling, and the test
        ' pumps until the primary mode text follows.
        meter.Command("dial 4")
        Assert.That(Pump(5, Function() form.CB_Mode1.Text = "Resistance"), [Is].True, form.CB_Mode1.Text)
    End Sub

    <Test>
    Public Sub Model98LosesTheOutputProgramTab()
        form = OpenForm()
        meter = Connect(form, 3, "98")
        Assert.That(Connected(), [Is].True, form.LB_COM.Text)
        ' With model "98" the tab count drops from four to three, and only DC is offered.
        Assert.That(form.TabControl1.TabPages.Count, [Is].EqualTo(3))
        Assert.That(form.CB_Mode1.Items.Cast(Of String)(), [Is].EqualTo({"DC"}))
    End Sub

    <Test>
    Public Sub OtherModelIsUnconnected()
        form = OpenForm()
        meter = Connect(form, 4, "97")
        ' An unknown model ends as "Unconnected", unlike StartTests, where nothing answers on the
        ' port and the status ends as "Failed".
        Assert.That(Pump(5, Function() form.LB_COM.Text.EndsWith("Unconnected")), [Is].True, form.LB_COM.Text)
    End Sub

    <Test>
    Public Sub ReadingFollowsTheInput()
        form = OpenForm()
        meter = Connect(form, 5, "99")
        meter.Command("input 1.2345")
        Assert.That(Pump(8, Function() form.TextBox1.Text = "1.2345"), [Is].True, form.TextBox1.Text)
        Assert.That(form.LB_unit1.Text, [Is].EqualTo("V"))
    End Sub

    <Test>
    Public Sub OverRangeAndLowBatteryAreShown()
        form = OpenForm()
        meter = Connect(form, 5, "99")
        meter.Command("input 2000")
        ' 2000 lies above the top entry of the range list (1000.0 V), so the display must read OL.
        Assert.That(Pump(8, Function() form.TextBox1.Text = "OL"), [Is].True, form.TextBox1.Text)
        meter.Command("flag 20 1")
        Assert.That(Pump(3, Function() form.GB_ILL.Text = "Low Battery"), [Is].True, form.GB_ILL.Text)
    End Sub

    <Test>
    Public Sub PrimaryFunctionAndRangeReachTheMeter()
        form = OpenForm()
        meter = Connect(form, 6, "99")
        Assert.That(Connected(), [Is].True)
        ' Index 1 of the mode list is AC (DC, AC, ACDC), so CONF:VOLT:AC goes out with ;LLO
        ' appended; range index 2 is "50.000 V", which adds 50 to the same command.
        form.CB_Mode1.SelectedIndex = 1
        Assert.That(Pump(2, Function() Sent(meter, "CONF:VOLT:AC;LLO")), [Is].True)
        form.CB_Range1.SelectedIndex = 2
        Assert.That(Pump(2, Function() Sent(meter, "CONF:VOLT:AC 50;LLO")), [Is].True)
    End Sub

    <Test>
    Public Sub SecondaryFrequencyReachesTheMeter()
        form = OpenForm()
        meter = Connect(form, 6, "99")
        Assert.That(Connected(), [Is].True)
        ' Index 1 of the secondary list must first clear the calculation function and then
        ' configure frequency, all in one line.
        form.CB_Mode2.SelectedIndex = 1
        Assert.That(Pump(2, Function() Sent(meter, "CALC:FUNC NONE;CONF:FREQ;LLO")), [Is].True)
    End Sub

    <Test>
    Public Sub SquareWaveFrequencyAndDuty()
        form = OpenForm()
        meter = Connect(form, 7, "99", 9)
        ' Dial 9 fills the secondary list with 28 entries; index 14 is expected to send a 100 Hz
        ' square wave.
        Assert.That(Pump(5, Function() form.CB_Mode2.Items.Count = 28), [Is].True)
        Assert.That(form.CB_Mode2.Enabled, [Is].True)
        form.CB_Mode2.SelectedIndex = 14
        Assert.That(Pump(2, Function() Sent(meter, "SQU:FREQ 100;LLO")), [Is].True)
        form.TrackBar0.Value = 64
        ' The level command is expected only after the slider is released, so OnMouseUp is raised
        ' by reflection after Value is set.
        Raise(form.TrackBar0, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        Assert.That(Pump(2, Function() Sent(meter, "SQU:DCYC:DEC 64;LLO")), [Is].True)
        ' The expected readings are the level as a share of 256: 64 gives 25.000 % and 48 gives
        ' 18.750 %.
        Assert.That(Pump(8, Function() form.TextBox1.Text = "25.000"), [Is].True, form.TextBox1.Text)
        Assert.That(form.LB_unit1.Text, [Is].EqualTo("%"))
        ' PageUp moves the slider a large step down; its release sends the new level, and the
        ' readings go on.
        Raise(form.TrackBar0, "OnKeyDown", New KeyEventArgs(Keys.PageUp))
        form.TrackBar0.Value = 48
        Raise(form.TrackBar0, "OnKeyUp", New KeyEventArgs(Keys.PageUp))
        ' The key release also copies the slider value into the numeric box.
        Assert.That(form.NumericUpDown0.Value, [Is].EqualTo(48))
        Assert.That(Pump(2, Function() Sent(meter, "SQU:DCYC:DEC 48;LLO")), [Is].True)
        Assert.That(Pump(8, Function() form.TextBox1.Text = "18.750"), [Is].True, form.TextBox1.Text)
    End Sub

    <Test>
    Public Sub PreProgrammedOutputRunsTheTable()
        form = OpenForm()
        meter = Connect(form, 8, "99", 9)
        Assert.That(Connected(), [Is].True)
        form.RB_OutProgram.Checked = True
        ' Checking the radio button starts the table: the first row's 100 Hz and level 64 go out
        ' within four seconds, while the second row's 200 Hz must not have been sent yet.
        Assert.That(Pump(4, Function() Sent(meter, "SQU:FREQ 100;LLO") And Sent(meter, "SQU:DCYC:DEC 64;LLO")), [Is].True)
        Assert.That(Sent(meter, "SQU:FREQ 200;LLO"), [Is].False)
        ' The second row, 200 Hz at level 128, must follow within the next eight seconds.
        Assert.That(Pump(8, Function() Sent(meter, "SQU:FREQ 200;LLO") And Sent(meter, "SQU:DCYC:DEC 128;LLO")), [Is].True)
    End Sub

    <Test>
    Public Sub PreProgrammedHalfHertzAndFiveHertzUnderADecimalComma()
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' The culture is saved before this line and restored in Finally, so later tests on this
        ' STA thread keep their number format.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            form = OpenForm()
            meter = Connect(form, 8, "99", 9)
            Assert.That(Connected(), [Is].True)
            form.Grid4.Row = 1 : form.Grid4.Col = 0 : form.Grid4.Text = "5 Hz"
            form.Grid4.Col = 2 : form.Grid4.Text = "1"
            ' "0,5 Hz" is typed the German way, yet the command must carry "0.5", so the parse
            ' follows the culture while the output uses a period.
            form.Grid4.Row = 2 : form.Grid4.Col = 0 : form.Grid4.Text = "0,5 Hz"
            form.RB_OutProgram.Checked = True
            Assert.That(Pump(4, Function() Sent(meter, "SQU:FREQ 5;LLO")), [Is].True)
            Assert.That(Pump(6, Function() Sent(meter, "SQU:FREQ 0.5;LLO")), [Is].True)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    <Test>
    Public Sub MeterSilentAfterItsStatusIsUnconnected()
        form = OpenForm()
        meter = New MeterStandIn.Meter(4, "99")
        meter.Command("idn off")
        meter.Start()
        ' Lets the meter answer again after 15 s, so that an unbounded wait ends as Connected.
        Using release As New Threading.Timer(Sub(state) meter.Command("idn on"), Nothing, 15000, Threading.Timeout.Infinite)
            form.CB_COM.SelectedIndex = 3
            Pump(2)
            ' Two seconds are enough to reach "Unconnected", so the wait for the identity must be
            ' bounded; disposing the timer at End Using cancels the release if it has not fired.
            Assert.That(form.LB_COM.Text, Does.EndWith("Unconnected"))
        End Using
    End Sub

End Class
