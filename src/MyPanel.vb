''' <summary>
''' The latency graph's panel. It paints through an off-screen buffer, as UseDoubleBuffer does for
''' the form, so that redrawing the graph on every tick does not flicker.
''' </summary>
Public Class MyPanel
    Inherits System.Windows.Forms.Panel

    Public Sub New()
        Me.DoubleBuffered = True
    End Sub

End Class
