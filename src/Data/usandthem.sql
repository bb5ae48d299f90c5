-- The game's bundled database, built at build time: sqlite3 usandthem.mdb < usandthem.sql.
-- It holds what the program's plain names and plain SQL read and write; texts are placeholders.

-- Access's saved queries: run by name as procedures (parameters bound by name, @copyFrom).
CREATE TABLE SavedQuery (Name TEXT PRIMARY KEY, Sql TEXT NOT NULL);

-- Texts in the chosen language (UserText), copied from the English or German column.
CREATE TABLE UserTexts (ID INTEGER PRIMARY KEY, UserText TEXT, UserENText TEXT, UserDETExt TEXT);

-- The master plan's funding per area (frmMasterPlan), in percent.
CREATE TABLE MasterPlan (Name TEXT PRIMARY KEY, Funding INTEGER NOT NULL);
INSERT INTO MasterPlan VALUES
  ('MasterPlanAssassinationFunding', 10), ('MasterPlanRevolutionFunding', 15),
  ('MasterPlanPoliticalFunding', 20), ('MasterPlanResourceFunding', 15),
  ('MasterPlanFinanceFunding', 15), ('MasterPlanMilitaryFunding', 15),
  ('MasterPlanTechnologyFunding', 10);

-- The blocs' statistics (frmBlocksInfo): row 0 of the names is not shown, players are 1 to 10.
CREATE TABLE Player (Number INTEGER PRIMARY KEY, Name TEXT NOT NULL);
INSERT INTO Player VALUES (0, ''), (1, 'Player 1'), (2, 'Player 2'), (3, 'Player 3'), (4, 'Player 4'),
  (5, 'Player 5'), (6, 'Player 6'), (7, 'Player 7'), (8, 'Player 8'), (9, 'Player 9'), (10, 'Player 10');
-- Bloc 1 is drawn blue, bloc 2 yellow.
CREATE TABLE BlocStatistics (Bloc INTEGER PRIMARY KEY,
  VAL_PLAYER01 REAL, VAL_PLAYER02 REAL, VAL_PLAYER03 REAL, VAL_PLAYER04 REAL, VAL_PLAYER05 REAL,
  VAL_PLAYER06 REAL, VAL_PLAYER07 REAL, VAL_PLAYER08 REAL, VAL_PLAYER09 REAL, VAL_PLAYER10 REAL,
  MAX_PLAYER01 REAL, MAX_PLAYER02 REAL, MAX_PLAYER03 REAL, MAX_PLAYER04 REAL, MAX_PLAYER05 REAL,
  MAX_PLAYER06 REAL, MAX_PLAYER07 REAL, MAX_PLAYER08 REAL, MAX_PLAYER09 REAL, MAX_PLAYER10 REAL);
INSERT INTO BlocStatistics VALUES
  (1, 1200, 800, 1500, 600, 900, 1100, 400, 700, 1300, 500,
      2000, 2000, 2000, 2000, 2000, 2000, 2000, 2000, 2000, 2000),
  (2, 900, 1400, 700, 1000, 1600, 300, 1200, 800, 500, 1100,
      2000, 2000, 2000, 2000, 2000, 2000, 2000, 2000, 2000, 2000);

-- The map: countries, their sub-regions, flags, provinces, population groups and units.
CREATE TABLE Country (ID INTEGER PRIMARY KEY, Name TEXT, Government INTEGER, X INTEGER, Y INTEGER,
  Alignment REAL, Budget INTEGER, Move INTEGER, Popularity INTEGER,
  TechnologyLevel1 INTEGER, TechnologyLevel2 INTEGER, TechnologyLevel3 INTEGER, TechnologyLevel4 INTEGER, TechnologyLevel5 INTEGER,
  HideTechnologyLevel1 INTEGER, HideTechnologyLevel2 INTEGER, HideTechnologyLevel3 INTEGER, HideTechnologyLevel4 INTEGER, HideTechnologyLevel5 INTEGER);
INSERT INTO Country VALUES
  (1, 'Country A', 1, 300, 250, 10, 500, 1, 60, 3, 2, 4, 3, 2, 3, 3, 3, 3, 3),
  (2, 'Country B', 2, 520, 330, 20, 400, 1, 45, 2, 3, 2, 4, 3, 3, 3, 3, 3, 3),
  (3, 'Country C', 1, 700, 420, 15, 300, 1, 55, 1, 2, 3, 2, 4, 3, 3, 3, 3, 3);
