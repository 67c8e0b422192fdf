-- Transfer database (Settings.ini): one row per store that head office marks for an update.
-- KasaBilgiGonder / TeraziyeBilgiGonder = 0: registers / scales still to be sent; TumBilgi: send everything;
-- Durum: the last send's message.
CREATE TABLE AKTARIM (
    MagazaNo nvarchar(10) NOT NULL PRIMARY KEY,
    KasaBilgiGonder bit NOT NULL DEFAULT 0,
    TeraziyeBilgiGonder bit NOT NULL DEFAULT 0,
    TumBilgi bit NOT NULL DEFAULT 0,
    EtiketBasildi bit NOT NULL DEFAULT 0,
    Tarih datetime NULL,
    Durum nvarchar(250) NULL
)
GO
