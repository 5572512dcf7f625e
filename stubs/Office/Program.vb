' Part of the stand-ins for the Office 2007 programs (Excel, Word, PowerPoint): what the three
' do alike when they start and when they are asked to open a file.
Friend Module Program

    ''' <summary>The installed program keeps its settings under this key.</summary>
    Sub CreateProgramKey(ByVal program As String)
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey("SOFTWARE\Microsoft\Office\12.0\" & program).Close()
    End Sub

    ''' <summary>Throws as the program does when the file to open does not exist.</summary>
    Sub CheckFileExists(ByVal program As String, ByVal path As String)
        If Not System.IO.File.Exists(path) Then
            Dim excp As New System.Runtime.InteropServices.COMException("'" & path & "' が見つかりません。")
            excp.HelpLink = program & ".chm"
            Throw excp
        End If
    End Sub

End Module
