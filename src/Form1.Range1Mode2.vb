' Turns the choices in the primary range box and the secondary function box into command
' fragments, display units, SI multipliers and numeric format strings. These are kept in shared
' form fields such as Range1, Unit1, Multiplier1, Format1, Config1, strRange1, Config2 and Imode2.
' The range handler builds its fields from Imode1 and the selected index, sends them through
' SetInput unless PosiCode is 9, and then calls CB_Range2_SelectedIndexChanged. UpdateMode2
' refills the secondary list and selects index 0, which raises CB_Mode2_SelectedIndexChanged; that
' handler sets Config2 and Imode2, then either rebuilds the second range list through UpdateRange2
' or just reruns the second range handler. Flag pairs such as range1mouseb with keyd, and
' mode2mouseb with keyd, block re-entry, and each caller clears the next handler's flag before
' calling it.
Option Strict Off
Option Explicit On
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "ComboBox Range"
	''' <summary>
	''' Recomputes the primary channel's range settings from Imode1 and the CB_Range1 selection. In
	''' every branch that switches on SelectedIndex, index 0 means autorange: Auto1 is set and no
	''' range number goes into Range1. Temperature instead matches on the item text.
	''' </summary>
	Private Sub CB_Range1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CB_Range1.SelectedIndexChanged
		' Returns at once when both range1mouseb and keyd are set; this handler sets range1mouseb
		' True at its end.
		If range1mouseb And keyd Then Exit Sub
		' A runtime error is skipped and the following steps still run, so a failed step can leave
		' fields at their reset values.
		On Error Resume Next
		' Resets the fields so nothing carries over from the previous mode; modes that set only
		' some fields, such as COND, D and Diode, end with an empty Range1 and Auto1 False.
		' Config1 and strRange1 are not reset here, and a SelectedIndex of -1 matches no Case and
		' keeps these defaults.
		Range1 = ""
		Multiplier1 = ""
		Unit1 = Imode1
		Format1 = ""
		Auto1 = False
		Select Case Imode1
			Case "ACV", "DCV"
                ' Each format string gives one integer digit per decade of the range so the
                ' readout keeps five digits: with range " 50" and "00.000", a reading of 12.3456
                ' shows as 12.346.
                Select Case CB_Range1.SelectedIndex
                    Case 0
                        Auto1 = True
                    Case 1
                        Range1 = " 5"
                        Format1 = "0.0000"
                    Case 2
                        Range1 = " 50"
                        Format1 = "00.000"
                    Case 3
                        Range1 = " 500"
                        Format1 = "000.00"
                    Case 4
                        Range1 = " 1000"
                        Format1 = "0000.0"
                End Select
                ' Overrides the Unit1 = Imode1 default, so both ACV and DCV display plain volts.
                Unit1 = "V"
            Case "T"
                ' Matches on item text, so the list items must read exactly "Celsius" and
                ' "Fahrenheit"; any other text leaves Range1 empty.
                Select Case CB_Range1.Text
                    Case "Celsius"
                        Range1 = " CEL"
                        ' windows32 picks the degree and ohm glyphs. Otherwise ASCII letters are
                        ' used.
                        If windows32 Then
                            Unit1 = "°C"
                        Else
                            Unit1 = "C"
                        End If
                        ' The K or J letter and the SYST:TCOM 0 or 1 suffix are picked by
                        ' CB_Mode1's index. With system99 there are four combinations at indices 1
                        ' to 4; otherwise only K, at indices 1 and 2. At other indices Celsius
                        ' keeps " CEL" while Fahrenheit leaves Range1 empty.
                        If system99 Then
                            If CB_Mode1.SelectedIndex = 1 Then Range1 = " K,CEL;SYST:TCOM 0"
                            If CB_Mode1.SelectedIndex = 2 Then Range1 = " J,CEL;SYST:TCOM 0"
                            If CB_Mode1.SelectedIndex = 3 Then Range1 = " K,CEL;SYST:TCOM 1"
                            If CB_Mode1.SelectedIndex = 4 Then Range1 = " J,CEL;SYST:TCOM 1"
                        Else
                            If CB_Mode1.SelectedIndex = 1 Then Range1 = " K,CEL;SYST:TCOM 0"
                            If CB_Mode1.SelectedIndex = 2 Then Range1 = " K,CEL;SYST:TCOM 1"
                        End If
                    Case "Fahrenheit"
                        If windows32 Then
                            Unit1 = "°F"
                        Else
                            Unit1 = "F"
                        End If
                        If system99 Then
                            If CB_Mode1.SelectedIndex = 1 Then Range1 = " K,FAR;SYST:TCOM 0"
                            If CB_Mode1.SelectedIndex = 2 Then Range1 = " J,FAR;SYST:TCOM 0"
                            If CB_Mode1.SelectedIndex = 3 Then Range1 = " K,FAR;SYST:TCOM 1"
                            If CB_Mode1.SelectedIndex = 4 Then Range1 = " J,FAR;SYST:TCOM 1"
                        Else
                            If CB_Mode1.SelectedIndex = 1 Then Range1 = " K,FAR;SYST:TCOM 0"
                            If CB_Mode1.SelectedIndex = 2 Then Range1 = " K,FAR;SYST:TCOM 1"
                        End If
                End Select
                ' Set after the inner Select, so every temperature selection, even unmatched text,
                ' uses one decimal place.
                Format1 = "0000.0"
            ' Ohm ranges split into a number and a k or M multiplier; for example, index 3 sends "
            ' 50k" and shows the reading with multiplier k and format "00.000", so 47.5 displays
            ' as 47.500.
            Case "R"
                If windows32 Then
                    Unit1 = "Ω"
                Else
                    Unit1 = "ohm"
                End If
                Select Case CB_Range1.SelectedIndex
                    Case 0
                        Auto1 = True
                    Case 1
                        Range1 = " 500"
                        Format1 = "000.00"
                    Case 2
                        Range1 = " 5k"
                        Multiplier1 = "k"
                        Format1 = "0.0000"
                    Case 3
                        Range1 = " 50k"
                        Multiplier1 = "k"
                        Format1 = "00.000"
                    Case 4
                        Range1 = " 500k"
                        Multiplier1 = "k"
                        Format1 = "000.00"
                    Case 5
                        Range1 = " 5M"
                        Multiplier1 = "M"
                        Format1 = "0.0000"
                    Case 6
                        Range1 = " 50M"
                        Multiplier1 = "M"
                        Format1 = "00.000"
                    Case 7
                        Range1 = " 500M"
                        Multiplier1 = "M"
                        Format1 = "000.00"
                End Select
            ' Capacitance always shows farads, with the n, u or m prefix matching the range
            ' suffix; index 4 (" 10u") uses "00.000" like index 1 (" 10n") because each decade
            ' restarts at the same digit layout.
            Case "C"
                Unit1 = "F"
                Select Case CB_Range1.SelectedIndex
                    Case 0
                        Auto1 = True
                    Case 1
                        Range1 = " 10n"
                        Format1 = "00.000"
                        Multiplier1 = "n"
                    Case 2
                        Range1 = " 100n"
                        Multiplier1 = "n"
                        Format1 = "000.00"
                    Case 3
                        Range1 = " 1000n"
                        Multiplier1 = "n"
                        Format1 = "0000.0"
                    Case 4
                        Range1 = " 10u"
                        Multiplier1 = "u"
                        Format1 = "00.000"
                    Case 5
                        Range1 = " 100u"
                        Multiplier1 = "u"
                        Format1 = "000.00"
                    Case 6
                        Range1 = " 1000u"
                        Multiplier1 = "u"
                        Format1 = "0000.0"
                    Case 7
                        Range1 = " 10m"
                        Multiplier1 = "m"
                        Format1 = "00.000"
                    Case 8
                        Range1 = " 100m"
                        Multiplier1 = "m"
                        Format1 = "000.00"
                End Select
            ' Conductance and the D mode use fixed units and formats with no range choice; Range1
            ' stays empty, so SetInput receives only Config1 and an empty range.
            Case "COND"
                Multiplier1 = "n"
                Unit1 = "S"
                Format1 = "000.00"
            Case "D"
                Unit1 = "V"
                Format1 = "0.0000"
            ' The two trailing spaces are part of the mode name and must match here, in the
            ' SetInput test below and in CB_Mode2_SelectedIndexChanged. This branch fills both
            ' Config1, the full configure command, and strRange1, the same command after a
            ' semicolon; Range1 stays empty, so the range reaches SetInput through strRange1.
            Case "FC x1  "
                Unit1 = "Hz"
                Select Case CB_Range1.SelectedIndex
                    Case 0
                        Auto1 = True
                        Config1 = "CONF:FREQ"
                        strRange1 = ""
                    Case 1
                        Config1 = "CONF:FREQ 100"
                        strRange1 = ";CONF:FREQ 100"
                        Format1 = "00.000"
                    Case 2
                        Config1 = "CONF:FREQ 1000"
                        strRange1 = ";CONF:FREQ 1000"
                        Multiplier1 = ""
                        Format1 = "000.00"
                    Case 3
                        Config1 = "CONF:FREQ 10k"
                        strRange1 = ";CONF:FREQ 10k"
                        Multiplier1 = "k"
                        Format1 = "0.0000"
                    Case 4
                        Config1 = "CONF:FREQ 100k"
                        strRange1 = ";CONF:FREQ 100k"
                        Multiplier1 = "k"
                        Format1 = "00.000"
                    Case 5
                        Config1 = "CONF:FREQ 1000k"
                        strRange1 = ";CONF:FREQ 1000k"
                        Multiplier1 = "k"
                        Format1 = "000.00"
                    Case 6
                        Config1 = "CONF:FREQ 10M"
                        strRange1 = ";CONF:FREQ 10M"
                        Multiplier1 = "M"
                        Format1 = "0.0000"
                End Select
                ' Mode2 is assigned only in this branch in this file;
                ' CB_Mode2_SelectedIndexChanged switches on Mode2, so this decides how that
                ' handler reads its list.
                Mode2 = "FC x1  "
            Case "FC x100"
                Unit1 = "Hz"
                ' Config1 is the same prescaler command for every index; the frequency range
                ' travels separately in strRange1, and autorange sends a bare ";CONF:FREQ".
                Select Case CB_Range1.SelectedIndex
                    Case 0
                        Auto1 = True
                        strRange1 = ";CONF:FREQ"
                        Config1 = "CONF:FCOU:PRES 100"
                    Case 1
                        Config1 = "CONF:FCOU:PRES 100"
                        strRange1 = ";CONF:FREQ 10M"
                        Multiplier1 = "M"
                        Format1 = "0.0000"
                    Case 2
                        Config1 = "CONF:FCOU:PRES 100"
                        strRange1 = ";CONF:FREQ 100M"
                        Multiplier1 = "M"
                        Format1 = "00.000"
                End Select
            Case "uA"
                Unit1 = "A"
                ' Both microamp ranges show the reading with multiplier u; the 5000u range drops
                ' one decimal ("0000.0") to fit its extra integer digit.
                Select Case CB_Range1.SelectedIndex
                    Case 0
                        Auto1 = True
                    Case 1
                        Range1 = " 500u"
                        Format1 = "000.00"
                        Multiplier1 = "u"
                    Case 2
                        Range1 = " 5000u"
                        Multiplier1 = "u"
                        Format1 = "0000.0"
                End Select
            Case "mA"
                Unit1 = "A"
                ' Astandby "1" selects the 5 and 10 ranges with no multiplier; any other value
                ' uses the 0.05 and 0.5 ranges with multiplier m.
                If Astandby = "1" Then
                    Select Case CB_Range1.SelectedIndex
                        Case 0
                            Auto1 = True
                        Case 1
                            Range1 = " 5"
                            Format1 = "0.0000"
                            Multiplier1 = ""
                        Case 2
                            Range1 = " 10"
                            Multiplier1 = ""
                            Format1 = "00.000"
                    End Select
                Else
                    ' system99 shifts the CB_Mode1 index layout: plain current ranges at indices 0
                    ' to 2 and percent variants at 3 and 4, against 0 to 1 and 2 to 3 otherwise.
                    ' Indices outside these lists keep the reset values.
                    If system99 Then
                        Select Case CB_Mode1.SelectedIndex
                            Case 0, 1, 2
                                Select Case CB_Range1.SelectedIndex
                                    Case 0
                                        Auto1 = True
                                    Case 1
                                        Range1 = " 0.05"
                                        Format1 = "00.000"
                                        Multiplier1 = "m"
                                    Case 2
                                        Range1 = " 0.5"
                                        Multiplier1 = "m"
                                        Format1 = "000.00"
                                End Select
                            Case 3, 4
                                ' Percent mode appends ";CONF:CURR:PERC" to Range1, so one
                                ' SetInput call carries both the range and the extra command;
                                ' autorange sends the suffix alone. The display switches to "%"
                                ' with no multiplier.
                                Unit1 = "%"
                                Select Case CB_Range1.SelectedIndex
                                    Case 0
                                        Auto1 = True
                                        Range1 = ";CONF:CURR:PERC"
                                    Case 1
                                        Range1 = " 0.05;CONF:CURR:PERC"
                                        Format1 = "000.00"
                                        Multiplier1 = ""
                                    Case 2
                                        Range1 = " 0.5;CONF:CURR:PERC"
                                        Multiplier1 = ""
                                        Format1 = "000.00"
                                End Select
                        End Select
                    Else
                        Select Case CB_Mode1.SelectedIndex
                            Case 0, 1
                                Select Case CB_Range1.SelectedIndex
                                    Case 0
                                        Auto1 = True
                                    Case 1
                                        Range1 = " 0.05"
                                        Format1 = "00.000"
                                        Multiplier1 = "m"
                                    Case 2
                                        Range1 = " 0.5"
                                        Multiplier1 = "m"
                                        Format1 = "000.00"
                                End Select
                            Case 2, 3
                                Unit1 = "%"
                                Select Case CB_Range1.SelectedIndex
                                    Case 0
                                        Auto1 = True
                                        Range1 = ";CONF:CURR:PERC"
                                    Case 1
                                        Range1 = " 0.05;CONF:CURR:PERC"
                                        Format1 = "000.00"
                                        Multiplier1 = ""
                                    Case 2
                                        Range1 = " 0.5;CONF:CURR:PERC"
                                        Multiplier1 = ""
                                        Format1 = "000.00"
                                End Select
                        End Select
                    End If
                End If
            Case "Diode"
                Multiplier1 = ""
                Unit1 = "V"
                Format1 = "0.0000"
            ' Any other Imode1 is split into a leading multiplier letter and a trailing unit
            ' letter; a value such as "mV" gives Multiplier1 "m" and Unit1 "V". A single-letter
            ' mode gets that letter in both fields.
            Case Else
                Multiplier1 = Microsoft.VisualBasic.Left(Unit1, 1)
                Unit1 = Microsoft.VisualBasic.Right(Unit1, 1)
                Select Case CB_Range1.SelectedIndex
                    Case 0
                        Auto1 = True
                    Case 1
                        Range1 = " 0.05"
                        Format1 = "00.000"
                    Case 2
                        Range1 = " 0.5"
                        Format1 = "000.00"
                    Case 3
                        Range1 = " 1"
                        Format1 = "0000.0"
                End Select
		End Select
		' When PosiCode is 9 nothing is sent, but the fields are still updated and the second
		' range handler still runs.
		If PosiCode <> 9 Then
			' Frequency modes send their range through strRange1 and all others through Range1.
			' Config1 is whatever was last stored, because this handler assigns it only for the
			' frequency modes.
			If Imode1 = "FC x1  " Or Imode1 = "FC x100" Then
				SetInput(Config1, strRange1)
			Else
				SetInput(Config1, Range1)
			End If
		End If
        ' Records the chosen index and marks this handler as done. It then clears range2mouseb and
        ' calls the second range handler directly, so channel 2 is recomputed against the new
        ' channel 1 settings.
        range1mouse = CB_Range1.SelectedIndex
        range1mouseb = True
		range2mouseb = False
		CB_Range2_SelectedIndexChanged(eventSender, eventArgs)
	End Sub
#End Region

#Region "Update ComboBox Mode2"
	''' <summary>
	''' Refills CB_Mode2 for the given list type and stores that type in Imode2; an unknown Type
	''' leaves the list empty.
	''' </summary>
	Private Sub UpdateMode2(ByVal Type As String)
		On Error Resume Next
		Imode2 = Type
		TextBox2.Text = ""
		LB_unit2.Text = ""
		' After Clear the selected index is -1, so setting it to 0 below counts as a change and
		' raises CB_Mode2_SelectedIndexChanged. With an empty list that assignment throws, and On
		' Error Resume Next skips it.
		CB_Mode2.Items.Clear()
		Select Case Type
			Case "FC x1  "
				CB_Mode2.Items.Add("None")
                CB_Mode2.Items.Add("Pulse_Duty_(+)")
                CB_Mode2.Items.Add("Pulse_Duty_(-)")
                CB_Mode2.Items.Add("Pulse_Width_(+)")
                CB_Mode2.Items.Add("Pulse_Width_(-)")
            Case "Some"
                CB_Mode2.Items.Add("Temperature")
                CB_Mode2.Items.Add("Frequency")
                CB_Mode2.Items.Add("Pulse_Duty_(+)")
                CB_Mode2.Items.Add("Pulse_Duty_(-)")
                CB_Mode2.Items.Add("Pulse_Width_(+)")
                CB_Mode2.Items.Add("Pulse_Width_(-)")
		' Repeats the "Some" list and adds dBm and dBV at indices 6 and 7, which the Mode2 handler
		' maps to CALC:FUNC commands.
		Case "dBm"
                CB_Mode2.Items.Add("Temperature")
			CB_Mode2.Items.Add("Frequency")
			CB_Mode2.Items.Add("Pulse_Duty_(+)")
			CB_Mode2.Items.Add("Pulse_Duty_(-)")
			CB_Mode2.Items.Add("Pulse_Width_(+)")
			CB_Mode2.Items.Add("Pulse_Width_(-)")
			CB_Mode2.Items.Add("dBm")
			CB_Mode2.Items.Add("dBV")
        Case "Square"
                ' Europe changes only the decimal separator in the first label; the list order and
                ' indices stay the same.
                If Europe Then
                    CB_Mode2.Items.Add("0,5 Hz")
                Else
                    CB_Mode2.Items.Add("0.5 Hz")
                End If
                CB_Mode2.Items.Add("1 Hz")
                CB_Mode2.Items.Add("2 Hz")
                CB_Mode2.Items.Add("5 Hz")
                CB_Mode2.Items.Add("10 Hz")
                CB_Mode2.Items.Add("15 Hz")
                CB_Mode2.Items.Add("20 Hz")
                CB_Mode2.Items.Add("25 Hz")
                CB_Mode2.Items.Add("30 Hz")
                CB_Mode2.Items.Add("40 Hz")
                CB_Mode2.Items.Add("50 Hz")
                CB_Mode2.Items.Add("60 Hz")
                CB_Mode2.Items.Add("75 Hz")
                CB_Mode2.Items.Add("80 Hz")
                CB_Mode2.Items.Add("100 Hz")
                CB_Mode2.Items.Add("120 Hz")
                CB_Mode2.Items.Add("150 Hz")
                CB_Mode2.Items.Add("200 Hz")
                CB_Mode2.Items.Add("240 Hz")
                CB_Mode2.Items.Add("300 Hz")
                CB_Mode2.Items.Add("400 Hz")
                CB_Mode2.Items.Add("480 Hz")
                CB_Mode2.Items.Add("600 Hz")
                CB_Mode2.Items.Add("800 Hz")
                CB_Mode2.Items.Add("1200 Hz")
                CB_Mode2.Items.Add("1600 Hz")
                CB_Mode2.Items.Add("2400 Hz")
                CB_Mode2.Items.Add("4800 Hz")
		Case "None"
			CB_Mode2.Items.Add("None")
		Case "Env"
			CB_Mode2.Items.Add("Temperature")
		End Select
		' Cleared before the selection so the guard at the top of CB_Mode2_SelectedIndexChanged
		' cannot skip the call raised by setting SelectedIndex.
		mode2mouseb = False
		CB_Mode2.SelectedIndex = 0
		Config2 = ""
		' And binds tighter than Or, so this reads: rest, or a type change since UpdateRange2 last
		' ran from here (tracked in IImode3), or Astandby1 differing from Astandby while PosiCode
		' and PrePosi are both 8. Otherwise only the second range handler reruns, with
		' range2mouseb cleared.
		If rest Or Imode2 <> IImode3 Or Astandby1 <> Astandby And PosiCode = 8 And PrePosi = 8 Then
			UpdateRange2(Imode2)
			IImode3 = Imode2
		Else
			range2mouseb = False
			CB_Range2_SelectedIndexChanged(Nothing, Nothing)
		End If
	End Sub
#End Region

#Region "ComboBox Mode 2"
	''' <summary>
	''' Sets Config2 and Imode2 from the secondary selection; Mode2, not Imode2, decides how the
	''' index is read. It ends like the range handler, optionally rebuilding the second range list
	''' and then forcing the second range handler.
	''' </summary>
	Private Sub CB_Mode2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CB_Mode2.SelectedIndexChanged
		' Same guard pattern as the primary range handler; mode2mouseb is set True at the end of
		' this handler, and UpdateMode2 clears it before changing the selection.
		If mode2mouseb And keyd Then Exit Sub
		On Error Resume Next
		Lab2.Visible = False
		Lab1.Visible = False
		' Outside Square, a new index (compared with gmode2, the last index seen) or posiok clears
		' both readouts and labels and sets gtime. sec3 is set when moving from index 0 to one of
		' indices 1 to 5.
		If Mode2 <> "Square" Then
			If gmode2 <> CB_Mode2.SelectedIndex Or posiok Then
				gtime = True
				TextBox1.Text = ""
				LB_unit1.Text = ""
				TextBox2.Text = ""
				LB_unit2.Text = ""
				Lab1.Text = ""
				Lab2.Text = ""
				If gmode2 = 0 And CB_Mode2.SelectedIndex > 0 And CB_Mode2.SelectedIndex < 6 Then
					sec3 = True
				End If
			End If
		End If
		' Square keeps its Config2 across selections; every other list starts from an empty
		' Config2, so an earlier secondary command is not resent.
		If Mode2 <> "Square" Then Config2 = ""
		' Function2 holds the item text after a semicolon, for example ";Frequency".
		Function2 = ";" & CB_Mode2.Text
		Select Case Mode2
			Case "FC x1  "
				Select Case CB_Mode2.SelectedIndex
					' "None" drops the secondary configuration and resends the primary frequency
					' command with strRange1, unless PosiCode or PrePosi is 9.
					Case 0
						Imode2 = "None"
						If PosiCode <> 9 And PrePosi <> 9 Then
							Config2 = ""
							Range2 = ""
							SetInput(Config1, strRange1)
						End If
					Case 1
						' Positive and negative duty share Imode2 "Pdut", and both widths share
						' "Pwid"; only Config2 tells them apart.
						Config2 = "CONF:PULS:PDUT"
						Imode2 = "Pdut"
						valuerang = True
					Case 2
						Config2 = "CONF:PULS:NDUT"
						Imode2 = "Pdut"
						valuerang = True
					Case 3
						Config2 = "CONF:PULS:PWID"
						Imode2 = "Pwid"
						valuerang = True
					Case 4
						Config2 = "CONF:PULS:NWID"
						Imode2 = "Pwid"
						valuerang = True
				End Select
			' Index 0 keeps no secondary command and resends the primary configuration; indices 1
			' to 5 put CALC:FUNC NONE in front of the secondary command.
			Case "Some"
				Select Case CB_Mode2.SelectedIndex
					Case 0
						Imode2 = "Env"
						If PosiCode <> 9 And PrePosi <> 9 Then
							SetInput(Config1, Range1)
						End If
					Case 1
						Config2 = "CALC:FUNC NONE;CONF:FREQ"
						Imode2 = "Freq"
						valuerang = True
					Case 2
						Config2 = "CALC:FUNC NONE;CONF:PULS:PDUT"
						Imode2 = "Pdut"
						valuerang = True
					Case 3
						Config2 = "CALC:FUNC NONE;CONF:PULS:NDUT"
						Imode2 = "Pdut"
						valuerang = True
					Case 4
						Config2 = "CALC:FUNC NONE;CONF:PULS:PWID"
						Imode2 = "Pwid"
						valuerang = True
					Case 5
						Config2 = "CALC:FUNC NONE;CONF:PULS:NWID"
						Imode2 = "Pwid"
						valuerang = True
				End Select
		Case "dBm"
			Select Case CB_Mode2.SelectedIndex
				Case 0
					Imode2 = "Env"
					If PosiCode <> 9 And PrePosi <> 9 Then
						SetInput(Config1, Range1)
					End If
				Case 1
					Config2 = "CALC:FUNC NONE;CONF:FREQ"
					Imode2 = "Freq"
					valuerang = True
				Case 2
					Config2 = "CALC:FUNC NONE;CONF:PULS:PDUT"
					Imode2 = "Pdut"
					valuerang = True
				Case 3
					Config2 = "CALC:FUNC NONE;CONF:PULS:NDUT"
					Imode2 = "Pdut"
					valuerang = True
				Case 4
					Config2 = "CALC:FUNC NONE;CONF:PULS:PWID"
					Imode2 = "Pwid"
					valuerang = True
				Case 5
					Config2 = "CALC:FUNC NONE;CONF:PULS:NWID"
					Imode2 = "Pwid"
					valuerang = True
				Case 6
					' The dBm command carries CB_Mode1's text when it reads AC, DC or ACDC, and no
					' suffix otherwise. The primary configuration is resent at once, without the
					' PosiCode check used for index 0.
					Select Case CB_Mode1.Text
						Case "AC"
							Config2 = "CALC:FUNC DBM,AC"
						Case "DC"
							Config2 = "CALC:FUNC DBM,DC"
						Case "ACDC"
							Config2 = "CALC:FUNC DBM,ACDC"
						Case Else
							Config2 = "CALC:FUNC DBM"
					End Select
					SetInput(Config1, Range1)
					Imode2 = "dBm"
					valuerang = True
				Case 7
					Select Case CB_Mode1.Text
						Case "AC"
							Config2 = "CALC:FUNC DBV,AC"
						Case "DC"
							Config2 = "CALC:FUNC DBV,DC"
						Case "ACDC"
							Config2 = "CALC:FUNC DBV,ACDC"
						Case Else
							Config2 = "CALC:FUNC DBV"
					End Select
					SetInput(Config1, Range1)
					Imode2 = "dBV"
					valuerang = True
            End Select
        Case "Square"
                Imode2 = "Square"
        ' "Env" leaves Imode2 as UpdateMode2 set it and Config2 empty.
        Case "Env"
        Case "None"
            Imode2 = "None"
        End Select
		' Stored for the change test at the top of the next call.
		gmode2 = CB_Mode2.SelectedIndex
        ' Same precedence as in UpdateMode2: rest, a new Imode2 compared with IImode2, or the
        ' Astandby change while PosiCode and PrePosi are 8. IImode2 is updated afterwards whether
        ' or not UpdateRange2 ran.
        If rest Or Imode2 <> IImode2 Or Astandby1 <> Astandby And PosiCode = 8 And PrePosi = 8 Then
            UpdateRange2(Imode2)
        End If
        IImode2 = Imode2
        range2mouseb = False
        CB_Range2_SelectedIndexChanged(eventSender, eventArgs)
        ' Set only after the second range handler returns, so the guard at the top stays open for
        ' the whole recompute.
        mode2mouseb = True
        mode2mouse = CB_Mode2.SelectedIndex
    End Sub
#End Region

End Class
