' Stand-in for Excel 2007 and its type library (Microsoft.Office.Interop.Excel): a plain host
' program that does Excel's part on what the add-in hands it and writes to standard output what
' a user of Excel would see. Only the members the add-in uses.
Imports Microsoft.Office.Core

Namespace Microsoft.Office.Interop.Excel

    Public Class Application
        Public ReadOnly CommandBars As CommandBars
        Public ReadOnly Workbooks As New Workbooks(Me)
        Public ReadOnly Windows As New Windows(Me)
        Public ActiveWorkbook As Workbook

        Public Sub New()
            CreateProgramKey("Excel")
            CommandBars = New CommandBars( _
                New CommandBar() {New CommandBar("Excel", "Status Bar")}, _
                New CommandBarControl() {New CommandBarControl(MsoControlType.msoControlButton, 927, _
                    "Microsoft Office Excel のバージョン情報(&A)", _
                    Sub() Console.WriteLine("Excel: About Microsoft Office Excel box opened"))})
        End Sub
    End Class

    Public Class Workbooks
        Private ReadOnly application As Application
        Friend ReadOnly books As New Generic.List(Of Workbook)

        Friend Sub New(ByVal application As Application)
            Me.application = application
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return books.Count
            End Get
        End Property

        Public ReadOnly Property Item(ByVal Index As Object) As Workbook
            Get
                Return books(CInt(Index) - 1)
            End Get
        End Property

        Public Function Open(ByVal Filename As String) As Workbook
            CheckFileExists("Excel", Filename)
            Dim book As New Workbook(Filename)
            books.Add(book)
            application.ActiveWorkbook = book
            Console.WriteLine("Excel: opened " & Filename)
            Return book
        End Function
    End Class

    Public Class Workbook
        Public ReadOnly FullName As String
        Public ReadOnly Name As String
        Public Saved As Boolean

        Friend Sub New(ByVal path As String)
            FullName = path
            Name = System.IO.Path.GetFileName(path)
        End Sub
    End Class

    Public Class Windows
        Private ReadOnly application As Application

        Friend Sub New(ByVal application As Application)
            Me.application = application
        End Sub

        ''' <summary>Each open book has a window named after it.</summary>
        Public ReadOnly Property Item(ByVal Index As Object) As Window
            Get
                ' A name that no open book has still gives a Window here, whose Activate then
                ' fails on its missing book. In Excel, Item itself raises an error for an unknown
                ' window.
                Return New Window(application, application.Workbooks.books.Find(Function(b) b.Name = CStr(Index)))
            End Get
        End Property
    End Class

    Public Class Window
        Private ReadOnly application As Application
        Private ReadOnly book As Workbook

        Friend Sub New(ByVal application As Application, ByVal book As Workbook)
            Me.application = application
            Me.book = book
        End Sub

        Public Sub Activate()
            application.ActiveWorkbook = book
            Console.WriteLine("Excel: activated " & book.Name)
        End Sub
    End Class

End Namespace
