''' <summary>
''' Shown while the application starts: the splash image with the application name and version.
''' </summary>
Public NotInheritable Class SplashScreen
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Me.FormBorderStyle = FormBorderStyle.None
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ShowInTaskbar = False
        Me.BackgroundImage = My.Resources.ResourceFiles.BrivoZaSplash
        Me.BackgroundImageLayout = ImageLayout.Stretch
        ' Sizing the client area to the image means the Stretch layout shows it at its own size.
        Me.ClientSize = Me.BackgroundImage.Size
        Dim lblApplicationName As New Label With {.Dock = DockStyle.Bottom, .Height = 40, .BackColor = Color.Transparent, .TextAlign = ContentAlignment.MiddleCenter, .Font = New Font(Me.Font.FontFamily, 14, FontStyle.Bold)}
        lblApplicationName.Text = My.Resources.ResourceFiles.ApplicationName & " " & My.Application.Info.Version.ToString(3)
        Me.Controls.Add(lblApplicationName)
    End Sub
End Class
