''' <summary>
''' A ListView that paints double buffered, so refilling it does not flicker.
''' </summary>
Public Class listview_NoFlicker
    Inherits System.Windows.Forms.ListView

    Public Sub New()
        Me.DoubleBuffered = True
    End Sub

End Class
