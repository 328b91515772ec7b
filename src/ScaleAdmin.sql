-- Template database ScaleAdmin.odb: schema and reference data. The build turns this file into
-- ScaleAdmin.odb in the output folder with sqlite3; "New" copies that file to a working file.
CREATE TABLE Parameter (idParameter INTEGER PRIMARY KEY, Value TEXT);
CREATE TABLE Language (idLanguage INTEGER PRIMARY KEY, description TEXT);
CREATE TABLE text (idtext INTEGER PRIMARY KEY AUTOINCREMENT, idLanguage INTEGER, textnumber INTEGER, FormName TEXT, ControlName TEXT, ColumnName TEXT, Text TEXT, idScaleParameterGroup INTEGER, idScaleParameter INTEGER);
CREATE TABLE scaletype (idscaletype INTEGER PRIMARY KEY, identifier TEXT, op_type INTEGER, canadjust INTEGER);
CREATE TABLE scaleparametergroup (idscaleparametergroup INTEGER PRIMARY KEY, description TEXT);
CREATE TABLE measureunit (idmeasureunit INTEGER PRIMARY KEY, unitname TEXT);
CREATE TABLE scaleparameter (idscaleparameter INTEGER PRIMARY KEY, idscaletype INTEGER, idscaleparametergroup INTEGER, address INTEGER, offset INTEGER, bitoffset INTEGER, iddatatype INTEGER, multiplicator REAL, defaultvalue TEXT, idmeasureunit INTEGER);
CREATE TABLE scale (idscale INTEGER PRIMARY KEY AUTOINCREMENT, idscaletype INTEGER, description TEXT, number INTEGER, serialno TEXT, ipaddress TEXT, netMask TEXT, Gateway TEXT);
CREATE TABLE scaledata (idscaledata INTEGER PRIMARY KEY AUTOINCREMENT, idscale INTEGER, idscaleparameter INTEGER, value TEXT, onlinevalue TEXT);
CREATE TABLE openWindows (left INTEGER, top INTEGER, width INTEGER, height INTEGER, windowState INTEGER, Tag TEXT, Text TEXT);

-- 1 Telbevel flag, 3 language, 4 to 8 recent files, 9 file format version, 10 UDP broadcast address
INSERT INTO Parameter VALUES (1, '0'), (2, ''), (3, '1'), (4, ''), (5, ''), (6, ''), (7, ''), (8, ''), (9, '2'), (10, '255.255.255.255');

INSERT INTO Language VALUES (1, 'English'), (2, 'Deutsch');

INSERT INTO text (idLanguage, textnumber, Text) VALUES
(1, 1, 'Scale Administrator.NET'),
(1, 2, 'A file cannot be saved under its own name.'),
(1, 3, 'Scale'),
(1, 4, 'Remove the selected scales?'),
(1, 5, 'The adjustment values were sent to the scale.'),
(1, 6, 'The scale does not answer.'),
(1, 7, 'Every value must be a number.'),
(1, 8, 'Download failed.'),
(1, 9, 'Download finished.'),
(1, 10, 'Upload failed.'),
(1, 11, 'Upload finished.'),
(1, 12, 'Adjustment'),
(1, 13, 'Download'),
(1, 14, 'Upload'),
(1, 15, 'Send these values to the scale now?'),
(1, 16, 'IP address'),
(1, 17, 'This file has an older format. Convert it now? A copy is kept as .bak.'),
(1, 18, 'Compare'),
(1, 19, 'No differences found.'),
(1, 20, 'Compare failed.'),
(1, 21, 'Group'),
(1, 22, 'Parameter'),
(1, 23, 'Scale value'),
(1, 24, 'Stored value'),
(1, 25, 'differences'),
(1, 26, 'Telnet'),
(1, 27, 'FTP'),
(1, 28, 'Value'),
(1, 29, 'Unit'),
(1, 30, 'Default'),
(1, 31, 'Page'),
(1, 32, 'Date'),
(1, 33, 'Online'),
(1, 34, 'Offline'),
(1, 35, 'Error'),
(1, 36, 'Adjustment'),
(1, 37, 'Scale Administrator.NET is already running.'),
(2, 1, 'Scale Administrator.NET'),
(2, 2, 'Eine Datei kann nicht unter ihrem eigenen Namen gespeichert werden.'),
(2, 3, 'Waage'),
(2, 4, 'Die markierten Waagen entfernen?'),
(2, 5, 'Die Justierwerte wurden an die Waage gesendet.'),
(2, 6, 'Die Waage antwortet nicht.'),
(2, 7, 'Jeder Wert muss eine Zahl sein.'),
(2, 8, 'Download fehlgeschlagen.'),
(2, 9, 'Download beendet.'),
(2, 10, 'Upload fehlgeschlagen.'),
(2, 11, 'Upload beendet.'),
(2, 12, 'Justierung'),
(2, 13, 'Download'),
(2, 14, 'Upload'),
(2, 15, 'Diese Werte jetzt an die Waage senden?'),
(2, 16, 'IP-Adresse'),
(2, 17, 'Diese Datei hat ein älteres Format. Jetzt umwandeln? Eine Kopie bleibt als .bak erhalten.'),
(2, 18, 'Vergleichen'),
(2, 19, 'Keine Unterschiede gefunden.'),
(2, 20, 'Vergleich fehlgeschlagen.'),
(2, 21, 'Gruppe'),
(2, 22, 'Parameter'),
(2, 23, 'Wert der Waage'),
(2, 24, 'Gespeicherter Wert'),
(2, 25, 'Unterschiede'),
(2, 26, 'Telnet'),
(2, 27, 'FTP'),
(2, 28, 'Wert'),
(2, 29, 'Einheit'),
(2, 30, 'Vorgabe'),
(2, 31, 'Seite'),
(2, 32, 'Datum'),
(2, 33, 'Online'),
(2, 34, 'Offline'),
(2, 35, 'Fehler'),
(2, 36, 'Justierung'),
(2, 37, 'Scale Administrator.NET läuft bereits.');

