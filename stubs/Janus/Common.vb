' Stand-in for the Janus Windows Forms controls (Janus.Windows.Common), which no package registry
' serves: the style manager and colour schemes keep what is set on them.
Namespace Janus.Windows.Common

    Public Enum VisualStyle
        Standard
        Office2003
        Office2007
        Office2010
    End Enum

    Public Class JanusColorScheme
        Public Property Name As String
        Public Property HighlightTextColor As Color
        Public Property Office2007CustomColor As Color
        Public Property VisualStyle As VisualStyle
    End Class

    Public Class VisualStyleManager
        Inherits Component

        Public ReadOnly Property ColorSchemes As New List(Of JanusColorScheme)
        Public ReadOnly Property Controls As New List(Of Control)

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Sub AddControl(control As Control, includeChildren As Boolean)
            If Not Controls.Contains(control) Then Controls.Add(control)
        End Sub
    End Class

End Namespace
