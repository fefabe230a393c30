' Lets the user view and edit thirteen band entries, indexed 0 to 12, each shown as a wavelength
' label, a frequency text box, an LSB/USB radio pair and a tone check box. When the form is shown
' it creates a BandConfigStore and copies each entry's values into the controls whose suffix
' matches the index. Save checks every frequency box; only when all pass are the values written
' back by the same index, the store's own Save called and the form closed. A failing box leaves
' the store untouched, reports the band by its wavelength and takes focus so the user can correct
' it.
Imports System.Text.RegularExpressions

Public Class BandConfigForm
    ''' <summary>
    ''' Created in the Shown handler rather than at construction, so it is Nothing until the form
    ''' has been shown; UpdateForm, Save and PrintErrorMessage all read it.
    ''' </summary>
    Private SettingsModifier As BandConfigStore
    ''' <summary>
    ''' Builds a fresh store each time the form is shown and fills the controls from it, so the form
    ''' always opens on the store's current values.
    ''' </summary>
    Private Sub BandConfigForm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        SettingsModifier = New BandConfigStore()
        UpdateForm()
    End Sub

    ''' <summary>
    ''' Copies every store value into its control, pairing suffix n with index n in each block; a
    ''' mismatch between a control's suffix and the index passed would show one band's data in
    ''' another band's row.
    ''' </summary>
    Private Sub UpdateForm()
        ' Wavelength labels are display only; Save never reads them back, and PrintErrorMessage
        ' fetches the same text from the store to name a band in its error.
        lbl0.Text = SettingsModifier.GetWavelength(0)
        lbl1.Text = SettingsModifier.GetWavelength(1)
        lbl2.Text = SettingsModifier.GetWavelength(2)
        lbl3.Text = SettingsModifier.GetWavelength(3)
        lbl4.Text = SettingsModifier.GetWavelength(4)
        lbl5.Text = SettingsModifier.GetWavelength(5)
        lbl6.Text = SettingsModifier.GetWavelength(6)
        lbl7.Text = SettingsModifier.GetWavelength(7)
        lbl8.Text = SettingsModifier.GetWavelength(8)
        lbl9.Text = SettingsModifier.GetWavelength(9)
        lbl10.Text = SettingsModifier.GetWavelength(10)
        lbl11.Text = SettingsModifier.GetWavelength(11)
        lbl12.Text = SettingsModifier.GetWavelength(12)

        ' Frequencies travel as text in both directions, so the store's value is shown as-is and
        ' only checked for format when the user saves.
        txt0.Text = SettingsModifier.GetFrequency(0)
        txt1.Text = SettingsModifier.GetFrequency(1)
        txt2.Text = SettingsModifier.GetFrequency(2)
        txt3.Text = SettingsModifier.GetFrequency(3)
        txt4.Text = SettingsModifier.GetFrequency(4)
        txt5.Text = SettingsModifier.GetFrequency(5)
        txt6.Text = SettingsModifier.GetFrequency(6)
        txt7.Text = SettingsModifier.GetFrequency(7)
        txt8.Text = SettingsModifier.GetFrequency(8)
        txt9.Text = SettingsModifier.GetFrequency(9)
        txt10.Text = SettingsModifier.GetFrequency(10)
        txt11.Text = SettingsModifier.GetFrequency(11)
        txt12.Text = SettingsModifier.GetFrequency(12)

        ' Both radio buttons of each band are set from separate store reads, LSB first and USB
        ' second.
        rbLSB0.Checked = SettingsModifier.GetLsbEnabled(0)
        rbLSB1.Checked = SettingsModifier.GetLsbEnabled(1)
        rbLSB2.Checked = SettingsModifier.GetLsbEnabled(2)
        rbLSB3.Checked = SettingsModifier.GetLsbEnabled(3)
        rbLSB4.Checked = SettingsModifier.GetLsbEnabled(4)
        rbLSB5.Checked = SettingsModifier.GetLsbEnabled(5)
        rbLSB6.Checked = SettingsModifier.GetLsbEnabled(6)
        rbLSB7.Checked = SettingsModifier.GetLsbEnabled(7)
        rbLSB8.Checked = SettingsModifier.GetLsbEnabled(8)
        rbLSB9.Checked = SettingsModifier.GetLsbEnabled(9)
        rbLSB10.Checked = SettingsModifier.GetLsbEnabled(10)
        rbLSB11.Checked = SettingsModifier.GetLsbEnabled(11)
        rbLSB12.Checked = SettingsModifier.GetLsbEnabled(12)

        rbUSB0.Checked = SettingsModifier.GetUsbEnabled(0)
        rbUSB1.Checked = SettingsModifier.GetUsbEnabled(1)
        rbUSB2.Checked = SettingsModifier.GetUsbEnabled(2)
        rbUSB3.Checked = SettingsModifier.GetUsbEnabled(3)
        rbUSB4.Checked = SettingsModifier.GetUsbEnabled(4)
        rbUSB5.Checked = SettingsModifier.GetUsbEnabled(5)
        rbUSB6.Checked = SettingsModifier.GetUsbEnabled(6)
        rbUSB7.Checked = SettingsModifier.GetUsbEnabled(7)
        rbUSB8.Checked = SettingsModifier.GetUsbEnabled(8)
        rbUSB9.Checked = SettingsModifier.GetUsbEnabled(9)
        rbUSB10.Checked = SettingsModifier.GetUsbEnabled(10)
        rbUSB11.Checked = SettingsModifier.GetUsbEnabled(11)
        rbUSB12.Checked = SettingsModifier.GetUsbEnabled(12)

        ' Tone is an independent check box per band, not tied to the LSB/USB choice.
        cbTone0.Checked = SettingsModifier.GetToneEnabled(0)
        cbTone1.Checked = SettingsModifier.GetToneEnabled(1)
        cbTone2.Checked = SettingsModifier.GetToneEnabled(2)
        cbTone3.Checked = SettingsModifier.GetToneEnabled(3)
        cbTone4.Checked = SettingsModifier.GetToneEnabled(4)
        cbTone5.Checked = SettingsModifier.GetToneEnabled(5)
        cbTone6.Checked = SettingsModifier.GetToneEnabled(6)
        cbTone7.Checked = SettingsModifier.GetToneEnabled(7)
        cbTone8.Checked = SettingsModifier.GetToneEnabled(8)
        cbTone9.Checked = SettingsModifier.GetToneEnabled(9)
        cbTone10.Checked = SettingsModifier.GetToneEnabled(10)
        cbTone11.Checked = SettingsModifier.GetToneEnabled(11)
        cbTone12.Checked = SettingsModifier.GetToneEnabled(12)
    End Sub

    ''' <summary>
    ''' Closes without calling any setter, so edits in the controls are dropped and the store object
    ''' is discarded with the form.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Save does all validation and writing; the button handler only forwards to it.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Save()
    End Sub

    ''' <summary>
    ''' All-or-nothing write: every frequency box must pass ValidateFrequency before any setter
    ''' runs, so a single bad entry leaves every stored value unchanged.
    ''' </summary>
    Private Sub Save()

        ' The boxes are checked in the order 0, 1, 3 through 12, then 2, and only the first
        ' failure in that order is reported; for example, if boxes 2 and 5 are both invalid, the
        ' message names band 5 and focus goes to txt5.
        If ValidateFrequency(txt0.Text) Then
            If ValidateFrequency(txt1.Text) Then
                If ValidateFrequency(txt3.Text) Then
                    If ValidateFrequency(txt4.Text) Then
                        If ValidateFrequency(txt5.Text) Then
                            If ValidateFrequency(txt6.Text) Then
                                If ValidateFrequency(txt7.Text) Then
                                    If ValidateFrequency(txt8.Text) Then
                                        If ValidateFrequency(txt9.Text) Then
                                            If ValidateFrequency(txt10.Text) Then
                                                If ValidateFrequency(txt11.Text) Then
                                                    If ValidateFrequency(txt12.Text) Then
                                                        ' Reached only once the other twelve boxes have
                                                        ' passed, so box 2 is the last one checked.
                                                        If ValidateFrequency(txt2.Text) Then
                                                            ' Each text is handed over exactly as typed, already
                                                            ' known to be digits with a non-zero first digit
                                                            ' that fit in an Integer.
                                                            SettingsModifier.SetFrequency(0, txt0.Text)
                                                            SettingsModifier.SetFrequency(1, txt1.Text)
                                                            SettingsModifier.SetFrequency(2, txt2.Text)
                                                            SettingsModifier.SetFrequency(3, txt3.Text)
                                                            SettingsModifier.SetFrequency(4, txt4.Text)
                                                            SettingsModifier.SetFrequency(5, txt5.Text)
                                                            SettingsModifier.SetFrequency(6, txt6.Text)
                                                            SettingsModifier.SetFrequency(7, txt7.Text)
                                                            SettingsModifier.SetFrequency(8, txt8.Text)
                                                            SettingsModifier.SetFrequency(9, txt9.Text)
                                                            SettingsModifier.SetFrequency(10, txt10.Text)
                                                            SettingsModifier.SetFrequency(11, txt11.Text)
                                                            SettingsModifier.SetFrequency(12, txt12.Text)

                                                            ' Radio and check box states need no validation
                                                            ' because they can only be True or False.
                                                            SettingsModifier.SetLsbEnabled(0, rbLSB0.Checked)
                                                            SettingsModifier.SetLsbEnabled(1, rbLSB1.Checked)
                                                            SettingsModifier.SetLsbEnabled(2, rbLSB2.Checked)
                                                            SettingsModifier.SetLsbEnabled(3, rbLSB3.Checked)
                                                            SettingsModifier.SetLsbEnabled(4, rbLSB4.Checked)
                                                            SettingsModifier.SetLsbEnabled(5, rbLSB5.Checked)
                                                            SettingsModifier.SetLsbEnabled(6, rbLSB6.Checked)
                                                            SettingsModifier.SetLsbEnabled(7, rbLSB7.Checked)
                                                            SettingsModifier.SetLsbEnabled(8, rbLSB8.Checked)
                                                            SettingsModifier.SetLsbEnabled(9, rbLSB9.Checked)
                                                            SettingsModifier.SetLsbEnabled(10, rbLSB10.Checked)
                                                            SettingsModifier.SetLsbEnabled(11, rbLSB11.Checked)
                                                            SettingsModifier.SetLsbEnabled(12, rbLSB12.Checked)

                                                            SettingsModifier.SetUsbEnabled(0, rbUSB0.Checked)
                                                            SettingsModifier.SetUsbEnabled(1, rbUSB1.Checked)
                                                            SettingsModifier.SetUsbEnabled(2, rbUSB2.Checked)
                                                            SettingsModifier.SetUsbEnabled(3, rbUSB3.Checked)
                                                            SettingsModifier.SetUsbEnabled(4, rbUSB4.Checked)
                                                            SettingsModifier.SetUsbEnabled(5, rbUSB5.Checked)
                                                            SettingsModifier.SetUsbEnabled(6, rbUSB6.Checked)
                                                            SettingsModifier.SetUsbEnabled(7, rbUSB7.Checked)
                                                            SettingsModifier.SetUsbEnabled(8, rbUSB8.Checked)
                                                            SettingsModifier.SetUsbEnabled(9, rbUSB9.Checked)
                                                            SettingsModifier.SetUsbEnabled(10, rbUSB10.Checked)
                                                            SettingsModifier.SetUsbEnabled(11, rbUSB11.Checked)
                                                            SettingsModifier.SetUsbEnabled(12, rbUSB12.Checked)

                                                            SettingsModifier.SetToneEnabled(0, cbTone0.Checked)
                                                            SettingsModifier.SetToneEnabled(1, cbTone1.Checked)
                                                            SettingsModifier.SetToneEnabled(2, cbTone2.Checked)
                                                            SettingsModifier.SetToneEnabled(3, cbTone3.Checked)
                                                            SettingsModifier.SetToneEnabled(4, cbTone4.Checked)
                                                            SettingsModifier.SetToneEnabled(5, cbTone5.Checked)
                                                            SettingsModifier.SetToneEnabled(6, cbTone6.Checked)
                                                            SettingsModifier.SetToneEnabled(7, cbTone7.Checked)
                                                            SettingsModifier.SetToneEnabled(8, cbTone8.Checked)
                                                            SettingsModifier.SetToneEnabled(9, cbTone9.Checked)
                                                            SettingsModifier.SetToneEnabled(10, cbTone10.Checked)
                                                            SettingsModifier.SetToneEnabled(11, cbTone11.Checked)
                                                            SettingsModifier.SetToneEnabled(12, cbTone12.Checked)
                                                            ' Called only after all thirteen bands have been
                                                            ' written through the setters, so the store saves
                                                            ' one complete, consistent set of values.
                                                            SettingsModifier.Save()

                                                            ' Closing happens only on success; every failure
                                                            ' path below keeps the form open with the user's
                                                            ' edits intact.
                                                            Me.Close()
                                                        Else
                                                            ' Each failure branch follows the same pattern: show
                                                            ' the message for that band index, select the box's
                                                            ' whole text so typing replaces it, then give it
                                                            ' focus.
                                                            PrintErrorMessage(2)
                                                            txt2.SelectAll()
                                                            txt2.Focus()
                                                        End If
                                                    Else
                                                        PrintErrorMessage(12)
                                                        txt12.SelectAll()
                                                        txt12.Focus()
                                                    End If
                                                Else
                                                    PrintErrorMessage(11)
                                                    txt11.SelectAll()
                                                    txt11.Focus()
                                                End If
                                            Else
                                                PrintErrorMessage(10)
                                                txt10.SelectAll()
                                                txt10.Focus()
                                            End If
                                        Else
                                            PrintErrorMessage(9)
                                            txt9.SelectAll()
                                            txt9.Focus()
                                        End If
                                    Else
                                        PrintErrorMessage(8)
                                        txt8.SelectAll()
                                        txt8.Focus()
                                    End If
                                Else
                                    PrintErrorMessage(7)
                                    txt7.SelectAll()
                                    txt7.Focus()
                                End If
                            Else
                                PrintErrorMessage(6)
                                txt6.SelectAll()
                                txt6.Focus()
                            End If
                        Else
                            PrintErrorMessage(5)
                            txt5.SelectAll()
                            txt5.Focus()
                        End If
                    Else
                        PrintErrorMessage(4)
                        txt4.SelectAll()
                        txt4.Focus()
                    End If
                Else
                    PrintErrorMessage(3)
                    txt3.SelectAll()
                    txt3.Focus()
                End If
            Else
                PrintErrorMessage(1)
                txt1.SelectAll()
                txt1.Focus()
            End If
        Else
            ' Box 0 is the outermost check, so an invalid first band is always the one reported,
            ' whatever the state of the other boxes.
            PrintErrorMessage(0)
            txt0.SelectAll()
            txt0.Focus()
        End If
    End Sub

    ''' <summary>
    ''' n is a band index from 0 to 12 and is used to fetch that band's wavelength text from the
    ''' store, so the message names the row as the user sees it in its label.
    ''' </summary>
    Private Sub PrintErrorMessage(n As Integer)
        MessageBox.Show("Frequency for " & SettingsModifier.GetWavelength(n) & " is not in the correct format." & vbLf & "Make sure it is a number without any decimal points.", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>
    ''' Accepts only plain positive whole numbers that fit in an Integer: "14200" passes, while "0",
    ''' "0700", "-5", "14.2" and the empty string fail the pattern.
    ''' </summary>
    Private Function ValidateFrequency(str As String) As Boolean
        ' The pattern requires the first digit to be 1 to 9 and every later character to be a
        ' digit, which rules out signs, spaces, separators, decimal points and leading zeros.
        Dim aRegex As New Regex("^[1-9]+[0-9]*$")
        Dim n As Integer
        ' The pattern places no limit on length, so TryParse adds a range check: "3000000000"
        ' matches the pattern but exceeds Integer.MaxValue (2147483647) and is rejected. AndAlso
        ' skips the parse whenever the pattern has already failed, and the parsed number is
        ' discarded because only the yes/no result is needed.
        Return aRegex.IsMatch(str) AndAlso Integer.TryParse(str, n)
    End Function

End Class
