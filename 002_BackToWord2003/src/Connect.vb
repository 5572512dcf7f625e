' Adds a classic-menu style ribbon to Word and keeps the user's choices about which toolbar groups
' and which single icons are shown. Office hands over the Word application in OnConnection and
' then asks GetCustomUI for ribbon XML. GetCustomUI builds the id-to-slot map and reads saved
' settings from the current user's registry before choosing one of two XML resources, and OnLoad
' then keeps the ribbon so later callbacks can invalidate it. The ribbon's getVisible, onAction
' and menu-content callbacks all read or flip the same per-group Boolean fields and the icon
' array, and each change ends in an invalidate so Office queries visibility again. All of this
' state lives only in memory until OnDisconnection writes it back through SaveSettings.
Imports Extensibility
Imports Microsoft.Office.Interop
Imports System.IO
Imports Office = Microsoft.Office.Core
Imports Microsoft.Win32

''' <summary>
''' COM-visible add-in object created by Office through its ProgID and GUID, so both attributes must
''' keep matching the add-in's registration. It serves as the extensibility entry point and as the
''' ribbon callback target, which is why the ribbon XML refers to its public method names.
''' </summary>
<Runtime.InteropServices.GuidAttribute("2B64ABB4-9FE7-437B-B8B9-54D92C673183"), Runtime.InteropServices.ProgIdAttribute("BackToWord2003.Connect")> Public Class Connect
    Implements Extensibility.IDTExtensibility2
    Implements Office.IRibbonExtensibility

    ''' <summary>
    ''' Set once in OnConnection; used to open recent documents and to activate Word after the mail
    ''' fallback.
    ''' </summary>
    Private applicationObject As Word.Application
    Private addInInstance As Object
    ''' <summary>
    ''' Supplied by OnLoad, which Office calls after GetCustomUI. Every method that calls Invalidate
    ''' or InvalidateControl depends on it being set, so those callbacks assume the ribbon has
    ''' already loaded.
    ''' </summary>
    Private myRibbon As Office.IRibbonUI

    ''' <summary>
    ''' One flag per optional toolbar group. Each is returned by VisibilityOfToolBars or
    ''' VisibilityOfControlToolBar, edited in CustomDlg, and kept as a DWORD 0 or 1 by SaveSettings
    ''' and LoadSettings. Adding a group means touching all of these places with a matching control
    ''' id and registry value name.
    ''' </summary>
    Private bVisibilityOfVisualBasicToolBar As Boolean
    Private bVisibilityOfWebToolBar As Boolean
    Private bVisibilityOfWebToolsToolBar As Boolean
    Private bVisibilityOfJapaneseGreetingsToolBar As Boolean
    Private bVisibilityOfOutliningToolBar As Boolean
    ''' <summary>
    ''' Unlike the others, this flag is also flipped straight from the ribbon by
    ''' OnViewControlToolBox.
    ''' </summary>
    Private bVisibilityOfControlToolBar As Boolean
    Private bVisibilityOfReviewingToolBar As Boolean
    Private bVisibilityOfDatabaseToolBar As Boolean
    Private bVisibilityOfFunctionKeyDisplayToolBar As Boolean
    Private bVisibilityOfFormsToolBar As Boolean
    Private bVisibilityOfFramesToolBar As Boolean
    Private bVisibilityOfWordArtToolBar As Boolean
    Private bVisibilityOfExtendedFormattingToolBar As Boolean
    Private bVisibilityOfTablesAndBordersToolBar As Boolean
    Private bVisibilityOfMailMergeToolBar As Boolean
    Private bVisibilityOfPictureToolBar As Boolean
    Private bVisibilityOfDrawingToolBar As Boolean
    Private bVisibilityOfAutoTextToolBar As Boolean
    Private bVisibilityOfEMailToolBar As Boolean
    Private bVisibilityOfWordCountToolBar As Boolean

    ''' <summary>
    ''' Chooses which ribbon XML GetCustomUI returns. That choice is made only when the ribbon is
    ''' built, so CustomDlg tells the user that a change needs a restart.
    ''' </summary>
    Private bStartFromScratch As Boolean
    ''' <summary>
    ''' Full paths of the listed recent files, still carrying the escaping applied in
    ''' GetRecentFilesList; position idx backs the button whose id is RecentFile followed by idx+1.
    ''' </summary>
    Private arrRecentFiles As String()
    ''' <summary>
    ''' Visibility of each single icon, sized to cntToolBarIcons by LoadSettings and addressed by
    ''' the slot numbers in arrIndexMapInfo; SaveSettings writes it out as one byte per slot.
    ''' </summary>
    Private arrVisibilityOfIcons As Boolean()
    ''' <summary>
    ''' Maps a control id, without any five-character suffix, to its slot in arrVisibilityOfIcons;
    ''' filled by CreateIndexMapInfo each time GetCustomUI runs.
    ''' </summary>
    Private arrIndexMapInfo As Hashtable
    ''' <summary>
    ''' Length of arrVisibilityOfIcons and of the IconSettings byte value. Every slot used in
    ''' CreateIndexMapInfo, OnResetToolBar and the LoadSettings defaults must stay below it, so the
    ''' highest usable slot is 239.
    ''' </summary>
    Private cntToolBarIcons As Integer = 240

    ''' <summary>
    ''' The three handlers starting here are empty because setup happens in OnConnection and
    ''' GetCustomUI and the only teardown work is in OnDisconnection.
    ''' </summary>
    Sub OnBeginShutdown(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnBeginShutdown

    End Sub

    Sub OnAddInsUpdate(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnAddInsUpdate

    End Sub

    Sub OnStartupComplete(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnStartupComplete

    End Sub

    Sub OnDisconnection(ByVal RemoveMode As Extensibility.ext_DisconnectMode, ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnDisconnection
        ' SaveSettings is called only here, so changes made during a session reach the registry
        ' only when the add-in is disconnected.
        SaveSettings()
    End Sub

    Sub OnConnection(ByVal application As Object, ByVal connectMode As Extensibility.ext_ConnectMode, ByVal addInInst As Object, ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnConnection
        ' DirectCast throws when the host object is not a Word application, so this add-in can
        ' only run inside Word.
        applicationObject = DirectCast(application, Word.Application)
        addInInstance = addInInst
    End Sub

    ''' <summary>
    ''' Office asks for the ribbon XML before OnLoad, so the index map and saved settings are
    ''' prepared here. Every getVisible callback that reads arrIndexMapInfo, arrVisibilityOfIcons or
    ''' the group flags relies on these two calls having run first.
    ''' </summary>
    Public Function GetCustomUI(ByVal RibbonID As String) As String Implements Microsoft.Office.Core.IRibbonExtensibility.GetCustomUI
        CreateIndexMapInfo()
        LoadSettings()
        ' The StartFromScratch flag picks the alternative resource; the CustomDlg notice describes
        ' that setting as hiding the tabs other than this add-in's.
        If Not bStartFromScratch Then
            Return My.Resources.CustomUI
        Else
            Return My.Resources.CustomUIStartFromScratch
        End If
    End Function

    ''' <summary>
    ''' Ribbon onLoad callback; keeps the ribbon interface so later callbacks can make Office query
    ''' visibility and menu content again.
    ''' </summary>
    Public Sub OnLoad(ByVal ribbon As Microsoft.Office.Core.IRibbonUI)
        myRibbon = ribbon
    End Sub

    ''' <summary>
    ''' Fills the customize dialog from the current flags and shows it modally. On OK the flags are
    ''' copied back and the ribbon is invalidated so every getVisible callback runs again. On Cancel
    ''' all state stays untouched.
    ''' </summary>
    Sub CustomDlg(ByVal control As Office.IRibbonControl)
        Dim dialog As New CustomizeTab()
        dialog.chkVisualBasicToolBar.Checked = bVisibilityOfVisualBasicToolBar
        dialog.chkWebToolBar.Checked = bVisibilityOfWebToolBar
        dialog.chkWebToolsToolBar.Checked = bVisibilityOfWebToolsToolBar
        dialog.chkJapaneseGreetingsToolBar.Checked = bVisibilityOfJapaneseGreetingsToolBar
        dialog.chkOutliningToolBar.Checked = bVisibilityOfOutliningToolBar
        dialog.chkControlToolBar.Checked = bVisibilityOfControlToolBar
        dialog.chkReviewingToolBar.Checked = bVisibilityOfReviewingToolBar
        dialog.chkDatabaseToolBar.Checked = bVisibilityOfDatabaseToolBar
        dialog.chkFunctionKeyDisplayToolBar.Checked = bVisibilityOfFunctionKeyDisplayToolBar
        dialog.chkFormsToolBar.Checked = bVisibilityOfFormsToolBar
        dialog.chkFramesToolBar.Checked = bVisibilityOfFramesToolBar
        dialog.chkWordArtToolBar.Checked = bVisibilityOfWordArtToolBar
        dialog.chkExtendedFormattingToolBar.Checked = bVisibilityOfExtendedFormattingToolBar
        dialog.chkTablesAndBordersToolBar.Checked = bVisibilityOfTablesAndBordersToolBar
        dialog.chkMailMergeToolBar.Checked = bVisibilityOfMailMergeToolBar
        dialog.chkPictureToolBar.Checked = bVisibilityOfPictureToolBar
        dialog.chkDrawingToolBar.Checked = bVisibilityOfDrawingToolBar
        dialog.chkAutoTextToolBar.Checked = bVisibilityOfAutoTextToolBar
        dialog.chkEMailToolBar.Checked = bVisibilityOfEMailToolBar
        dialog.chkWordCountToolBar.Checked = bVisibilityOfWordCountToolBar
        dialog.chkStartFromScratch.Checked = bStartFromScratch
        ' Only OK commits; any other result skips the copy-back, the notice and the invalidate.
        If (dialog.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
            bVisibilityOfVisualBasicToolBar = dialog.chkVisualBasicToolBar.Checked
            bVisibilityOfWebToolBar = dialog.chkWebToolBar.Checked
            bVisibilityOfWebToolsToolBar = dialog.chkWebToolsToolBar.Checked
            bVisibilityOfJapaneseGreetingsToolBar = dialog.chkJapaneseGreetingsToolBar.Checked
            bVisibilityOfOutliningToolBar = dialog.chkOutliningToolBar.Checked
            bVisibilityOfControlToolBar = dialog.chkControlToolBar.Checked
            bVisibilityOfReviewingToolBar = dialog.chkReviewingToolBar.Checked
            bVisibilityOfDatabaseToolBar = dialog.chkDatabaseToolBar.Checked
            bVisibilityOfFunctionKeyDisplayToolBar = dialog.chkFunctionKeyDisplayToolBar.Checked
            bVisibilityOfFormsToolBar = dialog.chkFormsToolBar.Checked
            bVisibilityOfFramesToolBar = dialog.chkFramesToolBar.Checked
            bVisibilityOfWordArtToolBar = dialog.chkWordArtToolBar.Checked
            bVisibilityOfExtendedFormattingToolBar = dialog.chkExtendedFormattingToolBar.Checked
            bVisibilityOfTablesAndBordersToolBar = dialog.chkTablesAndBordersToolBar.Checked
            bVisibilityOfMailMergeToolBar = dialog.chkMailMergeToolBar.Checked
            bVisibilityOfPictureToolBar = dialog.chkPictureToolBar.Checked
            bVisibilityOfDrawingToolBar = dialog.chkDrawingToolBar.Checked
            bVisibilityOfAutoTextToolBar = dialog.chkAutoTextToolBar.Checked
            bVisibilityOfEMailToolBar = dialog.chkEMailToolBar.Checked
            bVisibilityOfWordCountToolBar = dialog.chkWordCountToolBar.Checked
            ' The restart notice appears only when StartFromScratch really changed. The flag is
            ' updated at once, but the other XML resource is used only when GetCustomUI runs again
            ' on the next load, after SaveSettings has stored the flag.
            If (bStartFromScratch <> dialog.chkStartFromScratch.Checked) Then
                MsgBox("Back to 2003以外のタブの非表示設定が正常に変更されました。" & Environment.NewLine & Environment.NewLine & _
                          "設定を有効にするには、MS Office Word 2007を一旦終了させてから再起動してください。", _
                          MsgBoxStyle.Information + MsgBoxStyle.OkOnly, _
                          "Back to 2003")
                bStartFromScratch = dialog.chkStartFromScratch.Checked
            End If
            ' Makes Office call VisibilityOfToolBars and the other getVisible callbacks again, so
            ' the new group flags take effect without a restart.
            myRibbon.Invalidate()
        End If
        ' Disposed whether or not OK was pressed, since a form shown with ShowDialog is not
        ' disposed when it closes.
        dialog.Dispose()
    End Sub

    ''' <summary>
    ''' Builds the menu XML for the File menu: a fixed list of built-in commands, then recent files
    ''' read from Word's MRU key, then Exit. Each recent entry's path is stored in arrRecentFiles at
    ''' the same position as its button, and OnRecentFile depends on that pairing. Attributes use
    ''' single quotes, so values placed in them must be escaped as the existing note below
    ''' describes.
    ''' </summary>
    Function GetRecentFilesList(ByVal control As Office.IRibbonControl) As String
        Dim keyMRUList As RegistryKey, retStr As String
        retStr = "<menu xmlns='http://schemas.microsoft.com/office/2006/01/customui'>" & Environment.NewLine
        retStr = retStr & "<button idMso='FileNew'/>" & Environment.NewLine
        retStr = retStr & "<button idMso='FileOpen'/>" & Environment.NewLine
        retStr = retStr & "<button idMso='FileClose'/>" & Environment.NewLine
        retStr = retStr & "<menuSeparator id='FileSep1'/>" & Environment.NewLine
        retStr = retStr & "<button idMso='FileSave'/>" & Environment.NewLine
        retStr = retStr & "<button idMso='FileSaveAs'/>" & Environment.NewLine
        retStr = retStr & "<button idMso='FileSaveAsWebPage'/>" & Environment.NewLine
        retStr = retStr & "<button idMso='FileFind'/>" & Environment.NewLine
        retStr = retStr & "<menuSeparator id='FileSep2'/>" & Environment.NewLine
        retStr = retStr & "<menu idMso='FilePermissionRestrictMenu'/>" & Environment.NewLine
        retStr = retStr & "<menuSeparator id='FileSep3'/>" & Environment.NewLine
        retStr = retStr & "<button idMso='WebPagePreview'/>" & Environment.NewLine
        retStr = retStr & "<menuSeparator id='FileSep4'/>" & Environment.NewLine
        retStr = retStr & "<button idMso='PageSetupDialog'/>" & Environment.NewLine
        retStr = retStr & "<toggleButton idMso='FilePrintPreview'/>" & Environment.NewLine
        retStr = retStr & "<button idMso='FilePrint'/>" & Environment.NewLine
        retStr = retStr & "<menuSeparator id='FileSep5'/>" & Environment.NewLine
        retStr = retStr & "<menu idMso='FileSendMenu'>" & Environment.NewLine
        retStr = retStr & "<toggleButton idMso='SendCopySendToMailRecipient'/>" & Environment.NewLine
        retStr = retStr & "<button idMso='ReviewSendForReview' />" & Environment.NewLine
        retStr = retStr & "<button idMso='ExchangeFolder' />" & Environment.NewLine
        retStr = retStr & "<menuSeparator id='FileSendMenuSep'/>" & Environment.NewLine
        retStr = retStr & "<button idMso='FileSendToPowerPoint' />" & Environment.NewLine
        retStr = retStr & "</menu>" & Environment.NewLine
        retStr = retStr & "<button idMso='AdvancedFileProperties'/>" & Environment.NewLine
        retStr = retStr & "<menuSeparator id='FileSep6'/>" & Environment.NewLine

        ' Retrieve recent file list from registry
        keyMRUList = Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Office\12.0\Word\File MRU", False)
        ' If the key does not exist, the whole recent-file section and its trailing separator are
        ' left out.
        If Not (keyMRUList Is Nothing) Then
            ' Check number of recent files
            Dim numRecentFiles As Integer, iCnt As Integer
            ' Counts every value name in the key, which includes Max Display when that value
            ' exists.
            numRecentFiles = keyMRUList.GetValueNames.Length
            Dim maxDisplayed As Object
            maxDisplayed = keyMRUList.GetValue("Max Display")
            ' Without Max Display the list is capped at 17 entries. With it, the cap is its value,
            ' and when the key holds no more names than the cap one is subtracted to leave out Max
            ' Display itself. Example: Max Display = 9 with three file values gives 4 names, so
            ' iCnt = 3.
            If (maxDisplayed Is Nothing) Then
                iCnt = 17
                If (numRecentFiles <= iCnt) Then iCnt = numRecentFiles
            Else
                iCnt = CInt(maxDisplayed)
                If (numRecentFiles <= iCnt) Then iCnt = numRecentFiles - 1
            End If
            ' A count of zero or less skips the loop and the separator that follows the list.
            If (iCnt > 0) Then
                Dim aryMRUs As String()
                aryMRUs = keyMRUList.GetValueNames
                ' Reverse, drop the last, reverse again removes the first enumerated name when Max
                ' Display exists; the array is then cut to iCnt, keeping enumeration order. With
                ' names enumerated as Max Display, Item 1, Item 2, Item 3 and iCnt 3, the result
                ' is Item 1, Item 2, Item 3.
                Array.Reverse(aryMRUs)
                If Not (maxDisplayed Is Nothing) Then
                    Array.Resize(aryMRUs, aryMRUs.Length - 1)
                End If
                Array.Reverse(aryMRUs)
                Array.Resize(aryMRUs, iCnt)
                ' Recreated on every build, so paths from an earlier, longer list never remain
                ' behind a shorter one.
                ReDim arrRecentFiles(iCnt - 1)
                For idx As Integer = 0 To iCnt - 1
                    Dim val As String
                    val = CStr(keyMRUList.GetValue(aryMRUs(idx)))
                    ' Attributes are single-quoted, so apostrophes become &apos;. An ampersand
                    ' becomes &&, written as &amp;&amp;, which the ribbon shows as a literal &
                    ' instead of an accelerator. OnRecentFile undoes exactly these two
                    ' replacements, so both places must change together.
                    val = val.Replace("&", "&amp;&amp;").Replace("'", "&apos;")
                    ' Keeps only the text after the last asterisk; with none, LastIndexOf gives -1
                    ' and the whole value is kept. Example: prefix*C:\Docs\Report.doc becomes
                    ' C:\Docs\Report.doc, which is stored in full and used as the screentip.
                    val = val.Substring(val.LastIndexOf("*"c) + 1)
                    arrRecentFiles(idx) = val
                    ' The visible label uses only the part after the last backslash, e.g.
                    ' Report.doc.
                    val = val.Substring(val.LastIndexOf("\"c) + 1)
                    ' The first nine entries get an accelerator digit and a matching keytip from 1
                    ' to 9. From the tenth on there is no single digit left, so the label is
                    ' padded with spaces instead. Str puts a leading space before positive
                    ' numbers, hence Trim when building ids and keytips. Example: idx 0 yields id
                    ' RecentFile1, keytip 1 and, after XML decoding, label " &1  Report.doc ".
                    If (idx >= 9) Then
                        retStr = retStr & "<button id='RecentFile" & Trim(Str(idx + 1)) & _
                            "' label='     " & val & " ' onAction='OnRecentFile' screentip='" & arrRecentFiles(idx) & "'/>" & Environment.NewLine
                    Else
                        retStr = retStr & "<button id='RecentFile" & Trim(Str(idx + 1)) & _
                            "' label=' &amp;" & (idx + 1).ToString() & "  " & val & _
                            " ' keytip='" & Trim(Str(idx + 1)) & "' onAction='OnRecentFile' screentip='" & _
                            arrRecentFiles(idx) & "'/>" & Environment.NewLine
                    End If
                Next
                ' Separates the recent files from Exit; it is emitted only when at least one file
                ' was listed.
                retStr = retStr & "<menuSeparator id='FileSep7'/>" & Environment.NewLine
            End If
            keyMRUList.Close()
        End If
        retStr = retStr & "<button idMso='FileExit'/>" & Environment.NewLine
        retStr = retStr & "</menu>" & Environment.NewLine

        ' Marks the control with id File as invalid so Office asks for its content again, keeping
        ' the list in step with the registry. This needs myRibbon from OnLoad.
        myRibbon.InvalidateControl("File")
        Return retStr
    End Function

    ''' <summary>
    ''' Runs for every RecentFile button. The first ten characters of the id are the RecentFile
    ''' prefix, so RecentFile12 gives 12 and reads arrRecentFiles(11). Ids must therefore stay in
    ''' step with the positions used in GetRecentFilesList.
    ''' </summary>
    Sub OnRecentFile(ByVal control As Office.IRibbonControl)
        Dim idx As Integer, filename As String
        idx = Integer.Parse(Right(control.Id, control.Id.Length - 10))
        filename = arrRecentFiles(idx - 1)
        ' Undoes the escaping from GetRecentFilesList so Word receives the real path.
        filename = filename.Replace("&amp;&amp;", "&").Replace("&apos;", "'")
        Try
            ' Errors raised by Word, such as for a path that no longer exists, are shown in a
            ' message box instead of leaving the ribbon callback.
            applicationObject.Documents.Open(filename)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Back to 2003")
        End Try
    End Sub

    ''' <summary>
    ''' Opens Help.chm from the add-in's own folder in the HTML Help viewer. The path is wrapped in
    ''' quotes so folders containing spaces work. When the file is missing, a critical message box
    ''' says the help file cannot be found.
    ''' </summary>
    Sub OnHelpBackTo2003(ByVal control As Office.IRibbonControl)
        If (File.Exists(My.Application.Info.DirectoryPath & "\Help.chm")) Then
            Shell("hh.exe """ & My.Application.Info.DirectoryPath & "\Help.chm""", AppWinStyle.NormalFocus)
        Else
            MsgBox("ヘルプファイルが見つかりません。", _
                    MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, _
                    "Back to 2003")
        End If
    End Sub

    ''' <summary>
    ''' Starts a new message to a fixed support address. It tries two mail program executables under
    ''' Program Files in turn, passing the address as a mailto URL. Only when neither file exists
    ''' does it fall back to the Mailto.MAPI object.
    ''' </summary>
    Sub OnMailToBackTo2003(ByVal control As Office.IRibbonControl)
        Dim appPath As String
        Dim launched As Boolean = False
        appPath = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & _
                  "\Outlook Express\msimn.exe"
        ' File.Exists decides the path, so only the first executable found is started and launched
        ' records that the fallback is not needed.
        If (File.Exists(appPath)) Then
            Shell(appPath & " /mailurl:mailto:support@addin-vendor.example", AppWinStyle.NormalFocus)
            launched = True
        Else
            appPath = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & _
                      "\Windows Mail\WinMail.exe"
            If (File.Exists(appPath)) Then
                Shell(appPath & " /mailurl:mailto:support@addin-vendor.example", AppWinStyle.NormalFocus)
                launched = True
            End If
        End If

        ' Reached only when neither executable exists on disk; a program that exists but fails to
        ' start does not lead here.
        If Not (launched) Then
            Dim mailSender As New Mailto.MAPI
            mailSender.AddRecipientTo("support@addin-vendor.example")
            mailSender.SendMailPopup("", "")
            ' Activates Word once the MAPI call has returned.
            applicationObject.Activate()
        End If
    End Sub

    ''' <summary>
    ''' Shows the About form modally and disposes it afterwards.
    ''' </summary>
    Sub OnAboutBackTo2003(ByVal control As Office.IRibbonControl)
        Dim dialog As New About()
        dialog.ShowDialog()
        dialog.Dispose()
    End Sub

    ''' <summary>
    ''' Shared getVisible callback for the optional toolbar groups, chosen by control id. The
    ''' control group is not listed here because VisibilityOfControlToolBar serves it. Any unlisted
    ''' id falls through and returns False, the default result of a Boolean function.
    ''' </summary>
    Function VisibilityOfToolBars(ByVal control As Office.IRibbonControl) As Boolean
        Select Case control.Id
            Case "VisualBasicToolGroup"
                Return bVisibilityOfVisualBasicToolBar
            Case "WebToolGroup"
                Return bVisibilityOfWebToolBar
            Case "WebToolsToolGroup"
                Return bVisibilityOfWebToolsToolBar
            Case "JapaneseGreetingsToolGroup"
                Return bVisibilityOfJapaneseGreetingsToolBar
            Case "OutliningToolGroup"
                Return bVisibilityOfOutliningToolBar
            Case "ReviewingToolGroup"
                Return bVisibilityOfReviewingToolBar
            Case "DatabaseToolGroup"
                Return bVisibilityOfDatabaseToolBar
            Case "FunctionKeyDisplayToolGroup"
                Return bVisibilityOfFunctionKeyDisplayToolBar
            Case "FormsToolGroup"
                Return bVisibilityOfFormsToolBar
            Case "FramesToolGroup"
                Return bVisibilityOfFramesToolBar
            Case "WordArtToolGroup"
                Return bVisibilityOfWordArtToolBar
            Case "ExtendedFormattingToolGroup"
                Return bVisibilityOfExtendedFormattingToolBar
            Case "TablesAndBordersToolGroup"
                Return bVisibilityOfTablesAndBordersToolBar
            Case "MailMergeToolGroup"
                Return bVisibilityOfMailMergeToolBar
            Case "PictureToolGroup"
                Return bVisibilityOfPictureToolBar
            Case "DrawingToolGroup"
                Return bVisibilityOfDrawingToolBar
            Case "AutoTextToolGroup"
                Return bVisibilityOfAutoTextToolBar
            Case "EMailToolGroup"
                Return bVisibilityOfEMailToolBar
            Case "WordCountToolGroup"
                Return bVisibilityOfWordCountToolBar
        End Select
    End Function

    ''' <summary>
    ''' Separate getVisible callback for ControlToolGroup, whose flag can also be flipped from the
    ''' ribbon by OnViewControlToolBox.
    ''' </summary>
    Function VisibilityOfControlToolBar(ByVal control As Office.IRibbonControl) As Boolean
        Return bVisibilityOfControlToolBar
    End Function

    Sub OnViewControlToolBox(ByVal control As Office.IRibbonControl, ByVal isPressed As Boolean)
        ' Flips the flag and ignores isPressed; the invalidate then makes Office query only
        ' ControlToolGroup again.
        bVisibilityOfControlToolBar = Not bVisibilityOfControlToolBar
        myRibbon.InvalidateControl("ControlToolGroup")
    End Sub

    ''' <summary>
    ''' getVisible callback shared by an icon and its checkbox. Ids found in the map are used
    ''' directly; any other id is taken as a map key plus five trailing characters. A key still
    ''' absent from the map yields Nothing, which CInt turns into 0, so such an id reads slot 0.
    ''' </summary>
    Function GetVisibilityOfIcon(ByVal control As Office.IRibbonControl) As Boolean
        Dim strKey As String, iIndex As Integer
        strKey = control.Id
        If (Not arrIndexMapInfo.ContainsKey(control.Id)) Then
            strKey = control.Id.Substring(0, control.Id.Length - 5)
        End If
        iIndex = CInt(arrIndexMapInfo(strKey))
        Return arrVisibilityOfIcons(iIndex)
    End Function

    ''' <summary>
    ''' Checkbox callback. It always strips five characters to find the key, flips that icon's slot
    ''' and invalidates the whole ribbon so the icon and its checkbox refresh together.
    ''' </summary>
    Sub OnCheckViewIcon(ByVal control As Office.IRibbonControl, ByVal isPressed As Boolean)
        Dim strKey As String, iIndex As Integer
        strKey = control.Id.Substring(0, control.Id.Length - 5)
        iIndex = CInt(arrIndexMapInfo(strKey))
        arrVisibilityOfIcons(iIndex) = Not arrVisibilityOfIcons(iIndex)
        myRibbon.Invalidate()
    End Sub

    ''' <summary>
    ''' Restores one toolbar's icons to their defaults. Each slot range must match the block that
    ''' CreateIndexMapInfo gives that toolbar. An unknown id changes nothing but still invalidates
    ''' the ribbon.
    ''' </summary>
    Sub OnResetToolBar(ByVal control As Office.IRibbonControl)
        Dim iIndex As Integer
        Select Case control.Id
            ' Standard and Formatting are the only toolbars with icons hidden by default: slots 27
            ' to 30 and 54 to 58, the same defaults LoadSettings uses when nothing is stored.
            Case "ResetStandardToolBar"
                For iIndex = 0 To 26
                    arrVisibilityOfIcons(iIndex) = True
                Next
                For iIndex = 27 To 30
                    arrVisibilityOfIcons(iIndex) = False
                Next
            Case "ResetFormattingToolBar"
                For iIndex = 31 To 53
                    arrVisibilityOfIcons(iIndex) = True
                Next
                For iIndex = 54 To 58
                    arrVisibilityOfIcons(iIndex) = False
                Next
            Case "ResetVisualBasicToolBar"
                For iIndex = 59 To 64
                    arrVisibilityOfIcons(iIndex) = True
                Next
            Case "ResetWebToolBar"
                For iIndex = 65 To 68
                    arrVisibilityOfIcons(iIndex) = True
                Next
            Case "ResetWebToolsToolBar"
                For iIndex = 69 To 81
                    arrVisibilityOfIcons(iIndex) = True
                Next
            Case "ResetJapaneseGreetingsToolBar"
                For iIndex = 82 To 84
                    arrVisibilityOfIcons(iIndex) = True
                Next
            Case "ResetOutliningToolBar"
                For iIndex = 85 To 91
                    arrVisibilityOfIcons(iIndex) = True
                Next
            Case "ResetControlToolBar"
                For iIndex = 92 To 105
                    arrVisibilityOfIcons(iIndex) = True
                Next
            Case "ResetReviewingToolBar"
                For iIndex = 106 To 119
                    arrVisibilityOfIcons(iIndex) = True
                Next
            Case "ResetDatabaseToolBar"
                For iIndex = 120 To 129
                    arrVisibilityOfIcons(iIndex) = True
                Next
            Case "ResetFunctionKeyDisplayToolBar"
                For iIndex = 130 To 138
                    arrVisibilityOfIcons(iIndex) = True
                Next
            Case "ResetFormsToolBar"
                For iIndex = 139 To 146
                    arrVisibilityOfIcons(iIndex) = True
                Next
            Case "ResetFramesToolBar"
                For iIndex = 147 To 153
                    arrVisibilityOfIcons(iIndex) = True
                Next
            Case "ResetWordArtToolBar"
                For iIndex = 154 To 163
                    arrVisibilityOfIcons(iIndex) = True
                Next
            Case "ResetExtendedFormattingToolBar"
                For iIndex = 164 To 166
                    arrVisibilityOfIcons(iIndex) = True
                Next
            Case "ResetTablesAndBordersToolBar"
                For iIndex = 167 To 181
                    arrVisibilityOfIcons(iIndex) = True
                Next
            Case "ResetMailMergeToolBar"
                For iIndex = 182 To 203
                    arrVisibilityOfIcons(iIndex) = True
                Next
            Case "ResetPictureToolBar"
                For iIndex = 204 To 214
                    arrVisibilityOfIcons(iIndex) = True
                Next
            Case "ResetDrawingToolBar"
                For iIndex = 215 To 231
                    arrVisibilityOfIcons(iIndex) = True
                Next
            ' The AutoText block starts at 233, matching the map's first AutoText slot.
            Case "ResetAutoTextToolBar"
                For iIndex = 233 To 235
                    arrVisibilityOfIcons(iIndex) = True
                Next
            Case "ResetEMailToolBar"
                For iIndex = 236 To 237
                    arrVisibilityOfIcons(iIndex) = True
                Next
            Case "ResetWordCountToolBar"
                For iIndex = 238 To 239
                    arrVisibilityOfIcons(iIndex) = True
                Next
        End Select
        ' A full invalidate is needed because every icon and checkbox in the reset range may have
        ' changed.
        myRibbon.Invalidate()
    End Sub

    ''' <summary>
    ''' Builds the id-to-slot table. Slots are grouped per toolbar in the order OnResetToolBar and
    ''' the LoadSettings defaults expect: Standard 0 to 30, Formatting 31 to 58, then one block per
    ''' optional toolbar up to 239. Hashtable.Add throws on a duplicate key; the catch shows the
    ''' message, and every entry after the duplicate is then missing.
    ''' </summary>
    Sub CreateIndexMapInfo()
        ' A new table on each call means a second GetCustomUI does not hit duplicate keys from the
        ' first.
        arrIndexMapInfo = New Hashtable
        Try
            arrIndexMapInfo.Add("FileNewBlankDocument", 0)
            arrIndexMapInfo.Add("FileOpen", 1)
            arrIndexMapInfo.Add("FileSave", 2)
            arrIndexMapInfo.Add("FilePermission", 3)
            arrIndexMapInfo.Add("SendCopySendToMailRecipient", 4)
            arrIndexMapInfo.Add("FilePrintQuick", 5)
            arrIndexMapInfo.Add("FilePrintPreview", 6)
            arrIndexMapInfo.Add("SpellingAndGrammar", 7)
            arrIndexMapInfo.Add("ResearchPane", 8)
            arrIndexMapInfo.Add("Cut", 9)
            arrIndexMapInfo.Add("Copy", 10)
            arrIndexMapInfo.Add("PasteMenu", 11)
            arrIndexMapInfo.Add("FormatPainter", 12)
            arrIndexMapInfo.Add("Undo", 13)
            arrIndexMapInfo.Add("Redo", 14)
            arrIndexMapInfo.Add("HyperlinkInsert", 15)
            arrIndexMapInfo.Add("TableDrawTable", 16)
            arrIndexMapInfo.Add("TableInsertDialogWord", 17)
            arrIndexMapInfo.Add("TableExcelSpreadsheetInsert", 18)
            arrIndexMapInfo.Add("ColumnsDialog", 19)
            arrIndexMapInfo.Add("TextDirection", 20)
            arrIndexMapInfo.Add("GalleryAllShapesAndCanvas", 21)
            arrIndexMapInfo.Add("ViewDocumentMap", 22)
            arrIndexMapInfo.Add("EastAsianEditingMarks", 23)
            arrIndexMapInfo.Add("ZoomMenu", 24)
            arrIndexMapInfo.Add("Help", 25)
            arrIndexMapInfo.Add("ViewFullScreenReadingView", 26)
            ' Slots 27 to 30 are the Standard icons hidden by default.
            arrIndexMapInfo.Add("FilePrint", 27)
            arrIndexMapInfo.Add("FileClose", 28)
            arrIndexMapInfo.Add("EnvelopesAndLabels", 29)
            arrIndexMapInfo.Add("FindDialog", 30)
            arrIndexMapInfo.Add("StylesPane", 31)
            arrIndexMapInfo.Add("StyleGalleryClassic", 32)
            arrIndexMapInfo.Add("Font", 33)
            arrIndexMapInfo.Add("FontSize", 34)
            arrIndexMapInfo.Add("Bold", 35)
            arrIndexMapInfo.Add("Italic", 36)
            arrIndexMapInfo.Add("UnderlineGallery", 37)
            arrIndexMapInfo.Add("CharacterBorder", 38)
            arrIndexMapInfo.Add("CharacterShading", 39)
            arrIndexMapInfo.Add("AsianLayoutCharacterScaling", 40)
            arrIndexMapInfo.Add("AlignJustify", 41)
            arrIndexMapInfo.Add("AlignCenter", 42)
            arrIndexMapInfo.Add("AlignRight", 43)
            arrIndexMapInfo.Add("ParagraphDistributed", 44)
            arrIndexMapInfo.Add("LineSpacingMenu", 45)
            arrIndexMapInfo.Add("NumberingGalleryWord", 46)
            arrIndexMapInfo.Add("BulletsGalleryWord", 47)
            arrIndexMapInfo.Add("IndentDecreaseWord", 48)
            arrIndexMapInfo.Add("IndentIncreaseWord", 49)
            arrIndexMapInfo.Add("TextHighlightColorPicker", 50)
            arrIndexMapInfo.Add("FontColorPicker", 51)
            arrIndexMapInfo.Add("AsianLayoutPhoneticGuide", 52)
            arrIndexMapInfo.Add("AsianLayoutCharactersEnclose", 53)
            ' Slots 54 to 58 are the Formatting icons hidden by default.
            arrIndexMapInfo.Add("FontSizeIncreaseWord", 54)
            arrIndexMapInfo.Add("FontSizeDecreaseWord", 55)
            arrIndexMapInfo.Add("Superscript", 56)
            arrIndexMapInfo.Add("Subscript", 57)
            arrIndexMapInfo.Add("SetLanguageMenu", 58)
            arrIndexMapInfo.Add("MacroPlay", 59)
            arrIndexMapInfo.Add("MacroSecurity", 60)
            arrIndexMapInfo.Add("MacroRecordOrStop", 61)
            arrIndexMapInfo.Add("VisualBasic", 62)
            arrIndexMapInfo.Add("ViewControlToolBox", 63)
            arrIndexMapInfo.Add("DesignMode", 64)
            arrIndexMapInfo.Add("DocumentLocation", 65)
            arrIndexMapInfo.Add("WebGoBack", 66)
            arrIndexMapInfo.Add("WebGoForward", 67)
            arrIndexMapInfo.Add("AddToFavorites", 68)
            arrIndexMapInfo.Add("WebDesignMode", 69)
            arrIndexMapInfo.Add("PropertySheet", 70)
            arrIndexMapInfo.Add("WebControlCheckBox", 71)
            arrIndexMapInfo.Add("WebControlOptionButton", 72)
            arrIndexMapInfo.Add("WebControlDropDownBox", 73)
            arrIndexMapInfo.Add("WebControlListBox", 74)
            arrIndexMapInfo.Add("WebControlTextBox", 75)
            arrIndexMapInfo.Add("WebControlTextArea", 76)
            arrIndexMapInfo.Add("WebControlSubmit", 77)
            arrIndexMapInfo.Add("WebControlSubmitWithImage", 78)
            arrIndexMapInfo.Add("WebControlReset", 79)
            arrIndexMapInfo.Add("WebControlHidden", 80)
            arrIndexMapInfo.Add("WebControlPassword", 81)
            arrIndexMapInfo.Add("MailMergeJapaneseGreetingClosingSentenceInsert", 82)
            arrIndexMapInfo.Add("MailMergeJapaneseGreetingJapaneseOpeningSentenceInsert", 83)
            arrIndexMapInfo.Add("MailMergeJapaneseGreetingInsert", 84)
            arrIndexMapInfo.Add("OutlineLevelGallery", 85)
            arrIndexMapInfo.Add("OutlinePromoteToHeading", 86)
            arrIndexMapInfo.Add("OutlinePromote", 87)
            arrIndexMapInfo.Add("OutlineDemote", 88)
            arrIndexMapInfo.Add("OutlineDemoteToBodyText", 89)
            arrIndexMapInfo.Add("TableOfContentsUpdate", 90)
            arrIndexMapInfo.Add("GoToTableOfContents", 91)
            arrIndexMapInfo.Add("ControlProperties", 92)
            arrIndexMapInfo.Add("ViewVisualBasicCode", 93)
            arrIndexMapInfo.Add("ActiveXCheckBox", 94)
            arrIndexMapInfo.Add("ActiveXTextBox", 95)
            arrIndexMapInfo.Add("ActiveXButton", 96)
            arrIndexMapInfo.Add("ActiveXRadioButton", 97)
            arrIndexMapInfo.Add("ActiveXListBox", 98)
            arrIndexMapInfo.Add("ActiveXComboBox", 99)
            arrIndexMapInfo.Add("ActiveXToggleButton", 100)
            arrIndexMapInfo.Add("ActiveXSpinButton", 101)
            arrIndexMapInfo.Add("ActiveXScrollBar", 102)
            arrIndexMapInfo.Add("ActiveXLabel", 103)
            arrIndexMapInfo.Add("ActiveXImage", 104)
            arrIndexMapInfo.Add("MoreControlsDialog", 105)
            arrIndexMapInfo.Add("ReviewDisplayForReview", 106)
            arrIndexMapInfo.Add("ReviewDisplayMenu", 107)
            arrIndexMapInfo.Add("ReviewPreviousChange", 108)
            arrIndexMapInfo.Add("ReviewNextChange", 109)
            arrIndexMapInfo.Add("ReviewAcceptChangeMenu", 110)
            arrIndexMapInfo.Add("ReviewRejectChangeMenu", 111)
            arrIndexMapInfo.Add("ReviewNewComment", 112)
            arrIndexMapInfo.Add("ReviewReviewingPaneMenu", 113)
            arrIndexMapInfo.Add("ReviewTrackChanges", 114)
            arrIndexMapInfo.Add("ReviewPreviousCommentWord", 115)
            arrIndexMapInfo.Add("ReviewNextCommentWord", 116)
            arrIndexMapInfo.Add("ReviewEditComment", 117)
            arrIndexMapInfo.Add("VoiceInsertInComment", 118)
            arrIndexMapInfo.Add("ReviewAcceptOrRejectChangeDialog", 119)
            arrIndexMapInfo.Add("DataFormWord", 120)
            arrIndexMapInfo.Add("FieldsManage", 121)
            arrIndexMapInfo.Add("DataFormAddRecord", 122)
            arrIndexMapInfo.Add("SortAscendingWord", 123)
            arrIndexMapInfo.Add("SortDescendingWord", 124)
            arrIndexMapInfo.Add("DataFormDeleteRecord", 125)
            arrIndexMapInfo.Add("DatabaseInsert", 126)
            arrIndexMapInfo.Add("FieldsUpdate", 127)
            arrIndexMapInfo.Add("TableFind", 128)
            arrIndexMapInfo.Add("MailMergeDocument", 129)
            arrIndexMapInfo.Add("MoveText", 130)
            arrIndexMapInfo.Add("AutoTextInsert", 131)
            arrIndexMapInfo.Add("RedoOrRepeat", 132)
            arrIndexMapInfo.Add("GoTo", 133)
            arrIndexMapInfo.Add("WindowOtherPane", 134)
            arrIndexMapInfo.Add("ExtendSelection", 135)
            arrIndexMapInfo.Add("MenuMode", 136)
            arrIndexMapInfo.Add("FieldNext", 137)
            arrIndexMapInfo.Add("FileSaveAsWordDocx", 138)
            arrIndexMapInfo.Add("FormControlEditBox", 139)
            arrIndexMapInfo.Add("FormControlCheckBox", 140)
            arrIndexMapInfo.Add("FormControlComboBox", 141)
            arrIndexMapInfo.Add("TableInsertGallery", 142)
            arrIndexMapInfo.Add("FrameInsertHorizontal", 143)
            arrIndexMapInfo.Add("FieldShading", 144)
            arrIndexMapInfo.Add("FormFieldReset", 145)
            arrIndexMapInfo.Add("Lock", 146)
            arrIndexMapInfo.Add("TableOfContentsInFrame", 147)
            arrIndexMapInfo.Add("FrameDelete", 148)
            arrIndexMapInfo.Add("FramePropertiesDialog", 149)
            arrIndexMapInfo.Add("FrameCreateLeft", 150)
            arrIndexMapInfo.Add("FrameCreateRight", 151)
            arrIndexMapInfo.Add("FrameCreateAbove", 152)
            arrIndexMapInfo.Add("FrameCreateBelow", 153)
            arrIndexMapInfo.Add("WordArtInsertGalleryClassic", 154)
            arrIndexMapInfo.Add("ObjectSizeDialogClassic", 155)
            arrIndexMapInfo.Add("WordArtStylesGalleryClassic", 156)
            arrIndexMapInfo.Add("WordArtChangeShapeGallery", 157)
            arrIndexMapInfo.Add("WordArtEditTextClassic", 158)
            arrIndexMapInfo.Add("TextWrappingMenu", 159)
            arrIndexMapInfo.Add("WordArtEvenTextHeightClassic", 160)
            arrIndexMapInfo.Add("WordArtVerticalText", 161)
            arrIndexMapInfo.Add("TextAlignMenu", 162)
            arrIndexMapInfo.Add("WordArtSpacingMenu", 163)
            arrIndexMapInfo.Add("DoubleStrikethrough", 164)
            arrIndexMapInfo.Add("AsianLayoutCombineCharacters", 165)
            arrIndexMapInfo.Add("TableColumnsGallery", 166)
            arrIndexMapInfo.Add("TableDrawBorderPenStyle", 167)
            arrIndexMapInfo.Add("TableEraser", 168)
            arrIndexMapInfo.Add("BorderColorPicker", 169)
            arrIndexMapInfo.Add("TableDrawBorderPenWeight", 170)
            arrIndexMapInfo.Add("TableBordersMenu", 171)
            arrIndexMapInfo.Add("ShadingColorPicker", 172)
            arrIndexMapInfo.Add("TableInsertSplit", 173)
            arrIndexMapInfo.Add("MergeCells", 174)
            arrIndexMapInfo.Add("SplitCells", 175)
            arrIndexMapInfo.Add("TableCellAlignSplit", 176)
            arrIndexMapInfo.Add("TableRowsDistribute", 177)
            arrIndexMapInfo.Add("TableColumnsDistribute", 178)
            arrIndexMapInfo.Add("TableStylesGalleryWord", 179)
            arrIndexMapInfo.Add("TableShowGridlines", 180)
            arrIndexMapInfo.Add("TableFormulaDialog", 181)
            arrIndexMapInfo.Add("MailMergeStartMailMergeMenu", 182)
            arrIndexMapInfo.Add("MailMergeRecepientsUseExistingList", 183)
            arrIndexMapInfo.Add("MailMergeRecipientsEditList", 184)
            arrIndexMapInfo.Add("MailMergeAddressBlockInsert", 185)
            arrIndexMapInfo.Add("MailMergeGreetingLineInsert", 186)
            arrIndexMapInfo.Add("MailMergeMergeFieldInsert", 187)
            arrIndexMapInfo.Add("MailMergeRules", 188)
            arrIndexMapInfo.Add("MailMergeGoToFirstRecord", 189)
            arrIndexMapInfo.Add("MailMergeGoToPreviousRecord", 190)
            arrIndexMapInfo.Add("MailMergeGoToRecord", 191)
            arrIndexMapInfo.Add("MailMergeGoToNextRecord", 192)
            arrIndexMapInfo.Add("MailMergeGotToLastRecord", 193)
            arrIndexMapInfo.Add("MailMergeFindRecipient", 194)
            arrIndexMapInfo.Add("MailMergeAutoCheckForErrors", 195)
            arrIndexMapInfo.Add("MailMergeResultsPreview", 196)
            arrIndexMapInfo.Add("MailMergeHighlightMergeFields", 197)
            arrIndexMapInfo.Add("MailMergeMatchFields", 198)
            arrIndexMapInfo.Add("MailMergeUpdateLabels", 199)
            arrIndexMapInfo.Add("MailMergeMergeToDocument", 200)
            arrIndexMapInfo.Add("MailMergeMergeToPrinter", 201)
            arrIndexMapInfo.Add("MailMergeMergeToEMail", 202)
            arrIndexMapInfo.Add("MailMergeMergeToFax", 203)
            arrIndexMapInfo.Add("PictureInsertFromFile", 204)
            arrIndexMapInfo.Add("PictureRecolorGallery", 205)
            arrIndexMapInfo.Add("PictureContrastGallery", 206)
            arrIndexMapInfo.Add("PictureBrightnessGallery", 207)
            arrIndexMapInfo.Add("PictureCrop", 208)
            arrIndexMapInfo.Add("ObjectRotateGallery", 209)
            arrIndexMapInfo.Add("OutlineWeightGallery", 210)
            arrIndexMapInfo.Add("PicturesCompress", 211)
            arrIndexMapInfo.Add("ObjectFormatDialog", 212)
            arrIndexMapInfo.Add("PictureSetTransparentColor", 213)
            arrIndexMapInfo.Add("PictureReset", 214)
            arrIndexMapInfo.Add("DrawingMenu", 215)
            arrIndexMapInfo.Add("ObjectsSelect", 216)
            arrIndexMapInfo.Add("AutoShapesMenu", 217)
            arrIndexMapInfo.Add("ShapeStraightConnector", 218)
            arrIndexMapInfo.Add("ShapeStraightConnectorArrow", 219)
            arrIndexMapInfo.Add("ShapeRectangle", 220)
            arrIndexMapInfo.Add("ShapeOval", 221)
            arrIndexMapInfo.Add("TextBoxInsert", 222)
            arrIndexMapInfo.Add("TextBoxInsertVerticalWord", 223)
            arrIndexMapInfo.Add("SmartArtInsert", 224)
            arrIndexMapInfo.Add("ClipArtInsert", 225)
            arrIndexMapInfo.Add("ShapeFillColorPicker", 226)
            arrIndexMapInfo.Add("ShapeOutlineColorPicker", 227)
            arrIndexMapInfo.Add("OutlineDashesGallery", 228)
            arrIndexMapInfo.Add("ArrowStyleGallery", 229)
            arrIndexMapInfo.Add("ObjectEffectShadowGallery", 230)
            arrIndexMapInfo.Add("_3DRotationGallery", 231)
            arrIndexMapInfo.Add("BuildingBlocksOrganizer", 233)
            arrIndexMapInfo.Add("AutoTextGallery", 234)
            arrIndexMapInfo.Add("AutoTextCreate", 235)
            arrIndexMapInfo.Add("Paste", 236)
            arrIndexMapInfo.Add("TranslationPane", 237)
            arrIndexMapInfo.Add("WordCountRecount", 238)
            arrIndexMapInfo.Add("WordCount", 239)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes all settings under a Back to 2003 subkey of Word's key in the current user hive,
    ''' creating the subkey when absent. CInt(True) is -1 in Visual Basic, so multiplying by -1
    ''' stores 1 for True and 0 for False.
    ''' </summary>
    Sub SaveSettings()
        Dim regRoot As RegistryKey, bytValues As Byte(), idx As Integer
        regRoot = Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Office\12.0\Word", True)
        Dim regKey As RegistryKey
        regKey = regRoot.OpenSubKey("Back to 2003", True)
        If (regKey Is Nothing) Then
            regKey = regRoot.CreateSubKey("Back to 2003")
        End If
        ' The parent key is closed once the subkey handle is held; values are then written through
        ' regKey alone.
        regRoot.Close()

        ' Each value name here must match the name LoadSettings reads, or the flag comes back as
        ' False.
        regKey.SetValue("VisualBasic", CInt(bVisibilityOfVisualBasicToolBar) * -1, Microsoft.Win32.RegistryValueKind.DWord)
        regKey.SetValue("Web", CInt(bVisibilityOfWebToolBar) * -1, Microsoft.Win32.RegistryValueKind.DWord)
        regKey.SetValue("WebTools", CInt(bVisibilityOfWebToolsToolBar) * -1, Microsoft.Win32.RegistryValueKind.DWord)
        regKey.SetValue("JapaneseGreetings", CInt(bVisibilityOfJapaneseGreetingsToolBar) * -1, Microsoft.Win32.RegistryValueKind.DWord)
        regKey.SetValue("Outlining", CInt(bVisibilityOfOutliningToolBar) * -1, Microsoft.Win32.RegistryValueKind.DWord)
        regKey.SetValue("Control", CInt(bVisibilityOfControlToolBar) * -1, Microsoft.Win32.RegistryValueKind.DWord)
        regKey.SetValue("Reviewing", CInt(bVisibilityOfReviewingToolBar) * -1, Microsoft.Win32.RegistryValueKind.DWord)
        regKey.SetValue("Database", CInt(bVisibilityOfDatabaseToolBar) * -1, Microsoft.Win32.RegistryValueKind.DWord)
        regKey.SetValue("FunctionKeyDisplay", CInt(bVisibilityOfFunctionKeyDisplayToolBar) * -1, Microsoft.Win32.RegistryValueKind.DWord)
        regKey.SetValue("Forms", CInt(bVisibilityOfFormsToolBar) * -1, Microsoft.Win32.RegistryValueKind.DWord)
        regKey.SetValue("Frames", CInt(bVisibilityOfFramesToolBar) * -1, Microsoft.Win32.RegistryValueKind.DWord)
        regKey.SetValue("WordArt", CInt(bVisibilityOfWordArtToolBar) * -1, Microsoft.Win32.RegistryValueKind.DWord)
        regKey.SetValue("ExtendedFormatting", CInt(bVisibilityOfExtendedFormattingToolBar) * -1, Microsoft.Win32.RegistryValueKind.DWord)
        regKey.SetValue("TablesAndBorders", CInt(bVisibilityOfTablesAndBordersToolBar) * -1, Microsoft.Win32.RegistryValueKind.DWord)
        regKey.SetValue("MailMerge", CInt(bVisibilityOfMailMergeToolBar) * -1, Microsoft.Win32.RegistryValueKind.DWord)
        regKey.SetValue("Picture", CInt(bVisibilityOfPictureToolBar) * -1, Microsoft.Win32.RegistryValueKind.DWord)
        regKey.SetValue("Drawing", CInt(bVisibilityOfDrawingToolBar) * -1, Microsoft.Win32.RegistryValueKind.DWord)
        regKey.SetValue("AutoText", CInt(bVisibilityOfAutoTextToolBar) * -1, Microsoft.Win32.RegistryValueKind.DWord)
        regKey.SetValue("EMail", CInt(bVisibilityOfEMailToolBar) * -1, Microsoft.Win32.RegistryValueKind.DWord)
        regKey.SetValue("WordCount", CInt(bVisibilityOfWordCountToolBar) * -1, Microsoft.Win32.RegistryValueKind.DWord)
        regKey.SetValue("StartFromScratch", CInt(bStartFromScratch) * -1, Microsoft.Win32.RegistryValueKind.DWord)

        ' Icon flags go out as 240 bytes of 0 or 1 in a single binary value, slot order kept.
        ReDim bytValues(cntToolBarIcons - 1)
        For idx = 0 To cntToolBarIcons - 1
            bytValues(idx) = CByte(CInt(arrVisibilityOfIcons(idx)) * -1)
        Next
        regKey.SetValue("IconSettings", bytValues, Microsoft.Win32.RegistryValueKind.Binary)
        regKey.Close()
    End Sub

    ''' <summary>
    ''' Called from GetCustomUI before the ribbon is built. Without the subkey every optional
    ''' toolbar is hidden and StartFromScratch is off. With it, a missing value gives Nothing, which
    ''' CBool turns into False.
    ''' </summary>
    Sub LoadSettings()
        Dim regKey As RegistryKey
        regKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Office\12.0\Word\Back to 2003", False)
        If (regKey Is Nothing) Then
            bVisibilityOfVisualBasicToolBar = False
            bVisibilityOfWebToolBar = False
            bVisibilityOfWebToolsToolBar = False
            bVisibilityOfJapaneseGreetingsToolBar = False
            bVisibilityOfOutliningToolBar = False
            bVisibilityOfControlToolBar = False
            bVisibilityOfReviewingToolBar = False
            bVisibilityOfDatabaseToolBar = False
            bVisibilityOfFunctionKeyDisplayToolBar = False
            bVisibilityOfFormsToolBar = False
            bVisibilityOfFramesToolBar = False
            bVisibilityOfWordArtToolBar = False
            bVisibilityOfExtendedFormattingToolBar = False
            bVisibilityOfTablesAndBordersToolBar = False
            bVisibilityOfMailMergeToolBar = False
            bVisibilityOfPictureToolBar = False
            bVisibilityOfDrawingToolBar = False
            bVisibilityOfAutoTextToolBar = False
            bVisibilityOfEMailToolBar = False
            bVisibilityOfWordCountToolBar = False
            bStartFromScratch = False
        Else
            bVisibilityOfVisualBasicToolBar = CBool(regKey.GetValue("VisualBasic"))
            bVisibilityOfWebToolBar = CBool(regKey.GetValue("Web"))
            bVisibilityOfWebToolsToolBar = CBool(regKey.GetValue("WebTools"))
            bVisibilityOfJapaneseGreetingsToolBar = CBool(regKey.GetValue("JapaneseGreetings"))
            bVisibilityOfOutliningToolBar = CBool(regKey.GetValue("Outlining"))
            bVisibilityOfControlToolBar = CBool(regKey.GetValue("Control"))
            bVisibilityOfReviewingToolBar = CBool(regKey.GetValue("Reviewing"))
            bVisibilityOfDatabaseToolBar = CBool(regKey.GetValue("Database"))
            bVisibilityOfFunctionKeyDisplayToolBar = CBool(regKey.GetValue("FunctionKeyDisplay"))
            bVisibilityOfFormsToolBar = CBool(regKey.GetValue("Forms"))
            bVisibilityOfFramesToolBar = CBool(regKey.GetValue("Frames"))
            bVisibilityOfWordArtToolBar = CBool(regKey.GetValue("WordArt"))
            bVisibilityOfExtendedFormattingToolBar = CBool(regKey.GetValue("ExtendedFormatting"))
            bVisibilityOfTablesAndBordersToolBar = CBool(regKey.GetValue("TablesAndBorders"))
            bVisibilityOfMailMergeToolBar = CBool(regKey.GetValue("MailMerge"))
            bVisibilityOfPictureToolBar = CBool(regKey.GetValue("Picture"))
            bVisibilityOfDrawingToolBar = CBool(regKey.GetValue("Drawing"))
            bVisibilityOfAutoTextToolBar = CBool(regKey.GetValue("AutoText"))
            bVisibilityOfEMailToolBar = CBool(regKey.GetValue("EMail"))
            bVisibilityOfWordCountToolBar = CBool(regKey.GetValue("WordCount"))
            bStartFromScratch = CBool(regKey.GetValue("StartFromScratch"))
        End If

        Dim arr As Array, idx As Integer
        ' The array is reallocated to 240 False slots before anything is read, so a stored
        ' IconSettings shorter than that leaves the remaining icons hidden.
        ReDim arrVisibilityOfIcons(cntToolBarIcons - 1)
        If Not (regKey Is Nothing) Then
            arr = DirectCast(regKey.GetValue("IconSettings"), Array)
            If Not (arr Is Nothing) Then
                For idx = 0 To arr.Length - 1
                    ' Each stored byte becomes True when it is nonzero.
                    arrVisibilityOfIcons(idx) = CBool(arr.GetValue(idx))
                Next
            Else
                ' With the subkey but no IconSettings value, all icons are shown except slots 27
                ' to 30 and 54 to 58, matching the Standard and Formatting reset branches.
                For idx = 0 To cntToolBarIcons - 1
                    arrVisibilityOfIcons(idx) = True
                Next
                For idx = 27 To 30
                    arrVisibilityOfIcons(idx) = False
                Next
                For idx = 54 To 58
                    arrVisibilityOfIcons(idx) = False
                Next
            End If
            regKey.Close()
        Else
            ' Same defaults as above, used on a first run when the subkey does not exist yet.
            For idx = 0 To cntToolBarIcons - 1
                arrVisibilityOfIcons(idx) = True
            Next
            For idx = 27 To 30
                arrVisibilityOfIcons(idx) = False
            Next
            For idx = 54 To 58
                arrVisibilityOfIcons(idx) = False
            Next
        End If
    End Sub

End Class
