Imports Microsoft.Office.Core

''' <summary>The ribbon XML of each add-in and the callbacks that it binds by name.</summary>
Public Class RibbonTests
    Inherits OfficeTest

    ''' <summary>
    ''' Loads the add-in assembly named "BackTo" &amp; program &amp; "2003" and reads the named
    ''' string from its "Resources" resource set; for "Word" that is BackToWord2003.Resources.
    ''' </summary>
    Private Shared Function Resource(ByVal program As String, ByVal name As String) As String
        Dim addIn As Reflection.Assembly = Reflection.Assembly.Load("BackTo" & program & "2003")
        Return New Resources.ResourceManager("BackTo" & program & "2003.Resources", addIn).GetString(name)
    End Function

    ''' <summary>The check items of the toolbar menus, each named after its icon's key.</summary>
    Private Shared Function CheckItems(ByVal lines As Dictionary(Of String, String)) As List(Of String)
        ' Keeps ids whose line begins with "checkBox " and whose id ends in "View1"; callers strip
        ' those five characters to get the icon's key.
        Return lines.Keys.Where(Function(id) lines(id).StartsWith("checkBox ") AndAlso id.EndsWith("View1")).ToList()
    End Function

    ''' <summary>
    ''' If the line holds name=True, that becomes False; otherwise any name=False becomes True, and
    ''' a line with neither comes back unchanged.
    ''' </summary>
    Private Shared Function Flip(ByVal line As String, ByVal name As String) As String
        If line.Contains(name & "=True") Then Return line.Replace(name & "=True", name & "=False")
        Return line.Replace(name & "=False", name & "=True")
    End Function

    <Theory, MemberData(NameOf(Programs))>
    Public Sub EveryCallbackIsAPublicMethodOfConnect(ByVal program As String)
        Dim connect As Type = Reflection.Assembly.Load("BackTo" & program & "2003").GetType("BackTo" & program & "2003.Connect")
        ' Both ribbon variants, the normal one and the start-from-scratch one, must bind only to
        ' methods that exist on Connect.
        For Each name As String In New String() {"CustomUI", "CustomUIStartFromScratch"}
            Dim doc As New Xml.XmlDocument()
            doc.LoadXml(Resource(program, name))
            ' Every attribute is visited, but only names starting with "on" or "get" are treated
            ' as callbacks; all others are skipped.
            For Each attribute As Xml.XmlAttribute In doc.SelectNodes("//@*")
                ' Getters and plain onAction take only the control; onLoad takes the IRibbonUI,
                ' and onAction on a toggleButton or checkBox also takes the pressed Boolean.
                Dim parameters() As Type = {GetType(IRibbonControl)}
                If attribute.Name = "onLoad" Then
                    parameters = {GetType(IRibbonUI)}
                ElseIf attribute.Name = "onAction" AndAlso (attribute.OwnerElement.LocalName = "toggleButton" OrElse attribute.OwnerElement.LocalName = "checkBox") Then
                    parameters = {GetType(IRibbonControl), GetType(Boolean)}
                ElseIf Not attribute.Name.StartsWith("on") AndAlso Not attribute.Name.StartsWith("get") Then
                    Continue For
                End If
                ' GetMethod without binding flags finds only public methods whose parameter types
                ' match exactly; the callback name is the failure message.
                Assert.True(connect.GetMethod(attribute.Value, parameters) IsNot Nothing, attribute.Value)
            Next
        Next
    End Sub

    <Theory, MemberData(NameOf(Programs))>
    Public Sub EveryCheckItemTogglesOnlyItsOwnIcon(ByVal program As String)
        Dim host As New Host(program)
        Dim before As Dictionary(Of String, String) = Snapshot(host)
        For Each item As String In CheckItems(before)
            ' For example, "FileOpenView1" becomes "FileOpen".
            Dim key As String = item.Substring(0, item.Length - 5)
            ' Starts from a copy of the earlier snapshot, so only the icon's visible flag and the
            ' item's pressed flag may differ.
            Dim expected As New Dictionary(Of String, String)(before)
            expected(key) = Flip(before(key), "visible")
            expected(item) = Flip(before(item), "pressed")
            Run(host, "click " & item)
            Assert.Equal(expected, Snapshot(host))
            ' A second click must restore the exact earlier snapshot, so each item starts from the
            ' same state.
            Run(host, "click " & item)
            Assert.Equal(before, Snapshot(host))
        Next
    End Sub

    <Theory, MemberData(NameOf(Programs))>
    Public Sub EveryResetRestoresOnlyItsOwnToolBar(ByVal program As String)
        Dim host As New Host(program)
        Dim show As String = Run(host, "show")
        Dim defaults As Dictionary(Of String, String) = Lines(show)
        Dim groups As New Dictionary(Of String, String)
        Dim group As String = Nothing
        ' Each "group " line sets the current group, and every line, the group line included, maps
        ' its second word to that group.
        For Each line As String In show.Split(New Char() {ChrW(10)}, StringSplitOptions.RemoveEmptyEntries)
            If line.StartsWith("group ") Then group = line.Split(" "c)(1)
            groups(line.Trim().Split(" "c)(1)) = group
        Next
        ' Clicking every check item once moves each icon away from its default before any reset
        ' runs.
        For Each item As String In CheckItems(defaults)
            Run(host, "click " & item)
        Next
        Dim state As Dictionary(Of String, String) = Snapshot(host)
        For Each reset As String In defaults.Keys.Where(Function(id) id.StartsWith("Reset")).ToList()
            Run(host, "click " & reset)
            ' ResetStandardToolBar maps to StandardToolGroup; only ids in that group return to
            ' their defaults, and the others keep their clicked state.
            For Each id As String In groups.Keys.Where(Function(i) groups(i) = reset.Replace("Reset", "").Replace("ToolBar", "ToolGroup"))
                state(id) = defaults(id)
            Next
            Assert.Equal(state, Snapshot(host))
        Next
        ' After all resets, every id must be back at its default.
        Assert.Equal(defaults, state)
    End Sub

    ''' <summary>
    ''' The toolbar settings dialog shows a toolbar at once; its start-from-scratch choice is
    ''' announced, saved at disconnection and takes effect at the next start.
    ''' </summary>
    <Theory, MemberData(NameOf(Programs))>
    Public Sub TheSettingsDialogShowsToolBarsAndStartsFromScratchNextTime(ByVal program As String)
        Dim host As New Host(program)
        ' Before the dialog is used, the ribbon reports startFromScratch=false.
        Assert.StartsWith("ribbon startFromScratch=false" & vbLf, Run(host, "show"))
        Dim message As String = Nothing
        ' This handler is registered before the click that opens the dialog; it ticks both boxes,
        ' then registers a second handler that records and closes the message box shown after OK.
        OnNextForm(Sub(dialog)
                       CType(dialog.Controls.Find("chkWebToolBar", True)(0), CheckBox).Checked = True
                       CType(dialog.Controls.Find("chkStartFromScratch", True)(0), CheckBox).Checked = True
                       OnNextForm(Sub(box)
                                      message = MessageText(box)
                                      box.Close()
                                  End Sub)
                       Click(dialog, "OK_Button")
                   End Sub)
        Run(host, "click CustomizeTab")
        Assert.Contains("MS Office " & program & " 2007を一旦終了させてから再起動してください。", message)
        ' The web toolbar must be visible at once, without a restart.
        Assert.EndsWith(" visible=True", Snapshot(host)("WebToolGroup"))
        ' The choice takes effect only in the next session, so a fresh Host must report
        ' startFromScratch=true.
        host.Quit()
        Assert.StartsWith("ribbon startFromScratch=true" & vbLf, Run(New Host(program), "show"))
    End Sub

End Class
