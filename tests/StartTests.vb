<TestFixture, Apartment(Threading.ApartmentState.STA)>
Public Class StartTests
    Inherits FormFixture

    <Test>
    Public Sub WindowOpensWithTabsMenusAndDefaultProgram()
        form = OpenForm()
        Assert.That(form.TabControl1.TabPages.Count, [Is].EqualTo(4))
        Assert.That(form.TabControl1.TabPages(3).Text, [Is].EqualTo("Output Program"))
        Assert.That(form.MainMenu1.MenuItems(0).MenuItems(2).Text, [Is].EqualTo("E&xit"))
        Assert.That(form.MainMenu1.MenuItems(1).MenuItems(2).Text, [Is].EqualTo("&About"))
        form.Grid4.Row = 5 : form.Grid4.Col = 0
        Assert.That(form.Grid4.Text, [Is].EqualTo("480 Hz"))
        form.Grid4.Row = 7 : form.Grid4.Col = 2
        Assert.That(form.Grid4.Text, [Is].EqualTo("0"))
    End Sub

    <Test>
    Public Sub PortWithNothingListeningFails()
        form = OpenForm()
        Assert.That(Pump(3, Function() form.LB_COM.Text.EndsWith("Failed")), [Is].True, form.LB_COM.Text)
    End Sub

    <Test>
    Public Sub LevelCellEditorCommitsSnappedLevel()
        form = OpenForm()
        form.TabControl1.SelectedIndex = 3
        ' ClickCell uses 72-pixel columns and 18-pixel rows, so cell (1, 1) is clicked at x 108, y
        ' 27.
        ClickCell(form, 1, 1)
        Assert.That(form.NU_Duty.Visible, [Is].True)
        form.NU_Duty.Value = 25.3D
        ClickCell(form, 2, 2)
        form.Grid4.Row = 1 : form.Grid4.Col = 1
        ' 25.3 is snapped to a 256-step level: 25.3 × 2.56 = 64.77, rounded to 65, which shows as
        ' 25.39.
        Assert.That(form.Grid4.Text, [Is].EqualTo("25.39"))
        ' Opened and left without a change, a cell keeps its own value.
        ClickCell(form, 3, 1)
        ClickCell(form, 4, 0)
        form.Grid4.Row = 2 : form.Grid4.Col = 2
        Assert.That(form.Grid4.Text, [Is].EqualTo("5"))
        form.Grid4.Row = 3 : form.Grid4.Col = 1
        Assert.That(form.Grid4.Text, [Is].EqualTo("75.00"))
    End Sub

End Class
