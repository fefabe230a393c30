''' <summary>
''' Edits one stored macro chosen by id. On Load, a new MacroStore fills the label, interval, text
''' and color controls, and Save writes them back through that same store. SetMacroId must be called
''' before the form loads, because Load reads every field by the current id. Tag insertion edits the
''' macro text at the caret, and the color button and default-color checkbox keep each other in
''' step.
''' </summary>
Public NotInheritable Class MacroEditorForm
    Private ClsMacros As MacroStore
    Private id As Integer

    Public Sub New()
        InitializeComponent()
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer, True)
        Me.UpdateStyles()
    End Sub

    'Declarations for Macro Editor
    Public Function GetMacroId() As Integer
        Return id
    End Function
    Public Sub SetMacroId(ByVal mid As Integer)
        id = mid
    End Sub

    Private Sub MacroEditorForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.SuspendLayout()
        Me.Visible = False
        ' A fresh store is built on every load, and Save writes through this same instance.
        ClsMacros = New MacroStore
        KeyLabelTextBox.Text = ClsMacros.GetKeyName(id)
        MacroIntervalTextBox.Text = ClsMacros.GetTimer(id)
        MacroTextBox.Text = ClsMacros.GetKeyMacro(id)
        btnButtonColor.BackColor = ClsMacros.GetButtonColor(id)
        btnButtonColor.UseVisualStyleBackColor = ClsMacros.GetDefaultColor(id)
        cbDefaultlButtonColor.Checked = ClsMacros.GetDefaultColor(id)
        ' Preselects the first tag so the Insert button has a SelectedItem to read.
        MacroTagsListBox.SelectedIndex = 0
        MacroTagsListBox.Select()
        Me.ResumeLayout()
        Me.Visible = True
    End Sub

    Private Sub InsertMacroTagButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles InsertMacroTagButton.Click
        ' Only the text before the first tab is used as the tag.
        Dim tagParts() As String = Split(MacroTagsListBox.SelectedItem.ToString(), ControlChars.Tab)
        Dim cursorPos As Integer
        ' Entries whose tag part contains a hyphen insert nothing and leave the caret where it is.
        If tagParts(0).IndexOf("-") = -1 Then
            cursorPos = MacroTextBox.SelectionStart
            ' <TX> is refused anywhere but position 0. For example, with the caret at 5 the
            ' message shows and cursorPos stays 5.
            If tagParts(0) = "<TX>" AndAlso MacroTextBox.SelectionStart <> 0 Then
                MessageBox.Show("You can only place a <TX> tag at the start of a macro.")
            Else
                MacroTextBox.Text = MacroTextBox.Text.Insert(MacroTextBox.SelectionStart, tagParts(0))
                cursorPos += tagParts(0).Length
            End If
            MacroTextBox.Focus()
            MacroTextBox.DeselectAll()
            ' Assigning Text resets the caret, so it is put back, just past the tag if one was inserted.
            MacroTextBox.SelectionStart = cursorPos
        End If
    End Sub

    Private Sub SaveButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        ClsMacros.SetKeyMacro(id, MacroTextBox.Text)
        ' An empty label or interval becomes "Label" or "0", and is written back into its box
        ' before being stored.
        If KeyLabelTextBox.Text = "" Then
            KeyLabelTextBox.Text = "Label"
        End If
        ClsMacros.SetKeyName(id, KeyLabelTextBox.Text)
        If MacroIntervalTextBox.Text = "" Then
            MacroIntervalTextBox.Text = "0"
        End If
        ClsMacros.SetTimer(id, MacroIntervalTextBox.Text)
        ClsMacros.SetButtonColor(id, btnButtonColor.BackColor)
        ClsMacros.SetDefaultColor(id, cbDefaultlButtonColor.Checked)
        ' Every field is set first, so this single save persists them together.
        ClsMacros.SaveMacros()
        Me.Close()
    End Sub

    Private Sub CmdMacroCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Me.Close()

    End Sub

    Private Sub btnButtonColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnButtonColor.Click
        If Me.cdButtonColor.ShowDialog() = DialogResult.OK Then 'color picker
            btnButtonColor.UseVisualStyleBackColor = False
            btnButtonColor.BackColor = cdButtonColor.Color
            ' A custom color clears the default flag, so the saved state matches the swatch.
            cbDefaultlButtonColor.Checked = False
        End If
    End Sub

    Private Sub cbDefaultlButtonColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbDefaultlButtonColor.Click
        ' Unchecking only drops the visual-style flag and keeps the current BackColor. Checking
        ' resets the color to the system ButtonFace color.
        btnButtonColor.UseVisualStyleBackColor = cbDefaultlButtonColor.Checked
        If cbDefaultlButtonColor.Checked = True Then
            btnButtonColor.BackColor = Color.FromName("ButtonFace")
            btnButtonColor.UseVisualStyleBackColor = True
        End If
    End Sub

End Class
