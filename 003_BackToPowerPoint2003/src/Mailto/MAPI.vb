Namespace Mailto

    ''' <summary>
    ''' Opens the new-message window of the mail program through Simple MAPI (MAPISendMail in
    ''' MAPI32.DLL), addressed to the recipients added with AddRecipientTo.
    ''' </summary>
    Public Class MAPI

        Private Const MAPI_TO As Integer = 1
        Private Const MAPI_LOGON_UI As Integer = &H1
        Private Const MAPI_DIALOG As Integer = &H8

        Private recipients As New Generic.List(Of MapiRecipDesc)

        <DllImport("MAPI32.DLL", CharSet:=CharSet.Ansi)> _
        Private Shared Function MAPISendMail(ByVal session As IntPtr, ByVal hwnd As IntPtr, ByVal message As MapiMessage, ByVal flags As Integer, ByVal reserved As Integer) As Integer
        End Function

        Public Sub AddRecipientTo(ByVal email As String)
            Dim recipient As New MapiRecipDesc
            recipient.recipClass = MAPI_TO
            recipient.name = email
            recipients.Add(recipient)
        End Sub

        ''' <summary>
        ''' The recipients are copied into one unmanaged block that the message points at, and the
        ''' block is freed once the mail program's window has returned.
        ''' </summary>
        Public Sub SendMailPopup(ByVal strSubject As String, ByVal strBody As String)
            Dim msg As New MapiMessage
            Dim size As Integer = Marshal.SizeOf(GetType(MapiRecipDesc))
            Dim i As Integer
            msg.subject = strSubject
            msg.noteText = strBody
            msg.recipCount = recipients.Count
            msg.recips = Marshal.AllocHGlobal(size * recipients.Count)
            For i = 0 To recipients.Count - 1
                Marshal.StructureToPtr(recipients(i), New IntPtr(msg.recips.ToInt64() + i * size), False)
            Next
            Try
                MAPISendMail(IntPtr.Zero, IntPtr.Zero, msg, MAPI_LOGON_UI Or MAPI_DIALOG, 0)
            Finally
                For i = 0 To recipients.Count - 1
                    Marshal.DestroyStructure(New IntPtr(msg.recips.ToInt64() + i * size), GetType(MapiRecipDesc))
                Next
                Marshal.FreeHGlobal(msg.recips)
            End Try
        End Sub

    End Class
End Namespace
