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
CREATE TABLE PopulationGroups (ID INTEGER PRIMARY KEY, CountryId INTEGER, RaceId INTEGER, Population INTEGER,
  Politics INTEGER, Economy INTEGER, Cash INTEGER, IntelligenceAvailable INTEGER);
INSERT INTO PopulationGroups VALUES (1, 1, 1, 5000, 60, 1200, 350, 4), (2, 2, 2, 4000, 55, 1000, 300, 3), (3, 3, 3, 3000, 40, 600, 150, 2);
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

-- Research, master plan and bloc statistics screens (frmResearch, frmMasterPlan, frmBlocksInfo).
INSERT INTO UserTexts VALUES
  (327, 'Continue', 'Continue', 'Weiter'), (350, 'Capitalist values', 'Capitalist values', 'Kapitalistische Werte'),
  (351, 'Values', 'Values', 'Werte'), (361, 'The image [ClassName] could not be loaded.', 'The image [ClassName] could not be loaded.', 'Das Bild [ClassName] konnte nicht geladen werden.'),
  (369, 'Master plan', 'Master plan', 'Generalplan'), (409, 'Devices', 'Devices', 'Geräte'),
  (414, 'Nuclear weapons', 'Nuclear weapons', 'Atomwaffen'), (415, 'Space race', 'Space race', 'Wettlauf ins All'),
  (429, 'Assassination', 'Assassination', 'Attentate'), (431, 'Tech units', 'Tech units', 'Technikeinheiten'),
  (433, 'Financial', 'Financial', 'Finanzen'), (434, 'Military', 'Military', 'Militär'),
  (436, 'Political', 'Political', 'Politik'), (437, 'Resources', 'Resources', 'Rohstoffe'),
  (438, 'Revolution', 'Revolution', 'Revolution'), (439, 'Technology', 'Technology', 'Technologie');

-- End of turn (frmGame.BeginGame): the confirmation, the device report's header, the game-over dialog,
-- and the names of the five covert-mission kinds that ExecuteAction puts in its event texts.
INSERT INTO UserTexts VALUES
  (325, 'Combat report', 'Combat report', 'Kampfbericht'), (329, 'End this turn?', 'End this turn?', 'Diesen Zug beenden?'),
  (352, 'The game is over.', 'The game is over.', 'Das Spiel ist vorbei.'),
  (353, 'Game over', 'Game over', 'Spiel vorbei'),
  (333, 'Cuirassier', 'Cuirassier', 'Kürassier'), (360, 'Hussar', 'Hussar', 'Husar'), (363, 'Javelin', 'Javelin', 'Speer'),
  (364, 'Khukri', 'Khukri', 'Khukri'), (419, 'Royal guard', 'Royal guard', 'Königsgarde');

