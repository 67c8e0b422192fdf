-- SmartOffice's own tables in the ERP database.
-- Log of each receive/send: islem_tipi 0 = received from head office, 1 = sent to registers, 2 = sent to scales.
CREATE TABLE SMARTOFFICE_AKTARIM_BILGISI (
    ID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    tarih datetime NOT NULL,
    depo_no int NOT NULL,
    kayit_sayisi int NOT NULL,
    islem_tipi int NOT NULL
)
GO
-- Items a store can order daily: veren = 1 lists the item in the first grid of the order form.
CREATE TABLE SMARTOFFICE_URUNLER (
    stokkod nvarchar(25) NOT NULL PRIMARY KEY,
    stokadi nvarchar(50) NULL,
    veren int NOT NULL DEFAULT 1
)
GO
-- The stores' daily orders.
CREATE TABLE SMARTOFFICE_SIPARIS (
    ID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    tarih datetime NOT NULL,
    depo int NOT NULL,
    stokkod nvarchar(25) NOT NULL,
    miktar decimal(18,3) NOT NULL,
    envanter decimal(18,3) NOT NULL DEFAULT 0
)
GO
