''' <summary>
''' J1/J2 start: the program opens an Energy Manager installation through its EM.ini (read with the
''' kernel32 stand-in) and reports a folder without a database.
''' </summary>
Public Class StartupTests

    <Fact>
    Public Sub AnInstallationIsOpenedThroughItsIniFileAndAFolderWithoutDatabaseIsReported()
        Dim installation As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Dim data As String = Path.Combine(installation, "Data")
        Directory.CreateDirectory(data)
        Try
            File.WriteAllText(Path.Combine(installation, "EM.ini"), "[options]" & vbLf & "SQL_connection_string=None" & vbLf & "database_path=" & data & vbLf)
            Dim missing As New Database(installation)
            Assert.False(missing.CheckDatabaseExists())
            Assert.NotEmpty(missing.ErrorMessage)

            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "EnergyManager", "EM.mdb"), Path.Combine(data, "EM.mdb"))
            Dim db As New Database(installation)
            Assert.True(db.CheckDatabaseExists(), db.ErrorMessage)
            Assert.False(db.CheckDatabaseContainsRequiredTables())
            Assert.True(db.AddRequiredTables(), db.ErrorMessage)
            Assert.True(db.CheckDatabaseContainsRequiredTables())
        Finally
            Directory.Delete(installation, True)
        End Try
    End Sub

End Class
