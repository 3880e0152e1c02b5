' Polls a serial-attached instrument from a periodic handler and mirrors its state on the form.
' OneSecondTimer first refreshes which controls are enabled and shows the Connected state (1
' connected, 2 unconnected, 3 failed). Only states 1 and 3 go on to read AxMSComm1's buffered
' input. That reply has each '*' and its next three characters removed, is split on carriage
' returns, and is parsed as a 23-character status line followed by two readings with their range
' fields, which are scaled, formatted and written to the primary and secondary boxes. Each
' completed poll ends by writing the next query, so its reply is consumed by a later tick, and
' form-level flags such as one, box, sec1, errordata, errordata1, gtime, syscf and pop1 to pop4
' carry state between ticks.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO
Imports System.Security.Permissions
Imports System.text
Imports System.Data.SqlClient

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs one poll step. The labels jl1, klj and kl11 at the end form a shared exit chain, so
    ''' most early exits still send a query, flip syscf1 and reset sec1time.
    ''' </summary>
    Private Sub OneSecondTimer()
        ' Any failing statement, such as an image file that cannot be loaded, is skipped, so the
        ' tick still runs on to its end.
        On Error Resume Next
        Call uitimer()

        ' While syscf is set (PosiCode 6), syscf1 flips at klj on each tick that reaches it, so
        ' every second tick jumps straight there and skips both the UI refresh and the poll.
        If syscf = True And syscf1 = True Then GoTo klj
        NumericUpDown0.Enabled = RB_OutManual.Checked
        TrackBar0.Enabled = NumericUpDown0.Enabled
        GB_Program.Enabled = GP_Control.Enabled
        Grid4.Enabled = Not RB_OutProgram.Checked
        CB_Range2.Enabled = Not RB_OutProgram.Checked
        If PosiCode = 9 And RB_OutProgram.Checked = True Then
            CB_Mode2.Enabled = False : ListView1.Enabled = False
        Else
            CB_Mode2.Enabled = True : If PosiCode = 9 Then ListView1.Enabled = True
        End If
        ' And binds tighter than Or, so PosiCode 9 alone disables all four buttons; otherwise they
        ' are disabled only when stopped, startable and not connected.
        If BN_Stop.Enabled = False And BN_Start.Enabled = True And Connected <> 1 Or PosiCode = 9 Then
            BN_Manual.Enabled = False
            BN_Clear.Enabled = False : BN_Start.Enabled = False : BN_Stop.Enabled = False
        ElseIf Connected = 1 And BN_Start.Enabled = False And BN_Stop.Enabled = False Then
            BN_Manual.Enabled = True
            ' BN_Clear is touched here only while datacls is False, so whenever it is set it
            ' becomes True.
            BN_Start.Enabled = True : If BN_Start.Enabled And datacls = False Then BN_Clear.Enabled = Not datacls
        End If
        ' Connected 1 and 3 jump to the reader at jl2; 2 and any other value fall through to the
        ' blanking below and leave the sub without polling.
        Select Case Connected
            Case 1
                LB_COM.Text = "Port                            Connected" : LB_COM.ForeColor = Color.Black
                GB_ILL.ForeColor = Color.Black : PictureBox1.Image = System.Drawing.Image.FromFile(errimpact)
                GB_ILL.Text = errstr : err = False : rest = False
                GoTo jl2
            Case 2
' kl2 is also reached from the parser when the reply is empty and offlink equals False, and kl1 is
' reached when the port cannot be reopened; both then fall through to the blanking and Exit Sub.
kl2:
                LB_COM.Text = "Port                            Unconnected" : LB_COM.ForeColor = Color.Blue
                GB_ILL.ForeColor = Color.Red : GB_ILL.Text = "UUT Unconnected"

                PictureBox1.Image = System.Drawing.Image.FromFile(AppPath & "linkf.gif")
