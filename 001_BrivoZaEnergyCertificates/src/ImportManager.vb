''' <summary>
''' Imports a single certificate from a lodgement XML or .ort file into a given building.
''' PerformImport asks for a file and hands it to FileImporter, which builds a CertificateRecord. It
''' then saves the record through the database and reloads the on-screen certificate list so that
''' the new record is selected. Any parse failure, including a null record, stops the import with an
''' error box, and nothing is written.
''' </summary>
Public Class ImportManager

#Region " Public Methods "

    Public Sub PerformImport(ByVal database As DataAccess.IDatabase, ByVal buildingId As Integer, ByVal certList As UI.ListOfCertificates)

        Dim fileDialog As New OpenFileDialog
        ' Two filter entries, so the user switches between .xml and .ort files; the XML entry
        ' comes first and is shown by default.
        fileDialog.Filter = "DEC Lodgement Files (*.xml)|*.xml|BrivoZa Certificate Files (*.ort)|*.ort"

        If fileDialog.ShowDialog <> Windows.Forms.DialogResult.OK Then Return

        Dim importer As New FileImporter
        Dim cert As BusinessObjects.CertificateRecord = Nothing

        Try
            cert = importer.CreateCertificateRecord(fileDialog.FileName)
        Catch ex As TooManyBenchmarksException
            ShowTooManyBenchmarksErrorMessage()
            Return
        Catch ex As Exception
            ShowParseErrorMessage()
            Return
        End Try

        ' A null record from the importer gets the same message as a parse exception.
        If cert Is Nothing Then
            ShowParseErrorMessage()
            Return
        End If

        ' The building link is set before Add, so the record is stored already tied to that
        ' building.
        cert.BuildingId = buildingId

        database.Certificates.Add(cert)
        ' The list is reloaded from the database for this building, with a CIP data source built
        ' from the CIPDatabase setting, and the new certificate is then selected by its Id.
        certList.ResetCertificateList(database, buildingId, New DataAccess.CentralInformationPointXmlDAO(My.Settings.CIPDatabase))
        certList.SelectCertificateById(cert.Id)

    End Sub

#End Region

#Region " Error Messages "

    Private Sub ShowParseErrorMessage()
        MessageBox.Show("An error occurred while attempting to import the specified file. Possible reasons for this include:" _
                        & vbCrLf & vbCrLf & "1. The file is not in a recognised format." _
                        & vbCrLf & "2. The file contains invalid data." _
                        & vbCrLf & vbCrLf & "Please check that the file is either a valid Lodgement XML file or a BrivoZa XML file. " _
                        & vbCrLf & "If the file is in the correct format, please contact BrivoZa Support for further assistance.", _
                        "Unable To Import File", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Private Sub ShowTooManyBenchmarksErrorMessage()
        MessageBox.Show("An error occurred while attempting to import the specified file. " _
                        & "This file contains more than five benchmarks which is more than OR Toolkit currently supports." _
                        & vbCrLf & vbCrLf & "The file cannot be imported.", "Unable To Import File", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

#End Region


End Class
