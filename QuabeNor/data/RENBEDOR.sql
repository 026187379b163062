-- Schema of RENBEDOR.fgd (catalogue, licences, software versions) as an SQLite database.
-- Column types as the OleDb stand-in (stubs/OleDb/OleDbConnection.vb) maps Jet's: DATETIME gives
-- DateTime (stored as 'yyyy-MM-dd HH:mm:ss'), BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0 a Boolean (Jet Yes/No, 0 or
-- 1), INT an Int32 (Jet Long Integer), DOUBLE a Double, TEXT COLLATE NOCASE text and memo (Jet
-- compares text without case). IDs are text, as the code passes and filters them as strings; only
-- the IDINT*, IDArt, IDLizenz*, Lizenznummer and number columns are numbers. Every table has a
-- primary key, which the command builder needs for its UPDATE and DELETE.

CREATE TABLE vgProduktgruppe (
    IDProduktgruppe TEXT COLLATE NOCASE PRIMARY KEY,
    IDINTProduktgruppe INT,
    Bezeichnung TEXT COLLATE NOCASE,
    Langtext TEXT COLLATE NOCASE,
    Sortierung INT,
    CD BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    Intern BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    nAktiv BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0
);

CREATE TABLE staLizenzen (
    IDLizenzen TEXT COLLATE NOCASE PRIMARY KEY,
    Lizenznummer INT,
    Name TEXT COLLATE NOCASE,
    Ort TEXT COLLATE NOCASE,
    Lizenzkey TEXT COLLATE NOCASE,
    Registrierung TEXT COLLATE NOCASE,
    Freischaltung TEXT COLLATE NOCASE,
    FreischaltungAm DATETIME,
    IDLizenztyp INT,
    IDLizenzart INT,
    IDINTProduktgruppe INT,
    Aenderung DATETIME,
    AenderungVon TEXT COLLATE NOCASE
);

CREATE TABLE vgSoftwareClient (
    IDSoftwareClient INT PRIMARY KEY,
    Version DOUBLE
);

CREATE TABLE vgSoftwareServer (
    IDSoftwareServer INT PRIMARY KEY,
    Version DOUBLE
);

CREATE TABLE staCDProduktion (
    IDCDProduktion TEXT COLLATE NOCASE PRIMARY KEY,
    IDProduktgruppe TEXT COLLATE NOCASE,
    Bezeichnung TEXT COLLATE NOCASE,
    InhaltLink TEXT COLLATE NOCASE,
    InhaltDatei TEXT COLLATE NOCASE,
    InhaltExt TEXT COLLATE NOCASE,
    Erstelldatum DATETIME,
    LetztesStichdatum DATETIME,
    Stichdatum DATETIME,
    nAktiv BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0
);

-- IDArt: 1, 2, 3 = heading of level 1, 2, 3; 4 = document (shown through its newest version).
CREATE TABLE staProduktgruppenstruktur (
    IDProduktgruppenStruktur TEXT COLLATE NOCASE PRIMARY KEY,
    IDProduktgruppe TEXT COLLATE NOCASE,
    KK INT,
    UU INT,
    RR INT,
    NUMMER TEXT COLLATE NOCASE,
    NUMMERAlt TEXT COLLATE NOCASE,
    IDArt INT,
    Titel TEXT COLLATE NOCASE,
    GBTitel TEXT COLLATE NOCASE,
    Ausgabedatum DATETIME,
    Ausserkraftdatum DATETIME,
    nAnzeigen BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    nAktiv BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0
);

-- Exception entries: they stand in the contents in place of their structure row's sub-entries.
CREATE TABLE staProduktgruppenstrukturAusnahmen (
    IDProduktgruppenStrukturAusnahmen TEXT COLLATE NOCASE PRIMARY KEY,
    IDProduktgruppenStruktur TEXT COLLATE NOCASE,
    IDProduktgruppe TEXT COLLATE NOCASE,
    KK INT,
    UU INT,
    RR INT,
    NUMMER TEXT COLLATE NOCASE,
    IDArt INT,
    Titel TEXT COLLATE NOCASE,
    BeschreibungRTF TEXT COLLATE NOCASE,
    Ausgabedatum DATETIME,
    Aenderungsdatum DATETIME,
    ErsetztAm DATETIME,
    Ausserkraftdatum DATETIME,
    nAnzeigen BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    nAktiv BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0
);

