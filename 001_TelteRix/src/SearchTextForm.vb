''' <summary>
''' Shows the stored search string in a text box on load, then on OK writes the edited text back to
''' preferences and closes the form.
''' </summary>
Public NotInheritable Class SearchTextForm

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim ConfigObj As New PreferencesStore

        ' The string is set before SavePreferences is called, so the save includes the edited
        ' text.
        ConfigObj.SetMcdSearchString(tbMCDSearchText.Text)
        ConfigObj.SavePreferences()

        Me.Close()
    End Sub

    Private Sub SearchTextForm_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim ConfigObj As New PreferencesStore
        tbMCDSearchText.Text = ConfigObj.GetMcdSearchString()
    End Sub
End Class
