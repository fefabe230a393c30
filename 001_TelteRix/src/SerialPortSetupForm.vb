' Provides a dialog for choosing the serial port and control lines used for PTT, and whether FSK
' is used for RTTY. On load it lists "None" followed by the system's port names, then restores the
' saved choices from ComportSettings. Save writes the choices back through a new ComportSettings
' instance and closes the form. Choosing a port shows a warning when it matches the radio-control
' port read from RigSettings.
Imports System.Windows.Forms
Imports System.IO.Ports

Public Class SerialPortSetupForm
    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Me.Close()
    End Sub

    Private Sub SerialPortComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SerialPortComboBox.SelectedIndexChanged
        Dim objRigControl As New RigSettings
        ' Both sides are lower-cased, so the comparison ignores case. The "none" test stops the
        ' warning when both settings are left at None.
        If objRigControl.GetComPort().ToLower() <> "none" And SerialPortComboBox.SelectedItem.ToString().ToLower() = objRigControl.GetComPort().ToLower() Then
            MessageBox.Show("The Radio Control serial port and the Serial Port PTT are set to the same serial port. This can cause problems!", "Warning!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    Private Sub SerialPortSetupForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim objSerialPTTConfig As New ComportSettings

        SerialPortComboBox.Items.Clear()
        SerialPortComboBox.Items.Add("None")

        Dim strPortName() As String = SerialPort.GetPortNames()
        For Each sp As String In strPortName
            Dim strSplitSP As String = sp
            ' COM names are cut to five characters, and a fifth character that is not a digit is
            ' dropped. For example, "COM3x" becomes "COM3", while "COM10" and "COM7" stay as they
            ' are. Other names, such as /dev/ttyUSB0, are kept whole.
            If strSplitSP.Length >= 5 AndAlso strSplitSP.StartsWith("COM") Then
                strSplitSP = strSplitSP.Substring(0, 5)
                If Not ((strSplitSP(4) >= "0"c) And (strSplitSP(4) <= "9"c)) Then
                    strSplitSP = strSplitSP.Remove(4)
                End If
            End If
            Me.SerialPortComboBox.Items.Add(strSplitSP)
        Next

        ' If the saved name is not in the list, assigning SelectedItem leaves the index at -1, so
        ' the selection falls back to "None" at index 0.
        Me.SerialPortComboBox.SelectedItem = objSerialPTTConfig.GetComportName()
        If Me.SerialPortComboBox.SelectedIndex = -1 Then
            Me.SerialPortComboBox.SelectedIndex = 0
        End If
        Me.RtsAsPttCheckBox.Checked = objSerialPTTConfig.GetRtsAsPtt()
        Me.DtrAsPttCheckBox.Checked = objSerialPTTConfig.GetDtrAsPtt()
        Me.TxdAsPttCheckBox.Checked = objSerialPTTConfig.GetTxdAsPtt()
        Me.FskForRttyCheckBox.Checked = objSerialPTTConfig.GetFskForRtty()
    End Sub

    Private Sub SaveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        Dim objSerialPTTConfig As New ComportSettings

        objSerialPTTConfig.SetComportName(Me.SerialPortComboBox.SelectedItem.ToString())
        ' The stored number is the list position as text, so "None" is "0" and the first detected
        ' port is "1". It therefore depends on the list order built on load.
        objSerialPTTConfig.SetComportNumber(Me.SerialPortComboBox.SelectedIndex.ToString())
        objSerialPTTConfig.SetRtsAsPtt(Me.RtsAsPttCheckBox.Checked)
        objSerialPTTConfig.SetDtrAsPtt(Me.DtrAsPttCheckBox.Checked)
        objSerialPTTConfig.SetTxdAsPtt(Me.TxdAsPttCheckBox.Checked)
        objSerialPTTConfig.SetFskForRtty(Me.FskForRttyCheckBox.Checked)
        objSerialPTTConfig.Save()
        Me.Close()
    End Sub
End Class
