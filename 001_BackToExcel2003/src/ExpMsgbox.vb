''' <summary>
''' Serves as a modal warning dialog: on load it shows the system exclamation icon, OK closes it
''' returning DialogResult.OK, and clicking the link opens a web page through the shell.
''' </summary>
Public Class ExpMsgbox

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub ExpMsgbox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' SystemIcons gives an Icon, so ToBitmap converts it to the Image type that PictureBox
        ' expects.
        MsgPictureBox.Image = System.Drawing.SystemIcons.Exclamation.ToBitmap
    End Sub

    Private Sub MsgLinkLabel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles MsgLinkLabel.LinkClicked
        Try
            ' The link is marked visited before the launch, so it stays marked even if
            ' Process.Start throws.
            MsgLinkLabel.LinkVisited = True
            System.Diagnostics.Process.Start("http://www.vendor.example/products/utility/backto2003/index.htm#gokounyu")
        Catch ex As Exception
            MessageBox.Show("Unable to open link that was clicked.")
        End Try
    End Sub

End Class
