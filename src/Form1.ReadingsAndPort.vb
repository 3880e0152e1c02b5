' Drives the serial link to the meter and turns its replies into what the form shows. Choosing a
' COM port reopens the MSComm control and calls CheckMeter. CheckMeter queries the meter, reads
' its mode code and identity line, sets shared flags (system99, PosiCode, gtime, loopkey, posiok
' and others), sends the next batch of queries and returns 1, 2 or 3. auto_sub and squsub then
' work from the reply text held in strAry. auto_sub fills the range captions Lab1 and Lab2 for
' auto or fixed ranges. squsub turns the square-wave reply into the frequency selection, the duty
' slider and the duty or pulse-width text, skipping its parsing for one call whenever valuesqu is
' True.
Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic
Imports System.Drawing


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "CP-2030 Sub and Function"

    '----- Sub for Auto Range -----
    Private Sub auto_sub()
        ' A statement that raises an error is skipped and execution continues with the next one,
        ' so a failing conversion or a missing reply field only drops that one statement.
        On Error Resume Next
        ' Nothing is updated at PosiCode 9, the position for which CheckMeter sends its separate
        ' SOUR? query set.
        If PosiCode <> 9 Then
            ' gtime blanks every reading and caption first; CheckMeter sets it on every answered
            ' connect attempt.
            If gtime Then
                TextBox1.Text = ""
                LB_unit1.Text = ""
                TextBox2.Text = ""
                LB_unit2.Text = ""
                Lab1.Text = ""
                Lab2.Text = ""
            End If
            If CB_Range1.Text = "Auto" Then
                ' autook is False on the first pass after switching to Auto, so the caption is
                ' first filled on the following pass; any fixed range clears autook again.
                If autook Then
                    ' With a secondary mode other than None, empty, Square or Env, the value comes
                    ' from strAry(4) and takes the unit already in LB_unit1; otherwise it comes
                    ' from strAry(2) with Multiplier1 and Unit1.
                    If Imode2 <> "None" And Imode2 <> "" And Imode2 <> "Square" And Imode2 <> "Env" Then
                        ' Up to 14 characters are taken starting at the first space; Val ignores
                        ' that leading space.
                        Dim c1 As Long = InStr(strAry(4), " ")
                        Dim c2 As String = Mid(strAry(4), c1, 14)
                        Dim c3 As Long
                        ' In European mode the decimal point becomes a comma before the
                        ' culture-aware CType conversion; the other branch uses Val, which always
                        ' reads a point.
                        If Europe Then
                            c2 = Replace(c2, ".", ",")
                            ' c3 is a Long, so the quotient is rounded to a whole number before
                            ' display, half to even: 2.5 shows as 2 and 3.5 as 4.
                            c3 = CType(c2, Double) / Math.Exponent(Multiplier1)
                        Else
                            c3 = Val(c2) / Math.Exponent(Multiplier1)
                        End If
                        Lab1.Text = CStr(c3) & " " & LB_unit1.Text
                    Else
                        Dim c1 As Long = InStr(strAry(2), " ")
                        ' Here the substring is first normalised through Val to a plain number,
                        ' before the optional comma swap.
                        Dim c2 As String = CStr(Val(Mid(strAry(2), c1, 14)))
                        Dim c3 As Long
                        If Europe Then
                            c2 = Replace(c2, ".", ",")
                            c3 = CType(c2, Double) / Math.Exponent(Multiplier1)
                        Else
                            c3 = Val(c2) / Math.Exponent(Multiplier1)
                        End If
                        Lab1.Text = CStr(c3) & " " & Multiplier1 & Unit1
                        ' A kilovolt range gets no caption at all.
                        If (Multiplier1 = "k" And Unit1 = "V") Then
                            Lab1.Text = ""
                        End If
                        ' At PosiCode 8 the unit is forced to amperes, keeping the multiplier.
                        If PosiCode = 8 Then
                            Lab1.Text = CStr(c3) & " " & Multiplier1 & "A"
                        End If
                    End If
                    Lab1.Visible = True
                End If
                autook = True
            Else
                autook = False
                Lab1.Visible = True
                ' For a fixed range the caption is the whole-number part of the range text plus
                ' its unit. For example, "20.000 mV" gives Val 20, Fix 20 and Str " 20", so the
                ' caption is " 20 mV", since Str keeps a leading space for positive numbers.
                Dim c1 As Long = InStr(CB_Range1.Text, " ")
                Dim d As String = Mid(CB_Range1.Text, c1 + 1)
                Dim c As String = Str(Fix(Val(VB.Left(CB_Range1.Text, c1 - 1))))
                Lab1.Text = c & " " & d
                ' Truncation would show 2.1000 V as 2 V, so that range is written out explicitly
                ' in both decimal styles.
                If PosiCode = 5 And CB_Range1.Text = "2.1000 V" Then
                    Lab1.Text = "2.1 V"
                End If
                If PosiCode = 5 And CB_Range1.Text = "2,1000 V" Then
                    Lab1.Text = "2,1 V"
                End If
                ' At PosiCode 6 a fixed-range caption survives only when Imode1 is "C".
                If PosiCode = 6 And Imode1 <> "C" Then
                    Lab1.Text = ""
                End If
            End If
            ' This runs after both branches: at PosiCode 5 with a secondary mode other than None,
            ' only the 2.1 V range keeps a caption.
            If PosiCode = 5 And CB_Range1.Text <> "2.1000 V" And CB_Range1.Text <> "2,1000 V" And Imode2 <> "None" Then
                Lab1.Text = ""
            End If

            ' The secondary caption mirrors the primary one, with strAry(2) and strAry(4) swapped
            ' and Multiplier2/Unit2 used, but only for frequency and pulse-width modes; autook1
            ' plays the part of autook.
            If (CB_Mode2.Text = "Frequency" Or CB_Mode2.Text = "Pulse_Width_(+)" Or CB_Mode2.Text = "Pulse_Width_(-)") And CB_Range2.Text = "Auto" Then
                If autook1 Then
                    If Imode2 <> "None" And Imode2 <> "" And Imode2 <> "Square" And Imode2 <> "Env" Then
                        Dim c1 As Long = InStr(strAry(2), " ")
                        Dim c2 As String = Mid(strAry(2), c1, 14)
                        Dim c3 As Long
                        If Europe Then
                            c2 = Replace(c2, ".", ",")
                            c3 = CType(c2, Double) / Math.Exponent(Multiplier2)
                        Else
                            c3 = Val(c2) / Math.Exponent(Multiplier2)
                        End If
                        Lab2.Text = CStr(c3) & " " & LB_unit2.Text
                    Else
                        Dim c1 As Long = InStr(strAry(4), " ")
                        Dim c2 As String = CStr(Val(Mid(strAry(4), c1, 14)))
                        Dim c3 As Long
                        If Europe Then
                            c2 = Replace(c2, ".", ",")
                            c3 = CType(c2, Double) / Math.Exponent(Multiplier2)
                        Else
                            c3 = Val(c2) / Math.Exponent(Multiplier2)
                        End If
                        Lab2.Text = CStr(c3) & " " & Multiplier2 & Unit2
                    End If
                    Lab2.Visible = True
                End If
                autook1 = True
            ElseIf (CB_Mode2.SelectedIndex = 1 Or CB_Mode2.SelectedIndex = 4 Or CB_Mode2.SelectedIndex = 5 Or CB_Mode2.Text = "Pulse_Width_(+)" Or CB_Mode2.Text = "Pulse_Width_(-)") And CB_Range2.Text <> "Auto" And CB_Range2.Text <> "None" And CB_Range2.Text <> "Fahrenheit" And CB_Range2.Text <> "Celsius" Then
                Lab2.Visible = True
                Dim c1 As Long = InStr(CB_Range2.Text, " ")
                Dim d As String = Mid(CB_Range2.Text, c1 + 1)
                ' Unlike the primary branch, the left part keeps the separating space; Val ignores
                ' it, so the number is the same.
                Dim c As String = Str(Fix(Val(VB.Left(CB_Range2.Text, c1))))
                Lab2.Text = c & " " & d
            Else
                ' Any other secondary mode clears the caption.
                Lab2.Text = ""
            End If

        End If
    End Sub

    ''' <summary>
    ''' Field 1 of the comma-split strAry(1) is used as the frequency and field 2 as the duty in
    ''' percent.
    ''' </summary>
    Private Sub squsub()
        On Error Resume Next
        If valuesqu = False Then
            squ = strAry(1).split(",")
            ' The last four characters of each field go through Val to CheckFormat and
            ' CheckMultiplier; Format1 is then overwritten with "00.000", so only Format2 keeps
            ' the computed pattern.
            squexp1 = Val(VB.Right(squ(1), 4))
            squexp2 = Val(VB.Right(squ(2), 4))
            Format1 = CheckFormat(squexp1)
            Format2 = CheckFormat(squexp2)
            ValueRec2 = Val(squ(2))
            ValueRec1 = Val(squ(1))
            Multiplier2 = CheckMultiplier(squexp2)
            ValueDisp2 = ValueRec2
            Format1 = "00.000"
            ' When key is True every display update is skipped; otherwise the frequency is shown
            ' unless the output program is chosen or valuefer is set.
            If key = False Then
                If RB_OutProgram.Checked = False And valuefer = False Then
                    TextBox2.Text = CStr(ValueRec1)

                    ' The frequency list is left alone while it is open. Each listed frequency
                    ' maps to its position, from 0.5 Hz at 0 up to 4800 Hz at 27, and any other
                    ' value leaves the selection unchanged.
                    If CB_Mode2.DroppedDown = False Then
                        Select Case ValueRec1
                            Case 0.5
                                CB_Mode2.SelectedIndex = 0
                            Case 1
                                CB_Mode2.SelectedIndex = 1
                            Case 2
                                CB_Mode2.SelectedIndex = 2
                            Case 5
                                CB_Mode2.SelectedIndex = 3
                            Case 10
                                CB_Mode2.SelectedIndex = 4
                            Case 15
                                CB_Mode2.SelectedIndex = 5
                            Case 20
                                CB_Mode2.SelectedIndex = 6
                            Case 25
                                CB_Mode2.SelectedIndex = 7
                            Case 30
                                CB_Mode2.SelectedIndex = 8
                            Case 40
                                CB_Mode2.SelectedIndex = 9
                            Case 50
                                CB_Mode2.SelectedIndex = 10
                            Case 60
                                CB_Mode2.SelectedIndex = 11
                            Case 75
                                CB_Mode2.SelectedIndex = 12
                            Case 80
                                CB_Mode2.SelectedIndex = 13
                            Case 100
                                CB_Mode2.SelectedIndex = 14
                            Case 120
                                CB_Mode2.SelectedIndex = 15
                            Case 150
                                CB_Mode2.SelectedIndex = 16
                            Case 200
                                CB_Mode2.SelectedIndex = 17
                            Case 240
                                CB_Mode2.SelectedIndex = 18
                            Case 300
                                CB_Mode2.SelectedIndex = 19
                            Case 400
                                CB_Mode2.SelectedIndex = 20
                            Case 480
                                CB_Mode2.SelectedIndex = 21
                            Case 600
                                CB_Mode2.SelectedIndex = 22
                            Case 800
                                CB_Mode2.SelectedIndex = 23
                            Case 1200
                                CB_Mode2.SelectedIndex = 24
                            Case 1600
                                CB_Mode2.SelectedIndex = 25
                            Case 2400
                                CB_Mode2.SelectedIndex = 26
                            Case 4800
                                CB_Mode2.SelectedIndex = 27
                        End Select
                    End If
                End If
                ' valuefer holds off the frequency update for one reply only.
                valuefer = False
                If mous = False Then
                    ' Duty percent is mapped onto a 0 to 256 slider scale: 50 % gives 128 and 25 %
                    ' gives 64, and Convert.ToInt32 rounds halves to even.
                    TrackBar0.Value = Convert.ToInt32(ValueRec2 * 256 / 100)
                    NumericUpDown0.Value = TrackBar0.Value
                    If CB_Range2.SelectedIndex = 0 Then
                        TextBox1.Text = Format(ValueDisp2, Format1)
                    Else
                        SetFreqFormat()
                        ' Pulse width in ms is the period (1 / Range2) times the slider fraction
                        ' times 1000, cut to 1/freqlong steps by Fix. For example, Range2 "50"
                        ' with slider 128 gives 1/50 × 0.5 × 1000 = 10 ms.
                        TextBox1.Text = Format(Fix(1 / Val(Range2) * TrackBar0.Value / 256 * 1000 * freqlong) / (freqlong), FreqFormat)
                    End If
                End If
            End If
        End If
        ' Units are set on every call, even when the parsing above was skipped.
        LB_unit2.Text = "Hz"

        If CB_Range2.SelectedIndex = 0 Then
            LB_unit1.Text = "%"
        Else
            LB_unit1.Text = "ms"
        End If

        ' Clearing valuesqu here means a skip requested elsewhere lasts for exactly one call.
        valuesqu = False
    End Sub

