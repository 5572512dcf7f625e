' Stand-in for PowerPoint 2007 and its type library (Microsoft.Office.Interop.PowerPoint): a
' plain host program that does PowerPoint's part on what the add-in hands it and writes to
' standard output what a user of PowerPoint would see. Only the members the add-in uses.
Imports Microsoft.Office.Core

Namespace Microsoft.Office.Interop.PowerPoint

    Public Class Application
        Public ReadOnly Windows As New DocumentWindows()
        Public ReadOnly Presentations As New Presentations(Me)
        Public ActivePresentation As Presentation

        Public Sub New()
            CreateProgramKey("PowerPoint")
        End Sub

        Public Sub Activate()
            Console.WriteLine("PowerPoint: came to the front")
        End Sub
    End Class

    Public Class DocumentWindows
        Friend ReadOnly windows As New Generic.List(Of DocumentWindow)

        Public ReadOnly Property Count() As Integer
            Get
                Return windows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Integer) As DocumentWindow
            Get
                Return windows(Index - 1)
            End Get
        End Property
    End Class

    Public Class DocumentWindow
        Public ReadOnly Presentation As Presentation
        Private ReadOnly application As Application

        Friend Sub New(ByVal application As Application, ByVal presentation As Presentation)
            Me.application = application
            Me.Presentation = presentation
        End Sub

        Public Sub Activate()
            application.ActivePresentation = Presentation
            Console.WriteLine("PowerPoint: activated " & Presentation.Name)
        End Sub
    End Class

    Public Class Presentations
        Private ReadOnly application As Application

        Friend Sub New(ByVal application As Application)
            Me.application = application
        End Sub

        ''' <summary>
        ''' ReadOnly and Untitled are ignored here, and only WithWindow has an effect. PowerPoint
        ''' opens the file read-only or untitled when these are msoTrue.
        ''' </summary>
        Public Function Open(ByVal FileName As String, ByVal [ReadOnly] As MsoTriState, ByVal Untitled As MsoTriState, ByVal WithWindow As MsoTriState) As Presentation
            CheckFileExists("PowerPoint", FileName)
            Dim pres As New Presentation(FileName)
            If WithWindow = MsoTriState.msoTrue Then
                application.Windows.windows.Add(New DocumentWindow(application, pres))
            End If
            application.ActivePresentation = pres
            Console.WriteLine("PowerPoint: opened " & FileName)
            Return pres
        End Function
    End Class

    Public Class Presentation
        Public ReadOnly FullName As String
        Public ReadOnly Name As String
        Public Saved As MsoTriState

        Friend Sub New(ByVal path As String)
            FullName = path
            Name = System.IO.Path.GetFileName(path)
        End Sub
    End Class

End Namespace
