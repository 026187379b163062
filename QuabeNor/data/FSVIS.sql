-- Schema of FSVIS.fgd: text of each page of each indexed file (IDArtikel as in FSVIG.fgd).
-- ID is an AutoNumber.
CREATE TABLE staArtikelInhaltSeiten (
    ID INTEGER PRIMARY KEY AUTOINCREMENT,
    IDArtikel TEXT COLLATE NOCASE,
    Seite INT,
    Inhalt TEXT COLLATE NOCASE
);
CREATE INDEX ixArtikelInhaltSeitenIDArtikel ON staArtikelInhaltSeiten (IDArtikel);
