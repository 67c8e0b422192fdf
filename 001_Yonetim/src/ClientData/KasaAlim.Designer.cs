using System;
using System.Data.Entity.Core.Objects.DataClasses;
using System.Runtime.Serialization;

namespace Yonetim.ClientData
{
    [EdmEntityTypeAttribute(NamespaceName="KasaAlimModel", Name="Hareket")]
    [Serializable()]
    [DataContractAttribute(IsReference=true)]
    public class Hareket : EntityObject
    {
        public static Hareket CreateHareket(global::System.DateTime evrakTarihi, global::System.Double sonuc, global::System.Int32 id, global::System.Int32 tanimID)
        {
            Hareket hareket = new Hareket();
            hareket.EvrakTarihi = evrakTarihi;
            hareket.Sonuc = sonuc;
            hareket.ID = id;
            hareket.TanimID = tanimID;
            return hareket;
        }
        #region Primitive Properties
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=true)]
        [DataMemberAttribute()]
        public Nullable<global::System.Int32> EvrakID
        {
            get
            {
                return _EvrakID;
            }
            set
            {
                this.ReportPropertyChanging("EvrakID");
                _EvrakID = StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("EvrakID");
            }
        }
        private Nullable<global::System.Int32> _EvrakID;
    
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.DateTime EvrakTarihi
        {
            get
            {
                return _EvrakTarihi;
            }
            set
            {
                this.ReportPropertyChanging("EvrakTarihi");
                _EvrakTarihi = StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("EvrakTarihi");
            }
        }
        private global::System.DateTime _EvrakTarihi;
    
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.Double Sonuc
        {
            get
            {
                return _Sonuc;
            }
            set
            {
                this.ReportPropertyChanging("Sonuc");
                _Sonuc = StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("Sonuc");
            }
        }
        private global::System.Double _Sonuc;
    
        [EdmScalarPropertyAttribute(EntityKeyProperty=true, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.Int32 ID
        {
            get
            {
                return _ID;
            }
            set
            {
                if (_ID != value)
                {
                    this.ReportPropertyChanging("ID");
                    _ID = StructuralObject.SetValidValue(value);
                    this.ReportPropertyChanged("ID");
                }
            }
        }
        private global::System.Int32 _ID;
    
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.Int32 TanimID
        {
            get
            {
                return _TanimID;
            }
            set
            {
                this.ReportPropertyChanging("TanimID");
                _TanimID = StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("TanimID");
            }
        }
        private global::System.Int32 _TanimID;
        #endregion
    
    }
}
namespace Yonetim.ClientData
{
    [EdmEntityTypeAttribute(NamespaceName="KasaAlimModel", Name="Kasiyer")]
    [Serializable()]
    [DataContractAttribute(IsReference=true)]
    public class Kasiyer : EntityObject
    {
        public static Kasiyer CreateKasiyer(global::System.String aciklama, global::System.Int32 id)
        {
            Kasiyer kasiyer = new Kasiyer();
            kasiyer.Aciklama = aciklama;
            kasiyer.ID = id;
            return kasiyer;
        }
        #region Primitive Properties
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.String Aciklama
        {
            get
            {
                return _Aciklama;
            }
            set
            {
                this.ReportPropertyChanging("Aciklama");
                _Aciklama = StructuralObject.SetValidValue(value, false);
                this.ReportPropertyChanged("Aciklama");
            }
        }
        private global::System.String _Aciklama;
    
        [EdmScalarPropertyAttribute(EntityKeyProperty=true, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.Int32 ID
        {
            get
            {
                return _ID;
            }
            set
            {
                if (_ID != value)
                {
                    this.ReportPropertyChanging("ID");
                    _ID = StructuralObject.SetValidValue(value);
                    this.ReportPropertyChanged("ID");
                }
            }
        }
        private global::System.Int32 _ID;
        #endregion
    
    }
}
namespace Yonetim.ClientData
{
    [EdmEntityTypeAttribute(NamespaceName="KasaAlimModel", Name="Tanim")]
    [Serializable()]
    [DataContractAttribute(IsReference=true)]
    public class Tanim : EntityObject
    {
        public static Tanim CreateTanim(global::System.Byte tip, global::System.String aciklama, global::System.Int32 id)
        {
            Tanim tanim = new Tanim();
            tanim.Tip = tip;
            tanim.Aciklama = aciklama;
            tanim.ID = id;
            return tanim;
        }
        #region Primitive Properties
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.Byte Tip
        {
            get
            {
                return _Tip;
            }
            set
            {
                this.ReportPropertyChanging("Tip");
                _Tip = StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("Tip");
            }
        }
        private global::System.Byte _Tip;
    
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.String Aciklama
        {
            get
            {
                return _Aciklama;
            }
            set
            {
                this.ReportPropertyChanging("Aciklama");
                _Aciklama = StructuralObject.SetValidValue(value, false);
                this.ReportPropertyChanged("Aciklama");
            }
        }
        private global::System.String _Aciklama;
    
