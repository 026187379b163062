-- Schema of FSVIG.fgd: full text of each indexed file, one or more rows per IDArtikel.
-- IDArtikel is the ID of the row that owns the file: IDProduktVersion, IDArtikel of an article,
-- a RENBEDOR-aktuell entry or a version attachment, or IDCDProduktion. ID is an AutoNumber.
CREATE TABLE staArtikelInhalt (
    ID INTEGER PRIMARY KEY AUTOINCREMENT,
    IDArtikel TEXT COLLATE NOCASE,
    Inhalt TEXT COLLATE NOCASE
);
CREATE INDEX ixArtikelInhaltIDArtikel ON staArtikelInhalt (IDArtikel);
