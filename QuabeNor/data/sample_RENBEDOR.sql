-- Sample data of RENBEDOR.fgd (the sample data folder; the CD and server folders start from it).
-- Time line: productions with Stichdatum 2023-09-01 and 2024-03-01. For the reference date
-- 2024-03-01 the previous cut-off (GetLetzterStichtag) is 2023-09-01, so entries dated in
-- (2023-09-01, 2024-03-01] are flagged new, changed or withdrawn. No sample date falls on a cut-off.

INSERT INTO vgSoftwareClient (IDSoftwareClient, Version) VALUES (1, 1.0);
INSERT INTO vgSoftwareServer (IDSoftwareServer, Version) VALUES (1, 1.0);

INSERT INTO vgProduktgruppe (IDProduktgruppe, IDINTProduktgruppe, Bezeichnung, Langtext, Sortierung, CD, Intern, nAktiv) VALUES
 ('PG-STRASSE', 1, 'Straßenwesen', 'Richtlinien und Vorschriften für das Straßenwesen', 1, 1, 0, 0),
 ('PG-EISENBAHN', 2, 'Eisenbahnwesen', 'Richtlinien und Vorschriften für das Eisenbahnwesen', 2, 1, 0, 0);

-- Licences: the keys are deliberately invalid, so the licence check refuses them.
INSERT INTO staLizenzen (IDLizenzen, Lizenznummer, Name, Ort, Lizenzkey, Registrierung, Freischaltung, FreischaltungAm, IDLizenztyp, IDLizenzart, IDINTProduktgruppe, Aenderung, AenderungVon) VALUES
 ('5a0d7c4e-0000-4000-8000-000000000001', 1001, 'Musterbau GmbH', 'Musterstadt', 'INVALID-SAMPLE-KEY-1', 'INVALID-SAMPLE-REGISTRATION-1', 'INVALID-SAMPLE-ACTIVATION-1', '2023-09-15 10:00:00', 1, 1, 1, '2024-03-05 09:30:00', 'Beispieldaten'),
 ('5a0d7c4e-0000-4000-8000-000000000002', 1002, 'Musterbau GmbH', 'Musterstadt', 'INVALID-SAMPLE-KEY-2', 'INVALID-SAMPLE-REGISTRATION-2', 'INVALID-SAMPLE-ACTIVATION-2', '2023-09-15 10:05:00', 1, 1, 2, '2024-03-05 09:35:00', 'Beispieldaten');

INSERT INTO staCDProduktion (IDCDProduktion, IDProduktgruppe, Bezeichnung, InhaltLink, InhaltDatei, InhaltExt, Erstelldatum, LetztesStichdatum, Stichdatum, nAktiv) VALUES
 ('CD-STR-2023-09', 'PG-STRASSE', 'Straßenwesen Stand 09/2023', '\Inhalt_STR_2023-09.pdf', 'Inhalt_STR_2023-09.pdf', 'pdf', '2023-08-25 00:00:00', '2023-03-01 00:00:00', '2023-09-01 00:00:00', 0),
 ('CD-STR-2024-03', 'PG-STRASSE', 'Straßenwesen Stand 03/2024', '\Inhalt_STR_2024-03.pdf', 'Inhalt_STR_2024-03.pdf', 'pdf', '2024-02-20 00:00:00', '2023-09-01 00:00:00', '2024-03-01 00:00:00', 0),
 ('CD-EIS-2024-03', 'PG-EISENBAHN', 'Eisenbahnwesen Stand 03/2024', '\Inhalt_EIS_2024-03.pdf', 'Inhalt_EIS_2024-03.pdf', 'pdf', '2024-02-20 00:00:00', '2023-09-01 00:00:00', '2024-03-01 00:00:00', 0);

