Imports System
Imports Microsoft.Office.Core
Imports Extensibility
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.Win32

#Region " Read me for Add-in installation and setup information. "
' When run, the Add-in wizard prepared the registry for the Add-in.
' At a later time, if the Add-in becomes unavailable for reasons such as:
'   1) You moved this project to a computer other than which is was originally created on.
'   2) You chose 'Yes' when presented with a message asking if you wish to remove the Add-in.
'   3) Registry corruption.
' you will need to re-register the Add-in by building the BackToExcel2003Setup project 
' by right clicking the project in the Solution Explorer, then choosing install.
#End Region

''' <summary>
'''   The object for implementing an Add-in.
''' </summary>
''' <seealso class='IDTExtensibility2' />
<GuidAttribute("592F5C25-83BF-4382-B176-908E749CB60E"), ProgIdAttribute("BackToExcel2003.Connect")> _
Public Class Connect
    Implements Extensibility.IDTExtensibility2
    Implements IRibbonExtensibility

    '''<summary>Implements the constructor for the Add-in object.
    '''   Place your initialization code within this method.</summary>
    Public Sub New()
    End Sub

    '''<summary>Implements the OnBeginShutdown method of the IDTExtensibility2 interface.
    '''   Receives notification that the host application is being unloaded.</summary>
    '''<param name='custom'>Array of parameters that are host application specific.</param>
    Public Sub OnBeginShutdown(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnBeginShutdown

    End Sub

    '''<summary>Implements the OnAddInsUpdate method of the IDTExtensibility2 interface.
    '''   Receives notification that the collection of Add-ins has changed.</summary>
    '''<param name='custom'>Array of parameters that are host application specific.</param>
    Public Sub OnAddInsUpdate(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnAddInsUpdate
    End Sub

    '''<summary>Implements the OnStartupComplete method of the IDTExtensibility2 interface.
    '''   Receives notification that the host application has completed loading Add-ins.</summary>
    '''<param name='custom'>Array of parameters that are host application specific.</param>
    Public Sub OnStartupComplete(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnStartupComplete
    End Sub

    '''<summary>Implements the OnDisconnection method of the IDTExtensibility2 interface.
    '''   Receives notification that the Add-in is being unloaded.</summary>
    '''<param name='RemoveMode'>Describes how the Add-in is being unloaded.</param>
    '''<param name='custom'>Array of parameters that are host application specific.</param>
    Public Sub OnDisconnection(ByVal RemoveMode As Extensibility.ext_DisconnectMode, ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnDisconnection
        ' Save the setting of Visibilities for each ToolBar.
        SaveSettings()
    End Sub

    '''<summary>Implements the OnConnection method of the IDTExtensibility2 interface.
    '''   Receives notification that the Add-in is being loaded.</summary>
    '''<param name='application'>Root object of the host application.</param>
    '''<param name='connectMode'>Describes how the Add-in is being loaded.</param>
    '''<param name='addInInst'>Object representing this Add-in.</param>
    '''<param name='custom'>Array of parameters that are host application specific.</param>
    Public Sub OnConnection(ByVal application As Object, ByVal connectMode As Extensibility.ext_ConnectMode, ByVal addInInst As Object, ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnConnection
        ' The host must be Excel; CType throws InvalidCastException for any other application
        ' object. Every callback below uses this reference.
        applicationObject = CType(application, Microsoft.Office.Interop.Excel.Application)
        addInInstance = addInInst
    End Sub

    ''' <summary>This method may be accessed externally using both Visual Basic for Applications and the Microsoft Office 2007 Ribbon Programming object model.</summary>
    ''' <param name="RibbonID">The Ribbon that is calling this method.</param>
    ''' <returns>Returns a String that contains custom UI XML that modifies the Ribbon.</returns>
    Public Function GetCustomUI(ByVal RibbonID As String) As String Implements IRibbonExtensibility.GetCustomUI

        ' Create the indexMapInfo of Icon's RecordId
        CreateIndexMapInfo()

        ' Load the setting of Visibilities for each ToolBar.
        LoadSettings()

        ' Read the xml from Resources.
        If Not bStartFromScratch Then
            ' CreateIndexMapInfo and LoadSettings run before the XML is returned because the
            ' visibility callbacks read arrIndexMapInfo and arrVisibilityOfIcons once the XML is
            ' loaded. bStartFromScratch is read only here to pick the resource.
            Return My.Resources.CustomUI
        Else
            ' This resource is returned only when the StartFromScratch setting was True when
            ' LoadSettings ran.
            Return My.Resources.CustomUIStartFromScratch
        End If

    End Function

#Region " Custom UI Handlers "

    ''' <summary>This method is called when the Microsoft Office Excel 2007 Ribbon is loaded.</summary>
    ''' <param name="ribbon">The Microsoft Office Excel 2007 Ribbon that was loaded.</param>
    Public Sub OnLoad(ByVal ribbon As IRibbonUI)

        ' Get an object representing the Microsoft Office Excel 2007 Ribbon.
        myRibbon = ribbon

    End Sub

    ''' <summary>This method is called when the customize button is clicked. It causes the Microsoft Office Excel 2007 Ribbon to be invalidated
    ''' in order to update the check box label.</summary>
    ''' <param name="control">The Ribbon control that called this method.</param>
    Public Sub CustomDlg(ByVal control As IRibbonControl)

        ' Instantiate the Form and set the Checkbox.
        Dim cusTab As New CustomizeTab
        ' The form starts from the current flags. They are copied back only on OK, and Cancel
        ' leaves them unchanged. Nothing reaches the registry until SaveSettings runs in
        ' OnDisconnection.
        cusTab.chkWatchWindowToolBar.Checked = bVisibilityOfWatchWindowToolBar
        cusTab.chkVisualBasicToolBar.Checked = bVisibilityOfVisualBasicToolBar
        cusTab.chkWebToolBar.Checked = bVisibilityOfWebToolBar
        cusTab.chkChartToolBar.Checked = bVisibilityOfChartToolBar
        cusTab.chkControlToolBar.Checked = bVisibilityOfControlToolBar
        cusTab.chkReviewingToolBar.Checked = bVisibilityOfReviewingToolBar
        cusTab.chkPivotTableToolBar.Checked = bVisibilityOfPivotTableToolBar
        cusTab.chkFormsToolBar.Checked = bVisibilityOfFormsToolBar
        cusTab.chkListToolBar.Checked = bVisibilityOfListToolBar
        cusTab.chkFormulaAuditingToolBar.Checked = bVisibilityOfFormulaAuditingToolBar
        cusTab.chkWordArtToolBar.Checked = bVisibilityOfWordArtToolBar
        cusTab.chkExteralDataToolBar.Checked = bVisibilityOfExternalDataToolBar
        cusTab.chkBordersToolBar.Checked = bVisibilityOfBordersToolBar
        cusTab.chkPictureToolBar.Checked = bVisibilityOfPictureToolBar
        cusTab.chkDrawingToolBar.Checked = bVisibilityOfDrawingToolBar
        cusTab.chkTextToSpeechToolBar.Checked = bVisibilityOfTextToSpeechToolBar
        cusTab.chkProtectionToolBar.Checked = bVisibilityOfProtectionToolBar
        cusTab.chkStartFromScratch.Checked = bStartFromScratch

        ' Show the dialog.
        If cusTab.ShowDialog() = DialogResult.OK Then

            ' Set the status of the Visibility when pressed OK.
            bVisibilityOfWatchWindowToolBar = cusTab.chkWatchWindowToolBar.Checked
            bVisibilityOfVisualBasicToolBar = cusTab.chkVisualBasicToolBar.Checked
            bVisibilityOfWebToolBar = cusTab.chkWebToolBar.Checked
            bVisibilityOfChartToolBar = cusTab.chkChartToolBar.Checked
            bVisibilityOfControlToolBar = cusTab.chkControlToolBar.Checked
            bVisibilityOfReviewingToolBar = cusTab.chkReviewingToolBar.Checked
            bVisibilityOfPivotTableToolBar = cusTab.chkPivotTableToolBar.Checked
            bVisibilityOfFormsToolBar = cusTab.chkFormsToolBar.Checked
            bVisibilityOfListToolBar = cusTab.chkListToolBar.Checked
            bVisibilityOfFormulaAuditingToolBar = cusTab.chkFormulaAuditingToolBar.Checked
            bVisibilityOfWordArtToolBar = cusTab.chkWordArtToolBar.Checked
            bVisibilityOfExternalDataToolBar = cusTab.chkExteralDataToolBar.Checked
            bVisibilityOfBordersToolBar = cusTab.chkBordersToolBar.Checked
            bVisibilityOfPictureToolBar = cusTab.chkPictureToolBar.Checked
            bVisibilityOfDrawingToolBar = cusTab.chkDrawingToolBar.Checked
            bVisibilityOfTextToSpeechToolBar = cusTab.chkTextToSpeechToolBar.Checked
            bVisibilityOfProtectionToolBar = cusTab.chkProtectionToolBar.Checked

            ' Regardless of whether the CheckBox state of this TAB,
            ' this item will change excel system status.
            If bStartFromScratch <> cusTab.chkStartFromScratch.Checked Then
                ' This message appears only when the option has actually changed. The value takes
                ' effect the next time GetCustomUI picks the XML resource.
                MsgBox("Back to 2003以外のタブの非表示設定が正常に変更されました。" & Environment.NewLine _
                        & Environment.NewLine & _
                       "設定を有効にするには、MS Office Excel 2007を一旦終了させてから再起動してください。", _
                        MsgBoxStyle.Information, _
                        "Back to 2003")

                ' The new value stays in memory and SaveSettings writes it at disconnection, so
                ' the next session loads it.
                bStartFromScratch = cusTab.chkStartFromScratch.Checked
            End If

            ' Call to invalidate the Microsoft Office Excel 2007 Ribbon so that it 
            ' calls GetCustomUI again.
            myRibbon.Invalidate()

        End If
        cusTab.Dispose()

    End Sub

    ''' <summary>This method is called to get the visibility value of a Ribbon Menu or Ribbon Toggle Button.</summary>
    ''' <param name="control">The Ribbon control that was called this method.</param>
    ''' <returns>Returns the visibility of the Status Bar of this Excel.</returns>
    Public Function VisibilityOfStatusBar(ByVal control As IRibbonControl) As Boolean

        ' Get the value of the Visibility variable.
        Return bVisibilityOfStatusBar

    End Function

    ''' <summary>This method is called when a Ribbon Menu or Ribbon Toggle Button is clicked.  It toggles the visibility value and
    ''' sets the visibility of the Status Bar.</summary>
    ''' <param name="control">The Ribbon control that called this method.</param>
    ''' <param name="isPressed">True if the Ribbon Toggle Button is pressed.  False if the button is not pressed or the control is a 
    ''' menu.</param>
    Public Sub OnViewStatusBar(ByVal control As IRibbonControl, ByVal isPressed As Boolean)
        ' Toggle the state of the Visibility variable.
        bVisibilityOfStatusBar = Not bVisibilityOfStatusBar

        ' Set the state of the StatusBar.
        applicationObject.CommandBars.Item("Status Bar").Visible = bVisibilityOfStatusBar
    End Sub

    ''' <summary>This method is called to get the content in the Recent Files group list of the Microsoft Office Button menu.</summary>
    ''' <param name="control">The Ribbon control that was called this method.</param>
    ''' <returns>Returns the content in the Recent Files group list.</returns>
    Public Function GetRecentFilesList(ByVal control As IRibbonControl) As String

        Dim strCustomUI As String

        ' The menu is built as one XML string in the customUI namespace. Every attribute is quoted
        ' with single quotes, so inserted text must escape "'".
        strCustomUI = "<menu xmlns='http://schemas.microsoft.com/office/2006/01/customui'>" & Environment.NewLine
        strCustomUI = strCustomUI & "<button idMso='FileNew'/>" & Environment.NewLine
        strCustomUI = strCustomUI & "<button idMso='FileOpen'/>" & Environment.NewLine
        strCustomUI = strCustomUI & "<button idMso='FileClose'/>" & Environment.NewLine
        strCustomUI = strCustomUI & "<menuSeparator id='FileSep1'/>" & Environment.NewLine
        strCustomUI = strCustomUI & "<button idMso='FileSave'/>" & Environment.NewLine
        strCustomUI = strCustomUI & "<button idMso='FileSaveAs'/>" & Environment.NewLine
        strCustomUI = strCustomUI & "<button idMso='FileSaveAsWebPage'/>" & Environment.NewLine
        strCustomUI = strCustomUI & "<button idMso='WindowSaveWorkspace'/>" & Environment.NewLine
        strCustomUI = strCustomUI & "<menuSeparator id='FileSep2'/>" & Environment.NewLine
        strCustomUI = strCustomUI & "<menu idMso='FilePermissionRestrictMenu'/>" & Environment.NewLine
        strCustomUI = strCustomUI & "<menuSeparator id='FileSep3'/>" & Environment.NewLine
        strCustomUI = strCustomUI & "<button idMso='WebPagePreview'/>" & Environment.NewLine
        strCustomUI = strCustomUI & "<menuSeparator id='FileSep4'/>" & Environment.NewLine
        strCustomUI = strCustomUI & "<button idMso='PageSetupPageDialog'/>" & Environment.NewLine
        strCustomUI = strCustomUI & "<menu idMso='PrintAreaMenu'/>" & Environment.NewLine
        strCustomUI = strCustomUI & "<button idMso='FilePrintPreview'/>" & Environment.NewLine
        strCustomUI = strCustomUI & "<button idMso='FilePrint'/>" & Environment.NewLine
        strCustomUI = strCustomUI & "<menuSeparator id='FileSep5'/>" & Environment.NewLine
        strCustomUI = strCustomUI & "<menu idMso='FileSendMenu'>" & Environment.NewLine
        strCustomUI = strCustomUI & "<toggleButton idMso='SendCopySendToMailRecipient'/>" & Environment.NewLine
        strCustomUI = strCustomUI & "<button idMso='ReviewSendForReview'/>" & Environment.NewLine
        strCustomUI = strCustomUI & "</menu>" & Environment.NewLine
        strCustomUI = strCustomUI & "<button idMso='AdvancedFileProperties'/>" & Environment.NewLine
        strCustomUI = strCustomUI & "<menuSeparator id='FileSep6'/>" & Environment.NewLine

        Dim Rgkey As RegistryKey

        ' Opened read-only. When the key is missing, only the fixed items and FileExit are
        ' returned.
        Rgkey = Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Office\12.0\Excel\File MRU", False)

        If Not Rgkey Is Nothing Then

            Dim iMaxLength As Integer
            Dim i As Integer

            ' iMaxLength counts every value under File MRU, including 'Max Display' when it
            ' exists.
            iMaxLength = Rgkey.GetValueNames.Length()
            Dim oMaxDispNo As Object = Rgkey.GetValue("Max Display")
            If oMaxDispNo Is Nothing Then
                ' Without 'Max Display' up to 17 entries are listed. With 20 values i is 17, and
                ' with 10 values it is 10.
                i = 17
                If iMaxLength <= i Then
                    i = iMaxLength
                End If
            Else
                ' With 'Max Display' present, its value is the limit. When the limit is not
                ' smaller than the value count, i becomes count - 1, because one of the counted
                ' values is 'Max Display' itself. For example 5 values and a limit of 9 give i =
                ' 4.
                i = CInt(oMaxDispNo)
                If iMaxLength <= i Then
                    i = iMaxLength - 1
                End If
            End If


            ' i is 0 or less when there are no entries, when only 'Max Display' is present, or
            ' when the stored limit is 0 or less. Then no file buttons and no FileSep7 separator
            ' are added.
            If i > 0 Then

                Dim keyNames() As String
                keyNames = Rgkey.GetValueNames

                ' Reversing, shrinking by one and reversing back drops the first name and keeps
                ' the others in order: [A, B, C] becomes [B, C].
                Array.Reverse(keyNames)

                ' the first item name is 'Max Display', so delete it from list.
                If Not oMaxDispNo Is Nothing Then
                    Array.Resize(keyNames, keyNames.Length - 1)
                End If

                Array.Reverse(keyNames)

                ' Only the first i names are kept. For example 20 names with no 'Max Display' are
                ' cut to 17.
                Array.Resize(keyNames, i)

                ' Declare the length of the array that stores the file path.
                ReDim arrRecentFiles(i - 1)

                Dim strBuf As String

                ' Button j uses name keyNames(j), number j + 1 and arrRecentFiles(j). OnRecentFile
                ' depends on this numbering to find the path again.
                For j As Integer = 0 To i - 1

                    ' The path is the text after the last '*'. A value without '*' is used whole,
                    ' because LastIndexOf then returns -1. The '&' becomes '&amp;&amp;', which the
                    ' XML parser turns into '&&', so the label shows a literal ampersand. The "'"
                    ' becomes '&apos;' because every attribute here is quoted with single quotes.
                    strBuf = CStr(Rgkey.GetValue(keyNames(j)))
                    ' Incase including the & or ' character in the file path, Replace  
                    strBuf = strBuf.Replace("&", "&amp;&amp;").Replace("'", "&apos;")
                    ' then, extract the file path only.
                    strBuf = strBuf.Substring(strBuf.LastIndexOf("*"c) + 1)
                    ' arrRecentFiles keeps the escaped form. It goes into the screentip as it is,
                    ' and OnRecentFile undoes the escaping before opening.
                    arrRecentFiles(j) = strBuf
                    ' extract the file name only.
                    strBuf = strBuf.Substring(strBuf.LastIndexOf("\"c) + 1)

                    ' Entries 10 and above get no keytip and no '&N' prefix, only padding, because
                    ' a single digit key exists just for entries 1 to 9.
                    If j >= 9 Then
                        strCustomUI = strCustomUI & "<button id='RecentFile" & Trim(Str(j + 1)) & "' label='     " & _
                                        strBuf & " ' onAction='OnRecentFile' screentip='" & _
                                        arrRecentFiles(j) & "'/>" & Environment.NewLine
                    Else
                        ' For entries 1 to 9, '&amp;N' makes the digit the label's access key, and
                        ' keytip N matches it. Str puts a leading space before positive numbers
                        ' and Trim removes it, giving ids such as 'RecentFile3'.
                        strCustomUI = strCustomUI & "<button id='RecentFile" & Trim(Str(j + 1)) & "' label=' &amp;" & _
                                        (j + 1).ToString & "  " & strBuf & " ' keytip='" & Trim(Str(j + 1)) & "' onAction='OnRecentFile' screentip='" & _
                                        arrRecentFiles(j) & "'/>" & Environment.NewLine
                    End If

                Next

                strCustomUI = strCustomUI & "<menuSeparator id='FileSep7'/>" & Environment.NewLine

            End If
            ' The key is closed only when it was opened.
            Rgkey.Close()

        End If

        ' FileExit always ends the menu, with or without recent files.
        strCustomUI = strCustomUI & "<button idMso='FileExit'/>" & Environment.NewLine
        strCustomUI = strCustomUI & "</menu>" & Environment.NewLine

        ' Invalidating the control with id 'File' makes the ribbon ask for its content again, so
        ' the list can follow changes to the MRU.
        myRibbon.InvalidateControl("File")
        Return strCustomUI

    End Function

    ''' <summary>This method is called when recent file list button is clicked, it needs to open the selected file.</summary>
    ''' <param name="control">The Ribbon control that was called this method.</param>
    Public Sub OnRecentFile(ByVal control As IRibbonControl)
        Dim i As Integer
        ' 'RecentFile' is 10 characters long, so what is left of the id is the 1-based entry
        ' number. For example 'RecentFile12' gives p = 12 and reads arrRecentFiles(11). The 10
        ' must change if the id prefix in GetRecentFilesList changes.
        Dim p As Integer = Integer.Parse(Right(control.Id, control.Id.Length - 10))
        ' This undoes the escaping applied in GetRecentFilesList, so the path matches the one
        ' stored under File MRU.
        Dim strFilePath As String = arrRecentFiles(p - 1).Replace("&amp;&amp;", "&").Replace("&apos;", "'")
        Dim excp As Exception
        Try
            ' Workbooks is a COM collection indexed from 1.
            For i = 1 To applicationObject.Workbooks.Count
                If applicationObject.Workbooks.Item(i).FullName = strFilePath Then
                    ' A book that is already open is only activated, through the window named
                    ' after it, and is not opened a second time.
                    applicationObject.Windows.Item(applicationObject.Workbooks.Item(i).Name).Activate()
                    Exit Sub
                End If
            Next i

            applicationObject.Workbooks.Open(strFilePath)
            ' Saved is set to True so that Excel does not treat the book it has just opened as
            ' changed.
            applicationObject.ActiveWorkbook.Saved = True

        Catch excp

            ' An exception whose HelpLink is Nothing is reported with a fixed message. Any other
            ' exception shows its own Message.
            If excp.HelpLink = Nothing Then
                MsgBox( _
                "セル編集モードではファイルを開く事ができません。", _
                MsgBoxStyle.Exclamation, _
                "Back to 2003")
            Else
                MsgBox(excp.Message, _
                    MsgBoxStyle.Exclamation, _
                    "Back to 2003")
            End If

        End Try
    End Sub

    ''' <summary>This method is called when help button is clicked, it needs to open help file.</summary>
    ''' <param name="control">The Ribbon control that was called this method.</param>
    Public Sub OnHelpBackTo2003(ByVal control As IRibbonControl)
        ' Help.chm is looked for in the add-in's own folder and opened with hh.exe.
        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\Help.chm") Then
            Shell("hh.exe """ & My.Application.Info.DirectoryPath & "\Help.chm""", AppWinStyle.NormalFocus)
        Else
            MsgBox("ヘルプファイルが見つかりません。", MsgBoxStyle.Critical, "Back to 2003")
        End If
    End Sub

    ''' <summary>This method is called when Live Support button is clicked, it needs to popup the live mail Tool.</summary>
    ''' <param name="control">The Ribbon control that was called this method.</param>
    Public Sub OnMailToBackTo2003(ByVal Control As IRibbonControl)
        ' Open the Popup-Dialog to send a mail to the support address.
        Dim isOpen As Boolean = False

        ' Outlook Express is tried first, then Windows Mail, both under Program Files. isOpen
        ' becomes True once one of them has been started.
        Dim exeFile As String = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & "\Outlook Express\msimn.exe"
        If System.IO.File.Exists(exeFile) Then
            Shell(exeFile & " /mailurl:mailto:support@mail.example", AppWinStyle.NormalFocus)
            isOpen = True
        Else
            exeFile = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & "\Windows Mail\WinMail.exe"
            If System.IO.File.Exists(exeFile) Then
                Shell(exeFile & " /mailurl:mailto:support@mail.example", AppWinStyle.NormalFocus)
                isOpen = True
            End If
        End If

        ' Otherwise use MAPI to send a mail to the support address.
        If Not isOpen Then
            ' Mailto.MAPI is used only when neither mail program was found.
            Dim obj As New Mailto.MAPI()
            'Add Recipientions and create email with subject and bodytext
            obj.AddRecipientTo("support@mail.example")
            obj.SendMailPopup("", "")
        End If
    End Sub

    ''' <summary>This method is called when About button is clicked, it needs to popup the about box.</summary>
    ''' <param name="control">The Ribbon control that was called this method.</param>
    Public Sub OnAboutBackTo2003(ByVal control As IRibbonControl)
        Dim dlgAbout As New About
        dlgAbout.ShowDialog()
        dlgAbout.Dispose()
    End Sub

    ''' <summary>This method is called to get the Text value of the "About Microsoft Office Excel".</summary>
    ''' <param name="control">The Ribbon control that was called this method.</param>
    ''' <returns>Returns the Text value of About of the original Excel.</returns>
    Public Function GetLabelAboutMSOfficeExcel(ByVal control As IRibbonControl) As String

        Dim ctlAbout As CommandBarControl
        ' FindControl returns Nothing when no built-in button with id 927 exists, and reading
        ' Caption then throws.
        ctlAbout = applicationObject.CommandBars.FindControl(MsoControlType.msoControlButton, 927)
        Return ctlAbout.Caption

    End Function

    ''' <summary>This method is called when "About Microsoft Office Excel" button is clicked.</summary>
    ''' <param name="control">The Ribbon control that was called this method.</param>
    Public Sub OnAboutMSOfficeExcel(ByVal control As IRibbonControl)
        Dim ctlAbout As CommandBarControl
        ' This is the same control that supplies the label, so the label and the action refer to
        ' one built-in command.
        ctlAbout = applicationObject.CommandBars.FindControl(MsoControlType.msoControlButton, 927)
        ctlAbout.Execute()
    End Sub

    ''' <summary>This method is called to get the visibility value of a Ribbon Item.</summary>
    ''' <param name="control">The Ribbon control that was called this method.</param>
    ''' <returns>Returns the visibility of the Ribbon Items.</returns>
    Public Function VisibilityOfToolBars(ByVal control As IRibbonControl) As Boolean
        ' ControlToolGroup is not listed here; its visibility comes from
        ' VisibilityOfControlToolBar.
        Select Case control.Id
            Case "WatchWindowToolGroup"
                Return bVisibilityOfWatchWindowToolBar
            Case "VisualBasicToolGroup"
                Return bVisibilityOfVisualBasicToolBar
            Case "WebToolGroup"
                Return bVisibilityOfWebToolBar
            Case "ChartToolGroup"
                Return bVisibilityOfChartToolBar
            Case "ReviewingToolGroup"
                Return bVisibilityOfReviewingToolBar
            Case "PivotTableToolGroup"
                Return bVisibilityOfPivotTableToolBar
            Case "FormsToolGroup"
                Return bVisibilityOfFormsToolBar
            Case "ListToolGroup"
                Return bVisibilityOfListToolBar
            Case "FormulaAuditingToolGroup"
                Return bVisibilityOfFormulaAuditingToolBar
            Case "WordArtToolGroup"
                Return bVisibilityOfWordArtToolBar
            Case "ExternalDataToolGroup"
                Return bVisibilityOfExternalDataToolBar
            Case "BordersToolGroup"
                Return bVisibilityOfBordersToolBar
            Case "PictureToolGroup"
                Return bVisibilityOfPictureToolBar
            Case "DrawingToolGroup"
                Return bVisibilityOfDrawingToolBar
            Case "TextToSpeechToolGroup"
                Return bVisibilityOfTextToSpeechToolBar
            Case "ProtectionToolGroup"
                Return bVisibilityOfProtectionToolBar
        End Select

        ' Any other id is hidden.
        Return False

    End Function

    ''' <summary>This method is called to get the visibility value of a Ribbon Toggle Button.</summary>
    ''' <param name="control">The Ribbon control that was called this method.</param>
    ''' <returns>Returns the visibility of the ControlToolBar of this Excel.</returns>
    Public Function VisibilityOfControlToolBar(ByVal control As IRibbonControl) As Boolean

        ' Get the value of the Visibility variable.
        Return bVisibilityOfControlToolBar

    End Function

    ''' <summary>This method is called when a Ribbon Toggle Button is clicked.  It sets the visibility value and also
    ''' invalidates the Microsoft Office Excel 2007 Ribbon to update the state of the Ribbon Toggle Button.</summary>
    ''' <param name="control">The Ribbon control that called this method.</param>
    ''' <param name="isPressed">True if the Ribbon Toggle Button is pressed.  False if the button is not pressed.</param>
    Public Sub OnViewControlToolBox(ByVal control As IRibbonControl, ByVal isPressed As Boolean)
        ' Toggle the state of the Visibility variable.
        bVisibilityOfControlToolBar = Not bVisibilityOfControlToolBar

        ' Call to invalidate the Microsoft Office Excel 2007 Ribbon so that it 
        ' calls GetVisible again, and checks the state of _isPressed.
        myRibbon.InvalidateControl("ControlToolGroup")
    End Sub

    ''' <summary>This method is called to get the visibility value of a Ribbon Item or an Icon on the toolbar.</summary>
    ''' <param name="control">The Ribbon control that was called this method.</param>
    ''' <returns>Returns True or False.</returns>
    Public Function GetVisibilityOfIcon(ByVal control As IRibbonControl) As Boolean
        Dim intIndex As Integer
        ' The strControlId delete the string of "View" and number, leave a string of the ControlId in 2003 version.
        ' At the time, the Id property for only 6 icons is different from the action.
        Dim strControlId As String = control.Id

        ' An id that is itself a key is used as it is. Any other id is taken to end in 'View' plus
        ' one digit, which the 5-character cut removes: 'BoldView1' gives 'Bold'.
        If Not arrIndexMapInfo.ContainsKey(control.Id) Then
            ' If the shortened id is still not a key, the lookup returns Nothing, CInt turns that
            ' into 0, and the visibility of index 0 is returned.
            strControlId = control.Id.Substring(0, control.Id.Length - 5)
        End If

        ' Get the ToolBarIconIndex according to the strControlId from hash table.
        intIndex = CInt(arrIndexMapInfo(strControlId))
        ' Get the Visibility of the specified icon.
        Return arrVisibilityOfIcons(intIndex)
    End Function

    ''' <summary>This method is called when a Ribbon Toggle Button is clicked.  It sets the visibility value and also
    ''' invalidates the Microsoft Office Excel 2007 Ribbon to update the state of the Ribbon Toggle Button.</summary>
    ''' <param name="control">The Ribbon control that called this method.</param>
    ''' <param name="isPressed">True if the Ribbon Toggle Button is pressed.  False if the button is not pressed.</param>
    Public Sub OnCheckViewIcon(ByVal control As IRibbonControl, ByVal isPressed As Boolean)
        ' Unlike GetVisibilityOfIcon, this always cuts the last 5 characters, so every control
        ' wired to this callback must carry that suffix. isPressed is not used; the stored value
        ' is flipped instead.
        Dim intIndex As Integer
        ' The strControlId delete the string of "View" and number, leave a string of the ControlId in 2003 version.
        ' At the time, the Id property for only 6 icons is different from the action.
        Dim strControlId As String = control.Id.Substring(0, control.Id.Length - 5)

        ' Get the ToolBarIconIndex according to the strControlId from hash table.
        intIndex = CInt(arrIndexMapInfo(strControlId))
        ' Toggle the visibly status
        arrVisibilityOfIcons(intIndex) = Not arrVisibilityOfIcons(intIndex)

        ' Call to invalidate the Microsoft Office Excel 2007 Ribbon so that it 
        ' calls GetVisible again, and checks the state of _isPressed.
        myRibbon.Invalidate()
    End Sub

    ''' <summary>This method is called when a reset button is clicked.  It sets the default visibility values of a ToolBar and also
    ''' invalidates the Microsoft Office Excel 2007 Ribbon to update the state of the icons.</summary>
    ''' <param name="control">The Ribbon control that called this method.</param>
    Public Sub OnResetToolBar(ByVal control As IRibbonControl)

        Dim i As Integer

        ' Select a CurrentSelection for reseting all of the ToolBars.
        Select Case control.Id

            ' Each range below must match the indexes CreateIndexMapInfo gives that tool bar. An
            ' id not listed changes nothing, but the ribbon is still invalidated.
            Case "ResetStandardToolBar"
                ' When To set the default state of every ToolBar icon.
                ' All of icons are visible in this way.
                For i = 0 To 22
                    arrVisibilityOfIcons(i) = True
                Next
                ' When default state of this ToolBar is changed,
                ' the icons, which set the invisibility, should be set truly here.
                arrVisibilityOfIcons(23) = False

            ' Indexes 24 to 42 become visible and 43 to 48 hidden, matching the defaults in
            ' LoadSettings.
            Case "ResetFormattingToolBar"
                ' The same as it is to "ResetStandardToolBar".
                ' 19 Icons of this ToolBar are visible in default.
                For i = 24 To 42
                    arrVisibilityOfIcons(i) = True
                Next
                ' 6 Icons of this ToolBar are invisible in default.
                For i = 43 To 48
                    arrVisibilityOfIcons(i) = False
                Next

            ' Index 49 is the only icon of this bar.
            Case "ResetWatchWindowToolBar"
                ' The same as it is to "ResetStandardToolBar".
                arrVisibilityOfIcons(49) = True

            Case "ResetVisualBasicToolBar"
                ' The same as it is to "ResetStandardToolBar".
                For i = 50 To 55
                    arrVisibilityOfIcons(i) = True
                Next

            Case "ResetWebToolBar"
                ' The same as it is to "ResetStandardToolBar".
                For i = 56 To 58
                    arrVisibilityOfIcons(i) = True
                Next

            Case "ResetChartToolBar"
                ' The same as it is to "ResetStandardToolBar".
                For i = 59 To 66
                    arrVisibilityOfIcons(i) = True
                Next

            Case "ResetControlToolBar"
                ' The same as it is to "ResetStandardToolBar".
                For i = 67 To 80
                    arrVisibilityOfIcons(i) = True
                Next

            Case "ResetReviewingToolBar"
                ' The same as it is to "ResetStandardToolBar".
                For i = 81 To 93
                    arrVisibilityOfIcons(i) = True
                Next

            Case "ResetPivotTableToolBar"
                ' The same as it is to "ResetStandardToolBar".
                For i = 94 To 110
                    arrVisibilityOfIcons(i) = True
                Next

            Case "ResetFormsToolBar"
                ' The same as it is to "ResetStandardToolBar".
                For i = 111 To 125
                    arrVisibilityOfIcons(i) = True
                Next

            Case "ResetListToolBar"
                ' The same as it is to "ResetStandardToolBar".
                For i = 126 To 135
                    arrVisibilityOfIcons(i) = True
                Next

            Case "ResetFormulaAuditingToolBar"
                ' The same as it is to "ResetStandardToolBar".
                For i = 136 To 145
                    arrVisibilityOfIcons(i) = True
                Next

            Case "ResetWordArtToolBar"
                ' The same as it is to "ResetStandardToolBar".
                For i = 146 To 151
                    arrVisibilityOfIcons(i) = True
                Next

            Case "ResetExternalDataToolBar"
                ' The same as it is to "ResetStandardToolBar".
                For i = 152 To 155
                    arrVisibilityOfIcons(i) = True
                Next

            Case "ResetBordersToolBar"
                ' The same as it is to "ResetStandardToolBar".
                For i = 156 To 159
                    arrVisibilityOfIcons(i) = True
                Next

            Case "ResetPictureToolBar"
                ' The same as it is to "ResetStandardToolBar".
                For i = 160 To 170
                    arrVisibilityOfIcons(i) = True
                Next

            Case "ResetDrawingToolBar"
                ' The same as it is to "ResetStandardToolBar".
                For i = 171 To 187
                    arrVisibilityOfIcons(i) = True
                Next

            Case "ResetTextToSpeechToolBar"
                ' The same as it is to "ResetStandardToolBar".
                For i = 188 To 192
                    arrVisibilityOfIcons(i) = True
                Next

            Case "ResetProtectionToolBar"
                ' The same as it is to "ResetStandardToolBar".
                For i = 193 To 197
                    arrVisibilityOfIcons(i) = True
                Next

        End Select

        ' Call to invalidate the Microsoft Office Excel 2007 Ribbon so that it 
        ' calls GetVisible again, and checks the state of _isPressed.
        myRibbon.Invalidate()

    End Sub

#End Region

#Region " Create IndexMapInfo of Icons "

    ''' <summary>This mehod implements for initializing a indexMapInfo with a hash table.</summary>
    Public Sub CreateIndexMapInfo()
        ' Initializing a hash table.
        arrIndexMapInfo = New Hashtable
        ' Hashtable.Add throws ArgumentException on a duplicate key. The Catch then only shows the
        ' message, and every entry after the duplicate is missing from the table.
        Try
            ' For each icon, the RecordId of Icon is Linked to the index number of each icon.
            ' Standard ToolBar:
            arrIndexMapInfo.Add("FileNewDefault", 0)
            ' The numbers are positions in arrVisibilityOfIcons and bytes in the saved
            ' IconSettings value, and they must run from 0 to cntToolBarIcons - 1 without gaps.
            ' Inserting or reordering entries changes what stored bytes mean. It also has to be
            ' matched in the OnResetToolBar ranges and the LoadSettings defaults.
            arrIndexMapInfo.Add("FileOpen", 1)
            arrIndexMapInfo.Add("FileSave", 2)
            arrIndexMapInfo.Add("FilePermission", 3)
            arrIndexMapInfo.Add("SendCopySendToMailRecipient", 4)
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
            arrIndexMapInfo.Add("HyperlinkInsert", 15)
            arrIndexMapInfo.Add("AutoSumMenu", 16)
            arrIndexMapInfo.Add("SortAscendingExcel", 17)
            arrIndexMapInfo.Add("SortDescendingExcel", 18)
            arrIndexMapInfo.Add("ChartTypeAllInsertDialog", 19)
            arrIndexMapInfo.Add("ShapesInsertGallery", 20)
            arrIndexMapInfo.Add("ZoomClassic", 21)
            arrIndexMapInfo.Add("Help", 22)
            ' AutoFilterClassic, index 23, is the one Standard icon hidden by default.
            arrIndexMapInfo.Add("AutoFilterClassic", 23)
            ' Formatting ToolBar:            
            arrIndexMapInfo.Add("Font", 24)
            arrIndexMapInfo.Add("FontSize", 25)
            arrIndexMapInfo.Add("Bold", 26)
            arrIndexMapInfo.Add("Italic", 27)
            arrIndexMapInfo.Add("Underline", 28)
            arrIndexMapInfo.Add("AlignLeft", 29)
            arrIndexMapInfo.Add("AlignCenter", 30)
            arrIndexMapInfo.Add("AlignRight", 31)
            arrIndexMapInfo.Add("MergeCenter", 32)
            arrIndexMapInfo.Add("AccountingFormat", 33)
            arrIndexMapInfo.Add("PercentStyle", 34)
            arrIndexMapInfo.Add("CommaStyle", 35)
            arrIndexMapInfo.Add("DecimalsIncrease", 36)
            arrIndexMapInfo.Add("DecimalsDecrease", 37)
            arrIndexMapInfo.Add("IndentDecreaseExcel", 38)
            arrIndexMapInfo.Add("IndentIncreaseExcel", 39)
            arrIndexMapInfo.Add("BordersGallery", 40)
            arrIndexMapInfo.Add("CellFillColorPicker", 41)
            arrIndexMapInfo.Add("FontColorPicker", 42)
            ' Entries 43 to 48 are the Formatting icons hidden by default.
            arrIndexMapInfo.Add("AutoFormatDialog", 43)
            arrIndexMapInfo.Add("FormatCellsDialog", 44)
            arrIndexMapInfo.Add("FontSizeIncrease", 45)
            arrIndexMapInfo.Add("FontSizeDecrease", 46)
            arrIndexMapInfo.Add("AlignLeftToRightMenu", 47)
            arrIndexMapInfo.Add("RightToLeftDocument", 48)
            ' Watch Window ToolBar:            
            arrIndexMapInfo.Add("WatchWindow", 49)
            ' Visual Basic ToolBar:
            arrIndexMapInfo.Add("MacroPlay", 50)
            arrIndexMapInfo.Add("MacroSecurity", 51)
            arrIndexMapInfo.Add("MacroRecord", 52)
            arrIndexMapInfo.Add("VisualBasic", 53)
            arrIndexMapInfo.Add("ViewControlToolBox", 54)
            arrIndexMapInfo.Add("DesignMode", 55)
            ' Web ToolBar:
            arrIndexMapInfo.Add("WebGoBack", 56)
            arrIndexMapInfo.Add("WebGoForward", 57)
            arrIndexMapInfo.Add("DocumentLocation", 58)
            ' Chart ToolBar:
            arrIndexMapInfo.Add("ChartElementSelector", 59)
            arrIndexMapInfo.Add("ChartFormatSelection", 60)
            arrIndexMapInfo.Add("ChartChangeType", 61)
            arrIndexMapInfo.Add("ChartLegend", 62)
            arrIndexMapInfo.Add("ChartDataTable", 63)
            arrIndexMapInfo.Add("ChartSwitchRowColumn", 64)
            arrIndexMapInfo.Add("TextOrientationAngleClockwise", 65)
            arrIndexMapInfo.Add("TextOrientationAngleCounterclockwise", 66)
            ' Control ToolBar:
            arrIndexMapInfo.Add("ControlProperties", 67)
            arrIndexMapInfo.Add("ViewCode", 68)
            arrIndexMapInfo.Add("ActiveXCheckBox", 69)
            arrIndexMapInfo.Add("ActiveXTextBox", 70)
            arrIndexMapInfo.Add("ActiveXButton", 71)
            arrIndexMapInfo.Add("ActiveXRadioButton", 72)
            arrIndexMapInfo.Add("ActiveXListBox", 73)
            arrIndexMapInfo.Add("ActiveXComboBox", 74)
            arrIndexMapInfo.Add("ActiveXToggleButton", 75)
            arrIndexMapInfo.Add("ActiveXSpinButton", 76)
            arrIndexMapInfo.Add("ActiveXScrollBar", 77)
            arrIndexMapInfo.Add("ActiveXLabel", 78)
            arrIndexMapInfo.Add("ActiveXImage", 79)
            arrIndexMapInfo.Add("MoreControlsDialog", 80)
            ' Reviewing ToolBar:
            arrIndexMapInfo.Add("ReviewNewComment", 81)
            arrIndexMapInfo.Add("ReviewPreviousComment", 82)
            arrIndexMapInfo.Add("ReviewNextComment", 83)
            arrIndexMapInfo.Add("ReviewShowOrHideComment", 84)
            arrIndexMapInfo.Add("ReviewShowAllComments", 85)
            arrIndexMapInfo.Add("ReviewDeleteComment", 86)
            arrIndexMapInfo.Add("ReviewShowInk", 87)
            ' The Add of OutlookTaskCreate into "Reviewing" ToolBar:
            arrIndexMapInfo.Add("OutlookTaskCreate", 88)
            arrIndexMapInfo.Add("FileUpdate", 89)
            arrIndexMapInfo.Add("FileSendAsAttachment", 90)
            arrIndexMapInfo.Add("ReviewReplyWithChanges", 91)
            arrIndexMapInfo.Add("InkDeleteAllInk", 92)
            arrIndexMapInfo.Add("ReviewEndReview", 93)
            ' PivotTable ToolBar:
            arrIndexMapInfo.Add("PivotTableMenu", 94)
            arrIndexMapInfo.Add("PivotChartMenu", 95)
            arrIndexMapInfo.Add("PivotTableReport", 96)
            arrIndexMapInfo.Add("PivotTableStylesGallery", 97)
            arrIndexMapInfo.Add("PivotCollapseField", 98)
            arrIndexMapInfo.Add("PivotTableExpandField", 99)
            arrIndexMapInfo.Add("Refresh", 100)
            arrIndexMapInfo.Add("PivotTableFieldSettings", 101)
            arrIndexMapInfo.Add("PivotFieldListShowHide", 102)
            arrIndexMapInfo.Add("PivotTableGroupSelection", 103)
            arrIndexMapInfo.Add("OutlineUngroup", 104)
            arrIndexMapInfo.Add("PivotTableShowPages", 105)
            arrIndexMapInfo.Add("RefreshAll", 106)
            arrIndexMapInfo.Add("PivotTableGenerateGetPivotData", 107)
            arrIndexMapInfo.Add("PivotTableOlapPropertyFields", 108)
            arrIndexMapInfo.Add("SortDialog", 109)
            arrIndexMapInfo.Add("PivotTableOlapOffline", 110)
            ' Forms ToolBar:
            arrIndexMapInfo.Add("FormControlLabel", 111)
            arrIndexMapInfo.Add("FormControlEditBox", 112)
            arrIndexMapInfo.Add("FormControlGroupBox", 113)
            arrIndexMapInfo.Add("FormControlButton", 114)
            arrIndexMapInfo.Add("FormControlCheckBox", 115)
            arrIndexMapInfo.Add("FormControlRadioButton", 116)
            arrIndexMapInfo.Add("FormControlListBox", 117)
            arrIndexMapInfo.Add("FormControlComboBox", 118)
            arrIndexMapInfo.Add("FormControlCombinationListEdit", 119)
            arrIndexMapInfo.Add("FormControlCombinationDropDownEdit", 120)
            arrIndexMapInfo.Add("FormControlScrollBar", 121)
            arrIndexMapInfo.Add("FormControlSpinner", 122)
            arrIndexMapInfo.Add("CodeEdit", 123)
            arrIndexMapInfo.Add("GridlinesExcel", 124)
            arrIndexMapInfo.Add("RunDialog", 125)
            ' List ToolBar:
            arrIndexMapInfo.Add("ListToolMenu", 126)
            arrIndexMapInfo.Add("ListSynchronize", 127)
            arrIndexMapInfo.Add("ChangesDiscardAndRefresh", 128)
            arrIndexMapInfo.Add("TableStyleTotalsRow", 129)
            arrIndexMapInfo.Add("XmlDataRefresh", 130)
            arrIndexMapInfo.Add("XmlImport", 131)
            arrIndexMapInfo.Add("XmlExport", 132)
            arrIndexMapInfo.Add("XmlMapProperties", 133)
            arrIndexMapInfo.Add("EditQuery", 134)
            arrIndexMapInfo.Add("PrintListRange", 135)
            ' FormulaAuditing ToolBar:
            arrIndexMapInfo.Add("ErrorChecking", 136)
            arrIndexMapInfo.Add("TracePrecedents", 137)
            arrIndexMapInfo.Add("TracePrecedentsRemoveArrows", 138)
            arrIndexMapInfo.Add("TraceError", 139)
            arrIndexMapInfo.Add("TraceDependents", 140)
            arrIndexMapInfo.Add("TraceDependentRemoveArrows", 141)
            arrIndexMapInfo.Add("TraceRemoveAllArrows", 142)
            arrIndexMapInfo.Add("DataValidationCircleInvalid", 143)
            arrIndexMapInfo.Add("DataValidationClearValidationCircles", 144)
            arrIndexMapInfo.Add("FormulaEvaluate", 145)
            ' WordArt ToolBar:
            arrIndexMapInfo.Add("WordArtInsertGallery", 146)
            arrIndexMapInfo.Add("WordArtFormatDialog", 147)
            arrIndexMapInfo.Add("WordArtGalleryMenu", 148)
            arrIndexMapInfo.Add("TextEffectTransformGallery", 149)
            arrIndexMapInfo.Add("WordArtTextDirectionMenu", 150)
            arrIndexMapInfo.Add("WordArtTextAlignMenu", 151)
            ' ExternalData ToolBar:
            arrIndexMapInfo.Add("DataRangeProperties", 152)
            arrIndexMapInfo.Add("QueryParameters", 153)
            arrIndexMapInfo.Add("RefreshCancel", 154)
            arrIndexMapInfo.Add("RefreshStatus", 155)
            ' Borders ToolBar:
            arrIndexMapInfo.Add("DrawBorderSplit", 156)
            arrIndexMapInfo.Add("BorderErase", 157)
            arrIndexMapInfo.Add("BorderColorPickerExcel", 158)
            arrIndexMapInfo.Add("BorderStyle", 159)
            ' Picture ToolBar:
            arrIndexMapInfo.Add("PictureInsertFromFile", 160)
            arrIndexMapInfo.Add("PictureRecolorGallery", 161)
            arrIndexMapInfo.Add("PictureContrastGallery", 162)
            arrIndexMapInfo.Add("PictureBrightnessGallery", 163)
            arrIndexMapInfo.Add("PictureCrop", 164)
            arrIndexMapInfo.Add("ObjectRotateGallery", 165)
            arrIndexMapInfo.Add("PicturesCompress", 166)
            arrIndexMapInfo.Add("OutlineWeightGallery", 167)
            arrIndexMapInfo.Add("ObjectFormatDialog", 168)
            arrIndexMapInfo.Add("PictureSetTransparentColor", 169)
            arrIndexMapInfo.Add("PictureReset", 170)
            ' Drawing ToolBar:
            arrIndexMapInfo.Add("DrawingMenu", 171)
            arrIndexMapInfo.Add("ObjectsSelect", 172)
            arrIndexMapInfo.Add("AutoShapesMenu", 173)
            arrIndexMapInfo.Add("ShapeStraightConnector", 174)
            arrIndexMapInfo.Add("ShapeStraightConnectorArrow", 175)
            arrIndexMapInfo.Add("ShapeRectangle", 176)
            arrIndexMapInfo.Add("ShapeOval", 177)
            arrIndexMapInfo.Add("TextBoxInsertHorizontal", 178)
            arrIndexMapInfo.Add("TextBoxInsertVertical", 179)
            arrIndexMapInfo.Add("SmartArtInsert", 180)
            arrIndexMapInfo.Add("ClipArtInsert", 181)
            arrIndexMapInfo.Add("ShapeFillColorPicker", 182)
            arrIndexMapInfo.Add("ShapeOutlineColorPicker", 183)
            arrIndexMapInfo.Add("OutlineDashesGallery", 184)
            arrIndexMapInfo.Add("ArrowStyleGallery", 185)
            arrIndexMapInfo.Add("ObjectEffectShadowGallery", 186)
            arrIndexMapInfo.Add("_3DRotationGallery", 187)
            ' TextToSpeech ToolBar:
            arrIndexMapInfo.Add("SpeakCells", 188)
            arrIndexMapInfo.Add("SpeakStop", 189)
            arrIndexMapInfo.Add("SpeakByRows", 190)
            arrIndexMapInfo.Add("SpeakByColumns", 191)
            arrIndexMapInfo.Add("SpeakOnEnter", 192)
            ' Protection ToolBar:
            arrIndexMapInfo.Add("Lock", 193)
            arrIndexMapInfo.Add("ReviewAllowUsersToEditRanges", 194)
            arrIndexMapInfo.Add("SheetProtect", 195)
            arrIndexMapInfo.Add("ReviewProtectWorkbookMenu", 196)
            ' 197 is the last index, which gives 198 entries, the value of cntToolBarIcons.
            arrIndexMapInfo.Add("ReviewProtectAndShareWorkbook", 197)
        Catch excp As Exception
            MsgBox(excp.Message)
        End Try
    End Sub

#End Region

#Region " Load/Save the settings "

    ''' <summary>This method is for saving the settings to register.</summary>
    Public Sub SaveSettings()
        ' Store the settings in the register.
        ' If the key is missing, CreateSubKey will create it
        Dim Rgkey, Rgkey2 As RegistryKey
        ' This opens the Excel 12.0 key for writing. OpenSubKey returns Nothing when the key does
        ' not exist, and the next line then throws.
        Rgkey = Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Office\12.0\Excel", True)
        Rgkey2 = Rgkey.OpenSubKey("Back to 2003", True)
        If Rgkey2 Is Nothing Then
            Rgkey2 = Rgkey.CreateSubKey("Back to 2003")
        End If
        ' Closing the parent key leaves Rgkey2 usable, because it holds its own handle.
        Rgkey.Close()

        ' Settings of ToolBars
        ' Save every setting for each ToolBar.
        Rgkey2.SetValue("WatchWindow", CInt(bVisibilityOfWatchWindowToolBar) * -1, RegistryValueKind.DWord)
        ' CInt(True) is -1 in Visual Basic, so multiplying by -1 stores 1 for visible and 0 for
        ' hidden. LoadSettings reads these back with CBool.
        Rgkey2.SetValue("VisualBasic", CInt(bVisibilityOfVisualBasicToolBar) * -1, RegistryValueKind.DWord)
        Rgkey2.SetValue("Web", CInt(bVisibilityOfWebToolBar) * -1, RegistryValueKind.DWord)
        Rgkey2.SetValue("Chart", CInt(bVisibilityOfChartToolBar) * -1, RegistryValueKind.DWord)
        Rgkey2.SetValue("Control", CInt(bVisibilityOfControlToolBar) * -1, RegistryValueKind.DWord)
        Rgkey2.SetValue("Reviewing", CInt(bVisibilityOfReviewingToolBar) * -1, RegistryValueKind.DWord)
        Rgkey2.SetValue("PivotTable", CInt(bVisibilityOfPivotTableToolBar) * -1, RegistryValueKind.DWord)
        Rgkey2.SetValue("Forms", CInt(bVisibilityOfFormsToolBar) * -1, RegistryValueKind.DWord)
        Rgkey2.SetValue("List", CInt(bVisibilityOfListToolBar) * -1, RegistryValueKind.DWord)
        Rgkey2.SetValue("FormulaAuditing", CInt(bVisibilityOfFormulaAuditingToolBar) * -1, RegistryValueKind.DWord)
        Rgkey2.SetValue("WordArt", CInt(bVisibilityOfWordArtToolBar) * -1, RegistryValueKind.DWord)
        Rgkey2.SetValue("ExternalData", CInt(bVisibilityOfExternalDataToolBar) * -1, RegistryValueKind.DWord)
        Rgkey2.SetValue("Borders", CInt(bVisibilityOfBordersToolBar) * -1, RegistryValueKind.DWord)
        Rgkey2.SetValue("Picture", CInt(bVisibilityOfPictureToolBar) * -1, RegistryValueKind.DWord)
        Rgkey2.SetValue("Drawing", CInt(bVisibilityOfDrawingToolBar) * -1, RegistryValueKind.DWord)
        Rgkey2.SetValue("TextToSpeech", CInt(bVisibilityOfTextToSpeechToolBar) * -1, RegistryValueKind.DWord)
        Rgkey2.SetValue("Protection", CInt(bVisibilityOfProtectionToolBar) * -1, RegistryValueKind.DWord)

        ' Regardless of whether the CheckBox state of this TAB,
        ' this item will change excel system status.
        Rgkey2.SetValue("StartFromScratch", CInt(bStartFromScratch) * -1, RegistryValueKind.DWord)

        ' Settings of Icons
        ' Save every setting for each icon of ToolBar.
        Dim i As Integer
        ' One byte per icon, 198 bytes in index order, so the byte position is the index from
        ' CreateIndexMapInfo.
        Dim arrIcons(cntToolBarIcons - 1) As Byte
        For i = 0 To cntToolBarIcons - 1
            ' The same 1/0 encoding as the tool bar values.
            arrIcons(i) = CByte(CInt(arrVisibilityOfIcons(i)) * -1)
        Next
        ' Stored as REG_BINARY, which LoadSettings reads back as a Byte array.
        Rgkey2.SetValue("IconSettings", arrIcons, RegistryValueKind.Binary)
        Rgkey2.Close()

    End Sub

    ''' <summary>This method is for loading the settings to variables.</summary>
    Public Sub LoadSettings()
        ' The StatusBar is visible when the Excel starts up in default.
        bVisibilityOfStatusBar = True

        ' Restore the settings for this TAB from the register.
        Dim Rgkey As RegistryKey
        ' Opened read-only. On first use the key is absent and every setting falls back to its
        ' default.
        Rgkey = Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Office\12.0\Excel\Back to 2003", False)

        If Rgkey Is Nothing Then

            ' Set the default state of every ToolBar.
            ' When default state of this ToolBar is visible,
            ' this item should be set 'True'.
            ' In contrast, false setting.
            bVisibilityOfWatchWindowToolBar = False
            bVisibilityOfVisualBasicToolBar = False
            bVisibilityOfWebToolBar = False
            bVisibilityOfChartToolBar = False
            bVisibilityOfControlToolBar = False
            bVisibilityOfReviewingToolBar = False
            bVisibilityOfPivotTableToolBar = False
            bVisibilityOfFormsToolBar = False
            bVisibilityOfListToolBar = False
            bVisibilityOfFormulaAuditingToolBar = False
            bVisibilityOfWordArtToolBar = False
            bVisibilityOfExternalDataToolBar = False
            bVisibilityOfBordersToolBar = False
            bVisibilityOfPictureToolBar = False
            bVisibilityOfDrawingToolBar = False
            bVisibilityOfTextToSpeechToolBar = False
            bVisibilityOfProtectionToolBar = False

            bStartFromScratch = False

        Else

            ' CBool(Nothing) is False, so a value missing from an existing key reads as hidden.
            ' Any nonzero DWORD reads as True.
            bVisibilityOfWatchWindowToolBar = CBool(Rgkey.GetValue("WatchWindow"))
            bVisibilityOfVisualBasicToolBar = CBool(Rgkey.GetValue("VisualBasic"))
            bVisibilityOfWebToolBar = CBool(Rgkey.GetValue("Web"))
            bVisibilityOfChartToolBar = CBool(Rgkey.GetValue("Chart"))
            bVisibilityOfControlToolBar = CBool(Rgkey.GetValue("Control"))
            bVisibilityOfReviewingToolBar = CBool(Rgkey.GetValue("Reviewing"))
            bVisibilityOfPivotTableToolBar = CBool(Rgkey.GetValue("PivotTable"))
            bVisibilityOfFormsToolBar = CBool(Rgkey.GetValue("Forms"))
            bVisibilityOfListToolBar = CBool(Rgkey.GetValue("List"))
            bVisibilityOfFormulaAuditingToolBar = CBool(Rgkey.GetValue("FormulaAuditing"))
            bVisibilityOfWordArtToolBar = CBool(Rgkey.GetValue("WordArt"))
            bVisibilityOfExternalDataToolBar = CBool(Rgkey.GetValue("ExternalData"))
            bVisibilityOfBordersToolBar = CBool(Rgkey.GetValue("Borders"))
            bVisibilityOfPictureToolBar = CBool(Rgkey.GetValue("Picture"))
            bVisibilityOfDrawingToolBar = CBool(Rgkey.GetValue("Drawing"))
            bVisibilityOfTextToSpeechToolBar = CBool(Rgkey.GetValue("TextToSpeech"))
            bVisibilityOfProtectionToolBar = CBool(Rgkey.GetValue("Protection"))

            ' Regardless of whether the CheckBox state of this TAB,
            ' this item will change excel system status.
            bStartFromScratch = CBool(Rgkey.GetValue("StartFromScratch"))

        End If

        ' Initialize the variable that stores the icon visibility.
        ReDim arrVisibilityOfIcons(cntToolBarIcons - 1)
        Dim k As Integer
        If Rgkey IsNot Nothing Then
            ' Restore the settings for all of Icons from the register. 
            Dim arrIcons As Array = CType(Rgkey.GetValue("IconSettings"), Array)
            ' The binary IconSettings value comes back as a Byte array, or as Nothing when it is
            ' absent.
            If arrIcons IsNot Nothing Then
                ' This copies as many entries as were stored. A shorter array leaves the remaining
                ' icons False from the ReDim. A longer one than cntToolBarIcons runs past the
                ' array bound and throws.
                For k = 0 To arrIcons.Length - 1
                    arrVisibilityOfIcons(k) = CBool(arrIcons.GetValue(k))
                Next
            Else
                ' If settings in register is empty, set the default settings.
                For k = 0 To cntToolBarIcons - 1
                    arrVisibilityOfIcons(k) = True
                Next
                ' The defaults are all icons visible except 23 and 43 to 48, the same state
                ' OnResetToolBar gives the Standard and Formatting bars.
                arrVisibilityOfIcons(23) = False
                For k = 43 To 48
                    arrVisibilityOfIcons(k) = False
                Next
            End If
            Rgkey.Close()
        Else
            ' Set the default settings
            For k = 0 To cntToolBarIcons - 1
                arrVisibilityOfIcons(k) = True
            Next
            arrVisibilityOfIcons(23) = False
            For k = 43 To 48
                arrVisibilityOfIcons(k) = False
            Next
        End If

    End Sub

#End Region

    ' The variables for storing the reference of the current Excel, get from IDTExtensibility2.
    Dim applicationObject As Microsoft.Office.Interop.Excel.Application
    Dim addInInstance As Object

    ' The variable, which references to the Microsoft Office Excel 2007 Ribbon, get from IRibbonExtensibility.
    Dim myRibbon As Microsoft.Office.Core.IRibbonUI

    ' The one of these (bVisibilityOf****) variables as below is changed in OnCheck event.
    ' These state variables will provide each Button or Icon visibility for callback "GetVisible".
    Dim bVisibilityOfStatusBar As Boolean
    ''' <summary>
    ''' SaveSettings writes these flags and LoadSettings reads them, each as a DWORD under the tool
    ''' bar's name. bVisibilityOfStatusBar is not saved, and every LoadSettings sets it to True.
    ''' </summary>
    Dim bVisibilityOfWatchWindowToolBar As Boolean
    Dim bVisibilityOfVisualBasicToolBar As Boolean
    Dim bVisibilityOfWebToolBar As Boolean
    Dim bVisibilityOfChartToolBar As Boolean
    Dim bVisibilityOfControlToolBar As Boolean
    Dim bVisibilityOfReviewingToolBar As Boolean
    Dim bVisibilityOfPivotTableToolBar As Boolean
    Dim bVisibilityOfFormsToolBar As Boolean
    Dim bVisibilityOfListToolBar As Boolean
    Dim bVisibilityOfFormulaAuditingToolBar As Boolean
    Dim bVisibilityOfWordArtToolBar As Boolean
    Dim bVisibilityOfExternalDataToolBar As Boolean
    Dim bVisibilityOfBordersToolBar As Boolean
    Dim bVisibilityOfPictureToolBar As Boolean
    Dim bVisibilityOfDrawingToolBar As Boolean
    Dim bVisibilityOfTextToSpeechToolBar As Boolean
    Dim bVisibilityOfProtectionToolBar As Boolean

    ''' <summary>
    ''' This selects the CustomUI resource in GetCustomUI and is saved as StartFromScratch.
    ''' </summary>
    Dim bStartFromScratch As Boolean

    ' An array of strings to store the file paths of the most-recently-used documents.
    Dim arrRecentFiles() As String

    ' The array stores the visibility of every icon of ToolBars.
    Dim arrVisibilityOfIcons() As Boolean

    ''' <summary>
    ''' Keys are control ids and values are indexes into arrVisibilityOfIcons. The table is rebuilt
    ''' on every GetCustomUI call.
    ''' </summary>
    Dim arrIndexMapInfo As Hashtable

    ' The number of the ToolBar Icons
    Dim cntToolBarIcons As Integer = 198
End Class
