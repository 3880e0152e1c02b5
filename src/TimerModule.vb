' Pauses the caller for the given number of seconds while keeping Windows Forms events flowing.
Option Strict Off
Option Explicit On
Module TimerModule
	' if caling functions need to stop execution
	Public Sub WaitSecond(ByVal stop_time As Double)
		On Error Resume Next
        stop_time = stop_time + Microsoft.VisualBasic.DateAndTime.Timer
		' DoEvents runs each pass so the interface keeps responding during the wait.
		While Not (stop_time < Microsoft.VisualBasic.DateAndTime.Timer)
			System.Windows.Forms.Application.DoEvents()
		End While
	End Sub
End Module
