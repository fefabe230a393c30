Friend Class DoubleBufferedPanel
    Inherits Panel

    Public Sub New()
        ' paint the panel off-screen to avoid flicker
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer, True)
        Me.UpdateStyles()
    End Sub
End Class
