' Finds the energy-management database and builds an OLE DB connection string for it, either from
' settings for an offline Access file or from the EM.ini file in an installation folder. It then
' hands out connections, checks the schema and upgrades it in steps. The schema checks query OLE
' DB schema rowsets. AddRequiredTables chains guarded DDL steps, each run on its own connection
' through ExecuteCommand, and skips the remaining commands once one fails. Each check or command
' clears ErrorMessage first, then stores the text of a caught InvalidOperationException or
' OleDbException. A shared DefaultDatabase is built lazily, and the offline methods add an
' OfflineData table that records the highest Id of each table.
Imports BrivoZa.EnergyCertificates.DataAccess
Imports BrivoZa.EnergyCertificates.DataAccess.OleDb
Imports System.Data.OleDb

Public Class Database
#Region " Constants "
    ''' <summary>
    ''' Table-creation templates take {0} as a schema prefix, which AddRequiredTables sets to "dbo."
    ''' for SQL Server and to an empty string for Access.
    ''' </summary>
    Private Const CREATE_ASSESSORS_TABLE As String = "CREATE TABLE {0}[Assessors] ( [Id] INTEGER IDENTITY(1,1) PRIMARY KEY, [Name] VARCHAR(255), [Employer] VARCHAR(255), [Address1] VARCHAR(255), [Accrediting_Body] VARCHAR(255), [Assessor_Number] VARCHAR(255), [Disclosures] NTEXT)"
    Private Const CREATE_CERTIFICATES_TABLE As String = "CREATE TABLE {0}[Certificates] ( [Id] INTEGER IDENTITY(1,1) PRIMARY KEY, [Contacts_Id] INTEGER NOT NULL, [Nominated_Date] DATETIME, [Operational_Rating] INTEGER, [Operational_Rating_Grade] VARCHAR(1), [SavedCertificateData] NTEXT, [Status] INTEGER)"
    Private Const CREATE_BUILDINGS_TABLE As String = "CREATE TABLE {0}[Buildings] ( [Id] INTEGER IDENTITY(1,1) PRIMARY KEY, [Contacts_Id] INTEGER NOT NULL, [Name] VARCHAR(255))"

    ''' <summary>
    ''' First step of moving certificates from a direct contact link to a contact, building and
    ''' certificate chain: it adds one "Main Building" row per distinct contact in Certificates. For
    ''' example, certificates with Contacts_Id 5, 5 and 7 give two buildings, and both certificates
    ''' of contact 5 later get the first building's Id.
    ''' </summary>
    Private Const ADD_REQUIRED_BUILDINGS As String = "INSERT INTO [Buildings] ([Contacts_Id], [Name]) SELECT DISTINCT [Contacts_Id], 'Main Building' FROM [Certificates]"
    ''' <summary>
    ''' DEFAULT 0 lets a NOT NULL column be added to a table that already has rows; the join update
    ''' then replaces the 0 with the real building Id.
    ''' </summary>
    Private Const ADD_BUILDING_ID_TO_CERTIFICATES As String = "ALTER TABLE [Certificates] ADD [Building_Id] INTEGER NOT NULL DEFAULT 0"
    ''' <summary>
    ''' Jet syntax puts the join in the UPDATE clause, while SQL Server needs the FROM form below;
    ''' IsSqlServer picks one. Both join on Contacts_Id, so that column may only be dropped after
    ''' this update has run.
    ''' </summary>
    Private Const UPDATE_BUILDING_IDS_ACCESS As String = "UPDATE [Certificates] INNER JOIN [Buildings] ON [Certificates].[Contacts_Id]=[Buildings].[Contacts_Id] SET [Certificates].[Building_Id]=[Buildings].[Id]"
    Private Const UPDATE_BUILDING_IDS_SQL As String = "UPDATE [Certificates] SET [Certificates].[Building_Id]=[Buildings].[Id] " & _
                                                      "FROM [Certificates] INNER JOIN [Buildings] ON [Certificates].[Contacts_Id]=[Buildings].[Contacts_Id]"
    Private Const REMOVE_CONTACTS_ID_FROM_CERTIFICATES As String = "ALTER TABLE [Certificates] DROP COLUMN [Contacts_Id]"
    ''' <summary>
    ''' Deleting a contact cascades to its buildings, and through the next constraint to their
    ''' certificates. The constraint can be added only if a [Contacts] table with an [Id] key
    ''' exists.
    ''' </summary>
    Private Const ADD_BUILDINGS_FOREIGN_KEY As String = "ALTER TABLE [Buildings] ADD CONSTRAINT [FK_Buildings] FOREIGN KEY ([Contacts_Id]) REFERENCES [Contacts] ([Id]) ON DELETE CASCADE"
    Private Const ADD_CERTIFICATES_FOREIGN_KEY As String = "ALTER TABLE [Certificates] ADD CONSTRAINT [FK_Certificates] FOREIGN KEY ([Building_Id]) REFERENCES [Buildings] ([Id]) ON DELETE CASCADE"

    Private Const CREATE_ADVISORYREPORTS_TABLE As String = "CREATE TABLE {0}[AdvisoryReports] ( [Id] INTEGER IDENTITY(1,1) PRIMARY KEY, [Building_Id] INTEGER NOT NULL, [Nominated_Date] DATETIME, [SavedReportData] NTEXT, [Status] INTEGER)"
    Private Const ADD_ADVISORYREPORTS_FOREIGN_KEY As String = "ALTER TABLE [AdvisoryReports] ADD CONSTRAINT [FK_AdvisoryReports] FOREIGN KEY ([Building_Id]) REFERENCES [Buildings] ([Id]) ON DELETE CASCADE"
    ''' <summary>
    ''' Both RRN columns are added together, and AddRequiredTables uses only the AdvisoryReports
    ''' column as the marker for both.
    ''' </summary>
    Private Const ADD_RRN_TO_CERTIFICATES As String = "ALTER TABLE [Certificates] ADD [RRN] VARCHAR(24)"
    Private Const ADD_RRN_TO_ADVISORYREPORTS As String = "ALTER TABLE [AdvisoryReports] ADD [RRN] VARCHAR(24)"

    Private Const ADD_PII_COLUMNS_TO_ASSESSORS As String = "ALTER TABLE [Assessors] ADD [Has_PII] BIT, [Insurer_Name] VARCHAR(255), [Policy_Number] VARCHAR(255), [Policy_Effective_Date] DATETIME, [Policy_Expiry_Date] DATETIME, [Policy_Limit] FLOAT"

    Private Const ADD_SCHEMA_2_COLUMNS_TO_ASSESSORS As String = "ALTER TABLE [Assessors] ADD [Uses_Custom_Employer_Name] BIT, [Activation_Key] VARCHAR(255)"
    Private Const ADD_IS_TRANSITIONAL_COLUMN_TO_ADVISORYREPORTS As String = "ALTER TABLE [AdvisoryReports] ADD [Is_Transitional] BIT"
    ''' <summary>
    ''' The columns added just before have no default, so existing rows would stay NULL without this
    ''' backfill; the same holds for Is_Transitional below.
    ''' </summary>
    Private Const UPDATE_CUSTOM_EMPLOYER_COLUMN As String = "UPDATE [Assessors] SET [Uses_Custom_Employer_Name]=0 WHERE [Uses_Custom_Employer_Name] IS NULL"
    Private Const UPDATE_IS_TRANSITIONAL_COLUMN As String = "UPDATE [AdvisoryReports] SET [Is_Transitional]=0 WHERE [Is_Transitional] IS NULL"
    Private Const ADD_DISCLOSUREREASON_COLUMN As String = "ALTER TABLE [Assessors] ADD [DisclosureReason] INTEGER DEFAULT 0"
    ''' <summary>
    ''' Every existing row is set to 0 explicitly instead of relying on the column default to fill
    ''' rows that already exist; the same holds for Register.
    ''' </summary>
    Private Const UPDATE_DISCLOSUREREASON_COLUMN As String = "UPDATE [Assessors] SET [DisclosureReason]=0"
    Private Const ADD_REGISTER_COLUMN As String = "ALTER TABLE [Assessors] ADD [Register] INTEGER DEFAULT 0"
    Private Const UPDATE_REGISTER_COLUMN As String = "UPDATE [Assessors] SET [Register]=0"
