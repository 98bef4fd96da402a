' Stand-in for DevComponents.DotNetBar, which no package registry serves: plain WinForms controls
' with just the members that the designers set.
Imports System.Drawing.Drawing2D

Namespace DevComponents.DotNetBar

    Public Enum eBorderType
        SingleLine
    End Enum

    Public Enum eColorSchemePart
        PanelBackground
        PanelBackground2
        PanelBorder
        PanelText
    End Enum

    Public Enum eButtonColor
        OrangeWithBackground
    End Enum

    Public Enum eDotNetBarStyle
        Office2010
    End Enum

    Public Class ItemStyleColor
        Public Property Color As Color
        Public Property ColorSchemePart As eColorSchemePart
    End Class

    Public Class ItemStyle
        Public Property Alignment As StringAlignment
        Public ReadOnly Property BackColor1 As New ItemStyleColor
        Public ReadOnly Property BackColor2 As New ItemStyleColor
        Public Property Border As eBorderType
        Public ReadOnly Property BorderColor As New ItemStyleColor
        Public ReadOnly Property ForeColor As New ItemStyleColor
        Public Property GradientAngle As Integer
    End Class

    ''' <summary>
    ''' A Panel that paints the gradient its style names, when it names colours, and its Text.
    ''' </summary>
    Public Class PanelEx
        Inherits Panel

        Public Property AntiAlias As Boolean
        Public ReadOnly Property Style As New ItemStyle

        ''' <summary>
        ''' Paints only a two-colour linear gradient and the text, always in ControlText; the
        ''' style's border, border colour and fore colour are not drawn, unlike DotNetBar's PanelEx.
        ''' </summary>
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            If Not Style.BackColor1.Color.IsEmpty AndAlso Width > 0 AndAlso Height > 0 Then
                Using brush As New LinearGradientBrush(ClientRectangle, Style.BackColor1.Color, Style.BackColor2.Color, Style.GradientAngle)
                    e.Graphics.FillRectangle(brush, ClientRectangle)
                End Using
            End If
            Using format As New StringFormat With {.Alignment = Style.Alignment, .LineAlignment = StringAlignment.Center}
                e.Graphics.DrawString(Text, Font, SystemBrushes.ControlText, ClientRectangle, format)
            End Using
            MyBase.OnPaint(e)
        End Sub
    End Class

    Public Class ButtonX
        Inherits Button

        Public Property ColorTable As eButtonColor
        Public Property Style As eDotNetBarStyle
    End Class
End Namespace
