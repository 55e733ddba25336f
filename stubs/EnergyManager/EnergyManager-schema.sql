-- Stand-in for Energy Manager's host database (EM.mdb, a Jet file in the real program): the tables this
-- program reads, in the OLE DB stand-in's format (an SQLite file, stubs/OleDb). Autonumbers never reuse
-- numbers (AUTOINCREMENT), text compares and sorts without case (COLLATE NOCASE, as Jet), dates are
-- 'yyyy-MM-dd HH:mm:ss' text. The program's own tables (Assessors, Buildings, Certificates,
-- AdvisoryReports, OfflineData) are not here: Database.AddRequiredTables creates them.
-- BlankDatabase.mdb = this file alone; EM.mdb = this file + EnergyManager-data.sql (make-databases.sh).
CREATE TABLE [Contacts] ([Id] INTEGER PRIMARY KEY AUTOINCREMENT, [Name] VARCHAR(255) COLLATE NOCASE,
  [Address1] VARCHAR(255) COLLATE NOCASE, [Address2] VARCHAR(255) COLLATE NOCASE, [Town] VARCHAR(255) COLLATE NOCASE,
  [County] VARCHAR(255) COLLATE NOCASE, [Postcode] VARCHAR(50) COLLATE NOCASE, [Code] VARCHAR(50) COLLATE NOCASE,
  [Type] VARCHAR(50) COLLATE NOCASE, [Checksum] VARCHAR(50) COLLATE NOCASE);
-- Lookup_Group '6' holds the site groups.
CREATE TABLE [Lookup] ([Lookup_Id] INTEGER, [Lookup_Name] VARCHAR(255) COLLATE NOCASE, [Lookup_Code] INTEGER,
  [Lookup_Group] VARCHAR(10) COLLATE NOCASE);
-- Link_Id = Contacts.Id, Lookup_Id = the group's Lookup.Lookup_Id.
CREATE TABLE [Groups] ([Link_Id] INTEGER, [Lookup_Id] INTEGER);
-- Data sets (meters) of a site; Type is the utility's name.
CREATE TABLE [Points] ([Id] INTEGER PRIMARY KEY AUTOINCREMENT, [Contacts_Id] INTEGER, [Number] VARCHAR(50) COLLATE NOCASE,
  [Type] VARCHAR(50) COLLATE NOCASE, [M1_Code1] VARCHAR(50) COLLATE NOCASE, [Units] VARCHAR(50) COLLATE NOCASE,
  [kWh_Factor] REAL, [Profile_kWh_Factor] REAL, [Profile_Correction_Factor] REAL, [Profile_Calorific_Value] REAL,
  [Checksum] VARCHAR(50) COLLATE NOCASE);
-- Custom utilities (the five built-in ones are not stored).
CREATE TABLE [PointTypes] ([Type] VARCHAR(50) COLLATE NOCASE, [Units] VARCHAR(50) COLLATE NOCASE, [Energy] BIT NOT NULL DEFAULT 0);
-- Readings: Direct 'D' = direct meter readings, NULL = invoices; a reading covers (Date_Previous, Date].
CREATE TABLE [DataElectricity] ([Id] INTEGER PRIMARY KEY, [Point_Id] INTEGER, [Direct] VARCHAR(1) COLLATE NOCASE,
  [Date] DATETIME, [Date_Previous] DATETIME, [Estimate] VARCHAR(10) COLLATE NOCASE, [Units] FLOAT,
  [M1_Present] FLOAT, [M2_Present] FLOAT, [M3_Present] FLOAT, [M4_Present] FLOAT,
  [M5_Present] FLOAT, [M6_Present] FLOAT, [M7_Present] FLOAT, [M8_Present] FLOAT);
CREATE TABLE [DataGeneral] ([Id] INTEGER PRIMARY KEY, [Point_Id] INTEGER, [Direct] VARCHAR(1) COLLATE NOCASE,
  [Date] DATETIME, [Date_Previous] DATETIME, [Estimate] VARCHAR(10) COLLATE NOCASE, [Units] FLOAT,
  [M1_Present] FLOAT, [M2_Present] FLOAT, [M3_Present] FLOAT, [M4_Present] FLOAT);
CREATE TABLE [DataSolid] ([Id] INTEGER PRIMARY KEY, [Point_Id] INTEGER, [Direct] VARCHAR(1) COLLATE NOCASE,
  [Date] DATETIME, [Date_Previous] DATETIME, [Estimate] VARCHAR(10) COLLATE NOCASE, [Units] FLOAT);
-- Daily profile totals (Type 0).
CREATE TABLE [DataProfile] ([Id] INTEGER PRIMARY KEY, [Point_Id] INTEGER, [Type] INTEGER, [Date] DATETIME, [TotalUnits] REAL);
