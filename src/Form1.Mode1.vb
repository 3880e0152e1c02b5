' Reacts to a change of the primary selector CB_Mode1 by turning the module-level category Mode1
' and the combo's selected index into an instrument command in Config1, a function suffix in
' Function1, a secondary-mode category in Mode2 and a range category in Imode1, and by showing a
' matching illustration and group caption. The picture path and caption are also copied into
' errimpact and errstr whether or not they are shown. After that, it either rebuilds the
' secondary-mode and range lists through UpdateMode2 and UpdateRange1, or re-runs the CB_Mode2 and
' CB_Range1 handlers directly. It does the rebuild when rest is True or when the cached categories
' IImode1 and IImode4 no longer match. It finishes by saving the selected index in gmode1 and
' mode1mouse and setting mode1mouseb, which, together with keyd, can make the next call return at
' once.
Imports System
Imports System.Drawing.Printing
Imports System.IO.Ports
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads Mode1 as the category and CB_Mode1.SelectedIndex as the variant within it. For
    ''' example, with Mode1 "DCV" and index 2, the ACDC voltage setup is chosen whatever system99
    ''' is. Besides handling user selections, the handler is a target that other code can re-enter.
    ''' </summary>
    Private Sub CB_Mode1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_Mode1.SelectedIndexChanged
        '##################MODE 1##########################################

        On Error Resume Next
        ' Returns before touching any state when mode1mouseb and keyd are both True. mode1mouseb
        ' is set True at the end of every completed run, so this early return depends on keyd
        ' being cleared elsewhere.
        If mode1mouseb = True And keyd = True Then
            Exit Sub
        ElseIf gmode1 <> CB_Mode1.SelectedIndex Then
            gmode1b = True
        Else
            gmode1b = False
        End If

        ' Sets defaults that the cases below may overwrite. Imode1 starts as the category, so the
        ' voltage cases pass "ACV", "DCV" or "mV" to UpdateRange1 unchanged. Cases that do not set
        ' Function1, such as "R" and "C", keep ";" followed by the combo text.
        Imode1 = Mode1
        ' "Env" is the Mode2 category left in force by the "R" and "C" cases, which never assign
        ' Mode2 themselves.
        Mode2 = "Env"
        Function1 = ";" & CB_Mode1.Text
        ' Each branch below runs the same two-step refresh at its end. Mode2 is compared with
        ' IImode1, and Imode1 with IImode4. The branches differ in whether an unchanged category
        ' re-fires the dependent handler.
        Select Case Mode1
            Case "ACV"
                ' Image.FromFile is called only while err is False, but errimpact is set either
                ' way, so it always names the picture chosen for the current selection. Under On
                ' Error Resume Next, a failing load skips that assignment and continues with the
                ' next statement.
                If system99 Then
                    If err = False Then
                        PictureBox1.Image = Image.FromFile(AppPath & "99ACV.jpg")
                    End If
                    errimpact = AppPath & "99ACV.jpg"

                Else
                    If err = False Then
                        PictureBox1.Image = Image.FromFile(AppPath & "98ACV.jpg")
                    End If
                    errimpact = AppPath & "98ACV.jpg"

                End If
                ' The caption follows the same rule as the picture: it is shown only when err is
                ' False, and errstr is always updated.
                If err = False Then
                    GB_ILL.Text = "Illustration (ACV)"
                End If
                errstr = "Illustration (ACV)"
                Config1 = "CONF:VOLT:AC"
                Mode2 = "dBm"
                Function1 = ";ACV"
                ' The secondary list is rebuilt when rest is set or the Mode2 category differs
                ' from the cached IImode1; the cache is then updated. Otherwise mode2mouseb is
                ' cleared first, so the CB_Mode2 handler runs as a programmatic call with the
                ' existing list.
                If rest = True Or IImode1 <> Mode2 Then
                    UpdateMode2(Mode2)
                    IImode1 = Mode2
                Else
                    mode2mouseb = False
                    Call CB_Mode2_SelectedIndexChanged(sender, e)
                End If
                ' The range list is rebuilt for a new range category, here "ACV". If the category
                ' is unchanged but the index moved (gmode1b), the range handler is re-run with
                ' range1mouseb cleared. If neither holds, no range work is done.
                If rest = True Or IImode4 <> Imode1 Then
                    UpdateRange1(Imode1)
                    IImode4 = Imode1
                ElseIf gmode1b = True Then
                    range1mouseb = False
                    Call CB_Range1_SelectedIndexChanged(sender, e)
                End If
            Case "DCV"
                ' The index-1 ACV variant is taken only when system99 is also True. Index 2 picks
                ' ACDC on either setting. Any other index, including index 1 without system99,
                ' falls through to plain DC voltage.
                If system99 = True And CB_Mode1.SelectedIndex = 1 Then
                    If err = False Then
                        PictureBox1.Image = Image.FromFile(AppPath & "99ACV.jpg")
                    End If
                    errimpact = AppPath & "99ACV.jpg"
                    If err = False Then
                        GB_ILL.Text = "Illustration (ACV)"
                    End If
                    errstr = "Illustration (ACV)"
                    Config1 = "CONF:VOLT:AC"
                    Mode2 = "dBm"
                    Function1 = ";ACV"
                ElseIf CB_Mode1.SelectedIndex = 2 Then
                    If err = False Then
                        GB_ILL.Text = "Illustration (ACDCV)"
                    End If
                    errstr = "Illustration (ACDCV)"
                    Config1 = "CONF:VOLT:ACDC"
                    Mode2 = "dBm"
                    Function1 = ";ACDCV"
                    If err = False Then
                        ' Only the 99-prefixed ACDC picture exists in this branch, even when
                        ' system99 is False.
                        PictureBox1.Image = Image.FromFile(AppPath & "99ACDCV.jpg")
                    End If
                    errimpact = AppPath & "99ACDCV.jpg"
                Else
                    If err = False Then
                        GB_ILL.Text = "Illustration (DCV)"
                    End If
                    errstr = "Illustration (DCV)"
                    Config1 = "CONF:VOLT:DC"
                    Mode2 = "dBm"
                    Function1 = ";DCV"
                    ' This picture choice is nested inside the DC branch, so it applies only to
                    ' the plain DC voltage case.
                    If system99 Then
                        If err = False Then
                            PictureBox1.Image = Image.FromFile(AppPath & "99DCV.jpg")
                        End If
                        errimpact = AppPath & "99DCV.jpg"

                    Else
                        If err = False Then
                            PictureBox1.Image = Image.FromFile(AppPath & "98DCV.jpg")
                        End If
                        errimpact = AppPath & "98DCV.jpg"
                    End If
                End If

                ' This is the same secondary-then-range refresh as in the ACV case. Imode1 is
                ' still "DCV" here, so switching between the DC, AC and ACDC variants leaves
                ' IImode4 unchanged, and the range handler re-runs only through gmode1b.
                If rest = True Or IImode1 <> Mode2 Then
                    UpdateMode2(Mode2)
                    IImode1 = Mode2
                Else
                    mode2mouseb = False
                    Call CB_Mode2_SelectedIndexChanged(sender, e)
                End If
                If rest = True Or IImode4 <> Imode1 Then
                    UpdateRange1(Imode1)
                    IImode4 = Imode1
                ElseIf gmode1b = True Then
                    range1mouseb = False
                    Call CB_Range1_SelectedIndexChanged(sender, e)
                End If
            Case "mV"
                ' The variant is chosen by index alone: 1 is AC, 2 is ACDC and anything else is
                ' DC. All three use the "dBm" secondary category, so switching among them never
                ' rebuilds the secondary list by itself.
                If CB_Mode1.SelectedIndex = 1 Then
                    If err = False Then
                        GB_ILL.Text = "Illustration (ACmV)"
                    End If
                    errstr = "Illustration (ACmV)"
                    Config1 = "CONF:VOLT:AC"
                    Mode2 = "dBm"
                    Function1 = ";ACmV"
                ElseIf CB_Mode1.SelectedIndex = 2 Then
                    If err = False Then
                        GB_ILL.Text = "Illustration (ACDCmV)"
                    End If
                    errstr = "Illustration (ACDCmV)"
                    Config1 = "CONF:VOLT:ACDC"
                    Mode2 = "dBm"
                    Function1 = ";ACDCmV"
                Else
                    If err = False Then
                        GB_ILL.Text = "Illustration (DCmV)"
                    End If
                    errstr = "Illustration (DCmV)"
                    Config1 = "CONF:VOLT:DC"
                    Mode2 = "dBm"
                    Function1 = ";DCmV"
                End If

                ' Pictures are picked by a separate index switch. On the system99 branch, indices
                ' 0 to 2 each have an image. On the other branch only indices 0 and 1 are listed,
                ' so for index 2 neither PictureBox1 nor errimpact is changed here.
                If system99 Then
                    Select Case CB_Mode1.SelectedIndex
                        Case 0
                            If err = False Then
                                PictureBox1.Image = Image.FromFile(AppPath & "99DCmV.jpg")
                            End If
                            errimpact = AppPath & "99DCmV.jpg"

                        Case 1
                            If err = False Then
                                PictureBox1.Image = Image.FromFile(AppPath & "99ACmV.jpg")
                            End If
                            errimpact = AppPath & "99ACmV.jpg"

                        Case 2
                            If err = False Then
                                PictureBox1.Image = Image.FromFile(AppPath & "99ACDCmV.jpg")
                            End If
                            errimpact = AppPath & "99ACDCmV.jpg"
                    End Select
                Else
                    Select Case CB_Mode1.SelectedIndex
                        Case 0
                            If err = False Then
                                PictureBox1.Image = Image.FromFile(AppPath & "98DCmV.jpg")
                            End If
                            errimpact = AppPath & "98DCmV.jpg"

                        Case 1
                            If err = False Then
                                PictureBox1.Image = Image.FromFile(AppPath & "98ACmV.jpg")
                            End If
                            errimpact = AppPath & "98ACmV.jpg"


                    End Select
                End If
                ' This is the same refresh pattern; Imode1 remains "mV" for all three variants.
                If rest = True Or IImode1 <> Mode2 Then
                    UpdateMode2(Mode2)
                    IImode1 = Mode2
                Else
                    mode2mouseb = False
                    Call CB_Mode2_SelectedIndexChanged(sender, e)
                End If
                If rest = True Or IImode4 <> Imode1 Then
                    UpdateRange1(Imode1)
                    IImode4 = Imode1
                ElseIf gmode1b = True Then
                    range1mouseb = False
                    Call CB_Range1_SelectedIndexChanged(sender, e)
                End If
            Case "R"
                ' When the index really changed, gtime is raised and both readout text boxes,
                ' their unit labels and Lab1/Lab2 are blanked. This happens before the new
                ' configuration is chosen.
                If gmode1 <> CB_Mode1.SelectedIndex Then
                    gtime = True
                    Me.TextBox1.Text = ""
                    Me.LB_unit1.Text = ""
                    Me.TextBox2.Text = ""
                    Me.LB_unit2.Text = ""
                    Me.Lab1.Text = ""
                    Me.Lab2.Text = ""
                End If

                ' Resistance and continuity both give the range category "R", while conductance
                ' gives "COND". So moving from resistance (0) to continuity (2) keeps IImode4
                ' equal and takes the re-fire path below, whereas moving to conductance (1)
                ' rebuilds the range list.
                Select Case CB_Mode1.SelectedIndex
                    Case 0
                        If err = False Then
                            GB_ILL.Text = "Illustration (Resistance)"
                        End If
                        errstr = "Illustration (Resistance)"
                        Config1 = "CONF:RES"
                        Imode1 = "R"
                    Case 1
                        If err = False Then
                            GB_ILL.Text = "Illustration (Conductance)"
                        End If
                        errstr = "Illustration (Conductance)"
                        Config1 = "CONF:COND"
                        Imode1 = "COND"
                    Case 2
                        If err = False Then
                            GB_ILL.Text = "Illustration (Continuity)"
                        End If
                        errstr = "Illustration (Continuity)"
                        Config1 = "CONF:CONT"
                        Imode1 = "R"
                End Select

                ' One picture serves all three resistance-family variants, differing only by the
                ' system99 prefix.
                If system99 Then
                    If err = False Then
                        PictureBox1.Image = Image.FromFile(AppPath & "99Rx.jpg")
                    End If
                    errimpact = AppPath & "99Rx.jpg"

                Else
                    If err = False Then
                        PictureBox1.Image = Image.FromFile(AppPath & "98Rx.jpg")
                    End If
                    errimpact = AppPath & "98Rx.jpg"

                End If

                ' Unlike the voltage cases, an unchanged secondary category triggers no handler
                ' call, and IImode1 is refreshed unconditionally afterwards.
                If rest = True Or IImode1 <> Mode2 Then
                    UpdateMode2(Mode2)
                End If
                IImode1 = Mode2
                ' When the range category is unchanged, the range handler is re-run even if
                ' gmode1b is False, because this Else has no gmode1b test.
                If rest = True Or IImode4 <> Imode1 Then
                    UpdateRange1(Imode1)
                    IImode4 = Imode1
                Else
                    range1mouseb = False
                    Call CB_Range1_SelectedIndexChanged(sender, e)
                End If
            Case "Diode"
                ' Same reset of the readout fields as in the "R" case, done only on a real index
                ' change.
                If gmode1 <> CB_Mode1.SelectedIndex Then
                    gtime = True
                    Me.TextBox1.Text = ""
                    Me.LB_unit1.Text = ""
                    Me.TextBox2.Text = ""
                    Me.LB_unit2.Text = ""
                    Me.Lab1.Text = ""
                    Me.Lab2.Text = ""
                End If
                ' With system99 True, indices 1 and 2 switch this category to a frequency counter
                ' with prescale 1 or 100. Function1 becomes ";FC/1" or ";FC/100" and strRange1 is
                ' emptied.
                If system99 = True And CB_Mode1.SelectedIndex = 1 Then
                    Mode2 = "None"
                    If err = False Then
                        GB_ILL.Text = "Illustration (FREQUENCY Counter)"
                    End If
                    errstr = "Illustration (FREQUENCY Counter)"
                    ' Imode1 "FC x1  " carries two trailing spaces, making it seven characters
                    ' like "FC x100". Because UpdateRange1 receives this text and IImode4 is
                    ' compared with it exactly, the spaces must be kept.
                    Config1 = "CONF:FCOU:PRES 1"
                    Imode1 = "FC x1  "
                    Function1 = ";FC/1"
                    strRange1 = ""
                    ' Mode2 is first set to "None" and then overwritten here, so index 1 ends with
                    ' Mode2 "FC x1  " while index 2 keeps "None".
                    Mode2 = "FC x1  "

                    If err = False Then
                        PictureBox1.Image = Image.FromFile(AppPath & "99FC.jpg")
                    End If
                    errimpact = AppPath & "99FC.jpg"
                ElseIf system99 = True And CB_Mode1.SelectedIndex = 2 Then
                    Mode2 = "None"
                    If err = False Then
                        GB_ILL.Text = "Illustration (FREQUENCY Counter)"
                    End If
                    errstr = "Illustration (FREQUENCY Counter)"
                    Config1 = "CONF:FCOU:PRES 100"
                    Imode1 = "FC x100"
                    Function1 = ";FC/100"
                    strRange1 = ""
                    If err = False Then
                        PictureBox1.Image = Image.FromFile(AppPath & "99FC.jpg")
                    End If
                    errimpact = AppPath & "99FC.jpg"

                Else
                    ' Any other index, or any index without system99, selects diode test with
                    ' range category "Diode"; Function1 keeps its default from the combo text.
                    If system99 Then
                        If err = False Then PictureBox1.Image = Image.FromFile(AppPath & "99D.jpg")
                        errimpact = AppPath & "99D.jpg"
                    Else
                        If err = False Then PictureBox1.Image = Image.FromFile(AppPath & "98D.jpg")
                        errimpact = AppPath & "98D.jpg"
                    End If
                    If err = False Then
                        GB_ILL.Text = "Illustration (Diode)"
                    End If
                    errstr = "Illustration (Diode)"
                    Config1 = "CONF:DIOD"
                    Imode1 = "Diode"
                End If

                ' The secondary list is rebuilt only on a change, and IImode1 is always refreshed.
                If rest = True Or IImode1 <> Mode2 Then
                    UpdateMode2(Mode2)
                End If
                IImode1 = Mode2
                ' There is no Else here: with unchanged categories neither the CB_Mode2 nor the
                ' CB_Range1 handler is re-run for this category.
                If rest = True Or IImode4 <> Imode1 Then
                    UpdateRange1(Imode1)
                    IImode4 = Imode1
                End If
            Case "C"
                ' Readouts are cleared on a real index change, as in the other
                ' measurement-switching cases.
                If gmode1 <> CB_Mode1.SelectedIndex Then
                    gtime = True
                    Me.TextBox1.Text = ""
                    Me.LB_unit1.Text = ""
                    Me.TextBox2.Text = ""
                    Me.LB_unit2.Text = ""
                    Me.Lab1.Text = ""
                    Me.Lab2.Text = ""
                End If

                ' Index 0 is capacitance and every other index is temperature with range category
                ' "T". For example, index 2 with system99 shows 99JT.jpg, while index 1 or 3 shows
                ' 99KT.jpg. Without system99, every temperature index uses 98KT.jpg.
                If CB_Mode1.SelectedIndex <> 0 Then
                    If system99 Then
                        If CB_Mode1.SelectedIndex = 1 Or CB_Mode1.SelectedIndex = 3 Then
                            If err = False Then
                                PictureBox1.Image = Image.FromFile(AppPath & "99KT.jpg")
                            End If
                            errimpact = AppPath & "99KT.jpg"
                        Else
                            If err = False Then
                                PictureBox1.Image = Image.FromFile(AppPath & "99JT.jpg")
                            End If
                            errimpact = AppPath & "99JT.jpg"
                        End If
                    Else
                        If err = False Then
                            PictureBox1.Image = Image.FromFile(AppPath & "98KT.jpg")
                        End If
                        errimpact = AppPath & "98KT.jpg"
                    End If
                    If err = False Then
                        GB_ILL.Text = "Illustration (Temperature)"
                    End If
                    errstr = "Illustration (Temperature)"
                    Config1 = "CONF:TEMP"
                    Imode1 = "T"
                Else
                    If system99 Then
                        If err = False Then
                            PictureBox1.Image = Image.FromFile(AppPath & "99C.jpg")
                        End If
                        errimpact = AppPath & "99C.jpg"

                    Else
                        If err = False Then
                            PictureBox1.Image = Image.FromFile(AppPath & "98C.jpg")
                        End If
                        errimpact = AppPath & "98C.jpg"
                    End If
                    If err = False Then
                        GB_ILL.Text = "Illustration (Capacitance)"
                    End If
                    errstr = "Illustration (Capacitance)"
                    Config1 = "CONF:CAP"
                    Imode1 = "C"
                End If
                ' Same secondary refresh as in "R" and "Diode": rebuild only on change, and always
                ' store the cache.
                If rest = True Or IImode1 <> Mode2 Then
                    UpdateMode2(Mode2)
                End If
                IImode1 = Mode2

                ' Here the range handler is called in the Else without clearing range1mouseb and
                ' without checking gmode1b, so it runs whenever the range category is unchanged.
                If rest = True Or IImode4 <> Imode1 Then
                    UpdateRange1(Imode1)
                    IImode4 = Imode1
                Else
                    CB_Range1_SelectedIndexChanged(sender, e)
                End If
            Case "uA"
                ' Every microamp variant shares the secondary category "Some" and the range
                ' category "uA". Only Config1, Function1 and the caption differ: index 1 is AC, 2
                ' is ACDC and any other index is DC.
                If CB_Mode1.SelectedIndex = 1 Then
                    If err = False Then
                        GB_ILL.Text = "Illustration (ACuA)"
                    End If
                    errstr = "Illustration (ACuA)"
                    Config1 = "CONF:CURR:AC"
                    Imode1 = "uA"
                    Function1 = ";ACuA"
                    Mode2 = "Some"
                ElseIf CB_Mode1.SelectedIndex = 2 Then
                    If err = False Then
                        GB_ILL.Text = "Illustration (ACDCuA)"
                    End If
                    errstr = "Illustration (ACDCuA)"
                    Config1 = "CONF:CURR:ACDC"
                    Imode1 = "uA"
                    Function1 = ";ACDCuA"
                    Mode2 = "Some"
                Else
                    If err = False Then
                        GB_ILL.Text = "Illustration (DCuA)"
                    End If
                    errstr = "Illustration (DCuA)"
                    Config1 = "CONF:CURR:DC"
                    Function1 = ";DCuA"
                    Imode1 = "uA"
                    Mode2 = "Some"
                End If

                ' The system99 branch has pictures for indices 0 to 2, and the other branch only
                ' for 0 and 1.
                If system99 Then
                    Select Case CB_Mode1.SelectedIndex
                        Case 1
                            If err = False Then
                                PictureBox1.Image = Image.FromFile(AppPath & "99ACuA.jpg")
                            End If
                            errimpact = AppPath & "99ACuA.jpg"

                        Case 0
                            If err = False Then
                                PictureBox1.Image = Image.FromFile(AppPath & "99DCuA.jpg")
                            End If
                            errimpact = AppPath & "99DCuA.jpg"

                        Case 2
                            If err = False Then
                                PictureBox1.Image = Image.FromFile(AppPath & "99ACDCuA.jpg")
                            End If
                            errimpact = AppPath & "99ACDCuA.jpg"
                    End Select
                Else
                    Select Case CB_Mode1.SelectedIndex
                        Case 1
                            If err = False Then
                                PictureBox1.Image = Image.FromFile(AppPath & "98ACuA.jpg")
                            End If
                            errimpact = AppPath & "98ACuA.jpg"

                        Case 0
                            If err = False Then
                                PictureBox1.Image = Image.FromFile(AppPath & "98DCuA.jpg")
                            End If
                            errimpact = AppPath & "98DCuA.jpg"

                    End Select
                End If
                ' The secondary list is rebuilt only on a category change, with no handler re-fire
                ' otherwise. The range step below matches the voltage cases and is gated by
                ' gmode1b.
                If rest = True Or IImode1 <> Mode2 Then
                    UpdateMode2(Mode2)
                End If
                IImode1 = Mode2
                If rest = True Or IImode4 <> Imode1 Then
                    UpdateRange1(Imode1)
                    IImode4 = Imode1
                ElseIf gmode1b = True Then
                    range1mouseb = False
                    Call CB_Range1_SelectedIndexChanged(sender, e)
                End If
            Case "mA"
                ' Indices 0 and 1 give DC and AC current. When Astandby is "1", the caption and
                ' Function1 switch from the mA form to the A form, for example ";DCmA" becomes
                ' ";DCA", while Config1 and Imode1 stay the same.
                Select Case CB_Mode1.SelectedIndex
                    Case 0
                        If err = False Then
                            GB_ILL.Text = "Illustration (DCmA)"
                        End If
                        errstr = "Illustration (DCmA)"
                        Function1 = ";DCmA"
                        If Astandby = "1" Then
                            If err = False Then
                                GB_ILL.Text = "Illustration (DCA)"
                            End If
                            errstr = "Illustration (DCA)"
                            Function1 = ";DCA"
                        End If
                        Config1 = "CONF:CURR:DC"
                        Imode1 = "mA"
                        Mode2 = "Some"

                    Case 1
                        If err = False Then
                            GB_ILL.Text = "Illustration (ACmA)"
                        End If
                        errstr = "Illustration (ACmA)"
                        Function1 = ";ACmA"
                        If Astandby = "1" Then
                            If err = False Then
                                GB_ILL.Text = "Illustration (ACA)"
                            End If
                            errstr = "Illustration (ACA)"
                            Function1 = ";ACA"
                        End If

                        Config1 = "CONF:CURR:AC"
                        Imode1 = "mA"
                        Mode2 = "Some"
                    ' Index 2 means ACDC current on system99 and 0-20mA otherwise, so the
                    ' loop-current entries start one index later when system99 is True.
                    ' Loop-current variants use the secondary category "Env" instead of "Some".
                    Case 2
                        If system99 Then
                            If err = False Then
                                GB_ILL.Text = "Illustration (ACDCmA)"
                            End If
                            errstr = "Illustration (ACDCmA)"
                            Function1 = ";ACDCmA"

                            If Astandby = "1" Then
                                If err = False Then
                                    GB_ILL.Text = "Illustration (ACDCA)"
                                End If
                                errstr = "Illustration (ACDCA)"
                                Function1 = ";ACDCA"
                            End If

                            Config1 = "CONF:CURR:ACDC"
                            Imode1 = "mA"
                            Mode2 = "Some"
                        Else
                            If err = False Then
                                GB_ILL.Text = "Illustration (0-20mA)"
                            End If
                            errstr = "Illustration (0-20mA)"
                            Function1 = ";0-20mA"
                            ' The span command is prepended only when i420mA is "1". For example,
                            ' i420mA "1" gives "SYST:CPER 0-20;CONF:CURR:DC", and any other value
                            ' gives just "CONF:CURR:DC".
                            If i420mA = "1" Then
                                Config1 = "SYST:CPER 0-20" & ";" & "CONF:CURR:DC"
                            Else
                                Config1 = "CONF:CURR:DC"
                            End If

                            Imode1 = "mA"
                            Mode2 = "Env"
                        End If
                    Case 3
                        ' Index 3 is 0-20mA with system99 and 4-20mA without it.
                        If system99 Then
                            If err = False Then
                                GB_ILL.Text = "Illustration (0-20mA)"
                            End If
                            errstr = "Illustration (0-20mA)"
                            Function1 = ";0-20mA"
                            If i420mA = "1" Then
                                Config1 = "SYST:CPER 0-20" & ";" & "CONF:CURR:DC"
                            Else
                                Config1 = "CONF:CURR:DC"
                            End If
                            Imode1 = "mA"
                            Mode2 = "Env"
                        Else
                            If err = False Then
                                GB_ILL.Text = "Illustration (4-20mA)"
                            End If
                            errstr = "Illustration (4-20mA)"
                            Function1 = ";4-20mA"
                            ' For 4-20mA the test is reversed: the "SYST:CPER 4-20" prefix is
                            ' added only when i420mA is "0". For example, system99 False, index 3
                            ' and i420mA "0" give "SYST:CPER 4-20;CONF:CURR:DC".
                            If i420mA = "0" Then
                                Config1 = "SYST:CPER 4-20" & ";" & "CONF:CURR:DC"
                            Else
                                Config1 = "CONF:CURR:DC"
                            End If
                            Imode1 = "mA"
                            Mode2 = "Env"
                        End If
                    ' Index 4 is reached with system99, since there the 4-20mA entry follows
                    ' 0-20mA at index 3.
                    Case 4
                        If err = False Then
                            GB_ILL.Text = "Illustration (4-20mA)"
                        End If
                        errstr = "Illustration (4-20mA)"
                        Function1 = ";4-20mA"
                        If i420mA = "0" Then
                            Config1 = "SYST:CPER 4-20" & ";" & "CONF:CURR:DC"
                        Else
                            Config1 = "CONF:CURR:DC"
                        End If
                        Imode1 = "mA"
                        Mode2 = "Env"
                End Select

                ' Picture selection depends on Astandby and system99 together. With Astandby "1",
                ' only the AC, DC and (on system99) ACDC indices have A pictures, so loop-current
                ' indices load nothing in that branch.
                If Astandby = "1" Then
                    If system99 Then
                        Select Case CB_Mode1.SelectedIndex
                            Case 1
                                If err = False Then
                                    PictureBox1.Image = Image.FromFile(AppPath & "99ACA.jpg")
                                End If
                                errimpact = AppPath & "99ACA.jpg"

                            Case 0
                                If err = False Then
                                    PictureBox1.Image = Image.FromFile(AppPath & "99DCA.jpg")
                                End If
                                errimpact = AppPath & "99DCA.jpg"

                            Case 2
                                If err = False Then
                                    PictureBox1.Image = Image.FromFile(AppPath & "99ACDCA.jpg")
                                End If
                                errimpact = AppPath & "99ACDCA.jpg"
                        End Select
                    Else
                        Select Case CB_Mode1.SelectedIndex
                            Case 1
                                If err = False Then
                                    PictureBox1.Image = Image.FromFile(AppPath & "98ACA.jpg")
                                End If
                                errimpact = AppPath & "98ACA.jpg"

                            Case 0
                                If err = False Then
                                    PictureBox1.Image = Image.FromFile(AppPath & "98DCA.jpg")
                                End If
                                errimpact = AppPath & "98DCA.jpg"

                        End Select
                    End If
                Else
                    If system99 Then
                        Select Case CB_Mode1.SelectedIndex
                            Case 1
                                If err = False Then
                                    PictureBox1.Image = Image.FromFile(AppPath & "99ACmA.jpg")
                                End If
                                errimpact = AppPath & "99ACmA.jpg"

                            Case 0
                                If err = False Then
                                    PictureBox1.Image = Image.FromFile(AppPath & "99DCmA.jpg")
                                End If
                                errimpact = AppPath & "99DCmA.jpg"

                            Case 2
                                If err = False Then
                                    PictureBox1.Image = Image.FromFile(AppPath & "99ACDCmA.jpg")
                                End If
                                errimpact = AppPath & "99ACDCmA.jpg"
                            ' For the loop-current indices, the DC milliamp picture is loaded,
                            ' while errimpact is given a separate 99mA.jpg path.
                            Case 3, 4
                                If err = False Then
                                    PictureBox1.Image = Image.FromFile(AppPath & "99DCmA.jpg")
                                End If
                                errimpact = AppPath & "99mA.jpg"
                        End Select
                    Else
                        Select Case CB_Mode1.SelectedIndex
                            Case 1
                                If err = False Then
                                    PictureBox1.Image = Image.FromFile(AppPath & "98ACmA.jpg")
                                End If
                                errimpact = AppPath & "98ACmA.jpg"

                            Case 0
                                If err = False Then
                                    PictureBox1.Image = Image.FromFile(AppPath & "98DCmA.jpg")
                                End If
                                errimpact = AppPath & "98DCmA.jpg"

                            ' Without system99, indices 2 and 3 are the loop-current entries and
                            ' reuse the DC milliamp picture; errimpact is set to 98mA.jpg.
                            Case 2, 3
                                If err = False Then
                                    PictureBox1.Image = Image.FromFile(AppPath & "98DCmA.jpg")
                                End If
                                errimpact = AppPath & "98mA.jpg"

                        End Select
                    End If
                End If

                ' A third trigger joins rest and a changed secondary category. If Astandby differs
                ' from Astandby1 while PosiCode and PrePosi are both 8, the secondary list is
                ' rebuilt even when Mode2 is unchanged.
                If rest = True Or IImode1 <> Mode2 Or (Astandby <> Astandby1 And PosiCode = 8 And PrePosi = 8) Then

                    ' Only for that Astandby trigger, gtime is raised and the readouts are blanked
                    ' before the rebuild, matching the reset done in the "R", "Diode" and "C"
                    ' cases.
                    If Astandby <> Astandby1 And PosiCode = 8 And PrePosi = 8 Then
                        gtime = True
                        Me.TextBox1.Text = ""
                        Me.LB_unit1.Text = ""
                        Me.TextBox2.Text = ""
                        Me.LB_unit2.Text = ""
                        Me.Lab1.Text = ""
                        Me.Lab2.Text = ""
                    End If

                    UpdateMode2(Mode2)
                    IImode1 = Mode2

                Else
                    mode2mouseb = False
                    Call CB_Mode2_SelectedIndexChanged(sender, e)
                End If
                ' The range step matches the voltage and microamp cases: rebuild on a new
                ' category, otherwise re-run the handler only when gmode1b shows a real index
                ' change.
                If rest = True Or IImode4 <> Imode1 Then
                    UpdateRange1(Imode1)
                    IImode4 = Imode1
                ElseIf gmode1b = True Then
                    range1mouseb = False
                    Call CB_Range1_SelectedIndexChanged(sender, e)
                End If
            ' This case only records the "Square" secondary category in Mode2 and IImode1. It
            ' loads no picture, leaves Config1 unset and calls neither UpdateMode2 nor
            ' UpdateRange1.
            Case "Square"
                Mode2 = "Square"
                IImode1 = Mode2
        End Select

        ' These are stored after all case work, so gmode1b on the next call compares against this
        ' index. Setting mode1mouseb here arms the early exit at the top for the next call while
        ' keyd is True.
        gmode1 = CB_Mode1.SelectedIndex
        mode1mouseb = True
        mode1mouse = CB_Mode1.SelectedIndex
    End Sub


End Class
