''' <summary>
''' Dialog for editing the seven waterfall level colors and the spectrum color, with each button's
''' BackColor holding the value being edited. On load it creates an AppSettings and paints the
''' buttons from the stored values, which are OLE color numbers. Each color button opens the shared
''' color dialog and keeps the choice only on OK. Restore repaints the buttons with fixed defaults
''' without touching the settings. Save converts every button color back to an OLE number, stores
''' and persists it, then closes the form, while Cancel closes without writing anything.
''' </summary>
Public NotInheritable Class WaterfallPaletteForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Created in the load handler, so the Save handler depends on that handler having run first.
    ''' Until Save, edits exist only in the button colors.
    ''' </summary>
    Private WPSettings As AppSettings

    Public Sub New()
        InitializeComponent()
    End Sub 'New

    Private Sub frmWaterfallPalette_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        WPSettings = New AppSettings

        ' The stored values are OLE colors. FromOle reads red from the low byte, then green, then
        ' blue.
        btnLevel1.BackColor = ColorTranslator.FromOle(Convert.ToInt32(WPSettings.GetWfLevel1Color()))
        btnLevel2.BackColor = ColorTranslator.FromOle(Convert.ToInt32(WPSettings.GetWfLevel2Color()))
        btnLevel3.BackColor = ColorTranslator.FromOle(Convert.ToInt32(WPSettings.GetWfLevel3Color()))
        btnLevel4.BackColor = ColorTranslator.FromOle(Convert.ToInt32(WPSettings.GetWfLevel4Color()))
        btnLevel5.BackColor = ColorTranslator.FromOle(Convert.ToInt32(WPSettings.GetWfLevel5Color()))
        btnLevel6.BackColor = ColorTranslator.FromOle(Convert.ToInt32(WPSettings.GetWfLevel6Color()))
        btnLevel7.BackColor = ColorTranslator.FromOle(Convert.ToInt32(WPSettings.GetWfLevel7Color()))
        btnSpectrum.BackColor = ColorTranslator.FromOle(Convert.ToInt32(WPSettings.GetSpectrumColor()))

    End Sub
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' ToOle returns the same layout with red in the low byte, and the result is converted to
        ' unsigned for the setters.
        WPSettings.SetWfLevel1Color(Convert.ToUInt32(ColorTranslator.ToOle(btnLevel1.BackColor)))
        WPSettings.SetWfLevel2Color(Convert.ToUInt32(ColorTranslator.ToOle(btnLevel2.BackColor)))
        WPSettings.SetWfLevel3Color(Convert.ToUInt32(ColorTranslator.ToOle(btnLevel3.BackColor)))
        WPSettings.SetWfLevel4Color(Convert.ToUInt32(ColorTranslator.ToOle(btnLevel4.BackColor)))
        WPSettings.SetWfLevel5Color(Convert.ToUInt32(ColorTranslator.ToOle(btnLevel5.BackColor)))
        WPSettings.SetWfLevel6Color(Convert.ToUInt32(ColorTranslator.ToOle(btnLevel6.BackColor)))
        WPSettings.SetWfLevel7Color(Convert.ToUInt32(ColorTranslator.ToOle(btnLevel7.BackColor)))
        WPSettings.SetSpectrumColor(Convert.ToUInt32(ColorTranslator.ToOle(btnSpectrum.BackColor)))
        ' Nothing reaches storage before this call; Cancel closes without ever making it.
        WPSettings.SaveSettings()
        Close()
    End Sub
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Close()
    End Sub
    Private Sub btnLevel1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' colorDialog1 is shared by all eight buttons, and its Color is not set from the button
        ' first, so the dialog opens on the last color chosen for any of them. Only OK changes the
        ' button.
        If colorDialog1.ShowDialog() = DialogResult.OK Then
            btnLevel1.BackColor = colorDialog1.Color
        End If
    End Sub
    Private Sub btnLevel2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If colorDialog1.ShowDialog() = DialogResult.OK Then
            btnLevel2.BackColor = colorDialog1.Color
        End If
    End Sub
    Private Sub btnLevel3_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If colorDialog1.ShowDialog() = DialogResult.OK Then
            btnLevel3.BackColor = colorDialog1.Color
        End If
    End Sub
    Private Sub btnLevel4_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If colorDialog1.ShowDialog() = DialogResult.OK Then
            btnLevel4.BackColor = colorDialog1.Color
        End If
    End Sub
    Private Sub btnLevel5_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If colorDialog1.ShowDialog() = DialogResult.OK Then
            btnLevel5.BackColor = colorDialog1.Color
        End If
    End Sub
    Private Sub btnLevel6_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If colorDialog1.ShowDialog() = DialogResult.OK Then
            btnLevel6.BackColor = colorDialog1.Color
        End If
    End Sub
    Private Sub btnRestore_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Default palette as OLE numbers. For example, 255 is 0x0000FF, pure red for level 7, and
        ' 65280 is 0x00FF00, pure green for the spectrum. Only the buttons change here, so Save is
        ' still needed to keep these colors.
        btnLevel1.BackColor = ColorTranslator.FromOle(10485760)
        btnLevel2.BackColor = ColorTranslator.FromOle(16744448)
        btnLevel3.BackColor = ColorTranslator.FromOle(8454143)
        btnLevel4.BackColor = ColorTranslator.FromOle(1112826)
        btnLevel5.BackColor = ColorTranslator.FromOle(171262)
        btnLevel6.BackColor = ColorTranslator.FromOle(4605695)
        btnLevel7.BackColor = ColorTranslator.FromOle(255)
        btnSpectrum.BackColor = ColorTranslator.FromOle(65280)
    End Sub
    Private Sub btnSpectrum_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If colorDialog1.ShowDialog() = DialogResult.OK Then
            btnSpectrum.BackColor = colorDialog1.Color
        End If
    End Sub
    Private Sub btnLevel7_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        If colorDialog1.ShowDialog() = DialogResult.OK Then
            btnLevel7.BackColor = colorDialog1.Color
        End If
    End Sub

End Class