        [EdmScalarPropertyAttribute(EntityKeyProperty=true, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.Int32 ID
        {
            get
            {
                return _ID;
            }
            set
            {
                if (_ID != value)
                {
                    this.ReportPropertyChanging("ID");
                    _ID = StructuralObject.SetValidValue(value);
                    this.ReportPropertyChanged("ID");
                }
            }
        }
        private global::System.Int32 _ID;
        #endregion
    
    }
}
namespace Yonetim.ClientData
{
    [EdmEntityTypeAttribute(NamespaceName="KasaAlimModel", Name="UstBilgi")]
    [Serializable()]
    [DataContractAttribute(IsReference=true)]
    public class UstBilgi : EntityObject
    {
        public static UstBilgi CreateUstBilgi(global::System.Int32 kasiyerID, global::System.Int32 kasaNo, global::System.DateTime evrakTarihi, global::System.Int32 fisSayisi, global::System.String aciklama, global::System.Double zRaporToplam, global::System.Double faturaToplam, global::System.Double krediPosToplam, global::System.Double nakitToplam, global::System.Double giderToplam, global::System.Double kasaFarki, global::System.Int32 id, global::System.Boolean gonderildi)
        {
            UstBilgi ustBilgi = new UstBilgi();
            ustBilgi.KasiyerID = kasiyerID;
            ustBilgi.KasaNo = kasaNo;
            ustBilgi.EvrakTarihi = evrakTarihi;
            ustBilgi.FisSayisi = fisSayisi;
            ustBilgi.Aciklama = aciklama;
            ustBilgi.ZRaporToplam = zRaporToplam;
            ustBilgi.FaturaToplam = faturaToplam;
            ustBilgi.KrediPosToplam = krediPosToplam;
            ustBilgi.NakitToplam = nakitToplam;
            ustBilgi.GiderToplam = giderToplam;
            ustBilgi.KasaFarki = kasaFarki;
            ustBilgi.ID = id;
            ustBilgi.Gonderildi = gonderildi;
            return ustBilgi;
        }
        #region Primitive Properties
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.Int32 KasiyerID
        {
            get
            {
                return _KasiyerID;
            }
            set
            {
                this.ReportPropertyChanging("KasiyerID");
                _KasiyerID = StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("KasiyerID");
            }
        }
        private global::System.Int32 _KasiyerID;
    
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.Int32 KasaNo
        {
            get
            {
                return _KasaNo;
            }
            set
            {
                this.ReportPropertyChanging("KasaNo");
                _KasaNo = StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("KasaNo");
            }
        }
        private global::System.Int32 _KasaNo;
    
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.DateTime EvrakTarihi
        {
            get
            {
                return _EvrakTarihi;
            }
            set
            {
                this.ReportPropertyChanging("EvrakTarihi");
                _EvrakTarihi = StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("EvrakTarihi");
            }
        }
        private global::System.DateTime _EvrakTarihi;
    
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.Int32 FisSayisi
        {
            get
            {
                return _FisSayisi;
            }
            set
            {
                this.ReportPropertyChanging("FisSayisi");
                _FisSayisi = StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("FisSayisi");
            }
        }
        private global::System.Int32 _FisSayisi;
    
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.String Aciklama
        {
            get
            {
                return _Aciklama;
            }
            set
            {
                this.ReportPropertyChanging("Aciklama");
                _Aciklama = StructuralObject.SetValidValue(value, false);
                this.ReportPropertyChanged("Aciklama");
            }
        }
        private global::System.String _Aciklama;
    
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.Double ZRaporToplam
        {
            get
            {
                return _ZRaporToplam;
            }
            set
            {
                this.ReportPropertyChanging("ZRaporToplam");
                _ZRaporToplam = StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("ZRaporToplam");
            }
        }
        private global::System.Double _ZRaporToplam;
    
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.Double FaturaToplam
        {
            get
            {
                return _FaturaToplam;
            }
            set
            {
                this.ReportPropertyChanging("FaturaToplam");
                _FaturaToplam = StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("FaturaToplam");
            }
        }
        private global::System.Double _FaturaToplam;
    
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.Double KrediPosToplam
        {
            get
            {
                return _KrediPosToplam;
            }
            set
            {
                this.ReportPropertyChanging("KrediPosToplam");
                _KrediPosToplam = StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("KrediPosToplam");
            }
        }
        private global::System.Double _KrediPosToplam;
    
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.Double NakitToplam
        {
            get
            {
                return _NakitToplam;
            }
            set
            {
                this.ReportPropertyChanging("NakitToplam");
                _NakitToplam = StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("NakitToplam");
            }
        }
        private global::System.Double _NakitToplam;
    
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.Double GiderToplam
        {
            get
            {
                return _GiderToplam;
            }
            set
            {
                this.ReportPropertyChanging("GiderToplam");
                _GiderToplam = StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("GiderToplam");
            }
        }
        private global::System.Double _GiderToplam;
    
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.Double KasaFarki
        {
            get
            {
                return _KasaFarki;
            }
            set
            {
                this.ReportPropertyChanging("KasaFarki");
                _KasaFarki = StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("KasaFarki");
            }
        }
        private global::System.Double _KasaFarki;
    
        [EdmScalarPropertyAttribute(EntityKeyProperty=true, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.Int32 ID
        {
            get
            {
                return _ID;
            }
            set
            {
                if (_ID != value)
                {
                    this.ReportPropertyChanging("ID");
                    _ID = StructuralObject.SetValidValue(value);
                    this.ReportPropertyChanged("ID");
                }
            }
        }
        private global::System.Int32 _ID;
    
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.Boolean Gonderildi
        {
            get
            {
                return _Gonderildi;
            }
            set
            {
                this.ReportPropertyChanging("Gonderildi");
                _Gonderildi = StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("Gonderildi");
            }
        }
        private global::System.Boolean _Gonderildi;
    
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=true)]
        [DataMemberAttribute()]
        public Nullable<global::System.Double> IptalEdilenFisMiktari
        {
            get
            {
                return _IptalEdilenFisMiktari;
            }
            set
            {
                this.ReportPropertyChanging("IptalEdilenFisMiktari");
                _IptalEdilenFisMiktari = StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("IptalEdilenFisMiktari");
            }
        }
        private Nullable<global::System.Double> _IptalEdilenFisMiktari;
        #endregion
    
    }
}
