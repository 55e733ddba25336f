-- Sample data for the Energy Manager stand-in (EM.mdb): two site groups, five sites (one hidden), ten
-- data sets of six utilities, monthly readings for January 2024 to December 2025 and a year of daily
-- profile totals. Run after EnergyManager-schema.sql (make-databases.sh).
INSERT INTO [Lookup] ([Lookup_Id], [Lookup_Name], [Lookup_Code], [Lookup_Group]) VALUES
  (1, 'North Region', 1, '6'),
  (2, 'South Region', NULL, '6'),
  (10, 'Northern Power', NULL, '3');  -- another lookup group: never a site group

INSERT INTO [Contacts] ([Id], [Name], [Address1], [Address2], [Town], [County], [Postcode], [Code], [Type]) VALUES
  (1, 'Ashford Library', '12 Church Street', '', 'Ashford', 'Kent', 'TN23 1AA', 'LIB01', NULL),
  (2, 'Birch Primary School', 'Birch Lane', 'Kennington', 'Ashford', 'Kent', 'TN24 9BB', 'SCH02', NULL),
  (3, 'Civic Centre', 'Tannery Lane', '', 'Ashford', 'Kent', 'TN23 1PL', 'CIV03', NULL),
  (4, 'Dale Leisure Centre', 'Dale Road', '', 'Folkestone', 'Kent', 'CT20 2DD', 'LEI04', NULL),
  (5, 'Old Depot (closed)', 'Station Road', '', 'Ashford', 'Kent', 'TN23 5EE', 'DEP05', 'H');

INSERT INTO [Groups] ([Link_Id], [Lookup_Id]) VALUES (1, 1), (2, 1), (5, 1), (3, 2), (4, 2);

INSERT INTO [PointTypes] ([Type], [Units], [Energy]) VALUES ('LPG', 'Litres', 1), ('Recycled Water', 'Cubic Metres', 0);

INSERT INTO [Points] ([Id], [Contacts_Id], [Number], [Type], [M1_Code1], [Units], [kWh_Factor],
    [Profile_kWh_Factor], [Profile_Correction_Factor], [Profile_Calorific_Value]) VALUES
  (1, 1, 'E1', 'Electricity', '1200023456789', 'kWh', 1, 1, 1, 1),
  (2, 1, 'G1', 'Gas', 'M1234567', 'kWh', 1, 1, 1, 1),
  (3, 2, 'E1', 'Electricity', '1200034567890', 'kWh', 1, 1, 1, 1),
  (4, 2, 'O1', 'Oil', 'TANK-1', 'Litres', 10.35, 1, 1, 1),
  (5, 3, 'E1', 'Electricity', '1200045678901', 'kWh', 1, 1, 1, 1),
  (6, 3, 'G1', 'Gas', 'M2345678', 'Cubic Metres', 11.2, 11.2, 1.02264, 39.5),
  (7, 4, 'S1', 'Solid Fuel', 'BOILER-1', 'GJ''s', 277.78, 1, 1, 1),
  (8, 4, 'L1', 'LPG', 'LPG-1', 'Litres', 6.96, 1, 1, 1),
  (9, 4, 'W1', 'Water', 'W-998877', 'Cubic Metres', 0, 1, 1, 1),
  (10, 5, 'E1', 'Electricity', '1200056789012', 'kWh', 1, 1, 1, 1);

-- Readings on the last day of each month; winter months use more.
CREATE TEMP TABLE [Reading] AS
  WITH RECURSIVE [m]([n]) AS (SELECT 0 UNION ALL SELECT [n] + 1 FROM [m] WHERE [n] < 23)
  SELECT [n], date('2024-01-01', '+' || [n] || ' months', '-1 day') || ' 00:00:00' AS [Date_Previous],
    date('2024-01-01', '+' || ([n] + 1) || ' months', '-1 day') || ' 00:00:00' AS [Date],
    1.0 + abs(6 - ([n] % 12) - 0.5) / 10.0 AS [Season], CASE WHEN [n] % 6 = 5 THEN 'E' ELSE 'A' END AS [Estimate]
  FROM [m];
CREATE TEMP TABLE [Base] ([Point_Id] INTEGER, [Units] REAL);
INSERT INTO [Base] VALUES (1, 8200), (2, 15500), (3, 6100), (4, 900), (5, 21000), (6, 2300), (7, 40), (8, 650),
  (9, 120), (10, 300);

INSERT INTO [DataElectricity] ([Id], [Point_Id], [Direct], [Date], [Date_Previous], [Estimate], [Units], [M1_Present])
  SELECT [b].[Point_Id] * 100 + [r].[n], [b].[Point_Id], NULL, [r].[Date], [r].[Date_Previous], [r].[Estimate],
    round([b].[Units] * [r].[Season]),
    sum(round([b].[Units] * [r].[Season])) OVER (PARTITION BY [b].[Point_Id] ORDER BY [r].[n])
  FROM [Base] [b], [Reading] [r] WHERE [b].[Point_Id] IN (1, 3, 5, 10);
-- Direct (meter) readings as well for the library's electricity.
INSERT INTO [DataElectricity] ([Id], [Point_Id], [Direct], [Date], [Date_Previous], [Estimate], [Units], [M1_Present])
  SELECT 5000 + [Id], [Point_Id], 'D', [Date], [Date_Previous], 'A', [Units], [M1_Present] FROM [DataElectricity] WHERE [Point_Id] = 1;
INSERT INTO [DataGeneral] ([Id], [Point_Id], [Direct], [Date], [Date_Previous], [Estimate], [Units], [M1_Present])
  SELECT [b].[Point_Id] * 100 + [r].[n], [b].[Point_Id], NULL, [r].[Date], [r].[Date_Previous], [r].[Estimate],
    round([b].[Units] * [r].[Season]),
    sum(round([b].[Units] * [r].[Season])) OVER (PARTITION BY [b].[Point_Id] ORDER BY [r].[n])
  FROM [Base] [b], [Reading] [r] WHERE [b].[Point_Id] IN (2, 4, 6, 8, 9);
INSERT INTO [DataSolid] ([Id], [Point_Id], [Direct], [Date], [Date_Previous], [Estimate], [Units])
  SELECT [b].[Point_Id] * 100 + [r].[n], [b].[Point_Id], NULL, [r].[Date], [r].[Date_Previous], [r].[Estimate],
    round([b].[Units] * [r].[Season], 1)
  FROM [Base] [b], [Reading] [r] WHERE [b].[Point_Id] = 7;

-- Daily profile totals for 2025 of the Civic Centre's electricity, weekends lower.
INSERT INTO [DataProfile] ([Id], [Point_Id], [Type], [Date], [TotalUnits])
  WITH RECURSIVE [d]([n]) AS (SELECT 0 UNION ALL SELECT [n] + 1 FROM [d] WHERE [n] < 364)
  SELECT [n] + 1, 5, 0, date('2025-01-01', '+' || [n] || ' days') || ' 00:00:00',
    CASE WHEN strftime('%w', '2025-01-01', '+' || [n] || ' days') IN ('0', '6') THEN 310.5 ELSE 742.25 END
  FROM [d];
