' Drives the secondary measurement range and the reading log of a meter connected through a serial
' port control. Choosing a mode fills CB_Range2 through UpdateRange2. Its selection change then
' sets the shared Range2, Unit2, Format2, Multiplier2 and Auto2 values and sends the matching
' command through SetInput. BN_Manual_Click appends readings to ListView1, the Start and Stop
' buttons toggle recording, and MU_Save_Click writes the rows as a quoted, separated text report.
' BN_Clear_Click and Form1_Closing offer to save first and read the savefailed flag to stop when
' the report could not be written.
Partial Public Class Form1

    Inherits System.Windows.Forms.Form

    Private Const SettingFile As String = "Setting.cfg"
    Dim c As Boolean
    ' Set by MU_Save_Click when the report file cannot be opened for writing.
    Dim savefailed As Boolean

    Private Sub CB_Range2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_Range2.SelectedIndexChanged

        ' Returns without changing anything when range2mouseb and keyd are both set. range2mouseb
        ' is set at the end of this handler, so a repeat while keyd is set is ignored.
        If range2mouseb = True And keyd = True Then Exit Sub
        On Error Resume Next

        ' Clears the derived values first, so a mode that sets none of them (such as dBm) leaves
        ' them empty and Auto2 off instead of keeping those of the previous range.
        Multiplier2 = ""
        Format2 = ""
        Auto2 = False

        ' The item indices handled below must match the order in which UpdateRange2 adds items for
        ' the same mode. Each Range2 value starts with a space because SetInput appends it
        ' directly to the command text.
        Select Case Imode2
            Case "Freq"
                Unit2 = "Hz"
                ' Example: index 3 gives Range2 " 10k", Multiplier2 "k" and Format2 "0.0000", four
                ' decimals for a reading in kHz. Index 0 leaves Format2 empty and turns on Auto2.
                Select Case CB_Range2.SelectedIndex
                    Case 0 'auto
                        Auto2 = True
                        Range2 = ""
                    Case 1
                        Range2 = " 100"
                        Format2 = "00.000"
                    Case 2
                        Range2 = " 1000"
                        Format2 = "000.00"
                    Case 3
                        Range2 = " 10k"
                        Multiplier2 = "k"
                        Format2 = "0.0000"
                    Case 4
                        Range2 = " 100k"
                        Multiplier2 = "k"
                        Format2 = "00.000"
                    Case 5
                        Range2 = " 1000k"
                        Multiplier2 = "k"
                        Format2 = "000.00"
                End Select
            Case "Square"
                Unit2 = "Hz"
                ' In square-wave mode CB_Range2 chooses what Label1 and Config1 control: duty
                ' cycle (unit %) or pulse width (unit ms). Either choice replaces the Hz unit set
                ' just above.
                Select Case CB_Range2.SelectedIndex
                    Case 0
                        Unit2 = "%"
                        Config1 = "SQU:DCYC:DEC "
                        Label1.Text = "Duty Cycle"
                    Case 1
                        Unit2 = "ms"
                        Config1 = "SQU:PWID:DEC "
                        Label1.Text = "Pulse Width"
                End Select
                ' The TrackBar0 value becomes the duty-cycle or pulse-width setting. It is sent
                ' only when both PosiCode and PrePosi are 9.
                Range1 = CStr(TrackBar0.Value)
                If PosiCode = 9 And PrePosi = 9 Then
                    SetInput(Config1, Range1)
                End If

                ' The frequency comes from CB_Mode2, not CB_Range2: index 0 is 0.5 and index 27 is
                ' 4800. With index 14 the final SetInput sends "SQU:FREQ 100;LLO".
                Config2 = "SQU:FREQ"
                Select Case CB_Mode2.SelectedIndex
                    Case 0
                        Range2 = " 0.5"
                    Case 1
                        Range2 = " 1"
                    Case 2
                        Range2 = " 2"
                    Case 3
                        Range2 = " 5"
                    Case 4
                        Range2 = " 10"
                    Case 5
                        Range2 = " 15"
                    Case 6
                        Range2 = " 20"
                    Case 7
                        Range2 = " 25"
                    Case 8
                        Range2 = " 30"
                    Case 9
                        Range2 = " 40"
                    Case 10
                        Range2 = " 50"
                    Case 11
                        Range2 = " 60"
                    Case 12
                        Range2 = " 75"
                    Case 13
                        Range2 = " 80"
                    Case 14
                        Range2 = " 100"
                    Case 15
                        Range2 = " 120"
                    Case 16
                        Range2 = " 150"
                    Case 17
                        Range2 = " 200"
                    Case 18
                        Range2 = " 240"
                    Case 19
                        Range2 = " 300"
                    Case 20
                        Range2 = " 400"
                    Case 21
                        Range2 = " 480"
                    Case 22
                        Range2 = " 600"
                    Case 23
                        Range2 = " 800"
                    Case 24
                        Range2 = " 1200"
                    Case 25
                        Range2 = " 1600"
                    Case 26
                        Range2 = " 2400"
                    Case 27
                        Range2 = " 4800"
                End Select
                ' With PosiCode 9 the frequency is also shown in TextBox2, with a decimal comma
                ' when Europe is set, e.g. " 0,5".
                If PosiCode = 9 Then
                    TextBox2.Text = Range2
                    If Europe = True Then TextBox2.Text = Replace(Range2, ".", ",")
                End If
                valuefer = True
            ' Range2 here is in seconds (0.5 or 5) while the captions read 500.00 ms and 5000.0
            ' ms. Multiplier2 "m" and Unit2 "s" make the display unit ms.
            Case "Pwid"
                Multiplier2 = "m"
                Unit2 = "s"
                Select Case CB_Range2.SelectedIndex
                    Case 0
                        Range2 = ""
                        Auto2 = True
                    Case 1
                        Range2 = " 0.5"
                        Format2 = "000.00"
                    Case 2
                        Range2 = " 5"
                        Format2 = "0000.0"
                End Select
            Case "Pdut"
                Range2 = ""
                Unit2 = "%"
                Format2 = "000.00"
            Case "dBm"
                Range2 = ""
                Multiplier2 = ""
            Case "dBV"
                Range2 = ""
                Multiplier2 = ""
            ' Range2 copies strRange1 for this mode.
            Case "None"
                Multiplier2 = ""
                Unit2 = ""
                Range2 = strRange1
            ' Config2 is emptied so the SetInput call below sends nothing for this mode.
            Case "Env"
                Range2 = ""
                Auto2 = True
                Config2 = ""
        End Select

        ' Sends Config2 followed by Range2. Modes other than Square and Env reuse whatever Config2
        ' already holds.
        SetInput(Config2, Range2)
        ' Records that a selection has been applied, and which index, for the early-exit test at
        ' the top.
        range2mouseb = True
        range2mouse = CB_Range2.SelectedIndex
        Exit Sub

    End Sub

    ''' <summary>
    ''' Rebuilds CB_Range2 for a mode name and selects the first item. Selecting it after Clear
    ''' normally raises CB_Range2_SelectedIndexChanged, which sends the default range. The item
    ''' order is what that handler's index cases expect.
    ''' </summary>
    Private Sub UpdateRange2(ByVal Type As String)
        On Error Resume Next

        CB_Range2.Items.Clear()

        Select Case Type
            Case "Freq"
                Unit2 = "Hz"
                CB_Range2.Items.Add("Auto")
                ' Europe shows the same ranges with a decimal comma; only the captions differ, and
                ' the indices stay the same.
                If Europe Then
                    CB_Range2.Items.Add("100,000 Hz")
                    CB_Range2.Items.Add("1000,00 Hz")
                    CB_Range2.Items.Add("10,0000 kHz")
                    CB_Range2.Items.Add("100,000 kHz")
                    CB_Range2.Items.Add("1000,00 kHz")
                Else
                    CB_Range2.Items.Add("100.000 Hz")
                    CB_Range2.Items.Add("1000.00 Hz")
                    CB_Range2.Items.Add("10.0000 kHz")
                    CB_Range2.Items.Add("100.000 kHz")
                    CB_Range2.Items.Add("1000.00 kHz")
                End If
            Case "Pwid"
                CB_Range2.Items.Add("Auto")
                If Europe Then
                    CB_Range2.Items.Add("500,00 ms")
                    CB_Range2.Items.Add("5000,0 ms")
                Else
                    CB_Range2.Items.Add("500.00 ms")
                    CB_Range2.Items.Add("5000.0 ms")
                End If

            Case "Pdut"
                CB_Range2.Items.Add("None")
            Case "dBm"
                CB_Range2.Items.Add("None")
            Case "dBV"
                CB_Range2.Items.Add("None")
            Case "None"
                CB_Range2.Items.Add("None")

            Case "Env"
                ' Env lists one temperature unit. cfonly 0 gives Celsius and 2 gives Fahrenheit.
                ' With 1, Fahrenheit is shown only when Env is "FAR"; with 3, Celsius is shown
                ' only when Env is "CEL".
                If cfonly = 0 Then
                    CB_Range2.Items.Add("Celsius")
                ElseIf cfonly = 1 Then
                    If Env = "FAR" Then
                        CB_Range2.Items.Add("Fahrenheit")
                    Else
                        CB_Range2.Items.Add("Celsius")
                    End If
                ElseIf cfonly = 2 Then
                    CB_Range2.Items.Add("Fahrenheit")
                ElseIf cfonly = 3 Then
                    If Env = "CEL" Then
                        CB_Range2.Items.Add("Celsius")
                    Else
                        CB_Range2.Items.Add("Fahrenheit")
                    End If
                End If
            Case "Square"
                CB_Range2.Items.Add("Duty Cycle")
                CB_Range2.Items.Add("Pulse Width")
        End Select
        CB_Range2.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Writes config &amp; range &amp; ";LLO" plus CR LF to the serial port control, e.g. "SQU:FREQ
    ''' 100;LLO". While posi is set nothing is sent and posiok is set instead.
    ''' </summary>
    Private Sub SetInput(ByVal config As String, ByVal range As String)
        On Error Resume Next
        ' And binds tighter than Or in VB. So this exits when keyd is set, or when wheel is set
        ' and any of the four combo boxes is dropped down.
        If (CB_Mode1.DroppedDown = True Or CB_Range1.DroppedDown = True Or CB_Range2.DroppedDown = True Or CB_Mode2.DroppedDown = True) And wheel = True Or keyd = True Then
            Exit Sub
        End If
        If posi = False Then

            ' An empty config sends nothing and does not count toward sec1time.
            If config <> "" Then
                AxMSComm1.Output = config & range & ";LLO" & vbCrLf
                ' Counts sent commands. On every seventh send the counter restarts at 0 and sec1
                ' is set.
                sec1time = sec1time + 1
                If sec1time > 6 Then
                    sec1time = 0
                    sec1 = True
                End If
            End If
            Exit Sub

        End If
        posiok = True
    End Sub

    Private Sub MU_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MU_Exit.Click
        On Error Resume Next

        ' The sender here is the menu item and the event args are Nothing, so Form1_Closing leaves
        ' e.Cancel alone on this path. Choosing Cancel just leaves the form open.
        Form1_Closing(sender, Nothing)
    End Sub

    Private Sub MU_Index_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MU_Index.Click
        On Error Resume Next
        box = True
        ' Opens a help file from AppPath, picking HELP-99.chm or HELP-98.chm by system99.
        If system99 = True Then
            System.Diagnostics.Process.Start(AppPath & "HELP-99.chm")
        Else
            System.Diagnostics.Process.Start(AppPath & "HELP-98.chm")
        End If
        Exit Sub

    End Sub

    Private Sub MU_About_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MU_About.Click
        On Error Resume Next
        If Japan = True Then
            MsgBox("The software  " & "" & " Version 1.14" & vbCrLf & "Copyright (c) 2005 Northwind Meters Ltd. All rights reserved.", , Me.Text)
            box = True
            Exit Sub
        End If
        MsgBox("The software  " & "" & " Version 1.14" & vbCrLf & "Copyright (c) 2005 Fabrikam. All rights reserved.", , Me.Text)
        box = True
        Exit Sub

    End Sub

    Private Sub BN_Manual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BN_Manual.Click
        On Error Resume Next
        Dim x As String
        Dim y As String
        Dim Datenew As System.Windows.Forms.ListViewItem

        ' Each row holds a running index (Count + 1) and TimeMemo. Then come the two displayed
        ' values, each followed by a space, the unit and the function text.
        Datenew = ListView1.Items.Add(CStr(ListView1.Items.Count + 1))
        Datenew.EnsureVisible()
        Datenew.SubItems.Add(TimeMemo)
        ' ° and Ω are kept only when both DBCScode and windows32 are set; otherwise "°C" becomes
        ' "C" and "kΩ" becomes "kohm".
        If DBCScode = True Then
            If windows32 = True Then
                x = LB_unit1.Text
                y = LB_unit2.Text
            Else
                y = LB_unit2.Text.Replace("°", "")
                y = y.Replace("Ω", "ohm")
                x = LB_unit1.Text.Replace("°", "")
                x = x.Replace("Ω", "ohm")
            End If
        Else
            y = LB_unit2.Text.Replace("°", "")
            y = y.Replace("Ω", "ohm")
            x = LB_unit1.Text.Replace("°", "")
            x = x.Replace("Ω", "ohm")
        End If
        ' Column order depends on Imode2: for modes other than None and Env the secondary reading
        ' (TextBox2) goes first, otherwise the primary (TextBox1). MU_Save_Click writes these
        ' columns in list order.
        If Imode2 <> "None" And Imode2 <> "Env" Then
            Datenew.SubItems.Add(TextBox2.Text & " " & y & Function2)
            Datenew.SubItems.Add(TextBox1.Text & " " & x & Function1)
        Else
            Datenew.SubItems.Add(TextBox1.Text & " " & x & Function1)
            Datenew.SubItems.Add(TextBox2.Text & " " & y & Function2)
        End If

        ' Clear and Save stay disabled while StartRecord is set, so rows added during recording
        ' cannot be removed or saved until Stop.
        datacls = False
        BN_Clear.Enabled = Not (StartRecord)
        MU_Save.Enabled = Not (StartRecord)
    End Sub

    Private Sub BN_Clear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BN_Clear.Click

        On Error Resume Next
        Dim x As Integer
        Dim y As Long
        Dim z As Long
        Dim k As Long

        ' Cancel keeps everything. Yes saves first, No clears at once.
        x = MsgBox("Do you want to save data before clearing data?", MsgBoxStyle.YesNoCancel, "Clear Data?")
        box = True
        If x = MsgBoxResult.Cancel Then Exit Sub
        ' Data is cleared even when the save dialog opened here is cancelled, but not when the
        ' report could not be written.
        If x = MsgBoxResult.Yes Then Call MU_Save_Click(sender, e) : If savefailed Then Exit Sub

        ' On windows32 the list is cleared in one call. Otherwise rows are removed one at a time
        ' inside BeginUpdate/EndUpdate, with TabControl1 disabled until done.
        If windows32 = True Then
            ListView1.Items.Clear()
        Else
            y = ListView1.Items.Count
            k = ListView1.Items.Count

            ListView1.BeginUpdate()
            TabControl1.Enabled = False
            For z = 0 To y
                ListView1.Items.RemoveAt(k)
                k -= 1
            Next
            ListView1.EndUpdate()
            TabControl1.Enabled = True
        End If

        ' With no rows left, Save and Clear are disabled and the start caption returns from
        ' Continue to Start.
        MU_Save.Enabled = False
        BN_Clear.Enabled = False
        BN_Start.Text = "S&tart"
        BN_Start.Enabled = True
        datacls = True

    End Sub

    Private Sub BN_Start_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BN_Start.Click

        On Error Resume Next
        ' Starts recording and locks the list, Start, Clear and TrackBar0 until BN_Stop_Click. The
        ' caption already becomes Continue, and only BN_Clear_Click sets it back to Start.
        StartRecord = True
        BN_Start.Text = "Con&tinue"
        ListView1.Enabled = False
        BN_Start.Enabled = False
        BN_Stop.Enabled = True
        BN_Clear.Enabled = False
        datacls = False
        TrackBar0.Enabled = False
    End Sub

    Private Sub BN_Stop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BN_Stop.Click
        On Error Resume Next
        ' Ends recording and unlocks the list, Clear, Save and TrackBar0. Start stays captioned
        ' Continue, so new rows append to the existing ones.
        StartRecord = False
        ListView1.Enabled = True
        BN_Start.Text = "Con&tinue"
        BN_Start.Enabled = True
        BN_Stop.Enabled = False
        BN_Clear.Enabled = True
        MU_Save.Enabled = True
        TrackBar0.Enabled = True
    End Sub



#Region " Check Numeric Key Press "

    Private Sub Interval_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles IntervalS.KeyUp, IntervalM.KeyUp, IntervalH.KeyUp

        On Error Resume Next
        ' Key-up and key-down of the interval boxes, and of TB_Buffer, all go through
        ' CleanIntervalAndBuffer, so it runs both before and after each keystroke.
        CleanIntervalAndBuffer()

    End Sub

    Private Sub CheckNumeric_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles IntervalS.KeyDown, IntervalM.KeyDown, IntervalH.KeyDown, TB_Buffer.KeyDown

        On Error Resume Next
        CleanIntervalAndBuffer()

    End Sub

    Private Sub TB_Buffer_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TB_Buffer.KeyUp

        On Error Resume Next
        CleanIntervalAndBuffer()

    End Sub

#End Region

    Private Sub MU_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MU_Save.Click

        On Error Resume Next

        ' Cancelling the dialog writes nothing and leaves savefailed False, so callers go on as if
        ' saved.
        savefailed = False
        SaveFileDialog1.FileName = "Default"    'Set default file name
        If SaveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Dim FileName As String = SaveFileDialog1.FileName
            Dim i As Integer

            ' False overwrites an existing file. Encoding.Default writes with the system ANSI code
            ' page.
            Dim sw As New System.IO.StreamWriter(FileName, False, System.Text.Encoding.Default)
            If sw Is Nothing Then savefailed = True : MsgBox("Cannot write " & FileName, MsgBoxStyle.Exclamation, "Save Data") : Exit Sub
            Dim precomma As String
            Dim postcomma As String
            Dim comma As String

            ' Europe writes ; between fields because its numbers carry a decimal comma, as in
            ' -9,90000000E+37 below.
            comma = IIf(Europe, ";", ",")
            sw.Write("""" & TB_Title.Text & """" & vbCrLf)
            sw.Write("-------------------------" & vbCrLf)

            sw.Write("""" & "Company:" & """" & comma & """" & TB_Company.Text & """" & vbCrLf)
            sw.Write("""" & "Operator:" & """" & comma & """" & TB_Operator.Text & """" & vbCrLf)
            sw.Write("""" & "Multimeter:" & """" & comma & """" & Instrument & """" & vbCrLf)
            sw.Write("""" & "UUT:" & """" & comma & """" & TB_UUT.Text & """" & vbCrLf)
            sw.Write("""" & "S/N of UUT:" & """" & comma & """" & TB_UUTSN.Text & """" & vbCrLf)
            sw.Write(vbCrLf)
            ' CStr(Date.Now) follows the current culture's date and time format.
            sw.Write("""" & "Date:" & """" & comma & """" & CStr(Date.Now) & """" & vbCrLf)
            sw.Write("""" & "Record:" & """" & comma & """" & CStr(ListView1.Items.Count) & """" & vbCrLf)
            sw.Write("""" & "Index" & """" & comma & """" & "Time" & """" & comma & """" & "Primary" & """" & comma & """" & """" & comma & """" & """" & comma & """" & "Secondary" & """" & vbCrLf)

            For i = 0 To ListView1.Items.Count - 1
                sw.Write("""" & ListView1.Items.Item(i).SubItems(0).Text & """")
                sw.Write(comma & """" & ListView1.Items.Item(i).SubItems(1).Text & """")
                ' The text before the first space is the number. An overload shown as OL or -OL
                ' becomes +9.90000000E+37 or -9.90000000E+37 (comma form in Europe). Mid from x
                ' keeps the space and unit, e.g. "OL kohm" becomes "+9.90000000E+37 kohm".
                Dim x As Long = InStr(Me.ListView1.Items.Item(i).SubItems(2).Text, " ")
                precomma = Microsoft.VisualBasic.Left(Me.ListView1.Items.Item(i).SubItems(2).Text, x - 1)
                If precomma = "-OL" Then
                    precomma = "-9.90000000E+37"
                    If Europe = True Then precomma = "-9,90000000E+37"
                    postcomma = Mid(Me.ListView1.Items.Item(i).SubItems(2).Text, x)
                    ' The replaced text is stored back into the ListView item itself, so the list
                    ' shows the number after saving.
                    Me.ListView1.Items.Item(i).SubItems(2).Text = precomma & postcomma
                End If
                If precomma = "OL" Then
                    precomma = "+9.90000000E+37"
                    If Europe = True Then precomma = "+9,90000000E+37"
                    postcomma = Mid(Me.ListView1.Items.Item(i).SubItems(2).Text, x)
                    Me.ListView1.Items.Item(i).SubItems(2).Text = precomma & postcomma
                End If
                ' Math.SplitText receives the reading text and the chosen separator; its result is
                ' written as is.
                sw.Write(Math.SplitText(ListView1.Items.Item(i).SubItems(2).Text, comma))
                x = InStr(Me.ListView1.Items.Item(i).SubItems(3).Text, " ")
                precomma = Microsoft.VisualBasic.Left(Me.ListView1.Items.Item(i).SubItems(3).Text, x - 1)
                If precomma = "-OL" Then
                    precomma = "-9.90000000E+37"
                    If Europe = True Then precomma = "-9,90000000E+37"
                    postcomma = Mid(Me.ListView1.Items.Item(i).SubItems(3).Text, x)
                    Me.ListView1.Items.Item(i).SubItems(3).Text = precomma & postcomma
                End If
                If precomma = "OL" Then
                    precomma = "+9.90000000E+37"
                    If Europe = True Then precomma = "+9,90000000E+37"
                    postcomma = Mid(Me.ListView1.Items.Item(i).SubItems(3).Text, x)
                    Me.ListView1.Items.Item(i).SubItems(3).Text = precomma & postcomma
                End If
                sw.Write(Math.SplitText(ListView1.Items.Item(i).SubItems(3).Text, comma) & vbCrLf)
            Next
            sw.Close()
            sw = Nothing
        End If
        Exit Sub
    End Sub

    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        On Error Resume Next

        ' Settings are saved before the question, so they are stored even when the user then
        ' cancels.
        HideAll()
        Save_Setting(SettingFile)
        Dim x As Integer
        ' With no rows there is nothing to save, so the Yes/No answer is mapped: Yes to No (exit
        ' without saving) and No to Cancel.
        If ListView1.Items.Count > 0 Then
            x = MsgBox("Do you want to save data before exiting the program?", MsgBoxStyle.YesNoCancel, "Exit Program?")
        Else
            x = MsgBox("Do you want to exit the program?", MsgBoxStyle.YesNo, "Exit Program?")
            If x = MsgBoxResult.Yes Then
                x = MsgBoxResult.No
            Else
                x = MsgBoxResult.Cancel
            End If
        End If
        box = True
        Select Case x
            Case MsgBoxResult.Cancel
                ' Only the real Closing event, whose sender is the form, has event args to cancel.
                ' The menu path passes Nothing.
                If sender Is Me Then
                    e.Cancel = True
                End If
                Exit Sub
            Case MsgBoxResult.Yes
                ' The program exits even when the save dialog is cancelled, but stays open with
                ' its rows when the report could not be written.
                Call MU_Save_Click(sender, e)
                ' If the report could not be written, the form stays open; the same guard on
                ' sender protects e.
                If savefailed Then
                    If sender Is Me Then e.Cancel = True
                    Exit Sub
                End If

                ' GTL is sent only when the port is open, right before End stops the program.
                If AxMSComm1.PortOpen = True Then AxMSComm1.Output = "GTL" & vbCrLf
                End
            Case MsgBoxResult.No
                If AxMSComm1.PortOpen = True Then AxMSComm1.Output = "GTL" & vbCrLf
                End
        End Select
    End Sub


End Class
