' Answers the next modal dialog from a timer, as a user would: types the file name into a file
' dialog when one is given, then clicks the button. Shown holds the dialog's caption and message.
Public Class DialogAnswer

    Private WithEvents timer As New Timer With {.Interval = 200}
    Private ReadOnly button As String
    Private ReadOnly fileName As String
    Public Shown As String

    Public Sub New(ByVal button As String, Optional ByVal fileName As String = Nothing)
        Me.button = button
        Me.fileName = fileName
        timer.Start()
    End Sub

    Private Sub Answer(ByVal sender As Object, ByVal e As EventArgs) Handles timer.Tick
        For Each dialog As Form In Application.OpenForms
            If TypeOf dialog Is Form1 Then Continue For
            timer.Stop()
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
