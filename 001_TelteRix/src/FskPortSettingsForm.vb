Imports System.Windows.Forms
Imports System.IO.Ports

''' <summary>
''' Dialog that shows and stores the FSK/PTT serial-port options through FskPortSettings. The line
''' lists are indexed like SerialPortController.LineKind: 0 TXD (break), 1 RTS, 2 DTR.
''' </summary>
Public Class FskPortSettingsForm
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub FskPortSettingsForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim objFskConfig As New FskPortSettings

        ' "None" stays first: the saved port number is the list position, and a saved port that
        ' is no longer present falls back to it.
        FskPortComboBox.Items.Clear()
        FskPortComboBox.Items.Add("None")
        For Each sp As String In SerialPort.GetPortNames()
            FskPortComboBox.Items.Add(sp)
        Next
        FskPortComboBox.SelectedItem = objFskConfig.GetPortName()
        If FskPortComboBox.SelectedIndex = -1 Then
            FskPortComboBox.SelectedIndex = 0
        End If
        FskLineComboBox.SelectedIndex = objFskConfig.GetFskSignal()
        PttLineComboBox.SelectedIndex = objFskConfig.GetPttSignal()
        InvertFskCheckBox.Checked = objFskConfig.GetInvertFsk()
        InvertPttCheckBox.Checked = objFskConfig.GetInvertPtt()
        SoftFskCheckBox.Checked = objFskConfig.GetSoftFsk()
        FskAvFeedbackCheckBox.Checked = objFskConfig.GetFskAvFeedback()
        TinyFskCheckBox.Checked = objFskConfig.GetTinyFsk()
        ' A polarity that is not in the list shows "Low", the first item, as the default file
        ' writes.
        TinyFskPolarityComboBox.SelectedItem = objFskConfig.GetTinyFskPolarity()
        If TinyFskPolarityComboBox.SelectedIndex = -1 Then
            TinyFskPolarityComboBox.SelectedIndex = 0
        End If
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim objFskConfig As New FskPortSettings

        objFskConfig.SetPortName(FskPortComboBox.SelectedItem.ToString())
        objFskConfig.SetPortNumber(FskPortComboBox.SelectedIndex.ToString())
        objFskConfig.SetFskSignal(FskLineComboBox.SelectedIndex)
        objFskConfig.SetPttSignal(PttLineComboBox.SelectedIndex)
        objFskConfig.SetInvertFsk(InvertFskCheckBox.Checked)
        objFskConfig.SetInvertPtt(InvertPttCheckBox.Checked)
        objFskConfig.SetSoftFsk(SoftFskCheckBox.Checked)
        objFskConfig.SetFskAvFeedback(FskAvFeedbackCheckBox.Checked)
        objFskConfig.SetTinyFsk(TinyFskCheckBox.Checked)
        objFskConfig.SetTinyFskPolarity(TinyFskPolarityComboBox.SelectedItem.ToString())
        objFskConfig.Save()
        Me.Close()
    End Sub
End Class
