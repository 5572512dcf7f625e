''' <summary>The toolbar settings that OnDisconnection saves and the next GetCustomUI loads.</summary>
Public Class SettingsTests
    Inherits OfficeTest

    ''' <summary>The icons' visibility, group by group, in the order that show writes them.</summary>
    Private Shared Function IconsByGroup(ByVal show As String) As Dictionary(Of String, List(Of Boolean))
        Dim groups As New Dictionary(Of String, List(Of Boolean))
        For Each line As String In show.Split(ChrW(10))
            If line.StartsWith("group ") Then
                groups(line.Split(" "c)(1)) = New List(Of Boolean)
            ElseIf line.StartsWith("  ") AndAlso Not line.StartsWith("   ") AndAlso line.Contains(" visible=") Then
                groups.Values.Last().Add(line.Contains(" visible=True"))
            End If
        Next
        Return groups
    End Function

    ''' <summary>
    ''' On a first start only the last icons of the Standard and Formatting bars are hidden, and
    ''' no other toolbar is shown.
    ''' </summary>
    <Theory>
    <InlineData("Excel", 1, 6)>
    <InlineData("Word", 4, 5)>
    <InlineData("PowerPoint", 3, 3)>
    Public Sub WithoutTheKeyTheDefaultsHold(ByVal program As String, ByVal hiddenStandard As Integer, ByVal hiddenFormatting As Integer)
        Dim show As String = Run(New Host(program), "show")
        Dim groups As Dictionary(Of String, List(Of Boolean)) = IconsByGroup(show)
        For Each group As String In groups.Keys.Skip(1)
            Dim hidden As Integer = 0
            If group = "StandardToolGroup" Then
                hidden = hiddenStandard
            ElseIf group = "FormattingToolGroup" Then
                hidden = hiddenFormatting
            Else
                Assert.EndsWith(" visible=False", Lines(show)(group))
            End If
            Dim count As Integer = groups(group).Count
            Assert.Equal(Enumerable.Repeat(True, count - hidden).Concat(Enumerable.Repeat(False, hidden)), groups(group))
        Next
    End Sub

    ''' <summary>
    ''' A toolbar shown with the control toolbox button and an icon hidden with its check item are
    ''' written at disconnection and read back at the next start.
    ''' </summary>
    <Theory, MemberData(NameOf(Programs))>
    Public Sub SettingsLastToTheNextSession(ByVal program As String)
        Dim first As New Host(program)
        Run(first, "click ViewControlToolBox")
        Dim shown As Dictionary(Of String, String) = Snapshot(first)
        Assert.EndsWith(" visible=True", shown("ControlToolGroup"))
        Assert.EndsWith(" pressed=True", shown("ViewControlToolBox"))
        Run(first, "click FileOpenView1")
        first.Quit()

        Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(Root & program & "\Back to 2003")
            Assert.Equal(1, key.GetValue("Control"))
            Assert.Equal(0, key.GetValue("Web"))
            Assert.Equal(New Byte() {1, 0, 1}, CType(key.GetValue("IconSettings"), Byte()).Take(3))
        End Using
        Dim lines As Dictionary(Of String, String) = Snapshot(New Host(program))
        Assert.EndsWith(" visible=True", lines("ControlToolGroup"))
        Assert.EndsWith(" visible=False", lines("WebToolGroup"))
        Assert.EndsWith(" visible=False", lines("FileOpen"))
        Assert.EndsWith(" visible=True", lines("FileSave"))
    End Sub

    ''' <summary>Icons beyond a shorter IconSettings value stay hidden.</summary>
    <Theory, MemberData(NameOf(Programs))>
    Public Sub AShorterIconSettingsLeavesTheRestHidden(ByVal program As String)
        Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(Root & program & "\Back to 2003")
            key.SetValue("IconSettings", New Byte() {1, 0, 1}, RegistryValueKind.Binary)
        End Using
        Dim icons As List(Of Boolean) = IconsByGroup(Run(New Host(program), "show")).Values.SelectMany(Function(group) group).ToList()
        Assert.Equal(New Boolean() {True, False, True}.Concat(Enumerable.Repeat(False, icons.Count - 3)), icons)
    End Sub

End Class
