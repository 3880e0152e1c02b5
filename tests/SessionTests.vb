''' <summary>
''' Covers the window outside measurement: settings written on closing and read back by the next
''' start, the exit and About prompts, and the help menu. OpenForm(True) keeps the current folder,
''' so the second form reads what the first one saved.
''' </summary>
<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class SessionTests
    Inherits FormFixture

    <Test>
    Public Sub ClosingSavesSettingsThatTheNextStartReads()
        form = OpenForm()
        form.Text = "Bench 4"
        form.TB_Title.Text = "Ripple"
        form.TB_Company.Text = "Acme"
        form.TB_Operator.Text = "Kim"
        form.TB_UUT.Text = "PSU"
        form.TB_UUTSN.Text = "A-17"
        form.IntervalH.Text = "1" : form.IntervalM.Text = "2" : form.IntervalS.Text = "3"
        form.CB_Time.SelectedIndex = 1
        form.TB_Buffer.Text = "500"
        form.CB_COM.SelectedIndex = 2
        form.Grid4.Row = 20 : form.Grid4.Col = 0 : form.Grid4.Text = "1200 Hz"
        form.Grid4.Col = 2 : form.Grid4.Text = "9"
        ' The exit question is answered No and Discard then disposes the form, yet the next start
        ' must find every value set above.
        Dim answer As New DialogAnswer("No")
        form.Close()
        Assert.That(answer.Shown, Does.Contain("exit the program?"))
        Discard(form)

        form = OpenForm(True)
        Assert.That(form.Text, [Is].EqualTo("Bench 4"))
        Assert.That({form.TB_Title.Text, form.TB_Company.Text, form.TB_Operator.Text, form.TB_UUT.Text, form.TB_UUTSN.Text}, [Is].EqualTo({"Ripple", "Acme", "Kim", "PSU", "A-17"}))
        Assert.That({form.IntervalH.Text, form.IntervalM.Text, form.IntervalS.Text, form.TB_Buffer.Text}, [Is].EqualTo({"1", "2", "3", "500"}))
        Assert.That(form.CB_Time.SelectedIndex, [Is].EqualTo(1))
        Assert.That(form.CB_COM.SelectedIndex, [Is].EqualTo(2))
        form.Grid4.Row = 20 : form.Grid4.Col = 0
        Assert.That(form.Grid4.Text, [Is].EqualTo("1200 Hz"))
        form.Grid4.Col = 2
        Assert.That(form.Grid4.Text, [Is].EqualTo("9"))
        form.Grid4.Row = 1 : form.Grid4.Col = 1
        ' Row 1's level was never edited, so it checks that the rest of the table survives the
        ' round trip with its default 25.00.
        Assert.That(form.Grid4.Text, [Is].EqualTo("25.00"))
    End Sub

    <Test>
    Public Sub ExitWithRowsAsksToSaveAndCancelStays()
        form = OpenForm()
        ' A single list item is enough to count as unsaved data.
        form.ListView1.Items.Add("1")
        Dim answer As New DialogAnswer("Cancel")
        form.MU_Exit.PerformClick()
        Assert.That(answer.Shown, Does.Contain("save data before exiting"))
        ' Cancel must leave the window open.
        Assert.That(form.Visible, [Is].True)
    End Sub

    <Test>
    Public Sub AboutShowsTheVersion()
        form = OpenForm()
        Dim answer As New DialogAnswer("OK")
        form.MU_About.PerformClick()
        ' Shown joins caption and message with "|", so the caption is checked as a prefix.
        Assert.That(answer.Shown, Does.StartWith("CP-2030|").And.Contain("Version 1.14"))
    End Sub

    <Test>
    Public Sub HelpIndexOpensTheModelsHelpFile()
        form = OpenForm()
        Dim help As String = IO.Path.Combine(Environment.CurrentDirectory, "HELP-99.chm")
        ' The help file is a shell script that creates "opened" in the working folder; that file
        ' appearing proves the menu launched HELP-99.chm even with no meter connected.
        IO.File.WriteAllText(help, "#!/bin/sh" & vbLf & "touch opened" & vbLf)
        Process.Start("chmod", "+x " & help).WaitForExit()
        form.MU_Index.PerformClick()
        Assert.That(Pump(3, Function() IO.File.Exists("opened")), [Is].True)
    End Sub

End Class
