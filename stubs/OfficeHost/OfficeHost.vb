' Stand-in for the Office 2007 host programs (Excel, Word, PowerPoint), which cannot be had here.
' It does Office's part for one COM add-in and no more: it loads the add-in and connects it to the
' program's stand-in Application (stubs/Office), takes its ribbon XML and plays the ribbon from
' commands read from standard input, calling the add-in's callbacks by name as Office does
' through IDispatch.
'   OfficeHost Excel|Word|PowerPoint
'   show         the ribbon's startFromScratch, then the tab: one line a group or control, with
'                its label and getVisible/getPressed
'   click ID     the control's onAction; a toggleButton or checkBox keeps the state it is clicked to
'   menu ID      a dynamicMenu's getContent; its items can then be clicked
'   quit         (or the end of input) disconnects the add-in
Imports System.Xml
Imports Extensibility
Imports Microsoft.Office.Core

Public Module OfficeHost

    Function Main(ByVal args() As String) As Integer
        Dim host As New Host(args(0))
        Dim line As String = Console.ReadLine()
        Do While line IsNot Nothing AndAlso host.Execute(line)
            ' Office's message loop: a closed dialog leaves the screen.
            System.Windows.Forms.Application.DoEvents()
            line = Console.ReadLine()
        Loop
        host.Quit()
        Return 0
    End Function

End Module