-- Product group Straßenwesen: headings on three levels, documents (IDArt 4) below them.
INSERT INTO staProduktgruppenstruktur (IDProduktgruppenStruktur, IDProduktgruppe, KK, UU, RR, NUMMER, NUMMERAlt, IDArt, Titel, GBTitel, Ausgabedatum, Ausserkraftdatum) VALUES
 ('ST-1',       'PG-STRASSE', 1, NULL, NULL, '1',       'I',       1, 'Allgemeines',             'General',      '2019-01-15 00:00:00', NULL),
 ('ST-1.1',     'PG-STRASSE', 1, 1, NULL,    '1.1',     'I.2',     2, 'Grundlagen',              'Basics',       '2019-01-15 00:00:00', NULL),
 ('ST-1.1.1',   'PG-STRASSE', 1, 1, 1,       '1.1.1',   'I.2.1',   3, 'Produktgruppenzuteilung', NULL,           '2019-01-15 00:00:00', NULL),
 ('ST-1.1.1.1', 'PG-STRASSE', 1, 1, 1,       '1.1.1.1', 'I.2.1.3', 4, 'Richtlinie Produktgruppenzuteilung', NULL, '2022-05-10 00:00:00', NULL),
 ('ST-1.1.1.2', 'PG-STRASSE', 1, 1, 1,       '1.1.1.2', 'I.2.1.4', 4, 'Merkblatt Prüfzeugnisse', NULL,           '2022-06-01 00:00:00', NULL),
 ('ST-1.1.1.3', 'PG-STRASSE', 1, 1, 1,       '1.1.1.3', 'I.2.1.1', 4, 'Hinweise zum Altverfahren', NULL,         '2021-03-10 00:00:00', '2024-02-01 00:00:00'),
 ('ST-1.1.2',   'PG-STRASSE', 1, 1, 2,       '1.1.2',   'I.2.2',   3, 'Zulassung - Anlagenart und Betriebsobjekt', NULL, '2019-01-15 00:00:00', NULL),
 ('ST-1.1.2.1', 'PG-STRASSE', 1, 1, 2,       '1.1.2.1', 'I.2.2.1', 4, 'Checkliste Zulassung', NULL,            '2022-09-12 00:00:00', NULL),
 ('ST-1.1.2.2', 'PG-STRASSE', 1, 1, 2,       '1.1.2.2', 'I.2.2.2', 4, 'Prüfbericht Musterbauteil', NULL,       '2023-05-05 00:00:00', NULL),
 ('ST-1.2',     'PG-STRASSE', 1, 2, NULL,    '1.2',     'I.3',     2, 'Qualifizierung',          'Qualification', '2019-01-15 00:00:00', NULL),
 ('ST-1.2.1',   'PG-STRASSE', 1, 2, 1,       '1.2.1',   'I.3.5',   4, 'Qualifizierungsrichtlinie', NULL,        '2021-10-01 00:00:00', NULL),
 ('ST-1.2.2',   'PG-STRASSE', 1, 2, 2,       '1.2.2',   'I.3.6',   3, 'Sonderregelungen',        NULL,           '2019-01-15 00:00:00', NULL),
 ('ST-1.2.2.1', 'PG-STRASSE', 1, 2, 2,       '1.2.2.1', 'I.3.6.1', 4, 'Sonderbauweisen',         NULL,           '2020-02-02 00:00:00', NULL);

