-- Update data (production 09/2024), applied on top of the sample data for the "CD" and the
-- "server" folders. Each row here is new or changed against the sample data, and passes the
-- update code's comparison (newer dates where a table's update is gated on Ausgabedatum).

-- changed: product group text
UPDATE vgProduktgruppe SET Langtext = 'Richtlinien und Vorschriften für das Straßenwesen, Stand 09/2024' WHERE IDProduktgruppe = 'PG-STRASSE';

-- new: production 09/2024 with its printable contents (new productions are downloaded)
INSERT INTO staCDProduktion (IDCDProduktion, IDProduktgruppe, Bezeichnung, InhaltLink, InhaltDatei, InhaltExt, Erstelldatum, LetztesStichdatum, Stichdatum, nAktiv) VALUES
 ('CD-STR-2024-09', 'PG-STRASSE', 'Straßenwesen Stand 09/2024', '\Inhalt_STR_2024-09.pdf', 'Inhalt_STR_2024-09.pdf', 'pdf', '2024-08-20 00:00:00', '2024-03-01 00:00:00', '2024-09-01 00:00:00', 0);

-- changed: heading title; new: document 1.1.2.3 with its first version and an attachment
UPDATE staProduktgruppenstruktur SET Titel = 'Qualifizierung und Überwachung' WHERE IDProduktgruppenStruktur = 'ST-1.2';
INSERT INTO staProduktgruppenstruktur (IDProduktgruppenStruktur, IDProduktgruppe, KK, UU, RR, NUMMER, NUMMERAlt, IDArt, Titel, GBTitel, Ausgabedatum, Ausserkraftdatum) VALUES
 ('ST-1.1.2.3', 'PG-STRASSE', 1, 1, 2, '1.1.2.3', 'I.2.2.3', 4, 'Merkblatt Lärmschutzwände', NULL, '2024-06-20 00:00:00', NULL);
INSERT INTO staProduktVersionen (IDProduktVersion, IDProduktgruppenStruktur, Titel, GBTitel, Versionsnummer, NummerAlt, Ausgabedatum, Aenderungsdatum, ErsetztAm, IDErsetztDurch, Ausserkraftdatum, Ausserkraftzahl, Notifikationsnummer, Verbindlich, Verbindlichzahl, DateiLink, DateiDatei, DateiExt, DateiDatum, vorhanden, gechecked, nAktiv) VALUES
 ('PV-1.1.2.3-1', 'ST-1.1.2.3', 'Merkblatt Lärmschutzwände', NULL, 1, 'I.2.2.3', '2024-06-20 00:00:00', NULL, NULL, NULL, NULL, NULL, NULL, 0, NULL, '\STR_1.1.2.3_v1.pdf', 'STR_1.1.2.3_v1.pdf', 'pdf', '2024-06-20 00:00:00', 1, 1, 0);
INSERT INTO staProduktVersionenArtikel (IDProduktArtikel, IDProduktVersion, IDArtikel, Sortierung, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum) VALUES
 ('PA-2', 'PV-1.1.2.3-1', 'AN-2', 1, '\Anlage_1.1.2.3.pdf', 'Anlage_1.1.2.3.pdf', 'pdf', '2024-06-20 00:00:00', NULL);

-- changed: version of 1.1.1.2 revised (newer Aenderungsdatum and DateiDatum: its file is copied)
UPDATE staProduktVersionen SET Aenderungsdatum = '2024-07-01 00:00:00', DateiDatum = '2024-07-01 00:00:00' WHERE IDProduktVersion = 'PV-1.1.1.2-1';

-- changed: exception text revised
UPDATE staProduktgruppenstrukturAusnahmen SET Ausgabedatum = '2024-06-01 00:00:00', Aenderungsdatum = '2024-06-01 00:00:00',
 BeschreibungRTF = '{\rtf1\ansi\ansicpg1252\deff0{\fonttbl{\f0\fswiss\fcharset0 Arial;}}{\colortbl ;\red255\green0\blue0;}\viewkind4\uc1\pard\lang1031\f0\fs20{\b Ausnahmeregelung Winterbau (Stand 06/2024)}\par\par Abweichend von Abschnitt 1.2.2 d\''fcrfen Sonderbauweisen zwischen November und M\''e4rz nur mit \cf1 Zustimmung der Pr\''fcfstelle\cf0  und einem Frostschutzkonzept ausgef\''fchrt werden.\par\par Weitere Hinweise: http://www.verband.example/ausnahmen\par}'
 WHERE IDProduktgruppenStrukturAusnahmen = 'AU-1.2.2-1';

-- changed: article AR-1 (2nd edition, new file); new: article AR-4
UPDATE staProduktgruppenArtikelgruppenArtikel SET Bezeichnung = 'AP Erdbau Teil 1: Bodenverdichtung (2. Auflage)', Ausgabedatum = '2024-05-02 00:00:00' WHERE IDArtikel = 'AR-1';
INSERT INTO staProduktgruppenArtikelgruppenArtikel (IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Erstelldatum, Ausgabedatum, Ausserkraftdatum, Ausserkraftzahl, Notifikationsnummer, Verbindlich, Verbindlichzahl, Vergriffen, Ersetzt, ErsetztDurch, vorhanden, gechecked, nAktiv) VALUES
 ('AR-4', 'AG-2', 2, 'AP Asphalt: Gussasphalt', NULL, '\AP_Asphalt_2.pdf', 'AP_Asphalt_2.pdf', 'pdf', '2024-06-01 00:00:00', '2024-06-10 00:00:00', NULL, NULL, NULL, 0, NULL, 0, 0, NULL, 1, 1, 0);

-- new: RENBEDOR-aktuell Straße 2/2024; changed: RENBEDOR-aktuell Schiene 1/2024 (corrected)
INSERT INTO pubRENBEDORAktuellStrasse (IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum, vorhanden, gechecked, nAktiv) VALUES
 ('AS-3', 'AG-AKTUELL-STRASSE', 3, 'RENBEDOR-aktuell Straße 2/2024', NULL, '\Aktuell_Strasse_2024-2.pdf', 'Aktuell_Strasse_2024-2.pdf', 'pdf', '2024-07-15 00:00:00', NULL, 1, 1, 0);
UPDATE pubRENBEDORAktuellSchiene SET Bezeichnung = 'RENBEDOR-aktuell Schiene 1/2024 (korrigiert)', Ausgabedatum = '2024-02-20 00:00:00' WHERE IDArtikel = 'AB-1';