CREATE TABLE Countries (ID INTEGER PRIMARY KEY, Name TEXT, IsActive INTEGER);
INSERT INTO Countries VALUES (1, 'Country A', 1), (2, 'Country B', 1), (3, 'Country C', 0);
CREATE TABLE SubRegion (ID INTEGER PRIMARY KEY, CountryID INTEGER, X INTEGER, Y INTEGER);
INSERT INTO SubRegion VALUES (1, 1, 320, 270), (2, 2, 540, 350), (3, 3, 720, 440);
CREATE TABLE Game (ID INTEGER PRIMARY KEY, MeterWidth INTEGER, OwnerID INTEGER, X INTEGER, Y INTEGER);
INSERT INTO Game VALUES (1, 100, 1, 300, 250), (2, 100, 2, 520, 330), (3, 100, 1, 700, 420);
CREATE TABLE ProvinceCountry (ID INTEGER PRIMARY KEY, CountryID INTEGER, Alignment REAL);
INSERT INTO ProvinceCountry VALUES (1, 1, 12.5), (2, 1, 10), (3, 2, 8), (4, 3, 5);
CREATE TABLE PopulationGroups (ID INTEGER PRIMARY KEY, CountryId INTEGER, RaceId INTEGER, Population INTEGER);
INSERT INTO PopulationGroups VALUES (1, 1, 1, 5000), (2, 2, 2, 4000), (3, 3, 3, 3000);
CREATE TABLE Unit (ID INTEGER PRIMARY KEY, Unit_ID INTEGER, Unit_Quantity INTEGER, Browser INTEGER, Category INTEGER, Hide INTEGER, ImageName TEXT);
INSERT INTO Unit VALUES
  (1, 1, 1, 1, 1, 0, 'AttachmentUnit\Commander'), (2, 2, 3, 1, 2, 0, 'AttachmentUnit\Warheads'),
  (3, 3, 5, 1, 3, 0, 'AttachmentUnit\Vehicles'), (4, 4, 4, 2, 4, 0, 'AttachmentUnit\Aircrafts'),
  (5, 5, 2, 2, 5, 0, 'AttachmentUnit\Ships'), (6, 6, 1, 2, 6, 1, 'AttachmentUnit\Bases');

INSERT INTO SavedQuery VALUES
  -- GBS lists the language procedures, one per table of texts.
  ('GBS', 'SELECT Name AS UserText FROM SavedQuery WHERE Name LIKE ''Language%'' ORDER BY Name'),
  ('LanguageUserTexts', 'UPDATE UserTexts SET UserText = CASE @copyFrom WHEN ''UserENText'' THEN UserENText ELSE UserDETExt END'),
  ('5', 'SELECT MAX_PLAYER01, MAX_PLAYER02, MAX_PLAYER03, MAX_PLAYER04, MAX_PLAYER05, MAX_PLAYER06, MAX_PLAYER07, MAX_PLAYER08, MAX_PLAYER09, MAX_PLAYER10 FROM BlocStatistics WHERE Bloc = 2'),
  ('6', 'SELECT MAX_PLAYER01, MAX_PLAYER02, MAX_PLAYER03, MAX_PLAYER04, MAX_PLAYER05, MAX_PLAYER06, MAX_PLAYER07, MAX_PLAYER08, MAX_PLAYER09, MAX_PLAYER10 FROM BlocStatistics WHERE Bloc = 1'),
  ('7', 'SELECT VAL_PLAYER01, VAL_PLAYER02, VAL_PLAYER03, VAL_PLAYER04, VAL_PLAYER05, VAL_PLAYER06, VAL_PLAYER07, VAL_PLAYER08, VAL_PLAYER09, VAL_PLAYER10 FROM BlocStatistics WHERE Bloc = 2'),
  ('8', 'SELECT VAL_PLAYER01, VAL_PLAYER02, VAL_PLAYER03, VAL_PLAYER04, VAL_PLAYER05, VAL_PLAYER06, VAL_PLAYER07, VAL_PLAYER08, VAL_PLAYER09, VAL_PLAYER10 FROM BlocStatistics WHERE Bloc = 1'),
  ('10', 'SELECT Name AS PLAYER FROM Player ORDER BY Number');

-- The main menu (frmMenu, GameState.BuildMenu). Messages (MessageText.GetMessage) are saved queries
-- named by their MessageCode number, returning the UserTexts row with that ID.
INSERT INTO UserTexts VALUES
  (49, 'Cancel', 'Cancel', 'Abbrechen'), (72, 'OK', 'OK', 'OK'), (316, 'Back', 'Back', 'Zurück'),
  (318, 'Date', 'Date', 'Datum'), (319, 'Level', 'Level', 'Stufe'), (365, 'Language', 'Language', 'Sprache'),
  (367, 'The language is chosen when the game starts.', 'The language is chosen when the game starts.', 'Die Sprache wird beim Start des Spiels gewählt.'),
  (368, 'Quit the game?', 'Quit the game?', 'Spiel beenden?'), (383, 'No', 'No', 'Nein'), (442, 'Yes', 'Yes', 'Ja');
