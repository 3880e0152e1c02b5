' Saves and restores the form's settings as a text file with one value per line. It cleans up the
' logging interval and buffer fields, and tracks key, mouse and wheel flags for the track bar, the
' numeric box and the four combo boxes. A timer runs the per-second work: it advances the record
' time, runs program mode and takes readings. Read_Setting and Save_Setting must agree on line
' order: twelve form values, a "±" marker, then 20 grid rows of three cells each, 73 lines in all.
' The flags key, keyd, wheel and the *mouseb set are shared across handlers and are cleared on key
' or mouse release.
Imports System, System.IO, System.ComponentModel, Microsoft.VisualBasic


Partial Public Class Form1

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' While True, each new second in Timer1_Tick takes a reading at the set interval, and it calls
    ''' BN_Stop_Click once ListView1 holds as many items as TB_Buffer allows.
    ''' </summary>
    Dim StartRecord As Boolean

    ''' <summary>
    ''' Uses file1 as given, while Save_Setting prefixes AppPath. Values are read by fixed index, so
    ''' the order here must match the order Save_Setting writes.
    ''' </summary>
    Private Sub Read_Setting(ByVal file1 As String)
        ' If the file cannot be opened, SBSetup stays empty and the split yields one element. The
        ' form title is set from it, and every later index access fails and is skipped, leaving
        ' those controls unchanged.
        On Error Resume Next
        Dim SD_stream_reader As StreamReader = _
        New StreamReader(file1, System.Text.Encoding.Default)
        Dim SBSetup As String = ""
        SBSetup = SD_stream_reader.ReadToEnd() '把所有讀入
        SD_stream_reader.Close() '讀完關閉
        SD_stream_reader = Nothing

        ' Folding CRLF into CR lets Split on a single character give one element per line. The
        ' trailing CRLF that Save_Setting writes adds one empty last element.
        SBSetup = Replace(SBSetup, vbCrLf, ControlChars.Cr)
        strAry1 = SBSetup.Split(ControlChars.Cr)
        Me.Text = strAry1(0)
        ' Val turns the stored index text back into a number, for example "3" becomes 3.
        Me.CB_COM.SelectedIndex = Val(strAry1(1))
        Me.IntervalH.Text = strAry1(2)
        Me.IntervalM.Text = strAry1(3)
        Me.IntervalS.Text = strAry1(4)
        Me.CB_Time.SelectedIndex = Val(strAry1(5))
        Me.TB_Buffer.Text = strAry1(6)
        Me.TB_Title.Text = strAry1(7)
        Me.TB_Company.Text = strAry1(8)
        Me.TB_Operator.Text = strAry1(9)
        Me.TB_UUT.Text = strAry1(10)
        Me.TB_UUTSN.Text = strAry1(11)
        Me.DBCScode = strAry1(12) = "±"
        ' Header row 0 is relabelled on every load and is never read from or written to the file.
        Me.Grid4.Row = 0
        Me.Grid4.Col = 0
        Me.Grid4.Text = "Frequency"
        Me.Grid4.Col = 1
        Me.Grid4.Text = "Duty (%)"
        Me.Grid4.Col = 2
        Me.Grid4.Text = "Time (sec)"
        Dim a, b As Integer
        ' Grid values start at index 13. Row a reads indices 13+3(a-1) to 15+3(a-1), so row 20
        ' uses 70, 71 and 72.
        b = 13
        For a = 1 To 20
            Me.Grid4.Row = a
            Me.Grid4.Col = 0
            Me.Grid4.Text = strAry1(b)
            ' Europe picks the decimal separator for the frequency and duty cells only. The time
            ' cell is copied as stored.
            If Europe = True Then
                Me.Grid4.Text = Grid4.Text.Replace(".", ",")
            Else
                Me.Grid4.Text = Grid4.Text.Replace(",", ".")
            End If
            Me.Grid4.Col = 1
            Me.Grid4.Text = strAry1(b + 1)
            If Europe = True Then
                Me.Grid4.Text = Grid4.Text.Replace(".", ",")
            Else
                Me.Grid4.Text = Grid4.Text.Replace(",", ".")
            End If
            Me.Grid4.Col = 2
            Me.Grid4.Text = strAry1(b + 2)
            b = b + 3
        Next
    End Sub

    ''' <summary>
    ''' Overwrites the file (append is False) with the system default encoding. It writes the same
    ''' 73 lines, each ending in CRLF, that Read_Setting expects.
    ''' </summary>
    Private Sub Save_Setting(ByVal file1 As String)
        ' If the file cannot be opened, every Write is skipped silently and no settings are saved.
        On Error Resume Next
        Dim SD_stream_writer As StreamWriter = _
         New StreamWriter(AppPath & file1, False, System.Text.Encoding.Default)
        SD_stream_writer.Write(Me.Text & vbCrLf)
        SD_stream_writer.Write(Me.CB_COM.SelectedIndex & vbCrLf)
        SD_stream_writer.Write(Me.IntervalH.Text & vbCrLf)
        SD_stream_writer.Write(Me.IntervalM.Text & vbCrLf)
        SD_stream_writer.Write(Me.IntervalS.Text & vbCrLf)
        SD_stream_writer.Write(Me.CB_Time.SelectedIndex & vbCrLf)
        SD_stream_writer.Write(Me.TB_Buffer.Text & vbCrLf)
        SD_stream_writer.Write(Me.TB_Title.Text & vbCrLf)
        SD_stream_writer.Write(Me.TB_Company.Text & vbCrLf)
        SD_stream_writer.Write(Me.TB_Operator.Text & vbCrLf)
        SD_stream_writer.Write(Me.TB_UUT.Text & vbCrLf)
        SD_stream_writer.Write(Me.TB_UUTSN.Text & vbCrLf)
        ' A constant marker line, which Read_Setting turns back into DBCScode = True.
        SD_stream_writer.Write("±" & vbCrLf)
        Dim a As Integer
        ' Only rows 1 to 20 are saved. Moving Row and Col to read each cell leaves Grid4's current
        ' cell at row 20, column 2.
        For a = 1 To 20
            Me.Grid4.Row = a
            Me.Grid4.Col = 0
            SD_stream_writer.Write(Grid4.Text & vbCrLf)
            Me.Grid4.Col = 1
            SD_stream_writer.Write(Grid4.Text & vbCrLf)
            Me.Grid4.Col = 2
            SD_stream_writer.Write(Grid4.Text & vbCrLf)

        Next

        SD_stream_writer.Close() '關閉檔案WRITE
        SD_stream_writer = Nothing '釋換資源
    End Sub

    Private Sub TrackBar0_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TrackBar0.KeyUp
        On Error Resume Next
        ' Acts on release of PageUp, PageDown, End, Home and the arrows, the keys that set
        ' key. It copies the track bar into NumericUpDown0 and clears mous and key.
        If e.KeyValue >= Keys.PageUp And e.KeyValue <= Keys.Down Then

            Me.NumericUpDown0.Value = Me.TrackBar0.Value
            squf()
            mous = False
            key = False
        End If
    End Sub

    ''' <summary>
    ''' Mirrors TrackBar0_KeyUp in the other direction: the numeric value is copied into the track
    ''' bar and TextBox1 is recomputed from it.
    ''' </summary>
    Private Sub NumericUpDown0_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NumericUpDown0.KeyUp

        If e.KeyValue >= Keys.PageUp And e.KeyValue <= Keys.Down Then
            Me.TrackBar0.Value = Me.NumericUpDown0.Value
            If Me.CB_Range2.SelectedIndex = 0 Then '2040
                ' The value is scaled by 100000/256, truncated, then divided by 1000 to keep three
                ' decimals. For example, 128 gives 50000, shown as "50.000", and 1 gives 390.625,
                ' truncated to 390, shown as "00.390".
                Me.TextBox1.Text = Format(Int((Me.TrackBar0.Value * 100000) / 256) / 1000, "00.000")
            Else
                ' SetFreqFormat runs first because FreqFormat is used on the next line.
                Call SetFreqFormat()
                ' Fix truncates after scaling by freqlong, which sets how many decimals survive.
                ' For example, with Range2 "10", freqlong 100 and value 128: 1/10*128/256*1000 =
                ' 50, times 100 is 5000, and divided by 100 that is 50.
                Me.TextBox1.Text = Format(Fix(1 / Val(Range2) * Me.TrackBar0.Value / 256 * 1000 * freqlong) / freqlong, FreqFormat)
            End If
            squf()
            key = False
        End If
    End Sub

    Private Sub TrackBar0_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TrackBar0.KeyDown

        ' Sets key for PageUp, PageDown, End, Home and the arrows.
        If e.KeyValue >= Keys.PageUp And e.KeyValue <= Keys.Down Then key = True

    End Sub

    ''' <summary>
    ''' Uses the same key range as TrackBar0_KeyDown. Both controls share key, and
    ''' NumericUpDown0_KeyUp clears it again.
    ''' </summary>
    Private Sub NumericUpDown0_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NumericUpDown0.KeyDown

        If e.KeyValue >= Keys.PageUp And e.KeyValue <= Keys.Down Then key = True

    End Sub
