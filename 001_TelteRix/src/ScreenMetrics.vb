''' <summary>
''' Reports the smallest width and the smallest height across all attached screens, each from its
''' own pass, so the two minimums may come from different screens.
''' </summary>
Friend NotInheritable Class ScreenMetrics
    Public Shared Function MinScreenWidth() As Integer
        ' Starting at Int32.MaxValue lets the first screen set the minimum; with no screens, that
        ' value is returned unchanged.
        Dim minBounds As Integer = Int32.MaxValue
        Dim screenBounds As Rectangle

        For Each currentScreen As Screen In Screen.AllScreens
            screenBounds = currentScreen.Bounds
            minBounds = Math.Min(minBounds, screenBounds.Width)
        Next

        Return minBounds
    End Function

    Public Shared Function MinScreenHeight() As Integer
        Dim minBounds As Integer = Int32.MaxValue
        Dim screenBounds As Rectangle

        For Each currentScreen As Screen In Screen.AllScreens
            screenBounds = currentScreen.Bounds
            minBounds = Math.Min(minBounds, screenBounds.Height)
        Next

        Return minBounds
    End Function

End Class
