Namespace Algorithm_Tool
''' <summary>
''' Shown when a search ends while the Shutdown toolbar button is checked. Shutdown starts the
''' operating system's shutdown command; Cancel only closes the dialog.
''' </summary>
Public Class shutdown
    Inherits Form

    Private WithEvents ShutdownButton As New Button With {.Text = "Shutdown", .DialogResult = DialogResult.OK, .Location = New Point(12, 40)}
    Private ReadOnly CancelDialogButton As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(100, 40)}

    Public Sub New()
        Me.Text = "Shutdown"
        Me.ClientSize = New Size(360, 75)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.Controls.Add(New Label With {.Text = "The search has ended. The computer will now be shut down.", .AutoSize = True, .Location = New Point(12, 12)})
        Me.Controls.Add(ShutdownButton)
        Me.Controls.Add(CancelDialogButton)
        Me.AcceptButton = ShutdownButton
        Me.CancelButton = CancelDialogButton
    End Sub

    Private Sub ShutdownButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ShutdownButton.Click
        Process.Start("shutdown", "/s /t 0")
    End Sub
End Class
End Namespace