-- *Link columns hold the file name with a leading backslash (the online update writes to
-- strSYSDBPfad & Link); *Datei columns hold the bare file name (opening and the CD/LAN copy).
CREATE TABLE staProduktVersionen (
    IDProduktVersion TEXT COLLATE NOCASE PRIMARY KEY,
    IDProduktgruppenStruktur TEXT COLLATE NOCASE,
    Titel TEXT COLLATE NOCASE,
    GBTitel TEXT COLLATE NOCASE,
    Versionsnummer INT,
    NummerAlt TEXT COLLATE NOCASE,
    Ausgabedatum DATETIME,
    Aenderungsdatum DATETIME,
    ErsetztAm DATETIME,
    IDErsetztDurch TEXT COLLATE NOCASE,
    Ausserkraftdatum DATETIME,
    Ausserkraftzahl INT,
    Notifikationsnummer TEXT COLLATE NOCASE,
    Verbindlich BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    Verbindlichzahl INT,
    DateiLink TEXT COLLATE NOCASE,
    DateiDatei TEXT COLLATE NOCASE,
    DateiExt TEXT COLLATE NOCASE,
    DateiDatum DATETIME,
    vorhanden BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    gechecked BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    nAktiv BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0
);

CREATE TABLE staProduktVersionenArtikel (
    IDProduktArtikel TEXT COLLATE NOCASE PRIMARY KEY,
    IDProduktVersion TEXT COLLATE NOCASE,
    IDArtikel TEXT COLLATE NOCASE,
    Sortierung INT,
    ArtikelLink TEXT COLLATE NOCASE,
    ArtikelDatei TEXT COLLATE NOCASE,
    ArtikelExt TEXT COLLATE NOCASE,
    Ausgabedatum DATETIME,
    Ausserkraftdatum DATETIME
);

-- Article groups hang under a product group: IDArtikelgruppeParent = IDProduktgruppe.
CREATE TABLE staProduktgruppenArtikelgruppen (
    IDArtikelgruppe TEXT COLLATE NOCASE PRIMARY KEY,
    IDArtikelgruppeParent TEXT COLLATE NOCASE,
    Bezeichnung TEXT COLLATE NOCASE,
    Langtext TEXT COLLATE NOCASE,
    Sortierung INT,
    CD BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    nAktiv BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0
);

CREATE TABLE staProduktgruppenArtikelgruppenArtikel (
    IDArtikel TEXT COLLATE NOCASE PRIMARY KEY,
    IDArtikelgruppe TEXT COLLATE NOCASE,
    Sortierung INT,
    Bezeichnung TEXT COLLATE NOCASE,
    BezeichnungGB TEXT COLLATE NOCASE,
    ArtikelLink TEXT COLLATE NOCASE,
    ArtikelDatei TEXT COLLATE NOCASE,
    ArtikelExt TEXT COLLATE NOCASE,
    Erstelldatum DATETIME,
    Ausgabedatum DATETIME,
    Ausserkraftdatum DATETIME,
    Ausserkraftzahl INT,
    Notifikationsnummer TEXT COLLATE NOCASE,
    Verbindlich BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    Verbindlichzahl INT,
    Vergriffen BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    Ersetzt BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    ErsetztDurch TEXT COLLATE NOCASE,
    vorhanden BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    gechecked BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    nAktiv BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0
);

CREATE TABLE pubRENBEDORAktuellStrasse (
    IDArtikel TEXT COLLATE NOCASE PRIMARY KEY,
    IDArtikelgruppe TEXT COLLATE NOCASE,
    Sortierung INT,
    Bezeichnung TEXT COLLATE NOCASE,
    BezeichnungGB TEXT COLLATE NOCASE,
    ArtikelLink TEXT COLLATE NOCASE,
    ArtikelDatei TEXT COLLATE NOCASE,
    ArtikelExt TEXT COLLATE NOCASE,
    Ausgabedatum DATETIME,
    Ausserkraftdatum DATETIME,
    vorhanden BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    gechecked BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    nAktiv BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0
);

CREATE TABLE pubRENBEDORAktuellSchiene (
    IDArtikel TEXT COLLATE NOCASE PRIMARY KEY,
    IDArtikelgruppe TEXT COLLATE NOCASE,
    Sortierung INT,
    Bezeichnung TEXT COLLATE NOCASE,
    BezeichnungGB TEXT COLLATE NOCASE,
    ArtikelLink TEXT COLLATE NOCASE,
    ArtikelDatei TEXT COLLATE NOCASE,
    ArtikelExt TEXT COLLATE NOCASE,
    Ausgabedatum DATETIME,
    Ausserkraftdatum DATETIME,
    vorhanden BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    gechecked BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0,
    nAktiv BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0
);
