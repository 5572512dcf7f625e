' Stand-in for Word 2007 and its type library (Microsoft.Office.Interop.Word): a plain host
' program that does Word's part on what the add-in hands it and writes to standard output what
' a user of Word would see. Only the members the add-in uses.
Namespace Microsoft.Office.Interop.Word

    Public Class Application
        Public ReadOnly Documents As New Documents()

        Public Sub New()
            CreateProgramKey("Word")
        End Sub

        Public Sub Activate()
            Console.WriteLine("Word: came to the front")
        End Sub
    End Class

    Public Class Documents
        Public Function Open(ByVal FileName As Object) As Document
            CheckFileExists("Word", CStr(FileName))
            Dim doc As New Document(CStr(FileName))
            Console.WriteLine("Word: opened " & doc.FullName)
            Return doc
        End Function
    End Class

    Public Class Document
        Public ReadOnly FullName As String
        Public ReadOnly Name As String

        Friend Sub New(ByVal path As String)
            FullName = path
            Name = System.IO.Path.GetFileName(path)
        End Sub
    End Class

End Namespace
