Imports System.Windows.Forms
Imports BrivoZa.EnergyCertificates

''' <summary>The dialogs without a control box keep their buttons inside the window when shown.</summary>
<Collection("Windows Forms")>
Public Class DialogLayoutTests

    <Fact>
    Public Sub DialogsWithoutAControlBoxShowTheirButtonsWhole()
        ' Each dialog is shown and given one message pump so its layout has run, and the stroma
        ' form gets a new configuration before it shows.
        For Each dialog As Form In {New LocateEnergyManager(), New ProxyConfiguration(), New StromaConfigurationForm() With {.Configuration = New StromaConfiguration()}}
            Using dialog
                dialog.Show()
                Application.DoEvents()
                Dim ok As Control = dialog.AcceptButton
                ' The accept button's bottom edge must fit within the client height. A failure
                ' names the dialog title and both numbers, as in "Title: 310 > 300".
                Assert.True(ok.Bottom <= dialog.ClientSize.Height, dialog.Text & ": " & ok.Bottom & " > " & dialog.ClientSize.Height)
            End Using
        Next
    End Sub

End Class