kl1:
                err = True : comfailed = True : CB_COM_SelectedIndexChanged(Nothing, Nothing)
            Case 3
                LB_COM.Text = "Port                            Failed" : LB_COM.ForeColor = Color.Red
                GB_ILL.ForeColor = Color.Red : rest = True : GB_ILL.Text = "Communication Failed"
                PictureBox1.Image = System.Drawing.Image.FromFile(AppPath & "cf.gif") : comfailed = True
                CB_COM_SelectedIndexChanged(Nothing, Nothing) : err = True
                GoTo jl2
            Case Else
                ' An unknown state becomes 3, so the next tick shows Communication Failed and
                ' resumes polling; this tick only blanks and exits.
                Connected = 3
        End Select

        ' gtime True blanks the units of the next parsed reading, because the parser tests it
        ' before resetting it.
        gtime = True
        TextBox1.Text = "" : LB_unit1.Text = "" : TextBox2.Text = "" : LB_unit2.Text = "" : Lab1.Text = "" : Lab2.Text = ""
        Label4.Text = "Secondary" : Label1.Text = "Primary" : TextBox1.BackColor = Color.Yellow
        TextBox2.BackColor = Color.PaleTurquoise
        If PosiCode = 9 And RB_OutProgram.Checked = True Then RB_OutProgram.Checked = False
        Exit Sub
jl2:
        ' After one is cleared by a '*' reply marker, the next tick only sets it again and jumps
        ' to klj without reading or querying.
        If one Then
            posi = False
        Else
            one = True : GoTo klj
        End If
        ' box skips a whole poll, including the query and the syscf1 flip, by jumping to kl11.
        If box Then
            box = False : GoTo kl11
        End If
        ' Input returns everything buffered since the last read, so the reply is consumed here
        ' even on ticks that then discard it.
        Dim recdata As String = AxMSComm1.Input
        If loopkey = False Then loopkey1 = False
        ' errordata1 is the last step of the sec1 chain: it resets pop1 to pop4 and PosiCode from
        ' PrePosi and reapplies both range selections, discarding this tick's reply.
        If errordata1 Then
            pop1 = PrePosi : pop2 = PrePosi : pop3 = PrePosi : pop4 = PrePosi : PosiCode = PrePosi
            range1mouseb = False : CB_Range1_SelectedIndexChanged(Nothing, Nothing) : range2mouseb = False
            CB_Range2_SelectedIndexChanged(Nothing, Nothing) : errordata1 = False : GoTo jl1
        End If
        If errordata Then
            errordata1 = True : errordata = False
            TextBox1.Text = "" : LB_unit1.Text = "" : TextBox2.Text = "" : LB_unit2.Text = "" : Lab1.Text = "" : Lab2.Text = "" : GoTo jl1
        End If
        loopkey = False
        ' An empty buffer closes and reopens the port. If it stays closed, the tick jumps to kl1
        ' and ends without a query; otherwise the empty reply is handled at jl3.
        If recdata = "" Then
            nodata = True
            AxMSComm1.PortOpen = False
            AxMSComm1.PortOpen = True
            If AxMSComm1.PortOpen Then
            Else
                GoTo kl1
            End If
        Else
            nodata = False
            ' Any non-empty reply sets offlink to 3, which keeps the empty-reply branch at jl3
            ' from jumping to kl2.
            offlink = 3
        End If
        ' sec1 starts a three-tick chain: this tick drops the reply, the next clears the display
        ' (errordata), and the one after restores the position history from PrePosi (errordata1).
        If sec1 Then
            sec1 = False
            errordata = True : nodata = False : offlink = 3
            TextBox1.Text = "" : LB_unit1.Text = "" : TextBox2.Text = "" : LB_unit2.Text = "" : Lab1.Text = "" : Lab2.Text = ""
            GoTo jl1
        End If
        Dim Bat As String
        ' Replies without a '*' skip both the selector reset and the stripping loop.
        If InStr(recdata, "*") = 0 Then GoTo jl3
        Dim Ctrl_pos As Long
        ' A '*' followed by 0 to 8 resets both mode and range selectors to their first entry and
        ' raises the resynchronising flags, including clearing one so the next tick skips.
        If InStr(recdata, "*1") > 0 Or InStr(recdata, "*2") > 0 Or InStr(recdata, "*3") > 0 Or InStr(recdata, "*4") > 0 Or InStr(recdata, "*5") > 0 Or InStr(recdata, "*6") > 0 Or InStr(recdata, "*7") > 0 Or InStr(recdata, "*8") > 0 Or InStr(recdata, "*0") > 0 Then
            loopkey = True : loopkey1 = True : one = False : two = True : flee = True : posi = True : gtime = True
            CB_Mode1.SelectedIndex = 0 : CB_Mode2.SelectedIndex = 0 : CB_Range1.SelectedIndex = 0 : CB_Range2.SelectedIndex = 0
            TextBox1.Text = "" : LB_unit1.Text = "" : TextBox2.Text = "" : LB_unit2.Text = ""
        End If
        ' Each pass removes one '*' and the three characters after it: for 'ab*123cd', Ctrl_pos is
        ' 3, the left part is 'ab', Mid from 7 is 'cd', leaving 'abcd'. The loop runs at least
        ' once, which is sound because it is reached only when a '*' is present.
        Do

            Ctrl_pos = InStr(recdata, "*")
            a = VB.Left(recdata, Ctrl_pos - 1)
            b = Mid(recdata, Ctrl_pos + 4)
            recdata = a + b

        Loop Until InStr(recdata, "*") = 0