#Region "self developed"

    Private Sub CB_Mode2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_Mode2.GotFocus
    End Sub

    Private Sub CB_Mode2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_Mode2.LostFocus
    End Sub
#End Region

    ''' <summary>
    ''' Opening either menu closes whatever HideAll hides and then sets box.
    ''' </summary>
    Private Sub MenuItem4_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem4.Popup
        Call HideAll()
        box = True
    End Sub

    Private Sub MenuItem1_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem1.Popup
        Call HideAll()
        box = True
    End Sub

    ''' <summary>
    ''' Mouse-downs on the tab control, tab page, group box, labels and note all route to HideAll,
    ''' so clicking elsewhere on the form closes it.
    ''' </summary>
    Private Sub TabControl1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TabControl1.MouseDown

        Call HideAll()
    End Sub

    Private Sub LB_Note_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LB_Note.MouseDown
        Call HideAll()
    End Sub

    Private Sub TabPage4_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TabPage4.MouseDown
        Call HideAll()
    End Sub

    Private Sub GB_Program_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GB_Program.MouseDown
        Call HideAll()
    End Sub

    Private Sub Label26_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label26.MouseDown
        Call HideAll()
    End Sub

    Private Sub Label24_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label24.MouseDown
        Call HideAll()
    End Sub

    Private Sub Label10_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label10.MouseDown
        Call HideAll()
    End Sub

    Private Sub Label14_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label14.MouseDown
        Call HideAll()
    End Sub

    ''' <summary>
    ''' Sets mode1mouseb and wheel first, then puts SelectedIndex back to the stored mode1mouse
    ''' instead of keeping a wheel-chosen item. The other three wheel handlers follow the same
    ''' pattern.
    ''' </summary>
    Private Sub CB_Mode1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CB_Mode1.MouseWheel
        mode1mouseb = True
        wheel = True
        Me.CB_Mode1.SelectedIndex = mode1mouse
    End Sub

    Private Sub CB_Mode2_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CB_Mode2.MouseWheel
        mode2mouseb = True
        wheel = True
        Me.CB_Mode2.SelectedIndex = mode2mouse
    End Sub

    Private Sub CB_Range1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CB_Range1.MouseWheel
        range1mouseb = True
        wheel = True
        Me.CB_Range1.SelectedIndex = range1mouse
    End Sub

    Private Sub CB_Range2_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CB_Range2.MouseWheel
        range2mouseb = True
        wheel = True
        Me.CB_Range2.SelectedIndex = range2mouse
    End Sub

    ''' <summary>
    ''' A mouse press clears wheel and sets this box's mouse flag until MouseUp.
    ''' </summary>
    Private Sub CB_Mode1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CB_Mode1.MouseDown
        wheel = False
        mode1mouseb = True
    End Sub

    Private Sub CB_Range1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CB_Range1.MouseDown
        wheel = False
        range1mouseb = True
    End Sub

    Private Sub CB_Mode2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CB_Mode2.MouseDown
        wheel = False
        mode2mouseb = True
    End Sub

    Private Sub CB_Range2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CB_Range2.MouseDown
        wheel = False
        range2mouseb = True
    End Sub

    ''' <summary>
    ''' Clears all three flags before invoking the SelectedIndexChanged handler directly, so the
    ''' current selection is handled with no press, key or wheel flag set.
    ''' </summary>
    Private Sub CB_Mode1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CB_Mode1.MouseUp
        mode1mouseb = False
        keyd = False
        wheel = False
        CB_Mode1_SelectedIndexChanged(sender, e)
    End Sub

    Private Sub CB_Range1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CB_Range1.MouseUp
        range1mouseb = False
        keyd = False
        wheel = False
        CB_Range1_SelectedIndexChanged(sender, e)
    End Sub

    Private Sub CB_Mode2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CB_Mode2.MouseUp
        mode2mouseb = False
        keyd = False
        wheel = False
        CB_Mode2_SelectedIndexChanged(sender, e)
    End Sub

    Private Sub CB_Range2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CB_Range2.MouseUp
        range2mouseb = False
        keyd = False
        wheel = False
        CB_Range2_SelectedIndexChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Only Left, Up, Right and Down (Keys.Left to Keys.Down) rerun the change handler on release.
    ''' Unlike the track bar, PageUp, PageDown, Home and End are ignored here.
    ''' </summary>
    Private Sub CB_Range1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_Range1.KeyUp
        wheel = False
        If e.KeyValue >= Keys.Left And e.KeyValue <= Keys.Down Then
            keyd = False
            CB_Range1_SelectedIndexChanged(sender, e)
        End If
    End Sub

    Private Sub CB_Range2_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_Range2.KeyUp
        wheel = False
        If e.KeyValue >= Keys.Left And e.KeyValue <= Keys.Down Then
            keyd = False
            CB_Range2_SelectedIndexChanged(sender, e)
        End If
    End Sub

    Private Sub CB_Mode2_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_Mode2.KeyUp
        wheel = False
        If e.KeyValue >= Keys.Left And e.KeyValue <= Keys.Down Then
            keyd = False
            CB_Mode2_SelectedIndexChanged(sender, e)
        End If
    End Sub

    Private Sub CB_Mode1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_Mode1.KeyUp
        wheel = False
        If e.KeyValue >= Keys.Left And e.KeyValue <= Keys.Down Then
            keyd = False
            CB_Mode1_SelectedIndexChanged(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Any key press sets keyd. Only arrow-key releases or a mouse-up clear it.
    ''' </summary>
    Private Sub CB_Mode1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_Mode1.KeyDown
        keyd = True
    End Sub

    Private Sub CB_Mode2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_Mode2.KeyDown
        keyd = True
    End Sub

    Private Sub CB_Range1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_Range1.KeyDown
        keyd = True
    End Sub

    Private Sub CB_Range2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CB_Range2.KeyDown
        keyd = True
    End Sub

    ''' <summary>
    ''' Pumps pending window messages while the form is being moved. The Paint handler below does
    ''' the same while it repaints.
    ''' </summary>
    Private Sub Form1_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Move
        Application.DoEvents()
    End Sub

    Private Sub Form1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Reduces each H/M/S box to at most two digits. For example, "12" stays "12", "a5" becomes
    ''' "05", and "123" becomes "1", because Mid(…, 2, 2) returns "23", which matches no single
    ''' digit and is dropped.
    ''' </summary>
    Private Sub CleanIntervalAndBuffer()
        Dim c1, c2 As String
        c1 = ""
        c2 = ""

        ' An empty box or a non-digit first character becomes "0".
        c1 = Mid(Me.IntervalH.Text, 1, 1)
        If c1 <> "0" And c1 <> "1" And c1 <> "2" And c1 <> "3" And c1 <> "4" And c1 <> "5" And c1 <> "6" And c1 <> "7" And c1 <> "8" And c1 <> "9" Then
            c1 = "0"
        End If
        If Len(Me.IntervalH.Text) > 1 Then
            c2 = Mid(Me.IntervalH.Text, 2, 2)
            If c2 <> "0" And c2 <> "1" And c2 <> "2" And c2 <> "3" And c2 <> "4" And c2 <> "5" And c2 <> "6" And c2 <> "7" And c2 <> "8" And c2 <> "9" Then c2 = ""
            Me.IntervalH.Text = c1 & c2
        Else
            Me.IntervalH.Text = c1
        End If

        c1 = ""
        c2 = ""

        c1 = Mid(Me.IntervalM.Text, 1, 1)
        If c1 <> "0" And c1 <> "1" And c1 <> "2" And c1 <> "3" And c1 <> "4" And c1 <> "5" And c1 <> "6" And c1 <> "7" And c1 <> "8" And c1 <> "9" Then
            c1 = "0"
        End If
        If Len(Me.IntervalM.Text) > 1 Then
            c2 = Mid(Me.IntervalM.Text, 2, 2)
            If c2 <> "0" And c2 <> "1" And c2 <> "2" And c2 <> "3" And c2 <> "4" And c2 <> "5" And c2 <> "6" And c2 <> "7" And c2 <> "8" And c2 <> "9" Then c2 = ""
            Me.IntervalM.Text = c1 & c2
        Else
            Me.IntervalM.Text = c1
        End If

        c1 = ""
        c2 = ""

        c1 = Mid(Me.IntervalS.Text, 1, 1)
        If c1 <> "0" And c1 <> "1" And c1 <> "2" And c1 <> "3" And c1 <> "4" And c1 <> "5" And c1 <> "6" And c1 <> "7" And c1 <> "8" And c1 <> "9" Then
            c1 = "0"
        End If
        If Len(Me.IntervalS.Text) > 1 Then
            c2 = Mid(Me.IntervalS.Text, 2, 2)
            If c2 <> "0" And c2 <> "1" And c2 <> "2" And c2 <> "3" And c2 <> "4" And c2 <> "5" And c2 <> "6" And c2 <> "7" And c2 <> "8" And c2 <> "9" Then c2 = ""
            Me.IntervalS.Text = c1 & c2
        Else
            Me.IntervalS.Text = c1
        End If

        ' An all-zero interval becomes 0 h 0 m 1 s.
        If Val(Me.IntervalS.Text) = 0 And Val(Me.IntervalH.Text) = 0 And Val(Me.IntervalM.Text) = 0 Then Me.IntervalS.Text = "1"

        ' The buffer box keeps only its digits. Empty or zero becomes "65525", and anything above
        ' 65525 is capped. For example, "12k3" becomes "123" and "70000" becomes "65525".
        c2 = ""
        For a As Long = 1 To Len(Me.TB_Buffer.Text)

            c1 = Mid(Me.TB_Buffer.Text, a, 1)
            If c1 <> "0" And c1 <> "1" And c1 <> "2" And c1 <> "3" And c1 <> "4" And c1 <> "5" And c1 <> "6" And c1 <> "7" And c1 <> "8" And c1 <> "9" Then c1 = ""
            c2 = c2 & c1
        Next
        If Val(c2) = 0 Then
            Me.TB_Buffer.Text = "65525"
        Else
            Me.TB_Buffer.Text = c2
            If Val(c2) > 65525 Then Me.TB_Buffer.Text = "65525"
        End If

    End Sub

    Private Sub CB_Range1_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_Range1.DropDown
    End Sub

    Private Sub LB_unit2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LB_unit2.Click

    End Sub

    ''' <summary>
    ''' Timer() gives seconds since midnight. Its whole-second value is compared with timesys1, so
    ''' the body runs once per change of second however often the timer ticks.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        On Error Resume Next

        Dim a As Integer
        timesys = Int(Microsoft.VisualBasic.DateAndTime.Timer())
        If timesys = timesys1 Then
        Else

            ' RecordTime stays 0 while ListView1 is empty, so counting and interval checks restart
            ' from the first stored reading.
            If Me.ListView1.Items.Count = 0 Then
                RecordTime = 0
            Else
                RecordTime = RecordTime + 1
            End If

            ' Elapsed mode shows RecordTime as a TimeSpan, so 90 is shown as "00:01:30".
            If CB_Time.Text = "Real Time" Then
                TimeMemo = Microsoft.VisualBasic.DateAndTime.TimeString
            Else
                Dim elapsedTime As TimeSpan = TimeSpan.FromSeconds(RecordTime)
                TimeMemo = elapsedTime.ToString
            End If

            timesys1 = timesys

            ' The grid can be edited only while program output is not selected.
            Me.Grid4.Enabled = Not Me.RB_OutProgram.Checked
            ' Unless program output is checked and PosiCode is 9, the form falls back to manual
            ' output and the program position and time reset to 0.
            If RB_OutProgram.Checked = False Or Not PosiCode = 9 Then
                Me.RB_OutManual.Checked = True
                ProgramIndex = 0
                ProgramTime = 0
            End If

            If PosiCode = 9 Then
                If RB_OutProgram.Checked Then Me.CB_Range2.SelectedIndex = 0

                If RB_OutProgram.Checked Then
                    ' onesqu makes the grid copy into the arrays happen once per entry into
                    ' program mode. Leaving program mode clears it, so the next entry re-reads the
                    ' grid. The loop starts at header row 0, where Val gives 0 for the frequency
                    ' and time cells.
                    If Not onesqu Then
                        For a = 0 To 20
                            Me.Grid4.Row = a
                            Me.Grid4.Col = 0
                            FrequencyAry(a) = Val(Me.Grid4.Text)
                            Me.Grid4.Col = 1
                            ProgramAry(a) = Me.Grid4.Text
                            Me.Grid4.Col = 2
                            TimeAry(a) = Val(Me.Grid4.Text)
                        Next
                        onesqu = True
                    End If

                    DoProgram()
                Else
                    onesqu = False
                End If

                ' In program mode NumericUpDown0_ValueChanged is run once every second.
                If RB_OutProgram.Checked Then Call NumericUpDown0_ValueChanged(sender, e)
            End If

            OneSecondTimer()

            If StartRecord Then
                ' Readings stop once the item count reaches the buffer size.
                If ListView1.Items.Count < (Val(Me.TB_Buffer.Text)) Then
                    ' A reading is taken when the second count is a multiple of H*3600+M*60+S. For
                    ' 0 h 1 m 30 s that is seconds 0, 90, 180 and so on. CleanIntervalAndBuffer keeps
                    ' this total at 1 or more.
                    If RecordTime Mod (Val(Me.IntervalH.Text) * 3600 + Val(Me.IntervalM.Text) * 60 + Val(Me.IntervalS.Text)) = 0 Then Call BN_Manual_Click(sender, e)
                Else
                    Call BN_Stop_Click(sender, e)
                End If

            End If
            ' While nodata is set, offlink counts down by one per second and stops at 0.
            If nodata Then
                offlink = IIf(offlink > 0, offlink - 1, 0)
            End If
        End If
        ' Runs on every tick, including ticks where the second has not changed.
        Application.DoEvents()
    End Sub
End Class