#End Region

    Private Sub CB_COM_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_COM.SelectedIndexChanged
        On Error Resume Next
        ' GTL goes out on the port still open from the previous selection, unless the last connect
        ' was flagged as failed.
        If comfailed = False Then
            AxMSComm1.Output = "GTL" & vbCrLf
        End If
        comfailed = False
        AxMSComm1.PortOpen = False
        ' List index 0 is COM1, index 1 is COM2 and so on; the port runs at 9600 baud, no parity,
        ' 8 data bits and 1 stop bit.
        AxMSComm1.CommPort = CB_COM.SelectedIndex + 1
        AxMSComm1.Settings = "9600,n,8,1"
        AxMSComm1.PortOpen = True
        ' Connected receives 1 for a recognised meter, 2 for no answer or an unknown mode, and 3
        ' when the port is not open.
        Connected = CheckMeter("99")
        offlink = 3
        ' The fourth tab is removed only for a meter that is not system99, and only once: onlyone
        ' stops later port changes from removing whichever page has moved up to index 3.
        If system99 = False And onlyone = False Then
            TabControl1.TabPages.Remove(TabControl1.TabPages(3))
            TabControl1.SelectedIndex = 0
            onlyone = True
        End If
    End Sub

    ''' <summary>
    ''' Returns 1 for mode code 98 or 99 with a complete identity line. Returns 2 for an empty
    ''' reply, a reply holding an asterisk, another mode code, or an identity query that gives up.
    ''' Returns 3 when the port is closed.
    ''' </summary>
    Private Function CheckMeter(ByVal str As String) As Integer
        On Error Resume Next
        If AxMSComm1.PortOpen Then
            WaitSecond(0.1)
            Dim com As String
            ' Reading before writing discards anything left in the receive buffer, so the next
            ' read holds only the answer to this query.
            com = AxMSComm1.Input()
            AxMSComm1.Output = "CAL:READ? 9A;STAT?;CAL:MOD?;LLO" & vbCrLf
            WaitSecond(0.3)
            com = AxMSComm1.Input()
            ' An empty reply or one containing an asterisk counts as no meter, and all readings
            ' and captions are cleared.
            If com = "" Or InStr(com, "*") > 0 Then
                one = False
                gtime = True
                TextBox1.Text = ""
                LB_unit1.Text = ""
                TextBox2.Text = ""
                LB_unit2.Text = ""
                Lab1.Text = ""
                Lab2.Text = ""
                Return 2
            End If

            ' The reply is read by fixed character positions: 32-33 give the mode code, 4 gives
            ' cfonly, and 23 gives PosiCode minus one, so a digit 8 there makes PosiCode 9.
            Dim ckmod As String = Mid(com, 32, 2)
            cfonly = Val(Mid(com, 4, 1))
            PosiCode = Val(Mid(com, 23, 1)) + 1
            com = AxMSComm1.Input()
            ' *IDN? is asked at most five times, 0.2 s apart. A meter that has not given one whole
            ' line by then, or a port that was lost, counts as no meter.
            Dim tries As Integer
            If ckmod = "98" Then

                Do
                    tries = tries + 1 : If tries > 5 Then Return 2
                    com = AxMSComm1.Input()
                    AxMSComm1.Output = "*IDN?" & ";LLO" & vbCrLf
                    WaitSecond(0.2)
                    com = AxMSComm1.Input()
                Loop While com = "" Or Strings.Right(com, 1) <> vbLf Or InStr(com, vbLf) <> Len(com)

                ' The *IDN? reply is split on commas, with field 2 taken as the serial number;
                ' under the title "USB DMM" that title replaces the first two fields.
                Dim CntNum() As String = com.Split(",")
                If Me.Text <> "USB DMM" Then
                    Instrument = CntNum(0) & " " & CntNum(1) & ", S/N: " & CntNum(2)
                Else
                    Instrument = Me.Text & ", S/N: " & CntNum(2)
                End If
                com = AxMSComm1.Input()
                ' This starts the next exchange, asking for status, readings and configuration for
                ' both displays; the function returns without waiting for that answer.
                AxMSComm1.Output = "SYST:TENV 1;STAT?;FETC?;CONF?;FETC? @2;CONF? @2" & vbCrLf


                ' system99 False marks a mode-98 meter, and CB_COM uses it to decide whether to
                ' remove the fourth tab.
                system99 = False
                gtime = True
                loopkey = True
                loopkey1 = True
                posiok = True
                UpdateDisplay()
                TextBox1.Text = ""
                LB_unit1.Text = ""
                TextBox2.Text = ""
                LB_unit2.Text = ""
                Lab1.Text = ""
                Lab2.Text = ""
                one = False
                Return 1
            ElseIf ckmod = "99" Then

                Do
                    tries = tries + 1 : If tries > 5 Then Return 2
                    com = AxMSComm1.Input()
                    AxMSComm1.Output = "*IDN?" & ";LLO" & vbCrLf
                    WaitSecond(0.2)
                    com = AxMSComm1.Input()
                Loop While com = "" Or Strings.Right(com, 1) <> vbLf Or InStr(com, vbLf) <> Len(com)

                Dim CntNum() As String = com.Split(",")
                If Me.Text <> "USB DMM" Then
                    Instrument = CntNum(0) & " " & CntNum(1) & ", S/N: " & CntNum(2)
                Else
                    Instrument = Me.Text & ", S/N: " & CntNum(2)
                End If
                com = AxMSComm1.Input()
                ' At PosiCode 9 a different query set is sent and tenv is set; auto_sub does
                ' nothing at that position.
                If PosiCode = 9 Then
                    tenv = True
                    AxMSComm1.Output = "STAT?;SOUR?;STAT?" & vbCrLf
                    TextBox1.Text = ""

                Else
                    AxMSComm1.Output = "SYST:TENV 1;STAT?;FETC?;CONF?;FETC? @2;CONF? @2" & vbCrLf
                End If

                system99 = True
                gtime = True
                posiok = True
                loopkey = True
                loopkey1 = True
                ' posi is cleared only for PosiCode 9.
                If PosiCode = 9 Then
                    posi = False
                End If
                UpdateDisplay()
                TextBox1.Text = ""
                LB_unit1.Text = ""
                TextBox2.Text = ""
                LB_unit2.Text = ""
                Lab1.Text = ""
                Lab2.Text = ""
                one = False
                Return 1
            Else
                one = False
                gtime = True
                TextBox1.Text = ""
                LB_unit1.Text = ""
                TextBox2.Text = ""
                LB_unit2.Text = ""
                Lab1.Text = ""
                Lab2.Text = ""
                Return 2
            End If

        Else
            ' With a closed port nothing is sent and no display is cleared.
            Return 3
        End If
    End Function

End Class
