''' <summary>
''' Edits the operator's station details: on load, each value is read from an OperatorInfo instance
''' into the form's controls, and on save, each control is copied back through the matching setter
''' before Save is called and the form closes. Load and save each create their own OperatorInfo
''' instance, so the form holds no state between them. Cancel closes without writing anything. The
''' distance unit is stored as the string "mi" or "km" and shown through two radio buttons.
''' </summary>
Public NotInheritable Class OperatorInfoForm
    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub SaveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        ' A fresh instance receives every box's current text, including empty strings, before Save
        ' runs.
        Dim dmSetOperatorInfo As New OperatorInfo
        dmSetOperatorInfo.SetCallsign(CallsignBox.Text)
        dmSetOperatorInfo.SetName(NameBox.Text)
        dmSetOperatorInfo.SetCity(CityBox.Text)
        dmSetOperatorInfo.SetState(StateBox.Text)
        dmSetOperatorInfo.SetCounty(CountyBox.Text)
        dmSetOperatorInfo.SetGrid(GridBox.Text)
        dmSetOperatorInfo.SetEmail(EmailBox.Text)
        dmSetOperatorInfo.SetWeb(WebBox.Text)
        dmSetOperatorInfo.SetIota(txtIOTA.Text)
        dmSetOperatorInfo.SetCqZone(txtCQZ.Text)
        dmSetOperatorInfo.SetItuZone(txtITUZ.Text)
        dmSetOperatorInfo.SetQslVia(txtQSL_VIA.Text)
        dmSetOperatorInfo.SetEpcNr(txtEPC.Text)
        dmSetOperatorInfo.SetTenTenNr(txtTenX.Text)
        dmSetOperatorInfo.SetQrzUsername(txtQRZUserName.Text)
        dmSetOperatorInfo.SetQrzPassword(txtQRZPassword.Text)
        ' Only two units can be written: "mi" when Miles is checked, and "km" in every other case.
        If rbMiles.Checked Then
            dmSetOperatorInfo.SetUnitDistance("mi")
        Else
            dmSetOperatorInfo.SetUnitDistance("km")
        End If
        dmSetOperatorInfo.SetQrzXml(cbQRZXML.Checked)
        ' Edits are written only through this call, and Close runs after it, so Cancel's bare
        ' Close discards them.
        dmSetOperatorInfo.Save()
        Close()
    End Sub

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Close()
    End Sub

    Private Sub OperatorInfoForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dmGetOperatorInfo As New OperatorInfo
        CallsignBox.Text = dmGetOperatorInfo.GetCallsign()
        NameBox.Text = dmGetOperatorInfo.GetName()
        CityBox.Text = dmGetOperatorInfo.GetCity()
        StateBox.Text = dmGetOperatorInfo.GetState()
        CountyBox.Text = dmGetOperatorInfo.GetCounty()
        GridBox.Text = dmGetOperatorInfo.GetGrid()
        EmailBox.Text = dmGetOperatorInfo.GetEmail()
        WebBox.Text = dmGetOperatorInfo.GetWeb()
        txtIOTA.Text = dmGetOperatorInfo.GetIota()
        txtCQZ.Text = dmGetOperatorInfo.GetCqZone()
        txtITUZ.Text = dmGetOperatorInfo.GetItuZone()
        txtQSL_VIA.Text = dmGetOperatorInfo.GetQslVia()
        txtEPC.Text = dmGetOperatorInfo.GetEpcNr()
        txtTenX.Text = dmGetOperatorInfo.GetTenTenNr()
        txtQRZUserName.Text = dmGetOperatorInfo.GetQrzUsername()
        txtQRZPassword.Text = dmGetOperatorInfo.GetQrzPassword()
        ' Any stored unit other than exactly "mi", including an empty value, selects Kilometers,
        ' which matches the save default.
        If dmGetOperatorInfo.GetUnitDistance() = "mi" Then
            rbMiles.Checked = True
            rbKilometers.Checked = False
        Else
            rbMiles.Checked = False
            rbKilometers.Checked = True
        End If
        cbQRZXML.Checked = dmGetOperatorInfo.GetQrzXml()
    End Sub

End Class