-- German captions of the main window. translate_form stores each caption missing in the current
-- language as it stands, so without these rows German would keep the English captions.
INSERT INTO text (idLanguage, FormName, ControlName, Text) VALUES
(2, 'FRMMAIN', 'FILEMENU', 'Datei'), (2, 'FRMMAIN', 'NEWTOOLSTRIPMENUITEM', '&Neu'), (2, 'FRMMAIN', 'OPENTOOLSTRIPMENUITEM', 'Ö&ffnen'),
(2, 'FRMMAIN', 'SAVETOOLSTRIPMENUITEM', '&Speichern unter'), (2, 'FRMMAIN', 'PRINTTOOLSTRIPMENUITEM', '&Drucken'), (2, 'FRMMAIN', 'PRINTPREVIEWTOOLSTRIPMENUITEM', 'Druck&vorschau'),
(2, 'FRMMAIN', 'PRINTSETUPTOOLSTRIPMENUITEM', 'Druckereinrichtung'), (2, 'FRMMAIN', 'EXITTOOLSTRIPMENUITEM', '&Beenden'), (2, 'FRMMAIN', 'TOOLSMENU', '&Optionen'),
(2, 'FRMMAIN', 'LANGUAGETOOLSTRIPMENUITEM', '&Sprache'), (2, 'FRMMAIN', 'WINDOWSMENU', '&Fenster'), (2, 'FRMMAIN', 'CASCADETOOLSTRIPMENUITEM', 'Überlappend'),
(2, 'FRMMAIN', 'TILEVERTICALTOOLSTRIPMENUITEM', 'Vertikal'), (2, 'FRMMAIN', 'TILEHORIZONTALTOOLSTRIPMENUITEM', 'Horizontal'), (2, 'FRMMAIN', 'CLOSEALLTOOLSTRIPMENUITEM', 'Alle schließen'),
(2, 'FRMMAIN', 'HELPMENU', '&Hilfe'), (2, 'FRMMAIN', 'ABOUTTOOLSTRIPMENUITEM', 'Info'), (2, 'FRMMAIN', 'DOCUTOOLSTRIPMENUITEM', 'Handbuch'),
(2, 'FRMMAIN', 'NEWTOOLSTRIPBUTTON', 'Neue Datei'), (2, 'FRMMAIN', 'OPENTOOLSTRIPBUTTON', 'Datei öffnen'), (2, 'FRMMAIN', 'SAVETOOLSTRIPBUTTON', 'Speichern unter'),
(2, 'FRMMAIN', 'PRINTTOOLSTRIPBUTTON', 'Drucken'), (2, 'FRMMAIN', 'PRINTPREVIEWTOOLSTRIPBUTTON', 'Druckvorschau'), (2, 'FRMMAIN', 'BTNFINDSCALE', 'Waagen suchen'),
(2, 'FRMMAIN', 'BTNDOWNLOAD', 'Download von der Waage'), (2, 'FRMMAIN', 'BTNCOMPARE', 'Vergleich Online/Offline'), (2, 'FRMMAIN', 'BTNUPLOAD', 'Upload zur Waage');