-- Versions. 1.1.1.1: v1 replaced by v2 (v2 is new for 2024-03-01; it carries the links,
-- bookmarks and the .cdr bookmark). 1.1.1.2: changed. 1.1.1.3: withdrawn. 1.1.2.1: a .txt
-- document. 1.1.2.2: the .fgp document (the file is made by the program's DoEncrypt).
-- 1.2.1: v2 is issued after 2024-03-01, so that date shows v1 and today shows v2.
-- 1.2.2.1: hidden behind the exception entry of 1.2.2.
INSERT INTO staProduktVersionen (IDProduktVersion, IDProduktgruppenStruktur, Titel, GBTitel, Versionsnummer, NummerAlt, Ausgabedatum, Aenderungsdatum, ErsetztAm, IDErsetztDurch, Ausserkraftdatum, Ausserkraftzahl, Notifikationsnummer, Verbindlich, Verbindlichzahl, DateiLink, DateiDatei, DateiExt, DateiDatum, vorhanden, gechecked, nAktiv) VALUES
 ('PV-1.1.1.1-1', 'ST-1.1.1.1', 'Richtlinie Produktgruppenzuteilung', NULL, 1, 'I.2.1.3', '2022-05-10 00:00:00', NULL, '2023-11-20 00:00:00', 'PV-1.1.1.1-2', NULL, NULL, NULL, 1, 1, '\STR_1.1.1.1_v1.pdf', 'STR_1.1.1.1_v1.pdf', 'pdf', '2022-05-10 00:00:00', 1, 1, 0),
 ('PV-1.1.1.1-2', 'ST-1.1.1.1', 'Richtlinie Produktgruppenzuteilung', NULL, 2, 'I.2.1.3', '2023-11-20 00:00:00', NULL, NULL, NULL, NULL, NULL, '2023/0456/D', 1, 1, '\STR_1.1.1.1_v2.pdf', 'STR_1.1.1.1_v2.pdf', 'pdf', '2023-11-20 00:00:00', 1, 1, 0),
 ('PV-1.1.1.2-1', 'ST-1.1.1.2', 'Merkblatt Prüfzeugnisse', NULL, 1, 'I.2.1.4', '2022-06-01 00:00:00', '2024-01-15 00:00:00', NULL, NULL, NULL, NULL, NULL, 0, NULL, '\STR_1.1.1.2_v1.pdf', 'STR_1.1.1.2_v1.pdf', 'pdf', '2024-01-15 00:00:00', 1, 1, 0),
 ('PV-1.1.1.3-1', 'ST-1.1.1.3', 'Hinweise zum Altverfahren', NULL, 1, 'I.2.1.1', '2021-03-10 00:00:00', NULL, NULL, NULL, '2024-02-01 00:00:00', 1, NULL, 0, NULL, '\STR_1.1.1.3_v1.pdf', 'STR_1.1.1.3_v1.pdf', 'pdf', '2021-03-10 00:00:00', 1, 1, 0),
 ('PV-1.1.2.1-1', 'ST-1.1.2.1', 'Checkliste Zulassung', NULL, 1, 'I.2.2.1', '2022-09-12 00:00:00', NULL, NULL, NULL, NULL, NULL, NULL, 0, NULL, '\STR_1.1.2.1_Checkliste.txt', 'STR_1.1.2.1_Checkliste.txt', 'txt', '2022-09-12 00:00:00', 1, 1, 0),
 ('PV-1.1.2.2-1', 'ST-1.1.2.2', 'Prüfbericht Musterbauteil', NULL, 1, 'I.2.2.2', '2023-05-05 00:00:00', NULL, NULL, NULL, NULL, NULL, NULL, 0, NULL, '\STR_1.1.2.2_v1.fgp', 'STR_1.1.2.2_v1.fgp', 'fgp', '2023-05-05 00:00:00', 1, 1, 0),
 ('PV-1.2.1-1',   'ST-1.2.1',   'Qualifizierungsrichtlinie', NULL, 1, 'I.3.5', '2021-10-01 00:00:00', NULL, '2024-05-15 00:00:00', 'PV-1.2.1-2', NULL, NULL, NULL, 1, 1, '\STR_1.2.1_v1.pdf', 'STR_1.2.1_v1.pdf', 'pdf', '2021-10-01 00:00:00', 1, 1, 0),
 ('PV-1.2.1-2',   'ST-1.2.1',   'Qualifizierungsrichtlinie', NULL, 2, 'I.3.5', '2024-05-15 00:00:00', NULL, NULL, NULL, NULL, NULL, NULL, 1, 1, '\STR_1.2.1_v2.pdf', 'STR_1.2.1_v2.pdf', 'pdf', '2024-05-15 00:00:00', 1, 1, 0),
 ('PV-1.2.2.1-1', 'ST-1.2.2.1', 'Sonderbauweisen', NULL, 1, 'I.3.6.1', '2020-02-02 00:00:00', NULL, NULL, NULL, NULL, NULL, NULL, 0, NULL, '\STR_1.2.2.1_v1.pdf', 'STR_1.2.2.1_v1.pdf', 'pdf', '2020-02-02 00:00:00', 1, 1, 0);

INSERT INTO staProduktVersionenArtikel (IDProduktArtikel, IDProduktVersion, IDArtikel, Sortierung, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum) VALUES
 ('PA-1', 'PV-1.1.1.1-2', 'AN-1', 1, '\Anlage_1.1.1.1.pdf', 'Anlage_1.1.1.1.pdf', 'pdf', '2023-11-20 00:00:00', NULL);

-- The exception entry of heading 1.2.2 (changed for 2024-03-01); it hides 1.2.2.1.
INSERT INTO staProduktgruppenstrukturAusnahmen (IDProduktgruppenStrukturAusnahmen, IDProduktgruppenStruktur, IDProduktgruppe, KK, UU, RR, NUMMER, IDArt, Titel, BeschreibungRTF, Ausgabedatum, Aenderungsdatum, ErsetztAm, Ausserkraftdatum) VALUES
 ('AU-1.2.2-1', 'ST-1.2.2', 'PG-STRASSE', 1, 2, 2, '1.2.2', 5, 'Ausnahmeregelung Winterbau',
  '{\rtf1\ansi\ansicpg1252\deff0{\fonttbl{\f0\fswiss\fcharset0 Arial;}}{\colortbl ;\red255\green0\blue0;}\viewkind4\uc1\pard\lang1031\f0\fs20{\b Ausnahmeregelung Winterbau}\par\par Abweichend von Abschnitt 1.2.2 d\''fcrfen Sonderbauweisen zwischen November und M\''e4rz nur mit \cf1 Zustimmung der Pr\''fcfstelle\cf0  ausgef\''fchrt werden.\par\par Weitere Hinweise: http://www.verband.example/ausnahmen\par}',
  '2022-03-15 00:00:00', '2024-01-20 00:00:00', NULL, NULL);

-- Article groups (Arbeitspapiere) directly under the product group, and their articles:
-- AR-1 old, AR-2 new, AR-3 withdrawn for 2024-03-01.
INSERT INTO staProduktgruppenArtikelgruppen (IDArtikelgruppe, IDArtikelgruppeParent, Bezeichnung, Langtext, Sortierung, CD, nAktiv) VALUES
 ('AG-1', 'PG-STRASSE', 'Arbeitspapiere Erdbau', 'Arbeitspapiere zum Erdbau im Straßenbau', 1, 1, 0),
 ('AG-2', 'PG-STRASSE', 'Arbeitspapiere Asphaltbau', 'Arbeitspapiere zum Asphaltbau', 2, 1, 0);

INSERT INTO staProduktgruppenArtikelgruppenArtikel (IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Erstelldatum, Ausgabedatum, Ausserkraftdatum, Ausserkraftzahl, Notifikationsnummer, Verbindlich, Verbindlichzahl, Vergriffen, Ersetzt, ErsetztDurch, vorhanden, gechecked, nAktiv) VALUES
 ('AR-1', 'AG-1', 1, 'AP Erdbau Teil 1: Bodenverdichtung', 'Earthworks part 1: soil compaction', '\AP_Erdbau_1.pdf', 'AP_Erdbau_1.pdf', 'pdf', '2021-06-01 00:00:00', '2021-06-15 00:00:00', NULL, NULL, '2021/0123/D', 1, 1, 0, 0, NULL, 1, 1, 0),
 ('AR-2', 'AG-1', 2, 'AP Erdbau Teil 2: Frostschutzschichten', NULL, '\AP_Erdbau_2.pdf', 'AP_Erdbau_2.pdf', 'pdf', '2023-11-30 00:00:00', '2023-12-05 00:00:00', NULL, NULL, NULL, 0, NULL, 0, 0, NULL, 1, 1, 0),
 ('AR-3', 'AG-2', 1, 'AP Asphalt: Walzasphalt', NULL, '\AP_Asphalt_1.pdf', 'AP_Asphalt_1.pdf', 'pdf', '2019-03-20 00:00:00', '2019-04-01 00:00:00', '2024-02-10 00:00:00', 1, NULL, 0, NULL, 0, 0, NULL, 1, 1, 0);

INSERT INTO pubRENBEDORAktuellStrasse (IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum, vorhanden, gechecked, nAktiv) VALUES
 ('AS-1', 'AG-AKTUELL-STRASSE', 1, 'RENBEDOR-aktuell Straße 1/2024', NULL, '\Aktuell_Strasse_2024-1.pdf', 'Aktuell_Strasse_2024-1.pdf', 'pdf', '2024-01-25 00:00:00', NULL, 1, 1, 0),
 ('AS-2', 'AG-AKTUELL-STRASSE', 2, 'RENBEDOR-aktuell Straße 2/2023', NULL, '\Aktuell_Strasse_2023-2.pdf', 'Aktuell_Strasse_2023-2.pdf', 'pdf', '2023-07-20 00:00:00', NULL, 1, 1, 0);

INSERT INTO pubRENBEDORAktuellSchiene (IDArtikel, IDArtikelgruppe, Sortierung, Bezeichnung, BezeichnungGB, ArtikelLink, ArtikelDatei, ArtikelExt, Ausgabedatum, Ausserkraftdatum, vorhanden, gechecked, nAktiv) VALUES
 ('AB-1', 'AG-AKTUELL-SCHIENE', 1, 'RENBEDOR-aktuell Schiene 1/2024', NULL, '\Aktuell_Schiene_2024-1.pdf', 'Aktuell_Schiene_2024-1.pdf', 'pdf', '2024-02-05 00:00:00', NULL, 1, 1, 0),
 ('AB-2', 'AG-AKTUELL-SCHIENE', 2, 'RENBEDOR-aktuell Schiene 2/2023', NULL, '\Aktuell_Schiene_2023-2.pdf', 'Aktuell_Schiene_2023-2.pdf', 'pdf', '2023-08-10 00:00:00', NULL, 1, 1, 0);

-- Product group Eisenbahnwesen: three heading levels and 40 test reports, so that the full-text
-- search for "Regelwerk" finds more than 50 files.
INSERT INTO staProduktgruppenstruktur (IDProduktgruppenStruktur, IDProduktgruppe, KK, UU, RR, NUMMER, NUMMERAlt, IDArt, Titel, GBTitel, Ausgabedatum, Ausserkraftdatum) VALUES
 ('ST-E-1',     'PG-EISENBAHN', 1, NULL, NULL, '1',     NULL, 1, 'Eisenbahnwesen allgemein', NULL, '2019-01-15 00:00:00', NULL),
 ('ST-E-1.1',   'PG-EISENBAHN', 1, 1, NULL,    '1.1',   NULL, 2, 'Oberbau',                  NULL, '2019-01-15 00:00:00', NULL),
 ('ST-E-1.1.1', 'PG-EISENBAHN', 1, 1, 1,       '1.1.1', NULL, 3, 'Prüfberichte Oberbau',     NULL, '2019-01-15 00:00:00', NULL);

WITH RECURSIVE n(i) AS (SELECT 1 UNION ALL SELECT i + 1 FROM n WHERE i < 40)
INSERT INTO staProduktgruppenstruktur (IDProduktgruppenStruktur, IDProduktgruppe, KK, UU, RR, NUMMER, NUMMERAlt, IDArt, Titel, Ausgabedatum)
SELECT 'ST-E-1.1.1.' || printf('%02d', i), 'PG-EISENBAHN', 1, 1, 1, '1.1.1.' || printf('%02d', i), NULL, 4,
       'Prüfbericht Oberbau Nr. ' || printf('%02d', i), date('2022-01-01', '+' || (i * 7) || ' days') || ' 00:00:00'
FROM n;

WITH RECURSIVE n(i) AS (SELECT 1 UNION ALL SELECT i + 1 FROM n WHERE i < 40)
INSERT INTO staProduktVersionen (IDProduktVersion, IDProduktgruppenStruktur, Titel, Versionsnummer, Ausgabedatum, DateiLink, DateiDatei, DateiExt, DateiDatum, vorhanden, gechecked)
SELECT 'PV-E-1.1.1.' || printf('%02d', i) || '-1', 'ST-E-1.1.1.' || printf('%02d', i), 'Prüfbericht Oberbau Nr. ' || printf('%02d', i), 1,
       date('2022-01-01', '+' || (i * 7) || ' days') || ' 00:00:00',
       '\EIS_1.1.1.' || printf('%02d', i) || '_v1.pdf', 'EIS_1.1.1.' || printf('%02d', i) || '_v1.pdf', 'pdf',
       date('2022-01-01', '+' || (i * 7) || ' days') || ' 00:00:00', 1, 1
FROM n;
