' Answers the next modal dialog from a timer, as a user would: types the file name into a file
' dialog when one is given, then clicks the button. Shown holds the dialog's caption and message.
' Given another answer, it waits for that one and answers the dialog that follows it.
Public Class DialogAnswer

    Private WithEvents timer As New Timer With {.Interval = 200}
    Private ReadOnly button As String
    Private ReadOnly fileName As String
    Private ReadOnly after As DialogAnswer
    Private answered As Form
    Public Shown As String

    Public Sub New(ByVal button As String, Optional ByVal fileName As String = Nothing, Optional ByVal after As DialogAnswer = Nothing)
        Me.button = button
        Me.fileName = fileName
        Me.after = after
        timer.Start()
    End Sub

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs) Handles timer.Tick
        If after IsNot Nothing AndAlso after.answered Is Nothing Then Return
        For Each dialog As Form In Application.OpenForms
            If TypeOf dialog Is Form1 OrElse after IsNot Nothing AndAlso dialog Is after.answered Then Continue For
            timer.Stop()
            answered = dialog
            Dim message As Reflection.FieldInfo = dialog.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Shown = dialog.Text & "|" & If(message Is Nothing, "", CStr(message.GetValue(dialog)))
            For Each c As Control In dialog.Controls
                If fileName IsNot Nothing And TypeOf c Is ComboBox AndAlso c.Text = "Default" Then c.Text = fileName
            Next
            For Each c As Control In dialog.Controls
                If TypeOf c Is Button AndAlso c.Text = button Then CType(c, Button).PerformClick()
            Next
            Exit For
        Next
    End Sub

End Class
