-- Yonetim's central tables (database "Yonetim"), as the MerkezData model maps them.
CREATE TABLE Magazalar (
    ID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    No nvarchar(100) NOT NULL,
    Aciklama nvarchar(100) NOT NULL
);
CREATE TABLE BilgiAlimlari (
    MagazaID int NOT NULL PRIMARY KEY,
    BilgiGonderilsinmi bit NOT NULL
);
CREATE TABLE Kasiyerler (
    ID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Aciklama nvarchar(100) NOT NULL,
    MagazaID int NOT NULL
);
CREATE TABLE Tanimlar (
    ID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    Tip tinyint NOT NULL,
    Aciklama nvarchar(100) NOT NULL
);
CREATE TABLE UstBilgiler (
    ID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    KasiyerID int NOT NULL,
    KasaNo int NOT NULL,
    MagazaID int NOT NULL,
    EvrakTarihi datetime NOT NULL,
    FisSayisi int NOT NULL,
    Aciklama nvarchar(100) NOT NULL,
    ZRaporToplami float NOT NULL,
    FaturaToplami float NOT NULL,
    KrediPosToplami float NOT NULL,
    NakitToplami float NOT NULL,
    GiderToplami float NOT NULL,
    KasaFarki float NOT NULL
);
CREATE TABLE Hareketler (
    ID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    EvrakID int NOT NULL,
    EvrakTarihi datetime NOT NULL,
    Sonuc float NOT NULL,
    TanimID int NOT NULL
);