-- German column captions of the parameter group window; GetSetColumn looks them up by column name.
INSERT INTO text (idLanguage, FormName, ControlName, ColumnName, Text) VALUES
(2, 'FRMGRID', 'GRID', 'Parameter', 'Parameter'), (2, 'FRMGRID', 'GRID', 'Value', 'Wert'),
(2, 'FRMGRID', 'GRID', 'Unit', 'Einheit'), (2, 'FRMGRID', 'GRID', 'DefaultValue', 'Standard');

-- The identifier is the prefix of the type string a scale reports. op_type 1 to 5 opens the key
-- panel SE, Z1, Z2, Z3 or Z4; canadjust 6 or 2 adds the six- or two-point adjustment.
INSERT INTO scaletype VALUES (1, 'SE', 1, 6), (2, 'Z1', 2, 2), (3, 'Z2', 3, 6), (4, 'Z3', 4, 2), (5, 'Z4', 5, 6);

INSERT INTO scaleparametergroup VALUES (1, 'Weighing'), (2, 'Interface');
INSERT INTO text (idLanguage, Text, idScaleParameterGroup) VALUES
(1, 'Weighing', 1), (1, 'Interface', 2), (2, 'Wägen', 1), (2, 'Schnittstelle', 2);

INSERT INTO measureunit VALUES (1, 'kg'), (2, 'g'), (3, 'ms'), (4, 'Bd'), (5, '');

-- Each group is one register block starting at offset 0 with an even length in bytes.
-- iddatatype: 1 bit, 2 byte, 3 int, 4 long, 5 single.
INSERT INTO scaleparameter VALUES
(1, 1, 1, 100, 0, 0, 5, 1, '3000', 1),
(2, 1, 1, 100, 4, 0, 5, 1, '0.5', 2),
(3, 1, 1, 100, 8, 0, 3, 1, '200', 3),
(4, 1, 1, 100, 10, 0, 2, 1, '4', 5),
(5, 1, 1, 100, 11, 0, 1, 1, '1', 5),
(6, 1, 2, 200, 0, 0, 4, 1, '9600', 4),
(7, 1, 2, 200, 4, 0, 3, 1, '1', 5),
(8, 1, 2, 200, 6, 0, 2, 1, '2', 5),
(9, 1, 2, 200, 7, 0, 1, 1, '0', 5);
-- The other scale types have the same parameters, with ids counted on by ten per type.
INSERT INTO scaleparameter SELECT sp.idscaleparameter + 10 * (st.idscaletype - 1), st.idscaletype, sp.idscaleparametergroup, sp.address, sp.offset, sp.bitoffset, sp.iddatatype, sp.multiplicator, sp.defaultvalue, sp.idmeasureunit FROM scaleparameter AS sp, scaletype AS st WHERE sp.idscaletype = 1 AND st.idscaletype > 1;

CREATE TEMP TABLE names (idparameter INTEGER, idLanguage INTEGER, Text TEXT);
INSERT INTO names VALUES
(1, 1, 'Capacity'), (2, 1, 'Scale interval'), (3, 1, 'Filter time'), (4, 1, 'Filter level'), (5, 1, 'Automatic zero'),
(6, 1, 'Baud rate'), (7, 1, 'Bus address'), (8, 1, 'Protocol'), (9, 1, 'Echo'),
(1, 2, 'Höchstlast'), (2, 2, 'Eichwert'), (3, 2, 'Filterzeit'), (4, 2, 'Filterstufe'), (5, 2, 'Automatische Nullstellung'),
(6, 2, 'Baudrate'), (7, 2, 'Busadresse'), (8, 2, 'Protokoll'), (9, 2, 'Echo');
INSERT INTO text (idLanguage, Text, idScaleParameter) SELECT n.idLanguage, n.Text, sp.idscaleparameter FROM names AS n, scaleparameter AS sp WHERE sp.idscaleparameter % 10 = n.idparameter;
DROP TABLE names;