jl3:
        ' An empty reply, or one made only of markers, blanks the boxes. With offlink equal to
        ' False it is shown as Unconnected; otherwise the query is still sent.
        If recdata = "" Then
            gtime = True
            TextBox1.Text = "" : LB_unit1.Text = "" : TextBox2.Text = "" : LB_unit2.Text = ""
            If offlink = False Then GoTo kl2
        Else
            Dim range1, range2 As Integer
            strAry = recdata.Split(ControlChars.Cr)
            ' Only a 23-character status line is parsed; any other length just sends the next
            ' query and leaves the display untouched.
            Select Case Len(strAry(0))
                Case 23
                    i420mA = Mid(strAry(0), 7, 1) : sysdb = Mid(strAry(0), 4, 1)
                    ' This shifts the position history before PosiCode is overwritten, so pop1
                    ' holds the previous tick's code.
                    pop4 = pop3 : pop3 = pop2 : pop2 = pop1 : pop1 = PosiCode
                    ' The position code is the 17th character plus one, so '4' gives PosiCode 5
                    ' and '8' gives 9.
                    PosiCode = Val(Mid(strAry(0), 17, 1)) + 1
                    Dim Ren As String = Mid(strAry(0), 15, 1)
                    Bat = Mid(strAry(0), 20, 1)
                    charge = Mid(strAry(0), 5, 1)
                    Astandby = Mid(strAry(0), 16, 1)
                    ' And binds tighter than Or, so the terminal flag counts only when PosiCode is
                    ' not 8, while charge, Bat and Ren count alone. The lines below write text and
                    ' image in order, so when several flags are set the high-voltage message,
                    ' written last, wins.
                    If Astandby = "1" And PosiCode <> 8 Or charge = "1" Or Bat = "1" Or Ren = "1" Then
                        GB_ILL.ForeColor = Color.Red
                        If Bat = "1" Then GB_ILL.Text = "Low Battery" : PictureBox1.Image = System.Drawing.Image.FromFile(AppPath & "bl.gif") '电池电量不足	
                        If (Astandby = "1" And PosiCode <> 8) Or charge = "1" Then PictureBox1.Image = System.Drawing.Image.FromFile(AppPath & "coer.gif") : GB_ILL.Text = "Warning! Wrong Terminal"
                        If Ren = "1" Then GB_ILL.Text = "Dangerous! Hi-Voltage!" : PictureBox1.Image = System.Drawing.Image.FromFile(AppPath & "vo.gif") '接线端撤掉警告		
                        err = True
                    Else
                        GB_ILL.ForeColor = Color.Black : PictureBox1.Image = System.Drawing.Image.FromFile(errimpact) : GB_ILL.Text = errstr
                        err = False
                    End If
                    ' A reading is handled only when element 2 is non-empty. PosiCode 9 goes to
                    ' squsub; other codes need elements 1 and 3 to be exactly 16 characters, or
                    ' the tick just sends the next query.
                    Select Case strAry(2)
                        Case Is <> ""
                            If PosiCode = 9 Then
                                Call squsub()
                            Else
                                Select Case True
                                    Case Len(strAry(1)) <> 16, Len(strAry(3)) <> 16
                                        GoTo jl1
                                    Case Else
                                        ' Env takes three characters from position 12 of element 4
                                        ' and is compared with CEL and FAR below.
                                        Env = Mid(strAry(4), 12, 3)
                                        ' For these Imode2 values element 1 is the primary
                                        ' reading; for any other value the two channels swap. The
                                        ' range exponents come from the last four characters of
                                        ' elements 2 and 4, read with Val.
                                        If Imode2 = "None" Or Imode2 = "" Or Imode2 = "Square" Or Imode2 = "Env" Then
                                            ValueRec1 = Val(strAry(1))
                                            ValueRec2 = Val(strAry(3))
                                            range1 = Val(Microsoft.VisualBasic.Right(strAry(2), 4))
                                            range2 = Val(Microsoft.VisualBasic.Right(strAry(4), 4))
                                        Else
                                            ValueRec2 = Val(strAry(1))
                                            ValueRec1 = Val(strAry(3))
                                            range2 = Val(Microsoft.VisualBasic.Right(strAry(2), 4))
                                            range1 = Val(Microsoft.VisualBasic.Right(strAry(4), 4))
                                        End If
                                        ' Auto ranging waits one tick: the first tick with autook3
                                        ' False only sets it and blanks the display. Turning Auto1
                                        ' off clears it, so re-enabling waits again.
                                        If Auto1 Then
                                            If autook3 Then
                                                ' These mode and range pairs get fixed formats and
                                                ' prefixes instead of the CheckFormat and
                                                ' CheckMultiplier results.
                                                If range1 = -4 And Imode1 = "mV" Then
                                                    Format1 = "0000.0" : Multiplier1 = "m"
                                                ElseIf range1 = -7 And Imode1 = "uA" Then
                                                    Format1 = "0000.0" : Multiplier1 = "u"
                                                ElseIf range1 = -1 And (Imode1 = "ACV" Or Imode1 = "DCV") Then
                                                    Format1 = "0000.0" : Multiplier1 = ""
                                                ElseIf range1 = -7 And Imode1 = "C" Then
                                                    Format1 = "0000.0" : Multiplier1 = "u"
                                                ElseIf range1 = -10 And Imode1 = "C" Then
                                                    Format1 = "0000.0" : Multiplier1 = "n"
                                                Else
                                                    Format1 = CheckFormat(range1)
                                                    Multiplier1 = CheckMultiplier(range1)
                                                End If
                                            Else
                                                autook3 = True : gtime = True
                                                TextBox1.Text = "" : LB_unit1.Text = "" : TextBox2.Text = "" : LB_unit2.Text = "" : Lab1.Text = "" : Lab2.Text = ""
                                            End If
                                        Else
                                            autook3 = False
                                        End If
                                        ' The received value is divided by Exponent of the chosen
                                        ' prefix before it is formatted.
                                        ValueDisp1 = ValueRec1 / Exponent(Multiplier1)
                                        '*User defined
                                        If PosiCode = 8 And (Function1 = ";4-20mA" Or Function1 = ";0-20mA") Then ValueDisp1 = ValueRec1 : Format1 = "000.00" : If ValueDisp1 >= 1000 Then Format1 = "0000.0"
                                        TextBox1.Text = Format(ValueDisp1, Format1)
                                        ' With PosiCode 5, a range other than 2.1000 V in either
                                        ' decimal style, and Imode2 not None, a received 1 is
                                        ' shown as '-1-' and its unit is left blank below.
                                        If PosiCode = 5 And CB_Range1.Text <> "2.1000 V" And CB_Range1.Text <> "2,1000 V" And Imode2 <> "None" Then
                                            If ValueRec1 = 1 Then TextBox1.Text = "-1-"
                                        End If
                                        If gtime = False Then
                                            LB_unit1.Text = Multiplier1 & Unit1
                                            If PosiCode = 8 And Unit1 = "%" Then LB_unit1.Text = Unit1
                                            If PosiCode = 5 And CB_Range1.Text <> "2.1000 V" And CB_Range1.Text <> "2,1000 V" And Imode2 <> "None" Then LB_unit1.Text = ""
                                        Else
                                            TextBox1.Text = "" : LB_unit1.Text = "" : TextBox2.Text = "" : LB_unit2.Text = "" : Lab1.Text = "" : Lab2.Text = ""
                                        End If
                                        If Auto2 Then
                                            If autook4 Then
                                                ' CEL or FAR readings drop the prefix and set a
                                                ' degree unit, with the degree sign only when
                                                ' windows32 is set. UpdateRange2 runs only while
                                                ' valuerang is False, and valuerang is cleared
                                                ' afterwards, so a True value skips just one call.
                                                If Env = "CEL" Or Env = "FAR" Then
                                                    Multiplier2 = ""
                                                    If valuerang = False Then
                                                        If Env = "CEL" Then
                                                            If windows32 Then Unit2 = "°C" Else Unit2 = "C"
                                                        Else
                                                            If windows32 Then Unit2 = "°F" Else Unit2 = "F"
                                                        End If
                                                        UpdateRange2("Env")
                                                    End If
                                                    valuerang = False : Format2 = "0000.0"
                                                Else
                                                    Format2 = CheckFormat(range2)
                                                    Multiplier2 = CheckMultiplier(range2)
                                                    ' The grouping is index 5, index 4, or PosiCode 5
                                                    ' with index 3 or 4; in every case range2 must also
                                                    ' be -4 for the milli prefix to be forced.
                                                    If (CB_Mode2.SelectedIndex = 5 Or CB_Mode2.SelectedIndex = 4 Or PosiCode = 5 And (CB_Mode2.SelectedIndex = 3 Or CB_Mode2.SelectedIndex = 4)) And range2 = -4 Then Format2 = "0000.0" : Multiplier2 = "m"
                                                End If
                                            Else
                                                autook4 = True : gtime = True
                                                TextBox1.Text = "" : LB_unit1.Text = "" : TextBox2.Text = "" : LB_unit2.Text = "" : Lab1.Text = "" : Lab2.Text = ""
                                            End If
                                        Else
                                            autook4 = False
                                        End If
                                        ' With Imode2 None in the same PosiCode 5 case, only the
                                        ' exact values 1 and 100 are written; any other value
                                        ' leaves TextBox2 as it was.
                                        If PosiCode = 5 And CB_Range1.Text <> "2.1000 V" And CB_Range1.Text <> "2,1000 V" And Imode2 = "None" Then
                                            If ValueRec2 = 1 Then TextBox2.Text = "-1-"
                                            If ValueRec2 = 100 Then TextBox2.Text = "-100-"
                                        Else
                                            ' Any sysdb other than '0' forces two decimals,
                                            ' matching the dBm or dBV unit chosen below for 'M'
                                            ' and 'V'.
                                            ValueDisp2 = ValueRec2 / Exponent(Multiplier2) : If sysdb <> "0" Then Format2 = "000.00"
                                            TextBox2.Text = Format(ValueDisp2, Format2)
                                        End If
                                        ' The ±9.9E+37 text marks an overload. Because the
                                        ' channels may be swapped, 'OL' goes to whichever box
                                        ' showed that element.
                                        If InStr(strAry(3), "+9.90000000E+37") > 0 Then
                                            If Imode2 <> "None" And Imode2 <> "" And Imode2 <> "Square" And Imode2 <> "Env" Then TextBox1.Text = "OL" Else TextBox2.Text = "OL"
                                        ElseIf InStr(strAry(3), "-9.90000000E+37") > 0 Then
                                            If Imode2 <> "None" And Imode2 <> "" And Imode2 <> "Square" And Imode2 <> "Env" Then TextBox1.Text = "-OL" Else TextBox2.Text = "-OL"
                                        End If
                                        If InStr(strAry(1), "+9.90000000E+37") > 0 Then
                                            If Imode2 <> "None" And Imode2 <> "" And Imode2 <> "Square" And Imode2 <> "Env" Then TextBox2.Text = "OL" Else TextBox1.Text = "OL"
                                        ElseIf InStr(strAry(1), "-9.90000000E+37") > 0 Then
                                            If Imode2 <> "None" And Imode2 <> "" And Imode2 <> "Square" And Imode2 <> "Env" Then TextBox2.Text = "-OL" Else TextBox1.Text = "-OL"
                                        End If
                                        ' Marker texts are centred, while numbers stay
                                        ' right-aligned.
                                        If TextBox1.Text = "-1-" Then
                                            TextBox1.TextAlign = ContentAlignment.MiddleCenter
                                        Else
                                            TextBox1.TextAlign = ContentAlignment.MiddleRight
                                        End If
                                        If TextBox2.Text = "-1-" Or TextBox2.Text = "-100-" Then
                                            TextBox2.TextAlign = ContentAlignment.MiddleCenter
                                        Else
                                            TextBox2.TextAlign = ContentAlignment.MiddleRight
                                        End If
                                        If gtime = False Then
                                            LB_unit2.Text = Multiplier2 & Unit2
                                            If sysdb = "M" Then LB_unit2.Text = "dBm"
                                            If sysdb = "V" Then LB_unit2.Text = "dBV"
                                        Else
                                            TextBox1.Text = "" : LB_unit1.Text = "" : TextBox2.Text = "" : LB_unit2.Text = "" : Lab1.Text = "" : Lab2.Text = ""
                                        End If
                                End Select
                            End If
                            ' syscf is recomputed on every parsed reading and drives the
                            ' every-other-tick skip at the top.
                            syscf = False
                            If PosiCode = 6 Then syscf = True
                            If gtime Then
                                TextBox1.Text = "" : LB_unit1.Text = "" : TextBox2.Text = "" : LB_unit2.Text = "" : Lab1.Text = "" : Lab2.Text = ""
                            End If
                            ' auto_sub runs only on ticks that show a reading. gtime is then
                            ' cleared, so the next reading shows its units.
                            If gtime = False Then Call auto_sub()
                            gtime = False
                            ' These prefix and unit combinations blank the display and set gtime.
                            ' The next reading is therefore blanked too, because gtime is tested
                            ' before it is reset.
                            If LB_unit1.Text = "kV" Or LB_unit1.Text = "kA" Or LB_unit1.Text = "nΩ" Or LB_unit1.Text = "MV" Or LB_unit2.Text = "k°C" Or LB_unit2.Text = "kC" Or LB_unit2.Text = "k°F" Or LB_unit2.Text = "kF" Then
                                gtime = True
                                TextBox1.Text = "" : LB_unit1.Text = "" : TextBox2.Text = "" : LB_unit2.Text = "" : Lab1.Text = "" : Lab2.Text = ""
                            End If
                            If PosiCode <> 9 Then
                                ' Labels and colours follow the same Imode2 test as the channel
                                ' swap, so 'Primary' stays on the box holding the primary value.
                                If Imode2 <> "None" And Imode2 <> "" And Imode2 <> "Square" And Imode2 <> "Env" Then
                                    Label1.Text = "Secondary" : TextBox2.BackColor = Color.Yellow : TextBox1.BackColor = Color.PaleTurquoise
                                    Label4.Text = "Primary"
                                Else
                                    Label4.Text = "Secondary" : Label1.Text = "Primary"
                                    TextBox1.BackColor = Color.Yellow : TextBox2.BackColor = Color.PaleTurquoise
                                End If
                            End If
                            ' sec3 blanks five ticks in a row: on ticks one to four, sec3time
                            ' counts up and jl1 skips UpdateDisplay. The fifth tick clears sec3
                            ' and sec3time and continues.
                            If sec3 Then
                                TextBox1.Text = "" : LB_unit1.Text = "" : TextBox2.Text = "" : LB_unit2.Text = "" : Lab1.Text = "" : Lab2.Text = ""
                                ValueDisp2 = 0 : ValueDisp1 = 0 : sec3time += 1
                                If sec3time = 5 Then sec3 = False : sec3time = 0 Else GoTo jl1
                            End If
                            ' A single odd entry in the history is replaced, e.g. pop1..pop4 =
                            ' 3,3,5,3 becomes 3,3,3,3.
                            If pop4 <> pop3 And pop1 = pop2 And pop1 = pop4 Then pop3 = pop1
                            Call UpdateDisplay()
                    End Select
            End Select
        End If
jl1:
        ' The query is written only after parsing, so its reply is read by a later tick. The query
        ' used for codes other than 9 asks for five replies in the order the parser expects:
        ' status in element 0, values in 1 and 3, and range fields in 2 and 4.
        If PosiCode = 9 Then AxMSComm1.Output = "STAT?;SOUR?;STAT?;LLO" & vbCrLf Else AxMSComm1.Output = "STAT?;FETC?;CONF?;FETC? @2;CONF? @2;LLO" & vbCrLf
klj:
        ' Every path that polls, or that one skips, flips syscf1 here, and this sets the phase of
        ' the syscf skip.
        syscf1 = Not syscf1
kl11:
        ' sec1time is reset on every path except the early Exit Sub ones.
        sec1time = 0
    End Sub

    ' Lets the form's pending UI work run before the poll.
    Private Sub uitimer()
        Application.DoEvents()
    End Sub

End Class
