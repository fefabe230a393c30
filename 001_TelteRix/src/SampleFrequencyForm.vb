Imports System.Text.RegularExpressions
Public NotInheritable Class SampleFrequencyForm
    Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' IsNum lets only digit strings reach Integer.Parse, but a digit string beyond Integer range
    ''' still throws. Accepted rates are 6000 to 48000 inclusive, the span of the preset list.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim tmpSettingsObject As New AppSettings
        If IsNum(cmbSampleFrequency.Text) Then
            Dim freq As Integer = Integer.Parse(cmbSampleFrequency.Text)
            If freq >= 6000 And freq <= 48000 Then
                tmpSettingsObject.SetSampleFrequency(freq)
                tmpSettingsObject.SaveSettings()
                Me.Close()
            Else
                MessageBox.Show("The sample frequencyt should be an integer between 6000 and 48000.", "Error in sample frequency", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Else
            MessageBox.Show("The sample frequencyt should be an integer between 6000 and 48000.", "Error in sample frequency", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
    Private Function IsNum(ByVal value As String) As Boolean
        Dim reg As New Regex("^\d+$")
        Dim mtch As Match = reg.Match(value)
        Return mtch.Success
    End Function
    ''' <summary>
    ''' nudFreq ranges from 0 to 1, so after a click its value shows which arrow was used: 1 adds
    ''' one hertz and 0 subtracts one. Text that is not a number is left as it is.
    ''' </summary>
    Private Sub nudFreq_Click(sender As Object, e As EventArgs) Handles nudFreq.Click
        If Not IsNum(cmbSampleFrequency.Text) Then Return
        If nudFreq.Value = 1 Then
            cmbSampleFrequency.Text = (Decimal.Parse(cmbSampleFrequency.Text) + 1).ToString
        Else
            cmbSampleFrequency.Text = (Decimal.Parse(cmbSampleFrequency.Text) - 1).ToString
        End If
    End Sub
    'Sets the selected frequency
    Private Sub SampleFrequencyForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim tmpSettingsObject As New AppSettings
        cmbSampleFrequency.Text = tmpSettingsObject.GetSampleFrequency().ToString
    End Sub
End Class
