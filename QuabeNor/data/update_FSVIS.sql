-- Page index of the update data ("CD" and "server" folders): pages of the new files, and the
-- pages of the changed files replaced.
DELETE FROM staArtikelInhaltSeiten WHERE IDArtikel IN ('PV-1.1.1.2-1', 'AR-1', 'AB-1');
INSERT INTO staArtikelInhaltSeiten (IDArtikel, Seite, Inhalt) VALUES
 ('PV-1.1.1.2-1', 1, 'Merkblatt Prüfzeugnisse, Ausgabe 06/2022, geändert 07/2024. Regelwerk für Prüfzeugnisse.'),
 ('PV-1.1.1.2-1', 2, 'Ein Prüfzeugnis ist fünf Jahre gültig. Neu: digitale Prüfzeugnisse.'),
 ('PV-1.1.2.3-1',   1, 'Merkblatt Lärmschutzwände, Ausgabe 06/2024. Regelwerk für Lärmschutzwände an Straßen.'),
 ('AN-2', 1, 'Anlage zum Merkblatt Lärmschutzwände: Prüfprotokoll zum Regelwerk.'),
 ('AR-1', 1, 'Arbeitspapier Erdbau Teil 1: Bodenverdichtung, 2. Auflage. Regelwerk zur Verdichtungsprüfung.'),
 ('AR-4', 1, 'Arbeitspapier Asphalt: Gussasphalt. Regelwerk für Gussasphalt.'),
 ('AS-3', 1, 'RENBEDOR-aktuell Straße 2/2024. Neues im Regelwerk: Lärmschutz.'),
 ('AB-1', 1, 'RENBEDOR-aktuell Schiene 1/2024, korrigierte Fassung. Neues im Regelwerk für Schienenwege.'),
 ('CD-STR-2024-09', 1, 'Inhaltsverzeichnis Straßenwesen Stand 09/2024. Regelwerk.');
