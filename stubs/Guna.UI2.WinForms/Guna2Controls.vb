' Stand-in for the Guna.UI2.WinForms control library, which no package registry here serves: only
' the types and members that the launcher's designer file uses. Each control does its work through
' the plain Windows Forms control it inherits; colours, radii, shadows and hover states are only kept.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

Namespace Enums
    Public Enum ControlBoxType
        CloseBox
        MinimizeBox
    End Enum
End Namespace

' The look of a control in one state (hover, checked, focused) or of one of its decorations.
Public Class Guna2State
    Public Property Parent As Control
    Public Property FillColor As Color
    Public Property ForeColor As Color
    Public Property Image As Image
    Public Property ImageAlign As HorizontalAlignment
    Public Property ImageSize As Size
    Public Property Enabled As Boolean
    Public Property Shadow As Padding
End Class

Public Class Guna2ShadowForm
    Inherits Component

    Public Sub New(container As IContainer)
        container.Add(Me)
    End Sub
End Class

' Moves the form of TargetControl while the left button drags on it.
Public Class Guna2DragControl
    Inherits Component

    Private WithEvents Target As Control
    Private Grip As Point

    Public Sub New(container As IContainer)
        container.Add(Me)
    End Sub

    Public Property TargetControl As Control
        Get
            Return Target
        End Get
        Set(value As Control)
            Target = value
        End Set
    End Property

    Private Sub Target_MouseDown(sender As Object, e As MouseEventArgs) Handles Target.MouseDown
        Grip = e.Location
    End Sub

    Private Sub Target_MouseMove(sender As Object, e As MouseEventArgs) Handles Target.MouseMove
        If e.Button = MouseButtons.Left Then
            Target.FindForm().Location += New Size(e.X - Grip.X, e.Y - Grip.Y)
        End If
    End Sub
End Class

Public Class Guna2HtmlLabel
    Inherits Label

    Public Property TextRenderingHint As TextRenderingHint
    Public Property UseGdiPlusTextRendering As Boolean
End Class

' Value outside Minimum to Maximum throws, as on the ProgressBar it inherits.
Public Class Guna2ProgressBar
    Inherits ProgressBar

    Public Sub New()
        SetStyle(ControlStyles.SupportsTransparentBackColor, True)
    End Sub

    Public Property BorderColor As Color
    Public Property BorderRadius As Integer
    Public Property FillColor As Color
    Public Property GradientMode As LinearGradientMode
    Public Property ProgressColor As Color
    Public Property ProgressColor2 As Color
    Public ReadOnly Property ShadowDecoration As New Guna2State
    Public Property ShowPercentage As Boolean
    Public Property TextRenderingHint As TextRenderingHint
End Class

Public Class Guna2Button
    Inherits Button

    Public Property BorderColor As Color
    Public Property BorderRadius As Integer
    Public ReadOnly Property CheckedState As New Guna2State
    Public Property CustomBorderColor As Color
    Public ReadOnly Property CustomImages As New Guna2State
    Public Property FillColor As Color
    Public ReadOnly Property HoverState As New Guna2State
    Public Property ImageSize As Size
    Public Property PressedColor As Color
    Public ReadOnly Property ShadowDecoration As New Guna2State
End Class

' Closes or minimises its form when clicked, by its ControlBoxType.
Public Class Guna2ControlBox
    Inherits Button

    Public Property BorderColor As Color
    Public Property ControlBoxType As Enums.ControlBoxType
    Public Property FillColor As Color
    Public ReadOnly Property HoverState As New Guna2State
    Public Property IconColor As Color
    Public ReadOnly Property ShadowDecoration As New Guna2State

    Protected Overrides Sub OnClick(e As EventArgs)
        MyBase.OnClick(e)
        If ControlBoxType = Enums.ControlBoxType.MinimizeBox Then
            FindForm().WindowState = FormWindowState.Minimized
        Else
            FindForm().Close()
        End If
    End Sub
End Class

' An owner-drawn list: each item is drawn as its text. BackColor is only kept, since the
' combo box passes it on to its text box, which takes no transparent colour.
Public Class Guna2ComboBox
    Inherits ComboBox

    Public Shadows Property BackColor As Color
    Public Property BorderRadius As Integer
    Public Shadows Property BorderStyle As DashStyle
    Public Property FillColor As Color
    Public Property FocusedColor As Color
    Public ReadOnly Property FocusedState As New Guna2State
    Public ReadOnly Property HoverState As New Guna2State
    Public ReadOnly Property ItemsAppearance As New Guna2State
    Public ReadOnly Property ShadowDecoration As New Guna2State

    Protected Overrides Sub OnDrawItem(e As DrawItemEventArgs)
        e.DrawBackground()
        If e.Index >= 0 Then
            TextRenderer.DrawText(e.Graphics, GetItemText(Items(e.Index)), Font, e.Bounds, ForeColor, TextFormatFlags.VerticalCenter)
        End If
        MyBase.OnDrawItem(e)
    End Sub
End Class

Public Class Guna2Panel
    Inherits Panel

    Public Property BorderColor As Color
    Public Property FillColor As Color
    Public ReadOnly Property ShadowDecoration As New Guna2State
End Class
