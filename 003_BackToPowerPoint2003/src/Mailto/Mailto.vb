' Classes that mirror the Simple MAPI message, file attachment and recipient structures, so they
' can be marshalled to native code. Strings go as ANSI text, and other structures are referenced
' through IntPtr fields.
Namespace Mailto

    ''' <summary>
    ''' Sequential layout keeps the fields in the order they are declared here, so reordering,
    ''' adding or removing a field would change the layout the native side reads.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Class MapiMessage
        Public reserved As Integer
        Public subject As String
        Public noteText As String
        Public messageType As String
        Public dateReceived As String
        Public conversationID As String
        Public flags As Integer
        Public originator As IntPtr
        ''' <summary>
        ''' recipCount gives how many recipient entries recips points to, as fileCount does for
        ''' files.
        ''' </summary>
        Public recipCount As Integer
        Public recips As IntPtr
        Public fileCount As Integer
        Public files As IntPtr
    End Class

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Class MapiFileDesc
        Public reserved As Integer
        Public flags As Integer
        Public position As Integer
        Public path As String
        Public name As String
        Public type As IntPtr
    End Class

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)> _
    Public Class MapiRecipDesc
        Public reserved As Integer
        Public recipClass As Integer
        Public name As String
        Public address As String
        ''' <summary>
        ''' eIDSize gives the byte length of the entry ID at entryID.
        ''' </summary>
        Public eIDSize As Integer
        Public entryID As IntPtr
    End Class
End Namespace
