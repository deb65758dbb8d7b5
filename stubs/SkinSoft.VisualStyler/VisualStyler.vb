' Stand-in for SkinSoft VisualStyler, a commercial skinning component that no registry serves.
' It holds only the members that the program calls and draws nothing: forms keep the look that
' Windows Forms gives them.
Namespace SkinSoft.VisualStyler

    Public Class VisualStyler
        Inherits System.ComponentModel.Component
        Implements System.ComponentModel.ISupportInitialize

        Public Sub New(ByVal container As System.ComponentModel.IContainer)
            container.Add(Me)
        End Sub

        Public Property License As Licensing.VisualStylerLicense
        Public Property ShadowStyle As ShadowStyle
        Public Property ToolStripStyle As ToolStripRenderStyle

        ''' <summary>
        ''' The real component loads a skin file here; this stand-in has none to load.
        ''' </summary>
        Public Sub LoadVisualStyle(ByVal owner As Object, ByVal styleFile As String)
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    Public Enum ShadowStyle
        BottomRightShadow
    End Enum

    Public Enum ToolStripRenderStyle
        RoundedEdge
    End Enum

    Namespace Licensing
        Public Class VisualStylerLicense
        End Class
    End Namespace

End Namespace
