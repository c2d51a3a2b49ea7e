' Stand-in for the ComponentOne controls that UC1.Designer.vb uses (no registry serves them):
' thin subclasses of the Windows Forms controls with just the properties the designer sets.
' The visual-style properties are kept and not drawn.

Namespace C1.Win.C1SuperTooltip

    Public Class C1SuperLabel
        Inherits Label
    End Class

End Namespace

Namespace C1.Win.C1Input

    Public Enum VisualStyle
        Office2010Blue
    End Enum

    Public Class C1Button
        Inherits Button
        Implements ComponentModel.ISupportInitialize

        Public Property VisualStyleBaseStyle As VisualStyle

        Public Sub BeginInit() Implements ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class C1TextBox
        Inherits TextBox
        Implements ComponentModel.ISupportInitialize

        Public Property TextDetached As Boolean
        ''' <summary>
        ''' VisualStyle and VisualStyleBaseStyle are only stored in this stub and change nothing on
        ''' screen, while the ComponentOne control draws itself in the chosen style.
        ''' </summary>
        Public Property VisualStyle As VisualStyle
        Public Property VisualStyleBaseStyle As VisualStyle

        Public Sub BeginInit() Implements ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

Namespace C1.Win.C1Command

    Public Enum VisualStyle
        Office2010Blue
    End Enum

    Public Enum TabStyleEnum
        Office2007
    End Enum

    Public Class C1DockingTab
        Inherits TabControl
        Implements ComponentModel.ISupportInitialize

        Public Property TabsSpacing As Integer
        Public Property TabStyle As TabStyleEnum
        Public Property VisualStyle As VisualStyle
        Public Property VisualStyleBase As VisualStyle

        Public Sub BeginInit() Implements ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class C1DockingTabPage
        Inherits TabPage

        Public Property CaptionText As String
    End Class

End Namespace
