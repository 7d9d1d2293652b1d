''' <summary>
''' A Panel made for drawing on: double buffered, so the surfaces repaint without flicker.
''' </summary>
Public Class CustomPanel
    Inherits Panel

    Public Sub New()
        Me.DoubleBuffered = True
    End Sub
End Class
