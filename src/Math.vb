Option Strict Off
Option Explicit On
Module Math
	
	Function Exponent(ByVal multiplier As String) As Single
		On Error Resume Next
		' Case-sensitive: "m" is milli and "M" is mega; any unlisted prefix returns 0.
		Select Case multiplier
			Case "p"
				Exponent = 1e-12
			Case "n"
				Exponent = 1e-9
			Case "u"
				Exponent = 1e-6
			Case "m"
				Exponent = 1e-3
			Case "k"
				Exponent = 1E+3
			Case "M"
				Exponent = 1E+6
			Case "G"
				Exponent = 1E+9
			Case ""
				Exponent = 1
		End Select
	End Function
	
	Function CheckFormat(ByVal exp As Integer) As String
		On Error Resume Next
		Select Case exp
			' Digits before the point follow exp's position within its group of three.
			Case -11, -8, -5, -2, 1, 4
				CheckFormat = "000.00"
			Case -12, -9, -6, -3, 0, 3
				CheckFormat = "00.000"
			Case Else
				CheckFormat = "0.0000"
		End Select
	End Function
	
	Function CheckMultiplier(ByVal exp As Integer) As String
		On Error Resume Next
		' Any exp outside -13 to 4 returns Nothing.
		Select Case exp
			Case -13, -12, -11
				CheckMultiplier = "n"
			Case -10, -9, -8
				CheckMultiplier = "u"
			Case -7, -6, -5
				CheckMultiplier = "m"
			Case -4, -3, -2
				CheckMultiplier = ""
			Case -1, 0, 1
				CheckMultiplier = "k"
			Case 2, 3, 4
				CheckMultiplier = "M"
			
		End Select
	End Function
	Function SplitText(ByVal str As String, ByVal sepstr As String) As String
		' in preperation for sending text to MATLAB.
		' If the string is split by a ';' per line, then MATLAB knows when a new line begins.
		' And to prevent non-strings (i.e. equations), the string is surounded with the likes of " 'str' "
		On Error Resume Next
		' Spaces become ';' first so the next line wraps both. With sepstr "x", "a b" becomes
		' x"a"x"b".
		str = Replace(str, " ", ";")
		str = Replace(str, ";", """" & sepstr & """")
		SplitText = sepstr & """" & str & """"
	End Function
End Module
