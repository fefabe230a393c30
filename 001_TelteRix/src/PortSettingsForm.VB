Public NotInheritable Class PortSettingsForm

    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub PortSettingsForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim configInfoMan As New PortAddressSettings

        Me.cmbLPTPortAddress.Items.Clear()
        Me.cmbLPTPortAddress.Items.Add("None")
        Me.cmbLPTPortAddress.Items.Add("3bc")
        Me.cmbLPTPortAddress.Items.Add("378")
        Me.cmbLPTPortAddress.Items.Add("278")
        Me.cmbLPTPortAddress.SelectedItem = configInfoMan.GetAddress()
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim configInfoMan As New PortAddressSettings
        configInfoMan.SetAddress(Me.cmbLPTPortAddress.SelectedItem.ToString)
        configInfoMan.SaveAddress()
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class
