' Stand-in for the Microsoft Office 12.0 Object Library (Microsoft.Office.Core): the ribbon
' interfaces and the command bars that the add-ins use, with only the members they call.
Namespace Microsoft.Office.Core

    Public Interface IRibbonExtensibility
        Function GetCustomUI(ByVal RibbonID As String) As String
    End Interface

    Public Interface IRibbonUI
        Sub Invalidate()
        Sub InvalidateControl(ByVal ControlID As String)
    End Interface

    Public Interface IRibbonControl
        ReadOnly Property Id() As String
    End Interface

    Public Enum MsoControlType
        msoControlButton = 1
    End Enum

    Public Enum MsoTriState
        msoTrue = -1
        msoFalse = 0
    End Enum

    ''' <summary>The host program's bars and built-in controls.</summary>
    Public Class CommandBars
        Private ReadOnly bars As New Generic.Dictionary(Of String, CommandBar)
        Private ReadOnly controls As New Generic.List(Of CommandBarControl)

        Public Sub New(ByVal bars As CommandBar(), ByVal controls As CommandBarControl())
            For Each bar As CommandBar In bars
                Me.bars.Add(bar.Name, bar)
            Next
            Me.controls.AddRange(controls)
        End Sub

        Public ReadOnly Property Item(ByVal Index As Object) As CommandBar
            Get
                ' Only a bar's name is looked up here, and a number is taken as a name. Office's
                ' Item also takes a 1-based index.
                Return bars(CStr(Index))
            End Get
        End Property

        ''' <summary>Returns Nothing when no control of that type and id is held.</summary>
        Public Function FindControl(ByVal Type As Object, ByVal Id As Object) As CommandBarControl
            Return controls.Find(Function(c) c.Type = CType(Type, MsoControlType) AndAlso c.Id = CInt(Id))
        End Function
    End Class

    Public Class CommandBar
        Public ReadOnly Name As String
        Private ReadOnly program As String
        Private bVisible As Boolean = True

        Public Sub New(ByVal program As String, ByVal name As String)
            Me.program = program
            Me.Name = name
        End Sub

        Public Property Visible() As Boolean
            Get
                Return bVisible
            End Get
            Set(ByVal value As Boolean)
                bVisible = value
                Console.WriteLine(program & ": " & Name & (If(value, " shown", " hidden")))
            End Set
        End Property
    End Class

    Public Class CommandBarControl
        Public ReadOnly Type As MsoControlType
        Public ReadOnly Id As Integer
        Public ReadOnly Caption As String
        Private ReadOnly action As System.Action

        Public Sub New(ByVal type As MsoControlType, ByVal id As Integer, ByVal caption As String, ByVal action As System.Action)
            Me.Type = type
            Me.Id = id
            Me.Caption = caption
            Me.action = action
        End Sub

        Public Sub Execute()
            action()
        End Sub
    End Class

End Namespace
