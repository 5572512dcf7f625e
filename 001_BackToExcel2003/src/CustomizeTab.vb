''' <summary>
''' Closes the form when the OK button is clicked, reporting an OK dialog result to the caller.
''' </summary>
Public Class CustomizeTab

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
