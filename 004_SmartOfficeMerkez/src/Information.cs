/*
 * Names five settings indexed 0 through 4, stored in one byte.
 */
namespace SmartOfficeMerkez
{
    public enum Information : byte
    {
        SunucuAdi=0,
        DatabaseName=1,
        OturumAcmaSekli=2,
        KullaniciAdi=3,
        Sifre=4
        
    }
}
