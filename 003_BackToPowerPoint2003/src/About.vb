Public Class About

    ''' <summary>
    ''' Shows the name and version of the add-in assembly that this form is compiled into.
    ''' </summary>
    Private Sub About_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim asmName As System.Reflection.AssemblyName = Me.GetType().Assembly.GetName()
        lblProductName.Text = asmName.Name
        lblVersion.Text = "バージョン " & asmName.Version.ToString()
    End Sub

End Class
