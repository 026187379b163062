-- Sample page index of FSVIS.fgd: the text of each page of each file. The build script writes
-- each sample PDF from these rows (one PDF page per row), so the page search finds what the
-- page shows. Every file contains "Regelwerk" (more than 50 files: the "more than 50" case);
-- "Frostschutz" is in three files of Straßenwesen (PV-1.1.1.1-2 pages 2 and 3, AR-2, AS-1).
INSERT INTO staArtikelInhaltSeiten (IDArtikel, Seite, Inhalt) VALUES
 ('PV-1.1.1.1-1', 1, 'Richtlinie Produktgruppenzuteilung, Ausgabe 05/2022. Dieses Regelwerk ordnet Bauprodukte den Produktgruppen zu.'),
 ('PV-1.1.1.1-2', 1, 'Richtlinie Produktgruppenzuteilung, Ausgabe 11/2023. 1 Anwendungsbereich. Dieses Regelwerk ordnet Bauprodukte den Produktgruppen zu. Verweise: Internetseite des Verbandes, Anhang auf Seite 3, Zeichnung 0101.'),
 ('PV-1.1.1.1-2', 2, '2 Zuteilung. Bauprodukte für Frostschutzschichten und Tragschichten werden der Produktgruppe Erdbau zugeteilt. Die Zuteilung bestätigt die Prüfstelle.'),
 ('PV-1.1.1.1-2', 3, 'Anhang. Tabelle der Produktgruppen mit Beispielen: Frostschutz, Asphalt, Beton, Stahl.'),
 ('PV-1.1.1.2-1', 1, 'Merkblatt Prüfzeugnisse, Ausgabe 06/2022, geändert 01/2024. Regelwerk für Prüfzeugnisse.'),
 ('PV-1.1.1.2-1', 2, 'Ein Prüfzeugnis ist fünf Jahre gültig.'),
 ('PV-1.1.1.3-1', 1, 'Hinweise zum Altverfahren. Dieses Regelwerk ist seit 02/2024 außer Kraft.'),
 ('PV-1.1.2.1-1', 1, 'Checkliste Zulassung. Regelwerk: Antrag, Nachweise, Prüfbericht, Zulassungsbescheid.'),
 ('PV-1.1.2.2-1', 1, 'Prüfbericht Musterbauteil. Regelwerk: Prüfung eines Musterbauteils.'),
 ('PV-1.1.2.2-1', 2, 'Ergebnis: Das Musterbauteil erfüllt die Anforderungen.'),
 ('PV-1.2.1-1',   1, 'Qualifizierungsrichtlinie, Ausgabe 10/2021. Regelwerk zur Qualifizierung von Prüfstellen.'),
 ('PV-1.2.1-2',   1, 'Qualifizierungsrichtlinie, Ausgabe 05/2024. Regelwerk zur Qualifizierung und Überwachung von Prüfstellen.'),
 ('PV-1.2.2.1-1', 1, 'Sonderbauweisen. Regelwerk für Sonderbauweisen.'),
 ('AN-1', 1, 'Anlage zur Richtlinie Produktgruppenzuteilung: Formblatt zum Regelwerk.'),
 ('AR-1', 1, 'Arbeitspapier Erdbau Teil 1: Bodenverdichtung. Regelwerk zur Verdichtungsprüfung.'),
 ('AR-2', 1, 'Arbeitspapier Erdbau Teil 2: Frostschutzschichten. Regelwerk für den Einbau von Frostschutzschichten.'),
 ('AR-3', 1, 'Arbeitspapier Asphalt: Walzasphalt. Dieses Regelwerk ist zurückgezogen.'),
 ('AS-1', 1, 'RENBEDOR-aktuell Straße 1/2024. Neues im Regelwerk: Frostschutz im Winterbau.'),
 ('AS-2', 1, 'RENBEDOR-aktuell Straße 2/2023. Neues im Regelwerk.'),
 ('AB-1', 1, 'RENBEDOR-aktuell Schiene 1/2024. Neues im Regelwerk für Schienenwege.'),
 ('AB-2', 1, 'RENBEDOR-aktuell Schiene 2/2023. Neues im Regelwerk.'),
 ('CD-STR-2023-09', 1, 'Inhaltsverzeichnis Straßenwesen Stand 09/2023. Regelwerk.'),
 ('CD-STR-2024-03', 1, 'Inhaltsverzeichnis Straßenwesen Stand 03/2024. Regelwerk.'),
 ('CD-EIS-2024-03', 1, 'Inhaltsverzeichnis Eisenbahnwesen Stand 03/2024. Regelwerk.');

WITH RECURSIVE n(i) AS (SELECT 1 UNION ALL SELECT i + 1 FROM n WHERE i < 40)
INSERT INTO staArtikelInhaltSeiten (IDArtikel, Seite, Inhalt)
SELECT 'PV-E-1.1.1.' || printf('%02d', i) || '-1', 1,
       'Prüfbericht Oberbau Nr. ' || printf('%02d', i) || '. Regelwerk Oberbau: Prüfung von Schienen und Schwellen.'
FROM n;
