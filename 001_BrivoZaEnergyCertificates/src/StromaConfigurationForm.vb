''' <summary>
''' Dialog for editing a StromaConfiguration, which the caller must assign to Configuration before
''' the form loads. On load, a saved configuration fills the checkbox and text boxes. A new one only
''' ticks the enabled box and leaves the fields blank. On OK with the box unticked, the dialog saves
''' straight away. With the box ticked, it first asks a new StromaServices whether the username and
''' password are authorised. Only after that passes are the values copied into Configuration, saved,
''' and the dialog closed with DialogResult OK. Rejected details, or any exception during the check
''' or the save, show a message and leave the dialog open.
''' </summary>
Public Class StromaConfigurationForm

    Public Sub New()
        InitializeComponent()
        ' Set again now that the caption has its text, as in SelectConsumptions.
        Me.ClientSize = Me.ClientSize
    End Sub

#Region " Properties "

    Private _configuration As StromaConfiguration
    Public Property Configuration As StromaConfiguration
        Get
            Return _configuration
        End Get
        Set(value As StromaConfiguration)
            _configuration = value
        End Set
    End Property

#End Region

#Region " Form Loading "

    Private Sub StromaConfigurationForm_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        If _configuration.IsConfigured Then
            chkIsEnabled.Checked = _configuration.IsEnabled
            txtUsername.Text = _configuration.Username
            txtPassword.Text = _configuration.Password
        Else
            chkIsEnabled.Checked = True
        End If
    End Sub

#End Region

#Region " Button Click "

    Private Sub btnOk_Click(sender As Object, e As System.EventArgs) Handles btnOk.Click
        Try
            Dim service As New StromaServices
            If chkIsEnabled.Checked = False OrElse service.CheckUserIsAuthorised(txtUsername.Text, txtPassword.Text) Then
                With Configuration
                    .IsEnabled = chkIsEnabled.Checked
                    .Username = txtUsername.Text
                    .Password = txtPassword.Text
                End With
                Configuration.Save()

                Me.DialogResult = DialogResult.OK
                Me.Close()
            Else
                MessageBox.Show("The username and password combination was not recognised. Please check the details and try again.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            MessageBox.Show("An error occurred while accessing the Stroma services." & vbCrLf & _
                            "Error: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

End Class