-- The game screen's captions and messages (frmGame: SetupLabels, ShowCountryDetails, OnMapClick, Paint).
INSERT INTO UserTexts VALUES
  (300, 'Ability', 'Ability', 'Fähigkeit'), (301, 'Action', 'Action', 'Aktion'), (303, 'Air defence', 'Air defence', 'Luftabwehr'),
  (305, 'Alignment', 'Alignment', 'Ausrichtung'), (306, 'Leaning autocratic by @@', 'Leaning autocratic by @@', 'Autokratisch geneigt um @@'),
  (307, 'Balanced', 'Balanced', 'Ausgeglichen'), (308, 'Leaning democratic by @@', 'Leaning democratic by @@', 'Demokratisch geneigt um @@'),
  (310, 'Armed forces', 'Armed forces', 'Streitkräfte'), (315, 'Autocratic', 'Autocratic', 'Autokratisch'), (321, 'Budget', 'Budget', 'Haushalt'),
  (326, 'Move 7,5 to 7, 5?', 'Move 7,5 to 7, 5?', '7,5 nach 7, 5 verlegen?'), (328, 'Control point', 'Control point', 'Kontrollpunkt'),
  (331, 'Counter', 'Counter', 'Zähler'), (335, 'Debug', 'Debug', 'Debug'), (336, 'Democratic', 'Democratic', 'Demokratisch'),
  (344, 'Budget', 'Budget', 'Haushalt'), (345, 'Popularity', 'Popularity', 'Beliebtheit'), (346, 'Public support', 'Public support', 'Rückhalt'),
  (347, 'Technology', 'Technology', 'Technik'), (355, 'Gold', 'Gold', 'Gold'), (356, 'Government', 'Government', 'Regierung'),
  (358, 'Hero', 'Hero', 'Held'), (359, 'Hidden armed forces', 'Hidden armed forces', 'Verdeckte Streitkräfte'),
  (379, 'This unit cannot move there.', 'This unit cannot move there.', 'Diese Einheit kann nicht dorthin.'),
  (402, 'Panel', 'Panel', 'Tafel'), (403, 'Patrol', 'Patrol', 'Patrouille'),
  (404, 'No unit can be placed here.', 'No unit can be placed here.', 'Hier kann keine Einheit stehen.'),
  (405, 'Popularity', 'Popularity', 'Beliebtheit'), (406, 'Population', 'Population', 'Bevölkerung'), (408, 'Research', 'Research', 'Forschung'),
  (420, 'Seal of the architect', 'Seal of the architect', 'Siegel des Architekten'), (421, 'Seal of the commander', 'Seal of the commander', 'Siegel des Befehlshabers'),
  (422, 'Seal of the envoy', 'Seal of the envoy', 'Siegel des Gesandten'), (423, 'Seal of the spy', 'Seal of the spy', 'Siegel des Spions'),
  (424, 'Ship', 'Ship', 'Schiff'), (425, 'Status', 'Status', 'Status'), (430, 'Technology', 'Technology', 'Technik');

