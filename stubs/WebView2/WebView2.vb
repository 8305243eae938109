' Stand-in for the WebView2 control of the Microsoft.Web.WebView2 package. The real control renders
' pages through a browser engine and calls user32 when it paints, which ends the process under Mono.
' This one keeps the properties that the launcher's designer sets and the page address (Source),
' and shows a plain panel in the background colour instead of the page.
Public Class WebView2
    Inherits Control
    Implements ComponentModel.ISupportInitialize

    Public Property AllowExternalDrop As Boolean
    Public Property CreationProperties As Object
    Public Property ZoomFactor As Double
    Public Property Source As Uri

    Public Property DefaultBackgroundColor As Color
        Get
            Return BackColor
        End Get
        Set(value As Color)
            BackColor = value
        End Set
    End Property

    Public Sub BeginInit() Implements ComponentModel.ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ComponentModel.ISupportInitialize.EndInit
    End Sub
End Class
