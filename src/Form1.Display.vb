' Keeps the form's controls in step with the meter's selected position code (PosiCode), and in
' square-wave mode drives the output's duty cycle or pulse width. When UpdateDisplay detects a
' change, it clears the readings and configuration strings. It then calls UpdateMode0 to choose
' the input or output layout and UpdateMode1 to fill the mode list, which in turn fills the range
' list through UpdateRange1. In square-wave mode the slider and numeric box share one 1–255 value:
' it is shown as a duty-cycle percentage or a frequency-scaled figure, and squf passes it to
' SetInput with a command chosen by CB_Range2. Form fields such as PrePosi, pop1–pop4, rest,
' Astandby and Astandby1 carry state between calls and decide whether a refresh runs.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class Form1
	Inherits System.Windows.Forms.Form
	
	
    'frequency
	
    '1=Connected



    Private Sub UpdateDisplay()

        ' Any failing step is skipped and the next one runs, so a failed control update or image
        ' load still lets the state reset at the end of the block take place.
        On Error Resume Next
        ' And binds tighter than Or, so this is an Or of seven groups. It is true when the
        ' position changed with both error flags clear and pop2 differing from pop1; when posiok
        ' is set; when the position changed to 9; when either loopkey flag is set; when pop4
        ' differs while pop2 and pop3 equal pop1; or when Astandby changed while staying at
        ' position 8.
        If PrePosi <> PosiCode And errordata1 = False And errordata = False And pop2 <> pop1 _
                Or posiok = True _
                Or PrePosi <> PosiCode And PosiCode = 9 Or loopkey = True Or loopkey1 = True _
                Or pop4 <> pop1 And pop2 = pop1 And pop3 = pop1 Or Astandby <> Astandby1 And _
                PosiCode = 8 And PrePosi = 8 Then

            ' The TENV command and the query line go out once and tenv is then cleared; this
            ' happens only when neither the old nor the new position is 9.
            If tenv = True And PosiCode <> 9 And PrePosi <> 9 Then
                Me.AxMSComm1.Output = "SYST:TENV 1" & vbCrLf
                Me.AxMSComm1.Output = "STAT?;FETC?;CONF?;FETC? @2;CONF? @2;LLO" & vbCrLf

                tenv = False
            End If


            Me.Lab2.Visible = False
            Me.Lab1.Visible = False
            ' Both measurement lines start with empty command and range strings, so later mode and
            ' range handlers build them from nothing.
            Config1 = ""
            Range1 = ""

            Config2 = ""
            Range2 = ""

            ' While rest is True, UpdateMode1 always rebuilds the range list, whatever IImode5
            ' holds.
            rest = True

            ' Codes 1 to 8 give the input layout with a mode name for the first line; 9 gives the
            ' square-wave output. Any other code matches no case, but the bookkeeping below still
            ' runs.
            Select Case PosiCode
                Case 1		'acv
                    Call UpdateMode0("None")
                    Call UpdateMode1("ACV")
                Case 2		'dcv
                    Call UpdateMode0("None")
                    Call UpdateMode1("DCV")
                Case 3		'mV
                    Call UpdateMode0("None")
                    Call UpdateMode1("mV")
                Case 4		'R
                    Call UpdateMode0("None")
                    Call UpdateMode1("R")
                Case 5		'Diode
                    Call UpdateMode0("None")
                    Call UpdateMode1("Diode")
                Case 6		'C
                    Call UpdateMode0("None")
                    Call UpdateMode1("C")
                Case 7		'uA
                    Call UpdateMode0("None")
                    Call UpdateMode1("uA")
                Case 8		'mA
                    Call UpdateMode0("None")
                    Call UpdateMode1("mA")
                Case 9		'Square
                    Call UpdateMode0("Square")
                    ' The image and caption are set only when err is False, but errimpact and
                    ' errstr record the path and caption in every case.
                    If err = False Then
                        PictureBox1.Image = System.Drawing.Image.FromFile(AppPath & "99square.jpg")
                    End If

                    errimpact = AppPath & "99square.jpg"

                    Mode2 = "Square"
                    IImode1 = Mode2
                    Config2 = "SQU:FREQ"
                    Imode2 = "Square"
                    Call UpdateMode2("Square")

                    If err = False Then
                        GB_ILL.Text = "Illustration (Square)"
                    End If

                    errstr = "Illustration (Square)"
                    ' Called directly so the current numeric value reaches the slider, the text
                    ' box and, through squf, SetInput.
                    Call NumericUpDown0_ValueChanged(Nothing, Nothing)
            End Select

            ' Recording the current position and copying it into pop1–pop4 makes the change tests
            ' in the condition false until one of these values moves again.
            PrePosi = PosiCode

            Astandby1 = Astandby
            errordata1 = False
            posiok = False

            gtime = True

            pop1 = PosiCode
            pop3 = pop1
            pop2 = pop1
            pop4 = pop1

            Me.TextBox1.Text = ""
            Me.LB_unit1.Text = ""

            Me.TextBox2.Text = ""
            Me.LB_unit2.Text = ""
            Me.Lab1.Text = ""
            Me.Lab2.Text = ""
            ' Cleared so that later UpdateMode1 calls rebuild ranges only when the type equals
            ' IImode5 or the standby state changed at position 8.
            rest = False
        End If
    End Sub

	''' <summary>
	''' "None" shows both input lines with their mode and range boxes. "Square" shows the output
	''' controls, relabels the first and second lines as Duty Cycle and Frequency, and disables the
	''' four run buttons. Any other value only stores Mode0.
	''' </summary>
	Private Sub UpdateMode0(ByVal Type As String)

		On Error Resume Next
		
		Mode0 = Type
		
		Select Case Type
			Case "None"
				Me.GroupBox1.Text = "Input"

				Me.GroupBox4.Enabled = True
				Me.NumericUpDown0.Visible = False
				Me.TrackBar0.Visible = False
				Me.GP_Control.Visible = False
				Me.GB_Output.Visible = False
				Me.Label1.Visible = True
				Me.TextBox1.Visible = True
				Me.TextBox1.Width = 156
				Me.Label2.Visible = True
				Me.CB_Mode1.Visible = True
				Me.Label3.Visible = True
				Me.CB_Range1.Visible = True
				Me.Label4.Visible = True
				Me.TextBox2.Visible = True
				Me.Label5.Visible = True
				Me.CB_Mode2.Visible = True
				Me.Label6.Visible = True
				Me.CB_Range2.Visible = True
				
			Case "Square"
				Me.GroupBox1.Text = "Output"
				Me.GroupBox4.Enabled = True

				' The stop handler runs as if clicked, before the buttons are disabled further
				' down.
				Me.BN_Stop_Click(Nothing, Nothing)
				
				Me.NumericUpDown0.Visible = True
				Me.TrackBar0.Visible = True
				Me.GP_Control.Visible = True
				Me.GB_Output.Visible = True
				Me.Label1.Visible = True
				Me.Label1.Text = "Duty Cycle"
				Me.TextBox1.Visible = True
				Me.TextBox1.Width = 140
				Me.Label2.Visible = False
				Me.Lab2.Visible = False
				Me.Lab1.Visible = False
				Me.CB_Mode1.Visible = False
				Me.Label3.Visible = False
				Me.CB_Range1.Visible = False
				Me.Label4.Visible = True
				Me.Label4.Text = "Frequency"
				Me.TextBox2.Visible = True
				Me.Label5.Visible = False
				Me.CB_Mode2.Visible = True
				Me.Label6.Visible = False
				Me.CB_Range2.Visible = True
				
				Me.BN_Manual.Enabled = False
				Me.BN_Clear.Enabled = False
				Me.BN_Start.Enabled = False
				Me.BN_Stop.Enabled = False
		End Select
	End Sub
	
	Private Sub TrackBar0_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar0.Scroll

        On Error Resume Next
        ' Slider movement updates the display only when Connected is 1.
        If Connected <> 1 Then Exit Sub
		
		' At index 0 the value is a duty cycle: value × 100000 / 256 is truncated by Int, then
		' divided by 1000 to keep three decimals. With 128 that gives 50000 and shows 50.000; with
		' 1 it gives 390 and shows 00.390.
		If Me.CB_Range2.SelectedIndex() = 0 Then
			Me.TextBox1.Text = VB.Format(Int(TrackBar0.Value * 100000 / 256) / 1000, "00.000")
		Else
			Call SetFreqFormat()
			' Range2 is read with Val; freqlong matches the decimals of FreqFormat, so Fix(x * freqlong)
			' / freqlong truncates to exactly the digits shown. With Range2 "10" and slider 128: 1
			' / 10 * 128 / 256 * 1000 = 50, shown as 50.000.
			Me.TextBox1.Text = VB.Format(Fix(1 / VB.Val(Range2) * TrackBar0.Value / 256 * 1000 * freqlong) / freqlong, FreqFormat)
		End If
	End Sub
	''' <summary>
	''' Thresholds are tested in ascending order and each match overwrites the last, so the highest
	''' one reached wins. With Range2 "50", the tests for 1 and 10 pass but the test for 100 fails,
	''' giving "00.000" and 1000. Values below 1 keep "0000.0" and 10.
	''' </summary>
	Private Sub SetFreqFormat()
		On Error Resume Next
		
		FreqFormat = "0000.0"
		freqlong = 10
		If VB.Val(Range2) >= 1 Then
			FreqFormat = "000.00"
			freqlong = 100
		End If
		If VB.Val(Range2) >= 10 Then
			FreqFormat = "00.000"
			freqlong = 1000
		End If
		If VB.Val(Range2) >= 100 Then
			FreqFormat = "0.0000"
			freqlong = 10000
		End If
	End Sub
	
	Private Sub TrackBar0_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TrackBar0.MouseDown
		' mous stays True only between press and release of the slider.
		mous = True
	End Sub
	
	Private Sub TrackBar0_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TrackBar0.MouseUp
		' On release the numeric box takes the slider value and squf sends it once, so dragging
		' updates only the text while the command goes out per release. Setting Value does not run
		' NumericUpDown0_ValueChanged, which is bound to Click.
		Me.NumericUpDown0.Value = Me.TrackBar0.Value
		Call squf()
		mous = False
	End Sub
	
	''' <summary>
	''' The numeric box accepts whole steps from 1 to 255, matching the /256 scaling used for the
	''' displayed value.
	''' </summary>
	Private Sub UpdateValue0()
		
		LB_unit1.Text = "%"
		Format0 = "00.000"
		Me.NumericUpDown0.Increment = 1
		Me.NumericUpDown0.Maximum = 255
		Me.NumericUpDown0.Minimum = 1
		Me.NumericUpDown0.DecimalPlaces = 5
	End Sub
	
	''' <summary>
	''' Despite its name, this handler is bound to Click; it copies the numeric value into the
	''' slider, then repeats the slider's display formula before sending it.
	''' </summary>
	Private Sub NumericUpDown0_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown0.Click
		TrackBar0.Value = Me.NumericUpDown0.Value
		
		If Me.CB_Range2.SelectedIndex() = 0 Then
			Me.TextBox1.Text = VB.Format(Int(TrackBar0.Value * 100000 / 256) / 1000, "00.000")
		Else
			Call SetFreqFormat()
			Me.TextBox1.Text = VB.Format(Fix(1 / VB.Val(Range2) * TrackBar0.Value / 256 * 1000 * freqlong) / freqlong, FreqFormat)
		End If
		Call squf()
	End Sub
	
	Private Sub squf()
		' Range index 0 selects the duty-cycle command; any other index selects pulse width. The
		' raw slider value is appended as text, so 128 gives "SQU:DCYC:DEC 128".
		If CB_Range2.SelectedIndex = 0 Then
			Config1 = "SQU:DCYC:DEC "
		Else
			Config1 = "SQU:PWID:DEC "
		End If
		SetInput(Config1, CStr(TrackBar0.Value))
		
		' valuesqu records that a square-wave value has been passed to SetInput.
		valuesqu = True
	End Sub
	
	''' <summary>
	''' Rebuilds the mode list for the given type. system99 adds the extra AC, ACDC, frequency or
	''' second thermocouple entries; windows32 chooses labels with or without the degree sign. For
	''' mA, the two percentage entries appear only when Astandby is not "1".
	''' </summary>
	Private Sub UpdateMode1(ByVal Type As String)

		On Error Resume Next

		Me.TextBox1.Text = ""
		Me.LB_unit1.Text = ""

		Mode1 = Type
		
		Me.CB_Mode1.Items.Clear()
		
		Select Case Type
			Case "ACV"
				'AC
				Me.CB_Mode1.Items.Add("AC")
			Case "DCV"
				'DCV
				Me.CB_Mode1.Items.Add("DC")
                If system99 = True Then
                    Me.CB_Mode1.Items.Add("AC")
                End If

                If system99 = True Then
                    Me.CB_Mode1.Items.Add("ACDC")
                End If

			Case "mV"
				'mV
				Me.CB_Mode1.Items.Add("DC")
				Me.CB_Mode1.Items.Add("AC")
                If system99 = True Then
                    Me.CB_Mode1.Items.Add("ACDC")
                End If
			Case "R"
				Me.CB_Mode1.Items.Add("Resistance")
				Me.CB_Mode1.Items.Add("Conductance")
				Me.CB_Mode1.Items.Add("Continuity")
			Case "Diode"
				Me.CB_Mode1.Items.Add("Diode")
                If system99 = True Then
                    Me.CB_Mode1.Items.Add("FC /  1 ")
                    Me.CB_Mode1.Items.Add("FC / 100")
                End If
			Case "C"
				Me.CB_Mode1.Items.Add("Capacitance")
                If system99 = True Then
                    Me.CB_Mode1.Items.Add("Temp.K")
                    Me.CB_Mode1.Items.Add("Temp.J")
                    If windows32 = True Then
                        Me.CB_Mode1.Items.Add("Temp.K_(0°C)")
                        Me.CB_Mode1.Items.Add("Temp.J_(0°C)")
                    Else
                        Me.CB_Mode1.Items.Add("Temp.K(0C)")
                        Me.CB_Mode1.Items.Add("Temp.J(0C)")
                    End If
                Else
                    Me.CB_Mode1.Items.Add("Temp.K")
                    If windows32 = True Then
                        Me.CB_Mode1.Items.Add("Temp.K_(0°C)")
                    Else
                        Me.CB_Mode1.Items.Add("Temp.K_(0C)")
                    End If
                End If
            Case "uA"
                Me.CB_Mode1.Items.Add("DC")
                Me.CB_Mode1.Items.Add("AC")
                If system99 = True Then
                    Me.CB_Mode1.Items.Add("ACDC")
                End If
            Case "mA"
                Me.CB_Mode1.Items.Add("DC")
                Me.CB_Mode1.Items.Add("AC")
                If system99 = True Then
                    Me.CB_Mode1.Items.Add("ACDC")
                End If
                If Astandby <> "1" Then
                    Me.CB_Mode1.Items.Add("%_(0-20mA)")
                    Me.CB_Mode1.Items.Add("%_(4-20mA)")
                End If

			Case "Square"
				Me.CB_Mode1.Items.Add("None")

		End Select
		
		Config1 = ""
		Range1 = ""
		' mode1mouseb is cleared before the first entry is selected from code.
		mode1mouseb = False
		Me.CB_Mode1.SelectedIndex = 0
		
		' And binds tighter than Or. The range list is rebuilt when rest is set, when Type equals
		' IImode5, or when Astandby changed at position 8; IImode5 then holds the type last
		' rebuilt.
		If rest = True Or Type = IImode5 Or Astandby <> Astandby1 And PosiCode = 8 And PrePosi = 8 Then
			Call UpdateRange1(Type)
			IImode5 = Type
		End If
		
		
	End Sub
	
	''' <summary>
	''' Type is matched exactly, trailing spaces in "FC x1  " included. Europe selects comma decimal
	''' separators. Most lists start with "Auto"; the temperature, conductance and diode cases list
	''' fixed entries only, and any unlisted type gets a single "None".
	''' </summary>
	Private Sub UpdateRange1(ByVal Type As String)
		On Error Resume Next
		Me.CB_Range1.Items.Clear()
		
		Select Case Type
			Case "ACV", "DCV"
				'5
				Me.CB_Range1.Items.Add("Auto")
				If Europe = True Then
					Me.CB_Range1.Items.Add("5,0000 V")
					Me.CB_Range1.Items.Add("50,000 V")
					Me.CB_Range1.Items.Add("500,00 V")
					Me.CB_Range1.Items.Add("1000,0 V")
				Else
					Me.CB_Range1.Items.Add("5.0000 V")
					Me.CB_Range1.Items.Add("50.000 V")
					Me.CB_Range1.Items.Add("500.00 V")
					Me.CB_Range1.Items.Add("1000.0 V")
				End If
				
			Case "mV"
				'5
				Me.CB_Range1.Items.Add("Auto")
				If Europe = True Then
					Me.CB_Range1.Items.Add("50,000 mV")
					Me.CB_Range1.Items.Add("500,00 mV")
					Me.CB_Range1.Items.Add("1000,0 mV")
				Else
					Me.CB_Range1.Items.Add("50.000 mV")
					Me.CB_Range1.Items.Add("500.00 mV")
					Me.CB_Range1.Items.Add("1000.0 mV")
				End If
			Case "T"

				' cfonly values 0 to 3 set which of Celsius and Fahrenheit appear and in what
				' order. Any other value leaves the list empty, so the selection of index 0 below
				' fails and is passed over by On Error Resume Next.
				If cfonly = 0 Then
					Me.CB_Range1.Items.Add("Celsius")
				ElseIf cfonly = 1 Then
					Me.CB_Range1.Items.Add("Celsius")
					Me.CB_Range1.Items.Add("Fahrenheit")
				ElseIf cfonly = 2 Then
					Me.CB_Range1.Items.Add("Fahrenheit")
				ElseIf cfonly = 3 Then
					Me.CB_Range1.Items.Add("Fahrenheit")
					Me.CB_Range1.Items.Add("Celsius")
				End If
				
			Case "R"
				'7
				Me.CB_Range1.Items.Add("Auto")
				If Europe = True Then
                    ' windows32 selects the Ω sign; otherwise the unit is spelled as "ohm".
                    If windows32 = True Then
                        Me.CB_Range1.Items.Add("500,00 Ω")
                        Me.CB_Range1.Items.Add("5,0000 kΩ")
                        Me.CB_Range1.Items.Add("50,000 kΩ")
                        Me.CB_Range1.Items.Add("500,00 kΩ")
                        Me.CB_Range1.Items.Add("5,0000 MΩ")
                        Me.CB_Range1.Items.Add("50,000 MΩ")
                    Else
                        Me.CB_Range1.Items.Add("500,00 ohm")
                        Me.CB_Range1.Items.Add("5,0000 kohm")
                        Me.CB_Range1.Items.Add("50,000 kohm")
                        Me.CB_Range1.Items.Add("500,00 kohm")
                        Me.CB_Range1.Items.Add("5,0000 Mohm")
                        Me.CB_Range1.Items.Add("50,000 Mohm")
                    End If
                    If system99 = True Then
                        If windows32 = True Then
                            Me.CB_Range1.Items.Add("500,00 MΩ")
                        Else
                            Me.CB_Range1.Items.Add("500,00 Mohm")
                        End If
                    End If
                Else
                    If windows32 = True Then
                        Me.CB_Range1.Items.Add("500.00 Ω")
                        Me.CB_Range1.Items.Add("5.0000 kΩ")
                        Me.CB_Range1.Items.Add("50.000 kΩ")
                        Me.CB_Range1.Items.Add("500.00 kΩ")
                        Me.CB_Range1.Items.Add("5.0000 MΩ")
                        Me.CB_Range1.Items.Add("50.000 MΩ")
                    Else
                        Me.CB_Range1.Items.Add("500.00 ohm")
                        Me.CB_Range1.Items.Add("5.0000 kohm")
                        Me.CB_Range1.Items.Add("50.000 kohm")
                        Me.CB_Range1.Items.Add("500.00 kohm")
                        Me.CB_Range1.Items.Add("5.0000 Mohm")
                        Me.CB_Range1.Items.Add("50.000 Mohm")
                    End If
                    If system99 = True Then
                        If windows32 = True Then
                            Me.CB_Range1.Items.Add("500.00 MΩ")
                        Else
                            Me.CB_Range1.Items.Add("500.00 Mohm")
                        End If
                    End If
				End If
			Case "COND"
				'1
				If Europe = True Then
					Me.CB_Range1.Items.Add("500,00 nS")
				Else
					Me.CB_Range1.Items.Add("500.00 nS")
				End If
				
			Case "Diode"
				'1
				If Europe = True Then
					Me.CB_Range1.Items.Add("2,1000 V")
				Else
					Me.CB_Range1.Items.Add("2.1000 V")
				End If
				
			Case "FC x1  "
				'5
				Me.CB_Range1.Items.Add("Auto")
				If Europe = True Then
					Me.CB_Range1.Items.Add("100,000 Hz")
					Me.CB_Range1.Items.Add("1000,00 Hz")
					Me.CB_Range1.Items.Add("10,0000 kHz")
					Me.CB_Range1.Items.Add("100,000 kHz")
					Me.CB_Range1.Items.Add("1000,00 kHz")
					Me.CB_Range1.Items.Add("10,0000 MHz")
				Else
					Me.CB_Range1.Items.Add("100.000 Hz")
					Me.CB_Range1.Items.Add("1000.00 Hz")
					Me.CB_Range1.Items.Add("10.0000 kHz")
					Me.CB_Range1.Items.Add("100.000 kHz")
					Me.CB_Range1.Items.Add("1000.00 kHz")
					Me.CB_Range1.Items.Add("10.0000 MHz")
				End If
			Case "FC x100"
				'3
				Me.CB_Range1.Items.Add("Auto")
				If Europe = True Then
					Me.CB_Range1.Items.Add("10,0000 MHz")
					Me.CB_Range1.Items.Add("100,000 MHz")
				Else
					Me.CB_Range1.Items.Add("10.0000 MHz")
					Me.CB_Range1.Items.Add("100.000 MHz")
				End If
				
			Case "C"
				'9
				Me.CB_Range1.Items.Add("Auto")
				If Europe = True Then
					Me.CB_Range1.Items.Add("10,000 nF")
					Me.CB_Range1.Items.Add("100,00 nF")
					Me.CB_Range1.Items.Add("1000,0 nF")
					Me.CB_Range1.Items.Add("10,000 uF")
					Me.CB_Range1.Items.Add("100,00 uF")
					Me.CB_Range1.Items.Add("1000,0 uF")
					Me.CB_Range1.Items.Add("10,000 mF")
					Me.CB_Range1.Items.Add("100,00 mF")
				Else
					Me.CB_Range1.Items.Add("10.000 nF")
					Me.CB_Range1.Items.Add("100.00 nF")
					Me.CB_Range1.Items.Add("1000.0 nF")
					Me.CB_Range1.Items.Add("10.000 uF")
					Me.CB_Range1.Items.Add("100.00 uF")
					Me.CB_Range1.Items.Add("1000.0 uF")
					Me.CB_Range1.Items.Add("10.000 mF")
					Me.CB_Range1.Items.Add("100.00 mF")
				End If
			Case "mA"
				Me.CB_Range1.Items.Add("Auto")
				' With Astandby "1" the mA position lists ampere ranges; otherwise it lists the 50
				' mA and 500 mA ranges.
				If Astandby = "1" Then
					If Europe = True Then
						Me.CB_Range1.Items.Add("5,0000 A")
						Me.CB_Range1.Items.Add("10,000 A")
					Else
						Me.CB_Range1.Items.Add("5.0000 A")
						Me.CB_Range1.Items.Add("10.000 A")
					End If
				Else
					If Europe = True Then
						Me.CB_Range1.Items.Add("50,000 mA")
						Me.CB_Range1.Items.Add("500,00 mA")
					Else
                        Me.CB_Range1.Items.Add("50.000 mA")
                        Me.CB_Range1.Items.Add("500.00 mA")

					End If
				End If

			Case "uA"
				Me.CB_Range1.Items.Add("Auto")
				If Europe = True Then
					Me.CB_Range1.Items.Add("500,00 uA")
					Me.CB_Range1.Items.Add("5000,0 uA")
				Else
					Me.CB_Range1.Items.Add("500.00 uA")
					Me.CB_Range1.Items.Add("5000.0 uA")
				End If
				
			Case Else
				Me.CB_Range1.Items.Add("None")
		End Select
		
		' range1mouseb is cleared before the first entry is selected from code.
		range1mouseb = False
		Me.CB_Range1.SelectedIndex = 0
		
	End Sub
	
End Class
