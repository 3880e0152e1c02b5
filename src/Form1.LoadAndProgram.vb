' Sets up the main form at load and runs a repeating, table-driven square-wave program. Form1_Load
' fills Grid4 with 21 rows (a header plus 20 steps of frequency, level and time), either from the
' settings file or from built-in defaults. It then copies the rows into FrequencyAry, ProgramAry
' and TimeAry and builds three hidden editors inside the grid. A cell click shows the matching
' editor over the cell, and Grid4_LeaveCell writes the edited value back; the shared UserMove flag
' pairs the two. DoProgram treats each call as one time unit, walking the arrays through
' ProgramIndex and ProgramTime and setting NumericUpDown0 and CB_Mode2 for the current step.
Option Strict Off
Option Explicit On
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Const VersionFile As String = "CopyRight Contoso"
        AppPath = IO.Directory.GetCurrentDirectory & "\"
        ReDo = False

        StartRecord = False
        datacls = True
        UserMove = False
        DBCScode = False

        ' Concatenation formats 0.9 with the current culture, so on a system that uses a comma as
        ' its decimal separator the right side becomes "0,9" and Europe is True. Europe later
        ' decides how decimals are written into the grid and the frequency list.
        Europe = ("0,9" = "" & 0.9)
        AxMSComm1.Handshaking = False
        osInfo = Environment.OSVersion
        If osInfo.Platform = PlatformID.Win32NT Then
            windows32 = True
        Else
            ' Only non-NT platforms take this branch, which enlarges both unit labels to 17-point
            ' text in a 71 by 32 box.
            LB_unit1.Font = New Font(LB_unit1.Font.Name, 17, LB_unit1.Font.Style)
            LB_unit1.Size = New Size(71, 32)
            LB_unit2.Font = New Font(LB_unit2.Font.Name, 17, LB_unit2.Font.Style)
            LB_unit2.Size = New Size(71, 32)
        End If
        syscf = False
        syscf1 = False
        system99 = True
        valuefer = False
        one = False
        onlyone = False
        valuerang = False
        Lab1.Visible = False
        Lab2.Visible = False
        GroupBox4.Enabled = False
        onesqu = False
        Astandby1 = ""
        Astandby = ""
        sec3 = False
        gtime = True
        box = False
        Lab1.Text = ""
        Lab2.Text = ""
        LB_unit1.Text = ""
        LB_unit2.Text = ""
        GP_Control.Enabled = True
        If System.IO.File.Exists(SettingFile) Then
            Read_Setting(SettingFile)
        Else
            CB_COM.SelectedIndex = 0
            CB_Time.SelectedIndex = 0
            Dim strr As String
            ' The string holds 63 fields, three per row: one header row plus 20 steps. Steps 7 to
            ' 20 have time 0, so by default the program cycles through steps 1 to 6.
            strr = "Frequency;Level (%);Time (sec);" & _
                "100 Hz;25.00;5;" & _
                "200 Hz;50.00;5;" & _
                "300 Hz;75.00;5;" & _
                "400 Hz;50.00;5;" & _
                "480 Hz;25.00;5;" & _
                "600 Hz;50.00;5;" & _
                "600 Hz;50.00;0;" & _
                "600 Hz;50.00;0;" & _
                "600 Hz;50.00;0;" & _
                "600 Hz;50.00;0;" & _
                "600 Hz;50.00;0;" & _
                "600 Hz;50.00;0;" & _
                "600 Hz;50.00;0;" & _
                "600 Hz;50.00;0;" & _
                "600 Hz;50.00;0;" & _
                "600 Hz;50.00;0;" & _
                "600 Hz;50.00;0;" & _
                "600 Hz;50.00;0;" & _
                "600 Hz;50.00;0;" & _
                "600 Hz;50.00;0"
            ' Every "." becomes ",", which turns the levels into text such as "25,00" that matches
            ' the culture-formatted values Grid4_LeaveCell writes.
            If Europe Then strr = Replace(strr, ".", ",")
            strAry = strr.Split(";")
            Dim Index As Integer = 0
            ' Index advances by three per row, so row ii reads fields 3*ii to 3*ii+2, and row 20
            ' ends exactly at field 62.
            For ii As Integer = 0 To 20
                Grid4.Row = ii
                Grid4.Col = 0
                Grid4.Text = strAry(Index)
                Grid4.Col = 1
                Grid4.Text = strAry(Index + 1)
                Grid4.Col = 2
                Grid4.Text = strAry(Index + 2)
                Index = Index + 3
            Next
        End If
        UpdateValue0()
        Japan = InStr(Me.Text, "3801") > 0
        ' The arrays are filled from Grid4 once, here. Val reads only the leading number, so "480
        ' Hz" gives 480 and the header row gives 0 for both frequency and time. The level is kept
        ' as text and converted later in DoProgram.
        For ii As Integer = 0 To 20
            Grid4.Row = ii
            Grid4.Col = 0
            FrequencyAry(ii) = Val(Grid4.Text)
            Grid4.Col = 1
            ProgramAry(ii) = Grid4.Text
            Grid4.Col = 2
            TimeAry(ii) = Val(Grid4.Text)
        Next
        CB_Frequency.Name = "CB_Frequency"
        CB_Frequency.Visible = False
        CB_Frequency.Width = 74
        CB_Frequency.Height = 18
        CB_Frequency.DropDownStyle = ComboBoxStyle.DropDownList
        CB_Frequency.Items.Clear()
        If Europe Then
            CB_Frequency.Items.Add("0,5 Hz")
        Else
            CB_Frequency.Items.Add("0.5 Hz")
        End If
        CB_Frequency.Items.Add("1 Hz")
        CB_Frequency.Items.Add("2 Hz")
        CB_Frequency.Items.Add("5 Hz")
        CB_Frequency.Items.Add("10 Hz")
        CB_Frequency.Items.Add("15 Hz")
        CB_Frequency.Items.Add("20 Hz")
        CB_Frequency.Items.Add("25 Hz")
        CB_Frequency.Items.Add("30 Hz")
        CB_Frequency.Items.Add("40 Hz")
        CB_Frequency.Items.Add("50 Hz")
        CB_Frequency.Items.Add("60 Hz")
        CB_Frequency.Items.Add("75 Hz")
        CB_Frequency.Items.Add("80 Hz")
        CB_Frequency.Items.Add("100 Hz")
        CB_Frequency.Items.Add("120 Hz")
        CB_Frequency.Items.Add("150 Hz")
        CB_Frequency.Items.Add("200 Hz")
        CB_Frequency.Items.Add("240 Hz")
        CB_Frequency.Items.Add("300 Hz")
        CB_Frequency.Items.Add("400 Hz")
        CB_Frequency.Items.Add("480 Hz")
        CB_Frequency.Items.Add("600 Hz")
        CB_Frequency.Items.Add("800 Hz")
        CB_Frequency.Items.Add("1200 Hz")
        CB_Frequency.Items.Add("1600 Hz")
        CB_Frequency.Items.Add("2400 Hz")
        CB_Frequency.Items.Add("4800 Hz")
        ' Leave is routed to Grid4_LeaveCell, so moving focus out of the editor commits its value
        ' just as leaving the grid cell does.
        AddHandler CB_Frequency.Leave, AddressOf Grid4_LeaveCell
        Grid4.Controls.Add(CB_Frequency)

        NU_Duty.Name = "NU_Duty"
        NU_Duty.Visible = False
        NU_Duty.Width = 74
        NU_Duty.Height = 18
        ' The increment is 0.390625, which is 100/256. That is one step on the 256-step level
        ' scale used in Grid4_LeaveCell and DoProgram; the limits run from 0.39 to 99.609.
        NU_Duty.Increment = New Decimal(390625, 0, 0, False, 6)
        NU_Duty.Maximum = New Decimal(99609, 0, 0, False, 3)
        NU_Duty.Minimum = New Decimal(39, 0, 0, False, 2)
        NU_Duty.DecimalPlaces = 2
        NU_Duty.TextAlign = HorizontalAlignment.Right
        AddHandler NU_Duty.Leave, AddressOf Grid4_LeaveCell
        Grid4.Controls.Add(NU_Duty)

        NU_Time1.Name = "NU_Time1"
        NU_Time1.Visible = False
        NU_Time1.Width = 74
        NU_Time1.Height = 18
        NU_Time1.Increment = 1
        NU_Time1.Maximum = 999999
        NU_Time1.Minimum = 0
        NU_Time1.DecimalPlaces = 0
        NU_Time1.TextAlign = HorizontalAlignment.Right
        AddHandler NU_Time1.Leave, AddressOf Grid4_LeaveCell
        Grid4.Controls.Add(NU_Time1)

        LB_Note.Text = "How to use the output program: "
        LB_Note.Text += "(For square wave output model only)" & vbCrLf & vbCrLf
        LB_Note.Text += "Select the ""Pre-programmed"" output control mode to initiate the source output on the ""Control && Display"" tab page. " & vbCrLf & vbCrLf
        LB_Note.Text += "The signal will be output according to the pre-programmed table starting from step 1." & vbCrLf & vbCrLf
        LB_Note.Text += "Each step will run its programmed length of time at its programmed output value. " & vbCrLf & vbCrLf
        LB_Note.Text += "When a step is encountered with a time value of zero, the program returns to step1 and begins again."

        ' The timer is enabled only after the grid, the arrays and the editors are ready.
        Timer1.Enabled = True
    End Sub

    Private Sub Grid4_ClickEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grid4.ClickEvent
        ' Any open editor is hidden first. While UserMove is still True from an earlier click, the
        ' click does nothing more, because only Grid4_LeaveCell clears the flag.
        HideAll()
        If UserMove Then Exit Sub
        UserMove = True
        Select Case Grid4.Col
            Case 0
                ' The editor is placed by assuming fixed 72 by 18 cells. For example, row 3,
                ' column 1 gives Left 72 and Top 54.
                CB_Frequency.Left = Grid4.Col * 72
                CB_Frequency.Top = Grid4.Row * 18
                CB_Frequency.Text = Grid4.Text
                CB_Frequency.Visible = True
                CB_Frequency.Focus()
            Case 1
                NU_Duty.Left = Grid4.Col * 72
                NU_Duty.Top = Grid4.Row * 18
                ' With Option Strict Off, the cell text is converted to Decimal using the current
                ' culture, so "50,00" parses correctly when Europe is True.
                NU_Duty.Value = Grid4.Text
                NU_Duty.Visible = True
                NU_Duty.Focus()
                NU_Duty.Refresh()
            Case 2
                NU_Time1.Left = Grid4.Col * 72
                NU_Time1.Top = Grid4.Row * 18
                NU_Time1.Value = Grid4.Text
                NU_Time1.Visible = True
                NU_Time1.Focus()
                NU_Time1.Refresh()
        End Select
    End Sub

    Sub HideAll()
        CB_Amplitude.Visible = False
        CB_Frequency.Visible = False
        NU_Duty.Visible = False
        NU_Time1.Visible = False
    End Sub

    Private Sub Grid4_LeaveCell(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grid4.LeaveCell
        On Error Resume Next
        ' The grid's LeaveCell event and each editor's Leave event both call this method. UserMove
        ' lets only the first call after a click commit a value.
        If UserMove = False Then Exit Sub
        UserMove = False
        ' Row 0 is the header, so its text is never overwritten, even though a click there still
        ' shows an editor.
        If Grid4.Row = 0 Then Exit Sub
        Select Case Grid4.Col
            Case 0
                CB_Frequency.Visible = False
                Grid4.Text = CB_Frequency.Text
            Case 1
                NU_Duty.Visible = False
                Dim yy1 As Integer
                ' Assigning to an Integer rounds the product. Example: 33.00 gives 84.48, which is
                ' stored as 84.
                yy1 = Convert.ToDouble(NU_Duty.Value) * 2.56
                ' Dividing by 0.0256 multiplies by 39.0625, and Fix truncates. Continuing the
                ' example, 84 gives 3281.25, so yy1 becomes 3281 and the level becomes 32.81. This
                ' snaps any entry to a 1/256 step; 50.00 becomes 128, then 5000, and stays 50.00.
                yy1 = Fix((yy1) / 0.0256)
                NU_Duty.Value = yy1 / 100
                ' The "0.00" format uses the current culture, so in Europe mode the text matches
                ' the comma form used by the default table.
                Grid4.Text = NU_Duty.Value.ToString("0.00")
            Case 2
                NU_Time1.Visible = False
                ' Fix drops any fraction, so the time column holds only whole seconds.
                Grid4.Text = Fix(NU_Time1.Value)
        End Select

    End Sub

    Private Sub Form1_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
    End Sub

    Private Sub DoProgram()
        On Error Resume Next
        ' A new step is chosen only when the current one has counted down to zero; otherwise the
        ' call just decrements ProgramTime at the end.
        If ProgramTime = 0 Then
            ' When the program is at the start and step 1 has time 0, step 1 is applied again on
            ' every call. Its zero time then keeps this branch active.
            If (ProgramIndex = 0 Or ProgramIndex = 1) And TimeAry(1) = 0 Then
                ProgramIndex = 1
            Else
                ' After step 20 the index wraps to 1, so index 0, the header row, is never
                ' applied.
                ProgramIndex = IIf(ProgramIndex > 19, 1, ProgramIndex + 1)
                Do
                    Config1 = ""
                    strRange1 = ""
                    Range1 = ""
                    ProgramTime = TimeAry(ProgramIndex)
                    ' A zero-time step ends the cycle and restarts at step 1. If step 1 is also
                    ' zero, the method leaves without applying anything. Otherwise the next pass
                    ' of the loop takes step 1 and exits.
                    If TimeAry(ProgramIndex) = 0 Then
                        ProgramIndex = 1
                        If TimeAry(1) = 0 Then Exit Sub
                    Else
                        Exit Do
                    End If
                Loop
            End If
            ProgramTime = TimeAry(ProgramIndex)
            ' The percentage is scaled to 256 steps. For example, "50.00" becomes 128 and "25,00"
            ' in Europe mode becomes 64, since CDbl uses the current culture.
            NumericUpDown0.Value = CDbl(ProgramAry(ProgramIndex)) * 256 / 100
            Config2 = "SQU:FREQ"
            ' The cases are in CB_Frequency order, so each mode index 0 to 27 is the position
            ' of that frequency in the list. Because Option Strict is Off, each string case is
            ' converted and compared numerically. FrequencyAry holds Integers, so 0.5 Hz is
            ' stored as 0, and so is "0,5 Hz", where Val stops at the comma.
            Select Case FrequencyAry(ProgramIndex)
                Case 0
                    mode2mouseb = False
                    CB_Mode2.SelectedIndex = 0
                Case "1"
                    mode2mouseb = False
                    CB_Mode2.SelectedIndex = 1
                Case "2"
                    mode2mouseb = False
                    CB_Mode2.SelectedIndex = 2
                Case "5"
                    mode2mouseb = False
                    CB_Mode2.SelectedIndex = 3
                Case "10"
                    mode2mouseb = False
                    CB_Mode2.SelectedIndex = 4
                Case "15"
                    mode2mouseb = False
                    CB_Mode2.SelectedIndex = 5
                Case "20"
                    mode2mouseb = False
                    CB_Mode2.SelectedIndex = 6
                Case "25"
                    mode2mouseb = False
                    CB_Mode2.SelectedIndex = 7
                Case "30"
                    mode2mouseb = False
                    CB_Mode2.SelectedIndex = 8
                Case "40"
                    mode2mouseb = False
                    CB_Mode2.SelectedIndex = 9
                Case "50"
                    mode2mouseb = False
                    CB_Mode2.SelectedIndex = 10
                Case "60"
                    mode2mouseb = False
                    CB_Mode2.SelectedIndex = 11
                Case "75"
                    mode2mouseb = False
                    CB_Mode2.SelectedIndex = 12
                Case "80"
                    mode2mouseb = False
                    CB_Mode2.SelectedIndex = 13
                Case "100"
                    mode2mouseb = False
                    CB_Mode2.SelectedIndex = 14
                Case "120"
                    mode2mouseb = False
                    CB_Mode2.SelectedIndex = 15
                Case "150"
                    mode2mouseb = False
                    CB_Mode2.SelectedIndex = 16
                Case "200"
                    mode2mouseb = False
                    CB_Mode2.SelectedIndex = 17
                Case "240"
                    mode2mouseb = False
                    CB_Mode2.SelectedIndex = 18
                Case "300"
                    mode2mouseb = False
                    CB_Mode2.SelectedIndex = 19
                Case "400"
                    mode2mouseb = False
                    CB_Mode2.SelectedIndex = 20
                Case "480"
                    mode2mouseb = False
                    CB_Mode2.SelectedIndex = 21
                Case "600"
                    mode2mouseb = False
                    CB_Mode2.SelectedIndex = 22
                Case "800"
                    mode2mouseb = False
                    CB_Mode2.SelectedIndex = 23
                Case "1200"
                    mode2mouseb = False
                    CB_Mode2.SelectedIndex = 24
                Case "1600"
                    mode2mouseb = False
                    CB_Mode2.SelectedIndex = 25
                Case "2400"
                    mode2mouseb = False
                    CB_Mode2.SelectedIndex = 26
                Case "4800"
                    mode2mouseb = False
                    CB_Mode2.SelectedIndex = 27
                Case Else
                    If Europe Then
                        If FrequencyAry(ProgramIndex) = "0,5" Then
                            mode2mouseb = False
                            CB_Mode2.SelectedIndex = 0
                        End If
                    End If
            End Select

        End If
        ' The same call that applies a step also counts its first unit. A step with time 5 is set
        ' to 5 and left at 4, then four more calls bring it to 0, and the sixth call moves on, so
        ' the step lasts five calls.
        ProgramTime = IIf(ProgramTime > 0, ProgramTime - 1, 0)
    End Sub
End Class
