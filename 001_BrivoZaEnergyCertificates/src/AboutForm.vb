' Fills an about dialog on load with the application version, the current license's holder and
' certificate allowance, and the number of sites with certificates, read from the default OLE DB
' database; OK closes the dialog and the link opens the vendor web page.
Option Strict Off
Option Explicit On

Imports BrivoZa.EnergyCertificates.DataAccess
Public Class AboutForm

  Public Sub New()
    InitializeComponent()
    ' Set again now that the caption has its text, as in SelectConsumptions.
    Me.ClientSize = Me.ClientSize
  End Sub

  Private Sub publicfrmAbout_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

    Me.lblVersion.Text = "Version: " & My.Application.Info.Version.ToString(2)
    ' With Option Strict Off, the revision number acts as a condition, so only a nonzero revision
    ' is appended.
    If My.Application.Info.Version.Revision Then
      lblVersion.Text &= " Revision " & My.Application.Info.Version.Revision
    End If

    ' With no user set, the label keeps its designer text.
    If Not String.IsNullOrEmpty(Licensing.CurrentLicense.User) Then
      lblLicensedTo.Text = Licensing.CurrentLicense.User
    End If

    ' A limit of zero or less shows "N/A" for trial licenses and "Unlimited" for any other license
    ' type.
    If Licensing.CurrentLicense.SiteLimit > 0 Then
      lblAllowedCertificates.Text = Licensing.CurrentLicense.SiteLimit.ToString("F0")
    Else
      If Licensing.CurrentLicense.LicenseType = BusinessObjects.LicenseType.Trial Then
        lblAllowedCertificates.Text = "N/A"
      Else
        lblAllowedCertificates.Text = "Unlimited"
      End If
    End If

    Dim db As IDatabase = Database.DefaultDatabase.GetOleDbDatabase
    
    lblUsedSites.Text = db.Sites.GetSitesWithCertificatesCount.ToString("F0")
    
  End Sub

  Private Sub cmdOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
    Me.Close()
  End Sub
  
  Private Sub lnkWeb_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkWeb.LinkClicked
    System.Diagnostics.Process.Start("http://www.vendor.example")
  End Sub

End Class