INSERT INTO SavedQuery SELECT CAST(ID AS TEXT), 'SELECT UserText FROM UserTexts WHERE ID = ' || ID FROM UserTexts
  WHERE ID IN (49, 72, 316, 318, 319, 365, 367, 368, 383, 442);
-- Menu labels (1001-1034) and the info rows' texts (info row ID + 100), read by ID.
INSERT INTO UserTexts VALUES
  (1001, 'Resume', 'Resume', 'Fortsetzen'), (1002, 'Reset campaign progression', 'Reset campaign progression', 'Kampagnen zurücksetzen'),
  (1003, 'Save player settings', 'Save player settings', 'Einstellungen speichern'), (1004, 'Load player settings', 'Load player settings', 'Einstellungen laden'),
  (1005, 'Credits', 'Credits', 'Mitwirkende'), (1006, 'Database', 'Database', 'Datenbank'), (1007, 'Instructions', 'Instructions', 'Anleitung'),
  (1008, 'Options', 'Options', 'Optionen'), (1009, 'About', 'About', 'Über'), (1010, 'Quit', 'Quit', 'Beenden'),
  (1011, 'Defaults', 'Defaults', 'Vorgaben'), (1012, 'Authors', 'Authors', 'Autoren'), (1014, 'Skins', 'Skins', 'Aussehen'),
  (1015, 'Players', 'Players', 'Spieler'), (1016, 'Help', 'Help', 'Hilfe'), (1017, 'Location', 'Location', 'Ort'),
  (1018, 'Level', 'Level', 'Stufe'), (1019, 'Score', 'Score', 'Punkte'), (1020, 'Score date', 'Score date', 'Punktedatum'),
  (1021, 'Tips', 'Tips', 'Tipps'), (1022, 'Show long', 'Show long', 'Lang zeigen'), (1023, 'Show short', 'Show short', 'Kurz zeigen'),
  (1024, 'Show date', 'Show date', 'Datum zeigen'), (1025, 'Show list', 'Show list', 'Liste zeigen'),
  (1027, 'New', 'New', 'Neu'), (1028, 'Select', 'Select', 'Auswählen'), (1029, 'Last', 'Last', 'Letztes'),
  (1030, 'Campaign 1', 'Campaign 1', 'Kampagne 1'), (1031, 'Campaign 2', 'Campaign 2', 'Kampagne 2'), (1032, 'Campaign 3', 'Campaign 3', 'Kampagne 3'),
  (1033, 'Level', 'Level', 'Stufe'),
  (1034, 'Point at an item and click it. Esc opens the console, F2 the language info, Q quits.', 'Point at an item and click it. Esc opens the console, F2 the language info, Q quits.', 'Auf einen Punkt zeigen und klicken. Esc öffnet die Konsole, F2 die Sprachinfo, Q beendet.'),
  (1111, 'Music, sound and volume start switched on.', 'Music, sound and volume start switched on.', 'Musik, Ton und Lautstärke sind anfangs an.'),
  (1112, 'Written by the authors of this game.', 'Written by the authors of this game.', 'Von den Autoren dieses Spiels.'),
  (1113, 'English and German texts, chosen at the start.', 'English and German texts, chosen at the start.', 'Englische und deutsche Texte, beim Start gewählt.'),
  (1114, 'The game has one look.', 'The game has one look.', 'Das Spiel hat ein Aussehen.'),
  (1116, 'Options opens this list; New, Select and Last are under Players.', 'Options opens this list; New, Select and Last are under Players.', 'Optionen öffnet diese Liste; Neu, Auswählen und Letztes stehen unter Spieler.'),
  (1117, 'Player data is kept in the user''s application data folder.', 'Player data is kept in the user''s application data folder.', 'Spielerdaten liegen im Anwendungsdatenordner des Benutzers.'),
  (1119, 'The score is kept in the player''s database.', 'The score is kept in the player''s database.', 'Die Punkte stehen in der Spielerdatenbank.'),
  (1120, 'Dates are those of the player''s database.', 'Dates are those of the player''s database.', 'Die Daten sind die der Spielerdatenbank.'),
  (1121, 'Save the player settings before quitting.', 'Save the player settings before quitting.', 'Vor dem Beenden die Einstellungen speichern.'),
  (1122, 'Level dates show day, month and year.', 'Level dates show day, month and year.', 'Stufendaten zeigen Tag, Monat und Jahr.'),
  (1123, 'Levels are named by their number.', 'Levels are named by their number.', 'Stufen heißen nach ihrer Nummer.'),
  (1124, 'Each level shows the date of the last save.', 'Each level shows the date of the last save.', 'Jede Stufe zeigt das Datum der letzten Speicherung.'),
  (1125, 'Options, Level lists fifteen levels.', 'Options, Level lists fifteen levels.', 'Optionen, Stufe listet fünfzehn Stufen.');
