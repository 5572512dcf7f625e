Imports System.Text.RegularExpressions

''' <summary>The menus' jobs: recent files, help, mail to support, the About box and Excel's own
''' commands.</summary>
Public Class JobTests
    Inherits OfficeTest

    ''' <summary>
    ''' A missing recent file is reported by name; once it exists it opens, and a second click
    ''' activates it where the program can (Word opens it again).
    ''' </summary>
    <Theory>
    <InlineData("Excel", "activated")>
    <InlineData("Word", "opened")>
    <InlineData("PowerPoint", "activated")>
    Public Sub RecentFilesOpenFromTheFileMenu(ByVal program As String, ByVal again As String)
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "R&D's " & program & " file")
        ' File.Delete does nothing when the file is absent, so the first click below always finds
        ' the recent file missing.
        IO.File.Delete(path)
        Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(Root & program & "\File MRU")
            ' The assertions treat only the text after the '*' as the path. This value keeps its
            ' bracketed prefix, while the values in the Max Display test have none.
            key.SetValue("Item 1", "[F00000000][T01C00000000000000]*" & path)
        End Using
        Dim host As New Host(program)
        ' The trailing space keeps RecentFile10 to RecentFile17 from matching.
        Assert.Contains("button RecentFile1 ", Run(host, "menu File"))
        Dim message As String = Nothing
        ' The handler must be set before the click, because the message box is modal and the click
        ' returns only once the timer closes it.
        OnNextForm(Sub(box)
                       message = MessageText(box)
                       box.Close()
                   End Sub)
        Run(host, "click RecentFile1")
        Assert.Contains(path, message)

        IO.File.WriteAllText(path, "")
        Try
            ' Trim drops the newline that the program's Console.WriteLine adds.
            Assert.Equal(program & ": opened " & path, Run(host, "click RecentFile1").Trim())
            ' Word's second Open writes the full path again, while Excel's and PowerPoint's
            ' Activate write only the file name.
            Dim shown As String = If(again = "opened", path, IO.Path.GetFileName(path))
            Assert.Equal(program & ": " & again & " " & shown, Run(host, "click RecentFile1").Trim())
        Finally
            ' The file is removed even when an assertion fails, so the next run starts with it
            ' missing.
            IO.File.Delete(path)
        End Try
    End Sub

    ''' <summary>
    ''' Without 'Max Display' at most 17 files are listed; with it, no more than its value, and
    ''' no more than there are files.
    ''' </summary>
    <Theory, MemberData(NameOf(Programs))>
    Public Sub TheRecentFilesListFollowsMaxDisplay(ByVal program As String)
        Dim host As New Host(program)
        ' Host.Ask keeps a getContent answer until its control is invalidated, so the three counts
        ' below can differ only if the File menu is invalidated between them.
        Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(Root & program & "\File MRU")
            For i As Integer = 1 To 20
                key.SetValue("Item " & i, "*/tmp/file" & i)
            Next
            Assert.Equal(17, Regex.Matches(Run(host, "menu File"), "button RecentFile\d+ ").Count)
            key.SetValue("Max Display", 3, RegistryValueKind.DWord)
            Assert.Equal(3, Regex.Matches(Run(host, "menu File"), "button RecentFile\d+ ").Count)
            key.SetValue("Max Display", 30, RegistryValueKind.DWord)
            ' 30 exceeds the 20 items written, so every item is listed.
            Assert.Equal(20, Regex.Matches(Run(host, "menu File"), "button RecentFile\d+ ").Count)
        End Using
    End Sub

    <Theory, MemberData(NameOf(Programs))>
    Public Sub HelpOpensHelpChmWithTheViewer(ByVal program As String)
        ' The viewer's line is read from a separate OfficeHost process's output. \S+ lets any path
        ' without spaces come before Help.chm.
        Assert.Matches("hh.exe: opened \S+Help\.chm", RunProgram(program, "click HelpBackTo2003" & vbLf))
    End Sub

    <Theory>
    <InlineData("Excel", "support@mail.example")>
    <InlineData("Word", "support@addin-vendor.example")>
    <InlineData("PowerPoint", "support@addin-support.example")>
    Public Sub MailGoesThroughMAPIToSupport(ByVal program As String, ByVal address As String)
        ' The vbLf makes the address match whole, not as a prefix of a longer one.
        Assert.Contains("To: " & address & vbLf, RunProgram(program, "click MailToBackTo2003" & vbLf))
    End Sub

    <Theory, MemberData(NameOf(Programs))>
    Public Sub AboutShowsTheAddInAndOKClosesIt(ByVal program As String)
        Dim host As New Host(program)
        Dim shown As String = Nothing
        OnNextForm(Sub(about)
                       ' The caption followed by the text of each child control, joined by spaces.
                       shown = about.Text & " " & String.Join(" ", about.Controls.Cast(Of Control)().Select(Function(c) c.Text))
                       Click(about, "OK_Button")
                   End Sub)
        Run(host, "click AboutBackTo2003")
        Assert.StartsWith("Back to 2003 ", shown)
        Assert.Contains("BackTo" & program & "2003", shown)
    End Sub

    <Fact>
    Public Sub ExcelShowsItsStatusBarAndAboutBox()
        Dim host As New Host("Excel")
        ' Lines are keyed by their second word, the control's id.
        Dim lines As Dictionary(Of String, String) = Snapshot(host)
        ' The Status Bar starts visible, so its toggle starts pressed.
        Assert.EndsWith(" pressed=True", lines("ViewStatusBar"))
        Assert.Equal("button AboutMSOfficeExcel ""Microsoft Office Excel のバージョン情報(&A)""", lines("AboutMSOfficeExcel"))
        ' Host flips the pressed state from True to False and passes False to onAction, which
        ' hides the bar.
        Assert.Equal("Excel: Status Bar hidden", Run(host, "click ViewStatusBar").Trim())
        ' The flipped state was stored in Host's answers at the click, so show reports it without
        ' asking the add-in.
        Assert.EndsWith(" pressed=False", Snapshot(host)("ViewStatusBar"))
        Assert.Equal("Excel: About Microsoft Office Excel box opened", Run(host, "click AboutMSOfficeExcel").Trim())
    End Sub

End Class
