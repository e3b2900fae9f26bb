-- The tables and columns that the library reads and writes.
CREATE TABLE IF NOT EXISTS buchvorgang (
    Typ VARCHAR(10) NOT NULL,
    Nummer INT NOT NULL,
    KundNr INT NULL,
    Zustellzeit VARCHAR(50) NULL,
    ZustellzeitBestaetigt VARCHAR(50) NULL,
    `System` VARCHAR(50) NULL,
    PRIMARY KEY (Typ, Nummer)
);
CREATE TABLE IF NOT EXISTS `buchvorgang-artikel` (
    Id INT AUTO_INCREMENT PRIMARY KEY,
    Typ VARCHAR(10) NOT NULL,
    Nummer INT NOT NULL,
    ArtNr INT NULL,
    Bezeichnung VARCHAR(255) NULL,
    Stk DECIMAL(12,3) NULL,
    Preis DECIMAL(12,2) NULL,
    MwSt DECIMAL(5,2) NULL,
    Referenz VARCHAR(50) NULL
);
CREATE TABLE IF NOT EXISTS grartikel (
    ArtNr INT PRIMARY KEY,
    Bezeichnung VARCHAR(255) NULL,
    EAN VARCHAR(50) NULL,
    Barcode VARCHAR(50) NULL,
    herstellernr INT NULL,
    Preis DECIMAL(12,2) NULL
);
CREATE TABLE IF NOT EXISTS lieferantenadressen (
    idnr INT PRIMARY KEY,
    Firma VARCHAR(255) NULL
);
CREATE TABLE IF NOT EXISTS ofadressen (
    idnr INT PRIMARY KEY,
    Name VARCHAR(255) NULL,
    Adresse VARCHAR(255) NULL,
    PLZ VARCHAR(20) NULL,
    Ort VARCHAR(255) NULL
);
CREATE TABLE IF NOT EXISTS ofmitarbeiter (
    idnr INT PRIMARY KEY,
    Name VARCHAR(255) NULL
);
CREATE TABLE IF NOT EXISTS vars (
    Name VARCHAR(100) PRIMARY KEY,
    Wert TEXT NULL
);
