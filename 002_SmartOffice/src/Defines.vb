''' <summary>
''' Declares two enumerations with explicit values: EvrakTipi, backed by Integer with members 0
''' through 6, and Information, backed by Byte with members 0 through 11.
''' </summary>
Public Enum EvrakTipi As Integer
    BayiSiparis = 0
    SubeSiparis = 1
    BayiIadeSiparis = 2
    DepoSevkIade = 3

    AlisIrsaliyesi = 4
    AlisIadeIrsaliyesi = 5
    SatisIrsaliyesi = 6
End Enum

Public Enum Information As Byte
    CariKodu = 0
    CariAdi = 1
    CariSatisFk = 2
    KaynakDepo = 3
    HedefDepo = 4
    FirmaSrmMerkez = 5
    FirmaSrmMerkezIsmi = 6
    SubeSrmMerkez = 7
    SubeSrmMerkezIsmi = 8
    FirmaSeri = 9
    SubeSeri = 10
    MerkezDepo = 11
End Enum
