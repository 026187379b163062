-- Licences of the "server" folder (LAN server data), applied after the update data: licence 1
-- changed, licence 2 missing (the LAN update deletes it from the offline copy), licence 3 new
-- (a network licence). All keys are invalid.
UPDATE staLizenzen SET Freischaltung = 'INVALID-SAMPLE-ACTIVATION-1B', FreischaltungAm = '2024-04-02 08:00:00', Aenderung = '2024-04-02 08:00:00' WHERE IDLizenzen = '5a0d7c4e-0000-4000-8000-000000000001';
DELETE FROM staLizenzen WHERE IDLizenzen = '5a0d7c4e-0000-4000-8000-000000000002';
INSERT INTO staLizenzen (IDLizenzen, Lizenznummer, Name, Ort, Lizenzkey, Registrierung, Freischaltung, FreischaltungAm, IDLizenztyp, IDLizenzart, IDINTProduktgruppe, Aenderung, AenderungVon) VALUES
 ('5a0d7c4e-0000-4000-8000-000000000003', 1003, 'Musterbau GmbH', 'Musterstadt', 'INVALID-SAMPLE-KEY-3', 'INVALID-SAMPLE-REGISTRATION-3', 'INVALID-SAMPLE-ACTIVATION-3', '2024-04-02 08:10:00', 2, 3, 2, '2024-04-02 08:10:00', 'Beispieldaten');
