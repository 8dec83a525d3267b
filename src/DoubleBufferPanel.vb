''' <summary>
''' A Panel that paints through a back buffer, so the module and pin panels redraw without flashing.
''' </summary>
Public Class DoubleBufferPanel
    Inherits Panel

    Public Sub New()
        Me.DoubleBuffered = True
    End Sub
End Class
