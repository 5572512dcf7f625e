' A PowerPoint add-in that supplies its own ribbon XML and answers the ribbon's callbacks. It lets
' the user show or hide optional groups and individual icons, and it builds a File-style menu that
' lists recently used presentations. When Office asks for the ribbon, GetCustomUI builds the
' id-to-index map, loads the visibility flags from the current user's registry, and picks one of
' two XML resources. Later callbacks read or flip these in-memory flags and invalidate the ribbon
' so Office asks for visibility again. OnLoad must run before any callback that invalidates, and
' OnDisconnection writes every flag back to the registry.
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports Extensibility
Imports Microsoft.Office.Interop.PowerPoint
Imports Microsoft.Office.Core
Imports Microsoft.Win32
Imports System.IO

''' <summary>
''' The Guid and ProgId attributes give the class the COM identity that Office uses to create it as
''' an add-in.
''' </summary>
<Guid("921D3240-DCB6-47EA-870B-8FE7B3DE1EB6"), ProgId("BackToPowerPoint2003.Connect")> _
Public Class Connect
    Implements IDTExtensibility2
    Implements IRibbonExtensibility

    ''' <summary>
    ''' Set in OnConnection, then used to open or activate presentations and to bring PowerPoint
    ''' back to the front after mail.
    ''' </summary>
    Private applicationObject As Microsoft.Office.Interop.PowerPoint.Application
    Private addInInstance As Object
    ''' <summary>
    ''' Assigned only in OnLoad, and every Invalidate or InvalidateControl call below goes through
    ''' it.
    ''' </summary>
    Private myRibbon As IRibbonUI
    ''' <summary>
    ''' Each toolbar flag backs the visibility of one group. SaveSettings writes it as a DWord of 0
    ''' or 1, and a missing registry key loads it as False.
    ''' </summary>
    Private bVisibilityOfVisualBasicToolBar As Boolean
    Private bVisibilityOfWebToolBar As Boolean
    Private bVisibilityOfOutliningToolBar As Boolean
    Private bVisibilityOfControlToolBar As Boolean
    Private bVisibilityOfReviewingToolBar As Boolean
    Private bVisibilityOfWordArtToolBar As Boolean
    Private bVisibilityOfTablesAndBordersToolBar As Boolean
    Private bVisibilityOfPictureToolBar As Boolean
    Private bVisibilityOfDrawingToolBar As Boolean
    ''' <summary>
    ''' Selects which XML resource GetCustomUI returns. Because that XML is requested when the
    ''' add-in loads, a change here only shows after PowerPoint restarts.
    ''' </summary>
    Private bStartFromScratch As Boolean
    ''' <summary>
    ''' Full paths of the listed recent files, still XML-escaped, where button RecentFile n uses
    ''' element n-1. The array is rebuilt on each call to GetRecentFilesList.
    ''' </summary>
    Private arrRecentFiles() As String
    ''' <summary>
    ''' One flag per icon, sized to cntToolBarIcons by LoadSettings and indexed through
    ''' arrIndexMapInfo.
    ''' </summary>
    Private arrVisibilityOfIcons() As Boolean
    ''' <summary>
    ''' Maps a control id to its slot in arrVisibilityOfIcons. The entries are filled in by
    ''' CreateIndexMapInfo.
    ''' </summary>
    Private arrIndexMapInfo As Hashtable
    ''' <summary>
    ''' Must match the 133 entries (0 to 132) in arrIndexMapInfo. It sizes both the flag array and
    ''' the byte block saved to the registry.
    ''' </summary>
    Private cntToolBarIcons As Integer = 133

    ''' <summary>
    ''' These IDTExtensibility2 members are required by the interface, and the add-in does nothing
    ''' in them.
    ''' </summary>
    Public Sub OnBeginShutdown(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnBeginShutdown

    End Sub

    Public Sub OnAddInsUpdate(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnAddInsUpdate

    End Sub

    Public Sub OnStartupComplete(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnStartupComplete

    End Sub

    ''' <summary>
    ''' Persisting here relies on LoadSettings having already sized arrVisibilityOfIcons, which
    ''' happens when GetCustomUI runs.
    ''' </summary>
    Public Sub OnDisconnection(ByVal RemoveMode As Extensibility.ext_DisconnectMode, ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnDisconnection
        SaveSettings()
    End Sub

    ''' <summary>
    ''' Only keeps the host references. Settings are loaded later, in GetCustomUI, not here.
    ''' </summary>
    Public Sub OnConnection(ByVal application As Object, ByVal connectMode As Extensibility.ext_ConnectMode, ByVal addInInst As Object, ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnConnection
        applicationObject = CType(application, Microsoft.Office.Interop.PowerPoint.Application)
        addInInstance = addInInst

    End Sub

    ''' <summary>
    ''' The map must exist and the settings must be loaded before the XML is chosen, because
    ''' bStartFromScratch is only known after LoadSettings. The getVisible callbacks that follow
    ''' also read these flags.
    ''' </summary>
    Public Function GetCustomUI(ByVal RibbonID As String) As String Implements Microsoft.Office.Core.IRibbonExtensibility.GetCustomUI
        CreateIndexMapInfo()
        LoadSettings()
        If bStartFromScratch = False Then
            Return My.Resources.CustomUI
        Else
            Return My.Resources.CustomUIStartFromScratch
        End If
    End Function

    ''' <summary>
    ''' Keeps the ribbon interface so later callbacks can force Office to query the visibility
    ''' callbacks again.
    ''' </summary>
    Public Sub OnLoad(ByVal ribbon As IRibbonUI)
        myRibbon = ribbon
    End Sub

    ''' <summary>
    ''' Copies the current flags into the dialog's check boxes. On OK it copies them back, and on
    ''' any other result it leaves the flags unchanged.
    ''' </summary>
    Public Sub CustomDlg(ByVal control As IRibbonControl)
        Dim dlg As CustomizeTab = New CustomizeTab

        dlg.chkVisualBasicToolBar.Checked = bVisibilityOfVisualBasicToolBar
        dlg.chkWebToolBar.Checked = bVisibilityOfWebToolBar
        dlg.chkOutliningToolBar.Checked = bVisibilityOfOutliningToolBar
        dlg.chkControlToolBar.Checked = bVisibilityOfControlToolBar
        dlg.chkReviewingToolBar.Checked = bVisibilityOfReviewingToolBar
        dlg.chkWordArtToolBar.Checked = bVisibilityOfWordArtToolBar
        dlg.chkTablesAndBordersToolBar.Checked = bVisibilityOfTablesAndBordersToolBar
        dlg.chkPictureToolBar.Checked = bVisibilityOfPictureToolBar
        dlg.chkDrawingToolBar.Checked = bVisibilityOfDrawingToolBar
        dlg.chkStartFromScratch.Checked = bStartFromScratch

        ' Only the OK result applies the changes. The Control toolbar flag is also toggled by
        ' OnViewControlToolBox, so the two paths share one field.
        If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            bVisibilityOfVisualBasicToolBar = dlg.chkVisualBasicToolBar.Checked
            bVisibilityOfWebToolBar = dlg.chkWebToolBar.Checked
            bVisibilityOfOutliningToolBar = dlg.chkOutliningToolBar.Checked
            bVisibilityOfControlToolBar = dlg.chkControlToolBar.Checked
            bVisibilityOfReviewingToolBar = dlg.chkReviewingToolBar.Checked
            bVisibilityOfWordArtToolBar = dlg.chkWordArtToolBar.Checked
            bVisibilityOfTablesAndBordersToolBar = dlg.chkTablesAndBordersToolBar.Checked
            bVisibilityOfPictureToolBar = dlg.chkPictureToolBar.Checked
            bVisibilityOfDrawingToolBar = dlg.chkDrawingToolBar.Checked
            ' The restart notice appears only when the start-from-scratch choice actually changed,
            ' because that setting needs a fresh GetCustomUI call to take effect.
            If bStartFromScratch <> dlg.chkStartFromScratch.Checked Then
                MsgBox("Back to 2003以外のタブの非表示設定が正常に変更されました。" & Environment.NewLine & Environment.NewLine & _
                       "設定を有効にするには、MS Office PowerPoint 2007を一旦終了させてから再起動してください。", _
                       MsgBoxStyle.Information, "Back to 2003")
                bStartFromScratch = dlg.chkStartFromScratch.Checked
            End If
            ' Forces every getVisible callback to run again so the new group flags show at once.
            ' myRibbon must have been set by OnLoad.
            myRibbon.Invalidate()
        End If
        ' Dispose runs whether or not the user pressed OK.
        dlg.Dispose()
    End Sub

    ''' <summary>
    ''' Builds the XML for a dynamic menu. The fixed built-in commands come first, then up to the
    ''' allowed number of recent files read from PowerPoint's MRU registry key, then Exit.
    ''' </summary>
    Public Function GetRecentFilesList(ByVal control As IRibbonControl) As String
        Dim strMenuContentXml As String
        Dim rkPowerPoint As RegistryKey
        Dim iFileCount As Integer
        Dim iFiles As Integer
        Dim iLoop As Integer
        Dim objMaxDisplay As Object

        ' The fixed items use built-in idMso controls, so only the ids and the separators' own ids
        ' are defined here.
        strMenuContentXml = "<menu xmlns='http://schemas.microsoft.com/office/2006/01/customui'>" & Environment.NewLine
        strMenuContentXml &= "<button idMso='FileNew'/>" & Environment.NewLine
        strMenuContentXml &= "<button idMso='FileOpen'/>" & Environment.NewLine
        strMenuContentXml &= "<button idMso='FileClose'/>" & Environment.NewLine
        strMenuContentXml &= "<menuSeparator id='FileSep1'/>" & Environment.NewLine
        strMenuContentXml &= "<button idMso='FileSave'/>" & Environment.NewLine
        strMenuContentXml &= "<button idMso='FileSaveAs'/>" & Environment.NewLine
        strMenuContentXml &= "<menuSeparator id='FileSep2'/>" & Environment.NewLine
        strMenuContentXml &= "<menu idMso='FilePermissionRestrictMenu'/>" & Environment.NewLine
        strMenuContentXml &= "<menuSeparator id='FileSep3'/>" & Environment.NewLine
        strMenuContentXml &= "<button idMso='FilePackageForCD'/>" & Environment.NewLine
        strMenuContentXml &= "<menuSeparator id='FileSep4'/>" & Environment.NewLine
        strMenuContentXml &= "<button idMso='WebPagePreview'/>" & Environment.NewLine
        strMenuContentXml &= "<menuSeparator id='FileSep5'/>" & Environment.NewLine
        strMenuContentXml &= "<button idMso='PowerPointPageSetup'/>" & Environment.NewLine
        strMenuContentXml &= "<toggleButton idMso='FilePrintPreview'/>" & Environment.NewLine
        strMenuContentXml &= "<button idMso='FilePrint'/>" & Environment.NewLine
        strMenuContentXml &= "<menuSeparator id='FileSep6'/>" & Environment.NewLine
        strMenuContentXml &= "<menu idMso='FileSendMenu'>" & Environment.NewLine
        strMenuContentXml &= "<button idMso='ExchangeFolder'/>" & Environment.NewLine
        strMenuContentXml &= "<menuSeparator id='FileSendSep1'/>" & Environment.NewLine
        strMenuContentXml &= "<button idMso='CreateHandoutsInWord'/>" & Environment.NewLine
        strMenuContentXml &= "</menu>"
        strMenuContentXml &= "<button idMso='AdvancedFileProperties'/>" & Environment.NewLine
        strMenuContentXml &= "<menuSeparator id='FileSep7'/>" & Environment.NewLine

        ' The key is opened read-only. If it is missing, the menu holds only the fixed items and
        ' Exit, and arrRecentFiles is left as it was.
        rkPowerPoint = Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Office\12.0\PowerPoint\File MRU", False)
        If rkPowerPoint IsNot Nothing Then
            ' This count includes every value under the key, so it also counts a "Max Display"
            ' value when one exists.
            iFileCount = rkPowerPoint.GetValueNames.Length
            objMaxDisplay = rkPowerPoint.GetValue("Max Display")
            ' With no Max Display value the limit is 17. For example, 5 entries give 5 files and
            ' 20 entries give 17.
            If objMaxDisplay Is Nothing Then
                iFiles = 17
                If iFileCount <= iFiles Then
                    iFiles = iFileCount
                End If
            Else
                ' With Max Display set to 9 and 20 values in total, 9 files are listed. With 6
                ' values in total (so count <= 9), 6 - 1 = 5 files are listed, leaving out the Max
                ' Display value.
                iFiles = CInt(objMaxDisplay)
                If iFileCount <= iFiles Then
                    iFiles = iFileCount - 1
                End If
            End If

            If iFiles > 0 Then
                Dim arrMruIndexingList() As String = rkPowerPoint.GetValueNames
                Dim strFileCaption As String

                ' Reversing, shortening by one and reversing back drops the first name in the
                ' original order. This happens only when Max Display exists, and the list is then
                ' cut to iFiles entries.
                Array.Reverse(arrMruIndexingList)
                If objMaxDisplay IsNot Nothing Then
                    Array.Resize(arrMruIndexingList, arrMruIndexingList.Length - 1)
                End If
                Array.Reverse(arrMruIndexingList)
                Array.Resize(arrMruIndexingList, iFiles)
                ReDim arrRecentFiles(iFiles - 1)
                For iLoop = 0 To iFiles - 1
                    strFileCaption = CStr(rkPowerPoint.GetValue(arrMruIndexingList(iLoop)))
                    ' A bare ampersand would be taken as an accelerator mark, so it becomes &&
                    ' once the XML is parsed. Apostrophes are escaped because the attributes use
                    ' single quotes.
                    strFileCaption = strFileCaption.Replace("&", "&amp;&amp;").Replace("'", "&apos;")
                    ' Keeps only the text after the last asterisk. LastIndexOf returns -1 when
                    ' there is none, so Substring(0) keeps the whole value.
                    strFileCaption = strFileCaption.Substring(strFileCaption.LastIndexOf("*"c) + 1)
                    arrRecentFiles(iLoop) = strFileCaption
                    ' The label shows only the file name after the last backslash, while the
                    ' screentip keeps the full path.
                    strFileCaption = strFileCaption.Substring(strFileCaption.LastIndexOf("\"c) + 1)
                    ' Items 1 to 9 get a numeric accelerator and a keytip. Item 10 and later are
                    ' padded with spaces and get neither. Str puts a leading space before positive
                    ' numbers, which Trim removes.
                    If iLoop >= 9 Then
                        strMenuContentXml &= "<button id='RecentFile" & Trim(Str(iLoop + 1)) & "' label='     " & strFileCaption & " ' onAction='OnRecentFile' screentip='" & arrRecentFiles(iLoop) & "'/>" & Environment.NewLine
                    Else
                        strMenuContentXml &= "<button id='RecentFile" & Trim(Str(iLoop + 1)) & "' label=' &amp;" & (iLoop + 1).ToString & "  " & strFileCaption & " ' keytip='" & Trim(Str(iLoop + 1)) & "' onAction='OnRecentFile' screentip='" & arrRecentFiles(iLoop) & "'/>" & Environment.NewLine
                    End If
                Next iLoop
                strMenuContentXml &= "<menuSeparator id='FileSep8'/>" & Environment.NewLine
            End If
            rkPowerPoint.Close()
        End If

        strMenuContentXml &= "<button idMso='FileExit'/>" & Environment.NewLine
        strMenuContentXml &= "</menu>" & Environment.NewLine
        ' Invalidating the menu makes Office call this callback again the next time it opens, so
        ' the list stays current instead of being cached.
        myRibbon.InvalidateControl("File")

        Return strMenuContentXml
    End Function

    ''' <summary>
    ''' Reopens or brings to the front the presentation behind a RecentFile button, using the path
    ''' that GetRecentFilesList saved for that button.
    ''' </summary>
    Public Sub OnRecentFile(ByVal control As IRibbonControl)
        Dim strFile As String
        Dim iFileList As Integer
        Dim iLoop As Integer

        ' Drops the 10-character "RecentFile" prefix. For example, "RecentFile12" gives 12, which
        ' maps to arrRecentFiles(11).
        iFileList = Integer.Parse(Right(control.Id, control.Id.Length - 10))
        strFile = arrRecentFiles(iFileList - 1)
        ' Undoes the caption escaping in the reverse order, turning the stored "&amp;&amp;" back
        ' into one ampersand and "&apos;" back into an apostrophe, so the path matches the file
        ' system.
        strFile = strFile.Replace("&amp;&amp;", "&").Replace("&apos;", "'")
        Try
            ' The Windows collection is 1-based. A window already showing this exact full path is
            ' activated instead of opening the file a second time.
            For iLoop = 1 To applicationObject.Windows.Count
                If applicationObject.Windows(iLoop).Presentation.FullName = strFile Then
                    applicationObject.Windows(iLoop).Activate()
                    Exit Sub
                End If
            Next iLoop
            ' Opens the file for editing (not read-only), under its own name, and in a window.
            ' Setting Saved right after marks the just-opened presentation as unchanged.
            applicationObject.Presentations.Open(strFile, MsoTriState.msoFalse, MsoTriState.msoFalse, MsoTriState.msoTrue)
            applicationObject.ActivePresentation.Saved = MsoTriState.msoTrue
        Catch ex As Exception
            MsgBox("'" & strFile & "'が見つかりません。ファイル名およびファイルの保存場所が正しいかどうかを確認してください。" & Environment.NewLine & _
                  "最近使用したファイルの一覧からファイルを開こうとしている場合は、そのファイルの名前が変更されていないこと、移動または削除されていないことを確認してください。", _
                  MsgBoxStyle.Exclamation, "Back to 2003")
        End Try
    End Sub

    ''' <summary>
    ''' The path is quoted for hh.exe because the install folder may contain spaces.
    ''' </summary>
    Public Sub OnHelpBackTo2003(ByVal control As IRibbonControl)
        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\Help.chm") Then
            Shell("hh.exe """ & My.Application.Info.DirectoryPath & "\Help.chm""", AppWinStyle.NormalFocus)
        Else
            MsgBox("ヘルプファイルが見つかりません。", MsgBoxStyle.Critical, "Back to 2003")
        End If
    End Sub

    ''' <summary>
    ''' Tries two mail executables under Program Files in order, passing a mailto URL with /mailurl.
    ''' If neither exists, it falls back to Mailto.MAPI.
    ''' </summary>
    Public Sub OnMailToBackTo2003(ByVal control As IRibbonControl)

        Dim boolDone As Boolean = False
        Dim strFullPath As String

        strFullPath = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & "\Outlook Express\msimn.exe"
        If File.Exists(strFullPath) Then
            Shell(strFullPath & " /mailurl:mailto:support@addin-support.example", AppWinStyle.NormalFocus)
            boolDone = True
        Else
            strFullPath = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & "\Windows Mail\WinMail.exe"
            If File.Exists(strFullPath) Then
                Shell(strFullPath & " /mailurl:mailto:support@addin-support.example", AppWinStyle.NormalFocus)
                boolDone = True
            End If
        End If
        ' The fallback runs only when neither executable was found. Afterwards PowerPoint is
        ' activated again so it returns to the front.
        If boolDone = False Then
            Dim sendBug As New Mailto.MAPI
            sendBug.AddRecipientTo("support@addin-support.example")
            sendBug.SendMailPopup("", "")
            applicationObject.Activate()
        End If

    End Sub

    Public Sub OnAboutBackTo2003(ByVal control As IRibbonControl)
        Dim dlg As New About
        dlg.ShowDialog()
        dlg.Dispose()
    End Sub

    ''' <summary>
    ''' getVisible callback for the optional groups. Any id not listed, including ControlToolGroup,
    ''' falls out of the Select and returns False, the Boolean default.
    ''' </summary>
    Public Function VisibilityOfToolBars(ByVal control As IRibbonControl) As Boolean
        Select Case control.Id
            Case "VisualBasicToolGroup"
                Return bVisibilityOfVisualBasicToolBar
            Case "WebToolGroup"
                Return bVisibilityOfWebToolBar
            Case "OutliningToolGroup"
                Return bVisibilityOfOutliningToolBar
            Case "ReviewingToolGroup"
                Return bVisibilityOfReviewingToolBar
            Case "WordArtToolGroup"
                Return bVisibilityOfWordArtToolBar
            Case "TablesAndBordersToolGroup"
                Return bVisibilityOfTablesAndBordersToolBar
            Case "PictureToolGroup"
                Return bVisibilityOfPictureToolBar
            Case "DrawingToolGroup"
                Return bVisibilityOfDrawingToolBar
        End Select
    End Function

    ''' <summary>
    ''' ControlToolGroup is answered here instead, so OnViewControlToolBox can invalidate that one
    ''' group.
    ''' </summary>
    Public Function VisibilityOfControlToolBar(ByVal control As IRibbonControl) As Boolean
        Return bVisibilityOfControlToolBar
    End Function

    ''' <summary>
    ''' Flips the stored flag instead of reading isPressed, so the field and the toggle's pressed
    ''' state must start in step.
    ''' </summary>
    Public Sub OnViewControlToolBox(ByVal control As IRibbonControl, ByVal isPressed As Boolean)

        bVisibilityOfControlToolBar = Not bVisibilityOfControlToolBar
        myRibbon.InvalidateControl("ControlToolGroup")
    End Sub

    ''' <summary>
    ''' Serves controls whose id is either a key of the map or a key followed by a 5-character
    ''' suffix. For example, "Bold" plus five more characters trims to "Bold", which is index 28.
    ''' </summary>
    Public Function GetVisibilityOfIcon(ByVal control As IRibbonControl) As Boolean
        Dim strID As String
        Dim iIndex As Integer

        strID = control.Id
        ' Only ids that are not found directly get trimmed. An id that is neither a key nor a key
        ' plus a 5-character suffix gives Nothing, which CInt turns into 0.
        If arrIndexMapInfo.ContainsKey(control.Id) = False Then
            strID = control.Id.Substring(0, control.Id.Length - 5)
        End If
        iIndex = CInt(arrIndexMapInfo(strID))
        Return arrVisibilityOfIcons(iIndex)
    End Function

    ''' <summary>
    ''' Check-box callback. It always trims 5 characters, so it expects suffixed ids only, and like
    ''' OnViewControlToolBox it toggles instead of reading isPressed.
    ''' </summary>
    Public Sub OnCheckViewIcon(ByVal control As IRibbonControl, ByVal isPressed As Boolean)
        Dim strID As String
        Dim iIndex As Integer

        strID = control.Id.Substring(0, control.Id.Length - 5)
        iIndex = CInt(arrIndexMapInfo(strID))
        arrVisibilityOfIcons(iIndex) = Not arrVisibilityOfIcons(iIndex)
        ' Invalidates the whole ribbon because the same index drives both the icon itself and its
        ' check box.
        myRibbon.Invalidate()
    End Sub


    ''' <summary>
    ''' Restores one toolbar's default icons. The index ranges follow the blocks in
    ''' CreateIndexMapInfo, so reordering the map means changing these bounds too.
    ''' </summary>
    Public Sub OnResetToolBar(ByVal control As IRibbonControl)
        Dim iLoop As Integer

        Select Case control.Id
            Case "ResetStandardToolBar"
                ' Standard block: 0 to 22 shown, and 23 to 25 (web preview, close, find) hidden by
                ' default, the same as LoadSettings.
                For iLoop = 0 To 22
                    arrVisibilityOfIcons(iLoop) = True
                Next iLoop
                For iLoop = 23 To 25
                    arrVisibilityOfIcons(iLoop) = False
                Next iLoop
            Case "ResetFormattingToolBar"
                ' Formatting block: 26 to 45 shown, and 46 to 48 hidden by default, again the same
                ' as LoadSettings.
                For iLoop = 26 To 45
                    arrVisibilityOfIcons(iLoop) = True
                Next iLoop
                For iLoop = 46 To 48
                    arrVisibilityOfIcons(iLoop) = False
                Next iLoop
            ' Every other toolbar's default is all of its icons visible.
            Case "ResetVisualBasicToolBar"
                For iLoop = 49 To 52
                    arrVisibilityOfIcons(iLoop) = True
                Next iLoop
            Case "ResetWebToolBar"
                For iLoop = 53 To 55
                    arrVisibilityOfIcons(iLoop) = True
                Next iLoop
            Case "ResetOutliningToolBar"
                For iLoop = 56 To 64
                    arrVisibilityOfIcons(iLoop) = True
                Next iLoop
            Case "ResetControlToolBar"
                For iLoop = 65 To 78
                    arrVisibilityOfIcons(iLoop) = True
                Next iLoop
            Case "ResetReviewingToolBar"
                For iLoop = 79 To 84
                    arrVisibilityOfIcons(iLoop) = True
                Next iLoop
            Case "ResetWordArtToolBar"
                For iLoop = 85 To 90
                    arrVisibilityOfIcons(iLoop) = True
                Next iLoop
            Case "ResetTablesAndBordersToolBar"
                For iLoop = 91 To 104
                    arrVisibilityOfIcons(iLoop) = True
                Next iLoop
            Case "ResetPictureToolBar"
                For iLoop = 105 To 115
                    arrVisibilityOfIcons(iLoop) = True
                Next iLoop
            Case "ResetDrawingToolBar"
                For iLoop = 116 To 132
                    arrVisibilityOfIcons(iLoop) = True
                Next iLoop

        End Select
        myRibbon.Invalidate()
    End Sub


    ''' <summary>
    ''' Rebuilt on every GetCustomUI call. The indexes run from 0 to 132 without gaps so they line
    ''' up with arrVisibilityOfIcons and the saved byte block.
    ''' </summary>
    Sub CreateIndexMapInfo()

        arrIndexMapInfo = New Hashtable

        ' Hashtable.Add throws on a duplicate key. The catch then shows the message, and any later
        ' entries are never added.
        Try
            arrIndexMapInfo.Add("FileNewDefault", 0)
            arrIndexMapInfo.Add("FileOpen", 1)
            arrIndexMapInfo.Add("FileSave", 2)
            arrIndexMapInfo.Add("FilePermissionRestrictMenu", 3)
            arrIndexMapInfo.Add("FileSendAsAttachment", 4)
            arrIndexMapInfo.Add("FilePrintQuick", 5)
            arrIndexMapInfo.Add("FilePrintPreview", 6)
            arrIndexMapInfo.Add("Spelling", 7)
            arrIndexMapInfo.Add("ResearchPane", 8)
            arrIndexMapInfo.Add("Cut", 9)
            arrIndexMapInfo.Add("Copy", 10)
            arrIndexMapInfo.Add("PasteMenu", 11)
            arrIndexMapInfo.Add("FormatPainter", 12)
            arrIndexMapInfo.Add("Undo", 13)
            arrIndexMapInfo.Add("Redo", 14)
            arrIndexMapInfo.Add("ChartInsert", 15)
            arrIndexMapInfo.Add("TableInsertGallery", 16)
            arrIndexMapInfo.Add("TableDrawTable", 17)
            arrIndexMapInfo.Add("HyperlinkInsert", 18)
            arrIndexMapInfo.Add("ViewGridlinesPowerPoint", 19)
            arrIndexMapInfo.Add("ColorAndGrayScaleSplit", 20)
            arrIndexMapInfo.Add("ZoomClassic", 21)
            arrIndexMapInfo.Add("Help", 22)
            arrIndexMapInfo.Add("WebPagePreview", 23)
            arrIndexMapInfo.Add("FileClose", 24)
            arrIndexMapInfo.Add("FindDialog", 25)
            arrIndexMapInfo.Add("Font", 26)
            arrIndexMapInfo.Add("FontSize", 27)
            arrIndexMapInfo.Add("Bold", 28)
            arrIndexMapInfo.Add("Italic", 29)
            arrIndexMapInfo.Add("Underline", 30)
            arrIndexMapInfo.Add("Shadow", 31)
            arrIndexMapInfo.Add("AlignLeft", 32)
            arrIndexMapInfo.Add("AlignCenter", 33)
            arrIndexMapInfo.Add("AlignRight", 34)
            arrIndexMapInfo.Add("ParagraphDistributed", 35)
            arrIndexMapInfo.Add("TextDirectionGallery", 36)
            arrIndexMapInfo.Add("NumberingGallery", 37)
            arrIndexMapInfo.Add("BulletsGallery", 38)
            arrIndexMapInfo.Add("FontSizeIncrease", 39)
            arrIndexMapInfo.Add("FontSizeDecrease", 40)
            arrIndexMapInfo.Add("IndentDecrease", 41)
            arrIndexMapInfo.Add("IndentIncrease", 42)
            arrIndexMapInfo.Add("FontColorPicker", 43)
            arrIndexMapInfo.Add("SlideDesignMenu", 44)
            arrIndexMapInfo.Add("SlideNewGallery", 45)
            arrIndexMapInfo.Add("PowerPointParagraphDialog", 46)
            arrIndexMapInfo.Add("SlideLayoutGallery", 47)
            arrIndexMapInfo.Add("SlideBackgroundStylesGallery", 48)
            arrIndexMapInfo.Add("MacroSecurity", 49)
            arrIndexMapInfo.Add("MacroPlay", 50)
            arrIndexMapInfo.Add("VisualBasic", 51)
            arrIndexMapInfo.Add("ViewControlToolBox", 52)
            arrIndexMapInfo.Add("WebGoBack", 53)
            arrIndexMapInfo.Add("WebGoForward", 54)
            arrIndexMapInfo.Add("DocumentLocation", 55)
            arrIndexMapInfo.Add("OutlinePromote", 56)
            arrIndexMapInfo.Add("OutlineDemote", 57)
            arrIndexMapInfo.Add("OutlineMoveUp", 58)
            arrIndexMapInfo.Add("OutlineCollapse", 59)
            arrIndexMapInfo.Add("OutlineExpand", 60)
            arrIndexMapInfo.Add("OutlineMoveDown", 61)
            arrIndexMapInfo.Add("CollapseAll", 62)
            arrIndexMapInfo.Add("OutlineExpandAll", 63)
            arrIndexMapInfo.Add("OutlineShowTextFormatting", 64)
            arrIndexMapInfo.Add("ControlProperties", 65)
            arrIndexMapInfo.Add("ViewVisualBasicCode", 66)
            arrIndexMapInfo.Add("ActiveXCheckBox", 67)
            arrIndexMapInfo.Add("ActiveXTextBox", 68)
            arrIndexMapInfo.Add("ActiveXButton", 69)
            arrIndexMapInfo.Add("ActiveXRadioButton", 70)
            arrIndexMapInfo.Add("ActiveXListBox", 71)
            arrIndexMapInfo.Add("ActiveXComboBox", 72)
            arrIndexMapInfo.Add("ActiveXToggleButton", 73)
            arrIndexMapInfo.Add("ActiveXSpinButton", 74)
            arrIndexMapInfo.Add("ActiveXScrollBar", 75)
            arrIndexMapInfo.Add("ActiveXLabel", 76)
            arrIndexMapInfo.Add("ActiveXImage", 77)
            arrIndexMapInfo.Add("MoreControlsDialog", 78)
            arrIndexMapInfo.Add("ReviewShowOrHideMarkup", 79)
            arrIndexMapInfo.Add("ReviewPreviousCommentPowerPoint", 80)
            arrIndexMapInfo.Add("ReviewNewComment", 81)
            arrIndexMapInfo.Add("ReviewNextCommentPowerPoint", 82)
            arrIndexMapInfo.Add("ReviewEditComment", 83)
            arrIndexMapInfo.Add("ReviewDeleteCommentsMenuPowerPoint", 84)
            arrIndexMapInfo.Add("WordArtInsertGallery", 85)
            arrIndexMapInfo.Add("TextEffectTransformGallery", 86)
            arrIndexMapInfo.Add("WordArtGalleryMenu", 87)
            arrIndexMapInfo.Add("WordArtFormatDialog", 88)
            arrIndexMapInfo.Add("TextAlignGallery", 89)
            arrIndexMapInfo.Add("CharacterSpacingGallery", 90)
            arrIndexMapInfo.Add("TableDrawBorderPenStyle", 91)
            arrIndexMapInfo.Add("TableEraser", 92)
            arrIndexMapInfo.Add("TableBorderPenColorPicker", 93)
            arrIndexMapInfo.Add("TableDrawBorderPenWeight", 94)
            arrIndexMapInfo.Add("TableBordersMenu", 95)
            arrIndexMapInfo.Add("ShadingColorPicker", 96)
            arrIndexMapInfo.Add("TableInsertTableMenu", 97)
            arrIndexMapInfo.Add("MergeCells", 98)
            arrIndexMapInfo.Add("SplitCells", 99)
            arrIndexMapInfo.Add("TableCellAlignTop", 100)
            arrIndexMapInfo.Add("TableCellAlignCenterVertically", 101)
            arrIndexMapInfo.Add("TableCellAlignBottom", 102)
            arrIndexMapInfo.Add("TableRowsDistribute", 103)
            arrIndexMapInfo.Add("TableColumnsDistribute", 104)
            arrIndexMapInfo.Add("PictureInsertFromFile", 105)
            arrIndexMapInfo.Add("PictureRecolorGallery", 106)
            arrIndexMapInfo.Add("PictureContrastGallery", 107)
            arrIndexMapInfo.Add("PictureBrightnessGallery", 108)
            arrIndexMapInfo.Add("PictureCrop", 109)
            arrIndexMapInfo.Add("ObjectRotateGallery", 110)
            arrIndexMapInfo.Add("PicturesCompress", 111)
            arrIndexMapInfo.Add("OutlineWeightGallery", 112)
            arrIndexMapInfo.Add("ObjectFormatDialog", 113)
            arrIndexMapInfo.Add("PictureSetTransparentColor", 114)
            arrIndexMapInfo.Add("PictureReset", 115)
            arrIndexMapInfo.Add("DrawingMenu", 116)
            arrIndexMapInfo.Add("ObjectsSelect", 117)
            arrIndexMapInfo.Add("AutoShapesMenu", 118)
            arrIndexMapInfo.Add("ShapeStraightConnector", 119)
            arrIndexMapInfo.Add("ShapeStraightConnectorArrow", 120)
            arrIndexMapInfo.Add("ShapeRectangle", 121)
            arrIndexMapInfo.Add("ShapeOval", 122)
            arrIndexMapInfo.Add("TextBoxInsertHorizontal", 123)
            arrIndexMapInfo.Add("TextBoxInsertVertical", 124)
            arrIndexMapInfo.Add("SmartArtInsert", 125)
            arrIndexMapInfo.Add("ClipArtInsert", 126)
            arrIndexMapInfo.Add("ShapeFillColorPicker", 127)
            arrIndexMapInfo.Add("ShapeOutlineColorPicker", 128)
            arrIndexMapInfo.Add("OutlineDashesGallery", 129)
            arrIndexMapInfo.Add("ArrowStyleGallery", 130)
            arrIndexMapInfo.Add("ObjectEffectShadowGallery", 131)
            arrIndexMapInfo.Add("_3DRotationGallery", 132)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Writes every flag under a "Back to 2003" subkey of PowerPoint's per-user key, creating the
    ''' subkey the first time.
    ''' </summary>
    Sub SaveSettings()
        Dim strRegistryRootKey As String
        Dim rkPowerPoint As RegistryKey
        Dim rkMySettings As RegistryKey
        Dim arrIconSettings() As Byte
        Dim iLoop As Integer

        strRegistryRootKey = "SOFTWARE\Microsoft\Office\12.0\PowerPoint"
        ' The parent key is opened writable so the subkey can be created, and it is closed as soon
        ' as the subkey is in hand.
        rkPowerPoint = Registry.CurrentUser.OpenSubKey(strRegistryRootKey, True)
        rkMySettings = rkPowerPoint.OpenSubKey("Back to 2003", True)
        If rkMySettings Is Nothing Then
            rkMySettings = rkPowerPoint.CreateSubKey("Back to 2003")
        End If
        rkPowerPoint.Close()

        ' In VB, True converts to -1, so multiplying by -1 stores 1 for True and 0 for False.
        rkMySettings.SetValue("VisualBasic", bVisibilityOfVisualBasicToolBar * -1, RegistryValueKind.DWord)
        rkMySettings.SetValue("Web", bVisibilityOfWebToolBar * -1, RegistryValueKind.DWord)
        rkMySettings.SetValue("Outlining", bVisibilityOfOutliningToolBar * -1, RegistryValueKind.DWord)
        rkMySettings.SetValue("Control", bVisibilityOfControlToolBar * -1, RegistryValueKind.DWord)
        rkMySettings.SetValue("Reviewing", bVisibilityOfReviewingToolBar * -1, RegistryValueKind.DWord)
        rkMySettings.SetValue("WordArt", bVisibilityOfWordArtToolBar * -1, RegistryValueKind.DWord)
        rkMySettings.SetValue("TablesAndBorders", bVisibilityOfTablesAndBordersToolBar * -1, RegistryValueKind.DWord)
        rkMySettings.SetValue("Picture", bVisibilityOfPictureToolBar * -1, RegistryValueKind.DWord)
        rkMySettings.SetValue("Drawing", bVisibilityOfDrawingToolBar * -1, RegistryValueKind.DWord)
        rkMySettings.SetValue("StartFromScratch", bStartFromScratch * -1, RegistryValueKind.DWord)

        ' One byte per icon, 0 or 1, in map index order. LoadSettings reads the bytes back in that
        ' same order.
        ReDim arrIconSettings(cntToolBarIcons - 1)
        For iLoop = 0 To cntToolBarIcons - 1
            arrIconSettings(iLoop) = CByte(arrVisibilityOfIcons(iLoop) * -1)
        Next iLoop
        rkMySettings.SetValue("IconSettings", arrIconSettings, RegistryValueKind.Binary)

        rkMySettings.Close()
    End Sub

    ''' <summary>
    ''' Restores the flags written by SaveSettings, falling back to defaults when the key or the
    ''' icon block is missing.
    ''' </summary>
    Sub LoadSettings()
        Dim rkMySettings As RegistryKey
        Dim iLoop As Integer

        ' Read-only access is enough here. A missing key means first use, and the code then
        ' applies defaults.
        rkMySettings = Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Office\12.0\PowerPoint\Back to 2003", False)

        If rkMySettings Is Nothing Then
            bVisibilityOfVisualBasicToolBar = False
            bVisibilityOfWebToolBar = False
            bVisibilityOfOutliningToolBar = False
            bVisibilityOfControlToolBar = False
            bVisibilityOfReviewingToolBar = False
            bVisibilityOfWordArtToolBar = False
            bVisibilityOfTablesAndBordersToolBar = False
            bVisibilityOfPictureToolBar = False
            bVisibilityOfDrawingToolBar = False
            bStartFromScratch = False
        Else
            ' Missing values come back as Nothing and convert to False. Any nonzero DWord converts
            ' to True.
            bVisibilityOfVisualBasicToolBar = CType(rkMySettings.GetValue("VisualBasic"), Boolean)
            bVisibilityOfWebToolBar = CType(rkMySettings.GetValue("Web"), Boolean)
            bVisibilityOfOutliningToolBar = CType(rkMySettings.GetValue("Outlining"), Boolean)
            bVisibilityOfControlToolBar = CType(rkMySettings.GetValue("Control"), Boolean)
            bVisibilityOfReviewingToolBar = CType(rkMySettings.GetValue("Reviewing"), Boolean)
            bVisibilityOfWordArtToolBar = CType(rkMySettings.GetValue("WordArt"), Boolean)
            bVisibilityOfTablesAndBordersToolBar = CType(rkMySettings.GetValue("TablesAndBorders"), Boolean)
            bVisibilityOfPictureToolBar = CType(rkMySettings.GetValue("Picture"), Boolean)
            bVisibilityOfDrawingToolBar = CType(rkMySettings.GetValue("Drawing"), Boolean)
            bStartFromScratch = CType(rkMySettings.GetValue("StartFromScratch"), Boolean)
        End If

        ' ReDim clears every slot to False before the stored or default values are filled in.
        ReDim arrVisibilityOfIcons(cntToolBarIcons - 1)
        If Not rkMySettings Is Nothing Then
            Dim myArray As System.Array = CType(rkMySettings.GetValue("IconSettings"), System.Array)
            If Not myArray Is Nothing Then
                ' One flag is copied per stored byte, and any nonzero byte means visible. Slots
                ' past the stored length stay False from the ReDim.
                For iLoop = 0 To myArray.Length - 1
                    arrVisibilityOfIcons(iLoop) = CType(myArray.GetValue(iLoop), Boolean)
                Next
            Else
                ' Defaults: every icon is shown except 23 to 25 and 46 to 48, the same as the two
                ' reset commands.
                For iLoop = 0 To cntToolBarIcons - 1
                    arrVisibilityOfIcons(iLoop) = True
                Next
                For iLoop = 23 To 25
                    arrVisibilityOfIcons(iLoop) = False
                Next iLoop
                For iLoop = 46 To 48
                    arrVisibilityOfIcons(iLoop) = False
                Next iLoop
            End If
            rkMySettings.Close()
        Else
            For iLoop = 0 To cntToolBarIcons - 1
                arrVisibilityOfIcons(iLoop) = True
            Next
            For iLoop = 23 To 25
                arrVisibilityOfIcons(iLoop) = False
            Next iLoop
            For iLoop = 46 To 48
                arrVisibilityOfIcons(iLoop) = False
            Next iLoop
        End If
    End Sub

End Class