Public Class Host
    Implements IRibbonUI

    Private ReadOnly addIn As Object
    Private custom As Array = New Object() {}
    Private ReadOnly ribbon As XmlElement
    Private ReadOnly tab As XmlElement
    Private menuContent As XmlElement
    ' Callback answers by control id and attribute, kept until the add-in invalidates them.
    Private ReadOnly answers As New Generic.Dictionary(Of String, Object)
    Private invalidations As Integer

    Public Sub New(ByVal program As String)
        Dim application As Object = Nothing
        Dim ribbonID As String = Nothing
        Select Case program
            Case "Excel"
                application = New Microsoft.Office.Interop.Excel.Application()
                ribbonID = "Microsoft.Excel.Workbook"
            Case "Word"
                application = New Microsoft.Office.Interop.Word.Application()
                ribbonID = "Microsoft.Word.Document"
            Case "PowerPoint"
                application = New Microsoft.Office.Interop.PowerPoint.Application()
                ribbonID = "Microsoft.PowerPoint.Presentation"
        End Select
        Dim folder As String = IO.Path.GetDirectoryName(GetType(Host).Assembly.Location)
        Reflection.Assembly.LoadFrom(IO.Path.Combine(folder, "BackTo" & program & "2003.dll"))
        addIn = CreateObject("BackTo" & program & "2003.Connect")

        CType(addIn, IDTExtensibility2).OnConnection(application, ext_ConnectMode.ext_cm_Startup, Nothing, custom)
        CType(addIn, IDTExtensibility2).OnAddInsUpdate(custom)
        CType(addIn, IDTExtensibility2).OnStartupComplete(custom)

        Dim doc As New XmlDocument()
        doc.LoadXml(CType(addIn, IRibbonExtensibility).GetCustomUI(ribbonID))
        ribbon = CType(doc.SelectSingleNode("//*[local-name()='ribbon']"), XmlElement)
        tab = CType(doc.SelectSingleNode("//*[local-name()='tab']"), XmlElement)
        CallByName(addIn, doc.DocumentElement.GetAttribute("onLoad"), CallType.Method, Me)
    End Sub

    ''' <summary>Runs one command line; returns False for quit.</summary>
    Public Function Execute(ByVal line As String) As Boolean
        Dim words() As String = line.Trim().Split(New Char() {" "c}, 2)
        Dim control As XmlElement = Nothing
        If words.Length = 2 Then control = Find(words(1))
        Select Case words(0)
            Case "quit"
                Return False
            Case "show"
                Console.WriteLine("ribbon startFromScratch=" & ribbon.GetAttribute("startFromScratch"))
                Show(tab, 0)
            Case "click"
                If control Is Nothing OrElse control.GetAttribute("onAction") = "" Then
                    Console.WriteLine("no control with an action: " & words(1))
                ElseIf control.LocalName = "toggleButton" OrElse control.LocalName = "checkBox" Then
                    ' Office flips the state itself and keeps it until the control is invalidated.
                    Dim pressed As Boolean = Not CBool(Ask(control, "getPressed"))
                    answers(IdOf(control) & "|getPressed") = pressed
                    CallByName(addIn, control.GetAttribute("onAction"), CallType.Method, New RibbonControl(IdOf(control)), pressed)
                Else
                    CallByName(addIn, control.GetAttribute("onAction"), CallType.Method, New RibbonControl(IdOf(control)))
                End If
            Case "menu"
                If control Is Nothing OrElse control.LocalName <> "dynamicMenu" Then
                    Console.WriteLine("no dynamic menu: " & words(1))
                Else
                    Dim doc As New XmlDocument()
                    doc.LoadXml(CStr(Ask(control, "getContent")))
                    menuContent = doc.DocumentElement
                    Show(menuContent, 0)
                End If
            Case Else
                Console.WriteLine("unknown command: " & line)
        End Select
        Return True
    End Function

    Public Sub Quit()
        CType(addIn, IDTExtensibility2).OnBeginShutdown(custom)
        CType(addIn, IDTExtensibility2).OnDisconnection(ext_DisconnectMode.ext_dm_HostShutdown, custom)
    End Sub

    Public Sub Invalidate() Implements IRibbonUI.Invalidate
        answers.Clear()
        invalidations += 1
    End Sub

    Public Sub InvalidateControl(ByVal ControlID As String) Implements IRibbonUI.InvalidateControl
        For Each key As String In New Generic.List(Of String)(answers.Keys)
            If key.StartsWith(ControlID & "|") Then answers.Remove(key)
        Next
        invalidations += 1
    End Sub

    Private Sub Show(ByVal parent As XmlElement, ByVal depth As Integer)
        For Each node As XmlNode In parent.ChildNodes
            Dim element As XmlElement = TryCast(node, XmlElement)
            If element Is Nothing Then Continue For
            Dim text As String = New String(" "c, depth * 2) & element.LocalName & " " & IdOf(element)
            Dim label As Object = If(element.HasAttribute("label"), element.GetAttribute("label"), Ask(element, "getLabel"))
            If label IsNot Nothing Then text &= " """ & CStr(label) & """"
            If element.HasAttribute("getVisible") Then text &= " visible=" & CStr(Ask(element, "getVisible"))
            If element.HasAttribute("getPressed") Then text &= " pressed=" & CStr(Ask(element, "getPressed"))
            Console.WriteLine(text)
            Show(element, depth + 1)
        Next
    End Sub

    ''' <summary>
    ''' The callback that the attribute names, asked again only once its control is invalidated.
    ''' An answer given while the add-in invalidated something is not kept.
    ''' </summary>
    Private Function Ask(ByVal control As XmlElement, ByVal attribute As String) As Object
        If Not control.HasAttribute(attribute) Then Return Nothing
        Dim key As String = IdOf(control) & "|" & attribute
        Dim answer As Object = Nothing
        If Not answers.TryGetValue(key, answer) Then
            Dim before As Integer = invalidations
            answer = CallByName(addIn, control.GetAttribute(attribute), CallType.Method, New RibbonControl(IdOf(control)))
            If invalidations = before Then answers(key) = answer
        End If
        Return answer
    End Function

    Private Function Find(ByVal id As String) As XmlElement
        Dim xpath As String = "//*[@id='" & id & "' or @idMso='" & id & "']"
        Dim found As XmlNode = tab.SelectSingleNode(xpath)
        If found Is Nothing AndAlso menuContent IsNot Nothing Then found = menuContent.SelectSingleNode(xpath)
        Return CType(found, XmlElement)
    End Function

    Private Shared Function IdOf(ByVal element As XmlElement) As String
        Return If(element.HasAttribute("id"), element.GetAttribute("id"), element.GetAttribute("idMso"))
    End Function

    Private Class RibbonControl
        Implements IRibbonControl

        Private ReadOnly controlId As String

        Public Sub New(ByVal id As String)
            controlId = id
        End Sub

        Public ReadOnly Property Id() As String Implements IRibbonControl.Id
            Get
                Return controlId
            End Get
        End Property
    End Class

End Class
