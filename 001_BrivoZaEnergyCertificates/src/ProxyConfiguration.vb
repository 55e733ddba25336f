''' <summary>
''' Lets the user view and change proxy settings. On load, the controls are filled from a
''' ProxySettings read from user settings; OK copies the controls into a fresh ProxySettings and
''' saves it. The manual-settings group is enabled only while the manual option is checked.
''' </summary>
Public Class ProxyConfiguration

    Public Sub New()
        InitializeComponent()
        ' Set again now that the caption has its text, as in SelectConsumptions.
        Me.ClientSize = Me.ClientSize
    End Sub

    Private Sub ProxyConfiguration_Load(sender As Object, e As EventArgs) Handles Me.Load

        LoadSettings()

    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click

        SaveSettings()

    End Sub

    Private Sub LoadSettings()

        Dim settings As New ProxySettings
        With settings
            .LoadFromUserSettings()
            rbManual.Checked = .UseManualProxy
            chkBypass.Checked = .BypassForLocal
            txtAddress.Text = .Address
            txtPort.Text = .Port.ToString
            txtUsername.Text = .Username
            txtPassword.Text = .Password
        End With

    End Sub

    Private Sub SaveSettings()

        Dim settings As New ProxySettings
        With settings
            .UseManualProxy = rbManual.Checked
            .BypassForLocal = chkBypass.Checked
            .Address = txtAddress.Text
            Dim port As Integer
            ' If the text is not a whole number, such as "80a", Port keeps whatever a new
            ' ProxySettings starts with. That is not the previously saved port, since this
            ' instance was never loaded.
            If Integer.TryParse(txtPort.Text, port) Then .Port = port
            .Username = txtUsername.Text
            .Password = txtPassword.Text
            .SaveToUserSettings()
        End With

    End Sub

    Private Sub rbManual_CheckedChanged(sender As Object, e As EventArgs) Handles rbManual.CheckedChanged

        ' This also fires when LoadSettings changes rbManual.Checked, so the group's enabled state
        ' follows the loaded choice.
        grpManualSettings.Enabled = rbManual.Checked

    End Sub
End Class