-- The unit and leader pages, their choices and the covert-action dialogs (frmGame.19-22,
-- frmMoneyAllocationFor*): message 90 and 92 hold the dialogs' one placeholder, "%%%%"; the
-- Cancel texts label the button the callers fill before showing a dialog.
INSERT INTO UserTexts VALUES
  (52, 'Bribe', 'Bribe', 'Bestechung'), (53, 'Arrest', 'Arrest', 'Verhaftung'),
  (90, 'Chance of success: %%%%%', 'Chance of success: %%%%%', 'Erfolgschance: %%%%%'),
  (91, 'How much do you spend on the arrest?', 'How much do you spend on the arrest?', 'Wie viel gibst du für die Verhaftung aus?'),
  (92, 'Estimated chance of success: %%%%%', 'Estimated chance of success: %%%%%', 'Geschätzte Erfolgschance: %%%%%'),
  (130, 'Military intervention', 'Military intervention', 'Militärische Intervention'),
  (131, 'Cost of the intervention', 'Cost of the intervention', 'Kosten der Intervention'),
  (132, 'Not enough money.', 'Not enough money.', 'Nicht genug Geld.'), (219, 'very low', 'very low', 'sehr gering'),
  (220, 'low', 'low', 'gering'), (221, 'medium', 'medium', 'mittel'), (222, 'high', 'high', 'hoch'),
  (223, 'very high', 'very high', 'sehr hoch'), (302, 'Action', 'Action', 'Aktion'),
  (304, 'Air force', 'Air force', 'Luftwaffe'), (309, 'Cancel', 'Cancel', 'Abbrechen'), (312, 'Army', 'Army', 'Heer'),
  (313, 'How much do you spend on the assassination?', 'How much do you spend on the assassination?', 'Wie viel gibst du für das Attentat aus?'),
  (314, 'Assassination', 'Assassination', 'Attentat'), (317, 'Balance of power', 'Balance of power', 'Kräfteverhältnis'),
  (320, 'Pay % to bribe this unit?', 'Pay % to bribe this unit?', '% zahlen, um diese Einheit zu bestechen?'),
  (322, 'Can be replaced', 'Can be replaced', 'Ersetzbar'), (323, 'Capital', 'Capital', 'Hauptstadt'),
  (324, 'Choose a target.', 'Choose a target.', 'Wähle ein Ziel.'), (332, 'Coup effect', 'Coup effect', 'Putschwirkung'),
  (334, 'damage', 'damage', 'Schaden'), (343, 'Cancel', 'Cancel', 'Abbrechen'), (348, 'Event', 'Event', 'Ereignis'),
  (354, 'GDP', 'GDP', 'BIP'), (357, 'Group', 'Group', 'Gruppe'),
  (362, 'Invalid selection.', 'Invalid selection.', 'Ungültige Auswahl.'),
  (372, 'How much do you spend on the sabotage?', 'How much do you spend on the sabotage?', 'Wie viel gibst du für die Sabotage aus?'),
  (373, 'Proceed', 'Proceed', 'Weiter'), (374, 'Arrest trouble makers', 'Arrest trouble makers', 'Unruhestifter verhaften'),
  (375, 'Enforce an educational campaign', 'Enforce an educational campaign', 'Bildungskampagne durchsetzen'),
  (376, 'Enforce import and export tax', 'Enforce import and export tax', 'Ein- und Ausfuhrzoll durchsetzen'),
  (377, 'Propagandize the masses', 'Propagandize the masses', 'Propaganda unter den Massen'),
  (378, 'Urban development', 'Urban development', 'Stadtentwicklung'),
  (380, 'Name the new network:', 'Name the new network:', 'Name des neuen Netzes:'), (381, 'Navy', 'Navy', 'Marine'),
  (382, 'Network', 'Network', 'Netz'), (385, 'Not enough money', 'Not enough money', 'Nicht genug Geld'),
  (388, 'Revolution', 'Revolution', 'Revolution'), (389, 'Steal research', 'Steal research', 'Forschung stehlen'),
  (390, 'Educational campaign', 'Educational campaign', 'Bildungskampagne'),
  (391, 'Arrest trouble makers', 'Arrest trouble makers', 'Unruhestifter verhaften'),
  (392, 'Urban development', 'Urban development', 'Stadtentwicklung'), (393, 'Arrest', 'Arrest', 'Verhaften'),
  (394, 'Assassinate', 'Assassinate', 'Attentat'), (395, 'Create network', 'Create network', 'Netz gründen'),
  (396, 'Bribe', 'Bribe', 'Bestechen'), (397, 'Join network', 'Join network', 'Netz beitreten'),
  (398, 'Leave network', 'Leave network', 'Netz verlassen'),
  (399, 'Import and export tax', 'Import and export tax', 'Ein- und Ausfuhrzoll'),
  (400, 'Propaganda', 'Propaganda', 'Propaganda'), (401, 'Origin', 'Origin', 'Herkunft'),
  (407, 'Religion', 'Religion', 'Religion'), (411, 'Cancel', 'Cancel', 'Abbrechen'),
  (412, 'How much do you spend on stealing research?', 'How much do you spend on stealing research?', 'Wie viel gibst du für den Forschungsdiebstahl aus?'),
  (413, 'Steal research', 'Steal research', 'Forschung stehlen'),
  (416, 'How much do you spend on the revolution?', 'How much do you spend on the revolution?', 'Wie viel gibst du für die Revolution aus?'),
  (417, 'Revolution', 'Revolution', 'Revolution'), (426, 'Cancel', 'Cancel', 'Abbrechen'),
  (427, 'support', 'support', 'Unterstützung'), (428, 'Support for us', 'Support for us', 'Unterstützung für uns'),
  (435, 'Total population', 'Total population', 'Gesamtbevölkerung'),
  (440, 'This unit already belongs to a network.', 'This unit already belongs to a network.', 'Diese Einheit gehört schon zu einem Netz.'),
  (441, 'Warning', 'Warning', 'Warnung');

-- The game screen's info bar (UpdateCountryStats: messages 44 to 47 with the side's PopulationGroups row).
INSERT INTO UserTexts VALUES (44, 'Economy', 'Economy', 'Wirtschaft'), (45, 'Cash', 'Cash', 'Geld'),
  (46, 'Politics', 'Politics', 'Politik'), (47, 'Intelligence', 'Intelligence', 'Aufklärung');

-- Every message (UserTexts ID below 1000) is a saved query named by its number.
INSERT INTO SavedQuery SELECT CAST(ID AS TEXT), 'SELECT UserText FROM UserTexts WHERE ID = ' || ID FROM UserTexts WHERE ID < 1000;
