Imports System.Text.RegularExpressions

''' <summary>
''' Dialog that shows and stores the TX offset through AppSettings. It closes only after a valid
''' value is saved, or on Cancel.
''' </summary>
Public NotInheritable Class TxOffsetForm
    'Upon form load this method populates the TextBox control with the current TX offset
    Private Sub frmTXOffset_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Create AppSettings object to read the application settings
        Dim cls As New AppSettings

        'Read the current TX offset and populate the TextBox control
        txtTXOffset.Text = cls.GetTxOffset().ToString
    End Sub

    'This method determines whether the save button was clicked.  If so, then it validates the TX offset entered.  If the TX offset entered is valid, 
    'then it saves it and closes the Enter TX Offset form, otherwise it pops up an error to the user.
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        'Create AppSettings object to store the application settings
        Dim cls As New AppSettings

        'Check if the user entered a valid value
        If IsValidNumber(txtTXOffset.Text) = True Then
            'Save the TX offset
            cls.SetTxOffset(Integer.Parse(txtTXOffset.Text))
            ' SaveSettings persists the value set just above. Closing follows the save, so a
            ' rejected entry keeps the dialog open.
            cls.SaveSettings()
            Me.Close()
        Else
            ' Reached for empty text, spaces, signs or any non-digit. With the designer MaxLength
            ' of 3, accepted input is 0 to 999.
            MessageBox.Show("The TX offset should be a number between 0 and 999.", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    'This method closes the Enter TX Offset form if the cancel button was pressed
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    'This method tests whether a string contains a valid number
    Private Function IsValidNumber(ByVal NumberToVerify As String) As Boolean
        'Create a regular expression object called expression
        Dim expression As New Regex("^\d+$")
        'Check if expression matches our string variable NumberToVerify
        Dim compare As Match = expression.Match(NumberToVerify)
        'Return the result to the calling function.  A returned value of true means the string is a valid number.  
        'A return value of false means the user did not enter a valid number.
        Return compare.Success
    End Function
End Class
