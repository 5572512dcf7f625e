''' <summary>
''' Base of the tests: each runs the add-ins through the stand-in Office host, in this process or
''' as a program, and leaves no registry key behind.
''' </summary>
Public MustInherit Class OfficeTest
    Implements IDisposable

    Protected Const Root As String = "SOFTWARE\Microsoft\Office\12.0\"
    Public Shared ReadOnly Property Programs As New TheoryData(Of String) From {"Excel", "Word", "PowerPoint"}
    Private ReadOnly createdKey As String

    Protected Sub New()
        Dim path As String = "SOFTWARE"
        For Each part As String In New String() {"", "\Microsoft", "\Office"}
            path &= part
            If Registry.CurrentUser.OpenSubKey(path) Is Nothing Then
                createdKey = path
                Exit For
            End If
        Next
        DeleteSettings()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        DeleteSettings()
        If createdKey IsNot Nothing Then Registry.CurrentUser.DeleteSubKeyTree(createdKey, False)
    End Sub

    Private Shared Sub DeleteSettings()
        For Each program As String In New String() {"Excel", "Word", "PowerPoint"}
            Registry.CurrentUser.DeleteSubKeyTree(Root & program & "\Back to 2003", False)
            Registry.CurrentUser.DeleteSubKeyTree(Root & program & "\File MRU", False)
        Next
    End Sub

    ''' <summary>Runs host commands and returns what they write.</summary>
    Protected Shared Function Run(ByVal host As Host, ByVal ParamArray commands() As String) As String
        Dim saved As IO.TextWriter = Console.Out
        Dim writer As New IO.StringWriter()
        Console.SetOut(writer)
        Try
            For Each command As String In commands
                host.Execute(command)
            Next
        Finally
            Console.SetOut(saved)
        End Try
        Return writer.ToString()
    End Function

    ''' <summary>Runs the host program with the commands as its input and returns its output.</summary>
    Protected Shared Function RunProgram(ByVal program As String, ByVal commands As String) As String
        Dim folder As String = IO.Path.GetDirectoryName(GetType(Host).Assembly.Location)
        Dim info As New Diagnostics.ProcessStartInfo("mono", """" & IO.Path.Combine(folder, "OfficeHost.exe") & """ " & program)
        info.UseShellExecute = False
        info.RedirectStandardInput = True
        info.RedirectStandardOutput = True
        Using process As Diagnostics.Process = Diagnostics.Process.Start(info)
            process.StandardInput.Write(commands)
            process.StandardInput.Close()
            Dim output As String = process.StandardOutput.ReadToEnd()
            process.WaitForExit()
            Return output
        End Using
    End Function

    ''' <summary>What show writes, each line by its control's id.</summary>
    Protected Shared Function Snapshot(ByVal host As Host) As Dictionary(Of String, String)
        Return Lines(Run(host, "show"))
    End Function

    Protected Shared Function Lines(ByVal output As String) As Dictionary(Of String, String)
        Dim byId As New Dictionary(Of String, String)
        For Each line As String In output.Split(New Char() {ChrW(10)}, StringSplitOptions.RemoveEmptyEntries)
            byId(line.Trim().Split(" "c)(1)) = line.Trim()
        Next
        Return byId
    End Function

    ''' <summary>
    ''' Answers the next form that opens, from a timer that ticks in the form's modal loop.
    ''' </summary>
    Protected Shared Sub OnNextForm(ByVal answer As Action(Of Form))
        Dim open As New List(Of Form)(Application.OpenForms.Cast(Of Form)())
        Dim timer As New Timer()
        timer.Interval = 100
        AddHandler timer.Tick, _
            Sub()
                Dim form As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso Not open.Contains(f))
                If form IsNot Nothing Then
                    timer.Stop()
                    answer(form)
                End If
            End Sub
        timer.Start()
    End Sub

    ''' <summary>The text of a message box as Mono's MessageBox form holds it.</summary>
    Protected Shared Function MessageText(ByVal form As Form) As String
        Return CStr(form.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form))
    End Function

    Protected Shared Sub Click(ByVal form As Form, ByVal buttonName As String)
        CType(form.Controls.Find(buttonName, True)(0), Button).PerformClick()
    End Sub

End Class
