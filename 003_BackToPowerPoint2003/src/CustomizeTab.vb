''' <summary>
''' Dialog whose OK button sets the dialog result to OK, then closes the form.
''' </summary>
Public Class CustomizeTab

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