#End Region
#Region " Fields "
    ''' <summary>
    ''' Text of the last caught exception, cleared at the start of each check or command, so it
    ''' describes only the most recent call.
    ''' </summary>
    Private _errorMessage As String

    Private Shared _defaultDatabase As Database
    ''' <summary>
    ''' Cached result of the OfflineData table check; CheckIsOfflineDatabase consults
    ''' _isOfflineChecked to decide whether to query again.
    ''' </summary>
    Private _isOfflineDatabase As Boolean
    Private _isOfflineChecked As Boolean

    Private _connectionString As String
#End Region
#Region " Properties "
    Public ReadOnly Property ErrorMessage() As String
        Get
            Return Me._errorMessage
        End Get
    End Property
#End Region
#Region " Shared Methods "
    ''' <summary>
    ''' The first access builds the instance from the current settings through
    ''' ReloadDefaultDatabase.
    ''' </summary>
    Public Shared ReadOnly Property DefaultDatabase() As Database
        Get
            If _defaultDatabase Is Nothing Then ReloadDefaultDatabase()
            Return Database._defaultDatabase
        End Get
    End Property

    ''' <summary>
    ''' Replaces the shared instance, so DefaultDatabase reads after a settings change use the new
    ''' target: the offline Access file if UseOfflineDatabase is True, else the installation
    ''' folder's EM.ini.
    ''' </summary>
    Public Shared Sub ReloadDefaultDatabase()
        If My.Settings.UseOfflineDatabase = True Then
            _defaultDatabase = New Database(My.Settings.OfflineDatabasePath, DatabaseType.Access)
        Else
            _defaultDatabase = New Database(My.Settings.EnergyManagerInstallation)
        End If
    End Sub
#End Region
#Region " Private Properties "
    Private ReadOnly Property IsSqlServer() As Boolean
        Get
            ' The SQLOLEDB provider name is matched without regard to case; any other connection
            ' string, Jet included, counts as Access.
            Return Me._connectionString.ToLower.Contains("sqloledb")
        End Get
    End Property
#End Region
#Region " Constructors "
    Public Sub New(ByVal installationPath As String)
        Me._errorMessage = String.Empty
        Me._connectionString = GetConnectionString(installationPath)
    End Sub

    Public Sub New(ByVal fileName As String, ByVal databaseType As DatabaseType)
        Me._errorMessage = String.Empty
        ' Only Access is accepted; any other type throws before a connection string is set.
        If databaseType <> DatabaseType.Access Then Throw New NotImplementedException("DatabaseType not supported")
        Me._connectionString = GetAccessConnectionString(fileName)
    End Sub

    ''' <summary>
    ''' In the [options] section, a missing SQL_connection_string key yields "None", which means
    ''' Access. The file is then EM.mdb in database_path, or in the installation folder when that
    ''' key is empty: for example, a path C:\EM with no database_path gives C:\EM\EM.mdb. Any other
    ''' value is used verbatim as the connection string.
    ''' </summary>
    Private Shared Function GetConnectionString(ByVal installationPath As String) As String
        Dim iniFile As New IniFile(System.IO.Path.Combine(installationPath, "EM.ini"))
        Dim connectionString As String = iniFile.GetString("options", "SQL_connection_string", "None")
        If connectionString = "None" Then
            Dim databasePath As String = iniFile.GetString("options", "database_path", "")
            If String.IsNullOrEmpty(databasePath) Then databasePath = installationPath

            Dim databaseFile As String = System.IO.Path.Combine(databasePath, "EM.mdb")
            Dim accessConnectionString As String = Database.GetAccessConnectionString(databaseFile)
            Return accessConnectionString
        Else
            Return connectionString
        End If
    End Function

    Private Shared Function GetAccessConnectionString(ByVal fileName As String) As String
        ' The file name is inserted as given into a Jet 4.0 provider string.
        Return String.Format("PROVIDER=Microsoft.Jet.OLEDB.4.0;Data Source={0}", fileName)
    End Function
#End Region
#Region " Public Database Methods "
    ''' <summary>
    ''' Returns a new connection that is not yet open; the caller opens, closes and disposes it.
    ''' </summary>
    Public Function GetConnection() As IDbConnection
        Dim connection As New OleDbConnection
        connection.ConnectionString = Me._connectionString
        Return connection
    End Function

    Public Function GetOleDbDatabase() As OleDbDatabase
        Return New OleDbDatabase(Me._connectionString)
    End Function

    ''' <summary>
    ''' Opens and closes a connection as a probe. The two expected exception types give False with
    ''' ErrorMessage set; any other exception propagates.
    ''' </summary>
    Public Function CheckDatabaseExists() As Boolean
        Me._errorMessage = String.Empty

        Dim connection As IDbConnection = Me.GetConnection
        Try
            connection.Open()
            connection.Close()
            Return True
        Catch ex As InvalidOperationException
            Me._errorMessage = ex.Message
        Catch ex As OleDbException
            Me._errorMessage = ex.Message
        Catch
            Throw
        End Try

        Return False
    End Function

    Public Function CheckDatabaseContainsRequiredTables() As Boolean
        ' Register is the last column AddRequiredTables adds, and that step runs only after every
        ' earlier step has succeeded, so its presence means the upgrade has completed.
        Return Me.CheckTableContainsColumn("Assessors", "Register")
    End Function

    Private Function CheckDatabaseContainsTable(ByVal tableName As String) As Boolean
        ' The restrictions are catalog, schema, table name and table type; "TABLE" excludes views
        ' and system tables.
        Return Me.CheckSchemaContainsRecord(OleDbSchemaGuid.Tables, _
                                            New Object() {Nothing, Nothing, tableName, "TABLE"})
    End Function

    Private Function CheckTableContainsColumn(ByVal tableName As String, ByVal columnName As String) As Boolean
        ' The restrictions are catalog, schema, table name and column name.
        Return Me.CheckSchemaContainsRecord(OleDbSchemaGuid.Columns, _
                                            New Object() {Nothing, Nothing, tableName, columnName})
    End Function

    ''' <summary>
    ''' Any row in the filtered schema rowset means found. A caught error also returns False, but
    ''' leaves ErrorMessage non-empty; an empty ErrorMessage after a False result means the record
    ''' is really absent.
    ''' </summary>
    Private Function CheckSchemaContainsRecord(ByVal schemaGuid As Guid, ByVal restrictions() As Object) As Boolean
        Me._errorMessage = String.Empty

        Dim ole As OleDbConnection = Me.GetConnection
        Dim isFound As Boolean = False
        Try
            ole.Open()
            Dim table As DataTable = ole.GetOleDbSchemaTable(schemaGuid, restrictions)
            If table.Rows.Count <> 0 Then isFound = True
            ole.Close()
        Catch ex As InvalidOperationException
            Me._errorMessage = ex.Message
        Catch ex As OleDbException
            Me._errorMessage = ex.Message
        Catch
            Throw
        End Try

        Return isFound
    End Function

    ''' <summary>
    ''' Each block tests a marker table or column and runs its commands only when the marker is
    ''' missing, so running this on an up-to-date database issues only schema queries. AndAlso skips
    ''' every remaining command once isSpecified turns False. Returns True only if every step that
    ''' was attempted succeeded.
    ''' </summary>
    Public Function AddRequiredTables() As Boolean
        Dim isSpecified As Boolean = True
        Dim tablePrefix As String = String.Empty
        ' The prefix is applied only to CREATE TABLE statements; the ALTER and UPDATE statements
        ' use unqualified names.
        If Me.IsSqlServer = True Then tablePrefix = "dbo."
        If Me.CheckDatabaseContainsTable("Assessors") = False Then
            isSpecified = isSpecified AndAlso Me.ExecuteCommand(String.Format(CREATE_ASSESSORS_TABLE, tablePrefix))
        End If

        ' And evaluates both sides, so the schema query still runs after a failure, but the
        ' block's commands do not.
        If isSpecified = True And Me.CheckDatabaseContainsTable("Certificates") = False Then
            isSpecified = isSpecified AndAlso Me.ExecuteCommand(String.Format(CREATE_CERTIFICATES_TABLE, tablePrefix))
        End If

        If isSpecified = True And Me.CheckDatabaseContainsTable("Buildings") = False Then
            isSpecified = isSpecified AndAlso Me.ExecuteCommand(String.Format(CREATE_BUILDINGS_TABLE, tablePrefix))
        End If

        ' A missing Building_Id marks the schema from before buildings existed. The six steps must
        ' run in this order: buildings, placeholder column, link copy, column drop, then the two
        ' foreign keys.
        If isSpecified = True And Me.CheckTableContainsColumn("Certificates", "Building_Id") = False Then
            isSpecified = isSpecified AndAlso Me.ExecuteCommand(ADD_REQUIRED_BUILDINGS)
            isSpecified = isSpecified AndAlso Me.ExecuteCommand(ADD_BUILDING_ID_TO_CERTIFICATES)
            If Me.IsSqlServer = True Then
                isSpecified = isSpecified AndAlso Me.ExecuteCommand(UPDATE_BUILDING_IDS_SQL)
            Else
                isSpecified = isSpecified AndAlso Me.ExecuteCommand(UPDATE_BUILDING_IDS_ACCESS)
            End If
            isSpecified = isSpecified AndAlso Me.ExecuteCommand(REMOVE_CONTACTS_ID_FROM_CERTIFICATES)
            isSpecified = isSpecified AndAlso Me.ExecuteCommand(ADD_BUILDINGS_FOREIGN_KEY)
            isSpecified = isSpecified AndAlso Me.ExecuteCommand(ADD_CERTIFICATES_FOREIGN_KEY)
        End If

        If isSpecified = True And Me.CheckDatabaseContainsTable("AdvisoryReports") = False Then
            isSpecified = isSpecified AndAlso Me.ExecuteCommand(String.Format(CREATE_ADVISORYREPORTS_TABLE, tablePrefix))
            ' The foreign key is added right after the table so that deleting a building also
            ' removes its advisory reports.
            isSpecified = isSpecified AndAlso Me.ExecuteCommand(ADD_ADVISORYREPORTS_FOREIGN_KEY)
        End If

        If isSpecified = True And Me.CheckTableContainsColumn("AdvisoryReports", "RRN") = False Then
            isSpecified = isSpecified AndAlso Me.ExecuteCommand(ADD_RRN_TO_CERTIFICATES)
            isSpecified = isSpecified AndAlso Me.ExecuteCommand(ADD_RRN_TO_ADVISORYREPORTS)
        End If

        ' Policy_Limit stands for all six PII columns, which one ALTER adds together.
        If isSpecified = True And Me.CheckTableContainsColumn("Assessors", "Policy_Limit") = False Then
            isSpecified = isSpecified AndAlso Me.ExecuteCommand(ADD_PII_COLUMNS_TO_ASSESSORS)
        End If

        If isSpecified = True And Me.CheckTableContainsColumn("Assessors", "Activation_Key") = False Then
            isSpecified = isSpecified AndAlso (Me.ExecuteCommand(ADD_SCHEMA_2_COLUMNS_TO_ASSESSORS))
            isSpecified = isSpecified AndAlso (Me.ExecuteCommand(UPDATE_CUSTOM_EMPLOYER_COLUMN))
        End If

        If isSpecified = True And Me.CheckTableContainsColumn("AdvisoryReports", "Is_Transitional") = False Then
            isSpecified = isSpecified AndAlso (Me.ExecuteCommand(ADD_IS_TRANSITIONAL_COLUMN_TO_ADVISORYREPORTS))
            isSpecified = isSpecified AndAlso (Me.ExecuteCommand(UPDATE_IS_TRANSITIONAL_COLUMN))
        End If

        If isSpecified = True And Me.CheckTableContainsColumn("Assessors", "DisclosureReason") = False Then
            isSpecified = isSpecified AndAlso (Me.ExecuteCommand(ADD_DISCLOSUREREASON_COLUMN))
            isSpecified = isSpecified AndAlso (Me.ExecuteCommand(UPDATE_DISCLOSUREREASON_COLUMN))
        End If

        If isSpecified = True And Me.CheckTableContainsColumn("Assessors", "Register") = False Then
            isSpecified = isSpecified AndAlso (Me.ExecuteCommand(ADD_REGISTER_COLUMN))
            isSpecified = isSpecified AndAlso (Me.ExecuteCommand(UPDATE_REGISTER_COLUMN))
        End If

        Return isSpecified
    End Function

    ''' <summary>
    ''' Each statement runs on its own connection with no transaction, so steps that succeeded
    ''' before a failure stay applied.
    ''' </summary>
    Private Function ExecuteCommand(ByVal sql As String) As Boolean
        Me._errorMessage = String.Empty

        Dim connection As IDbConnection = Me.GetConnection
        Dim command As IDbCommand = connection.CreateCommand
        command.CommandText = sql
        Try
            connection.Open()
            command.ExecuteNonQuery()
            connection.Close()
            Return True
        Catch ex As InvalidOperationException
            Me._errorMessage = ex.Message
        Catch ex As OleDbException
            Me._errorMessage = ex.Message
        Catch
            Throw
        End Try

        Return False
    End Function
#End Region
#Region " Offline Database Methods "
    Public Sub AddOfflineTable()
        ' One row per setting, holding either a number or a text value; the success result of
        ' ExecuteCommand is discarded here.
        Dim command As String = "CREATE TABLE OfflineData ( [Setting] VARCHAR(255), [NumValue] INTEGER, [TextValue] VARCHAR(255))"
        Me.ExecuteCommand(command)
    End Sub

    ''' <summary>
    ''' Records the highest Id of each table, then turns NULL maxima from empty tables into 0. For
    ''' example, an empty Assessors table first gives ('Assessors', NULL) and then ('Assessors', 0),
    ''' so ReplaceNulls must run after the inserts.
    ''' </summary>
    Public Sub AddOfflineData()
        Me.AddMaxIdForTable("Buildings")
        Me.AddMaxIdForTable("Certificates")
        Me.AddMaxIdForTable("AdvisoryReports")
        Me.AddMaxIdForTable("Assessors")

        Me.ReplaceNulls()
    End Sub

    Public Function CheckIsOfflineDatabase() As Boolean
        ' A database counts as offline when it contains an OfflineData table.
        If Me._isOfflineChecked = False Then Me._isOfflineDatabase = Me.CheckDatabaseContainsTable("OfflineData")
        Return Me._isOfflineDatabase
    End Function
#End Region
#Region " Private Offline Database Methods "
    Private Sub AddMaxIdForTable(ByVal tableName As String)
        ' {0} fills both the Setting text literal and the source table name.
        Dim command As String = "INSERT INTO OfflineData ([Setting], [NumValue]) SELECT '{0}' AS [c1], MAX([Id]) AS [c2] FROM {0}"
        Me.ExecuteCommand(String.Format(command, tableName))
    End Sub

    Private Sub ReplaceNulls()
        Dim command As String = "UPDATE OfflineData SET [NumValue]=0 WHERE [NumValue] IS NULL"
        Me.ExecuteCommand(command)
    End Sub
#End Region
End Class
