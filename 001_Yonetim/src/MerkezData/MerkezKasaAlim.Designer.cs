using System;
using System.Data.Entity.Core.Objects.DataClasses;
using System.Runtime.Serialization;

// Entity types are mapped by their Edm attributes (both models live in this assembly).
[assembly: EdmSchemaAttribute()]

namespace Yonetim.MerkezData
{
    [EdmEntityTypeAttribute(NamespaceName="MerkezKasaAlimModel", Name="BilgiAlimi")]
    [Serializable()]
    [DataContractAttribute(IsReference=true)]
    public class BilgiAlimi : EntityObject
    {
        public static BilgiAlimi CreateBilgiAlimi(global::System.Int32 magazaID, global::System.Boolean bilgiGonderilsinmi)
        {
            BilgiAlimi bilgiAlimi = new BilgiAlimi();
            bilgiAlimi.MagazaID = magazaID;
            bilgiAlimi.BilgiGonderilsinmi = bilgiGonderilsinmi;
            return bilgiAlimi;
        }
        #region Primitive Properties
        [EdmScalarPropertyAttribute(EntityKeyProperty=true, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.Int32 MagazaID
        {
            get
            {
                return _MagazaID;
            }
            set
            {
                if (_MagazaID != value)
                {
                    this.ReportPropertyChanging("MagazaID");
                    _MagazaID = StructuralObject.SetValidValue(value);
                    this.ReportPropertyChanged("MagazaID");
                }
            }
        }
        private global::System.Int32 _MagazaID;
    
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.Boolean BilgiGonderilsinmi
        {
            get
            {
                return _BilgiGonderilsinmi;
            }
            set
            {
                this.ReportPropertyChanging("BilgiGonderilsinmi");
                _BilgiGonderilsinmi = StructuralObject.SetValidValue(value);
                this.ReportPropertyChanged("BilgiGonderilsinmi");
            }
        }
        private global::System.Boolean _BilgiGonderilsinmi;
        #endregion
    
    }
}
namespace Yonetim.MerkezData
{
    [EdmEntityTypeAttribute(NamespaceName="MerkezKasaAlimModel", Name="Hareket")]
    [Serializable()]
    [DataContractAttribute(IsReference=true)]
    public class Hareket : EntityObject
    {
        public static Hareket CreateHareket(global::System.Int32 id, global::System.Int32 evrakID, global::System.DateTime evrakTarihi, global::System.Double sonuc, global::System.Int32 tanimID)
        {
            Hareket hareket = new Hareket();
            hareket.ID = id;
            hareket.EvrakID = evrakID;
            hareket.EvrakTarihi = evrakTarihi;
            hareket.Sonuc = sonuc;
            hareket.TanimID = tanimID;
            return hareket;
        }
        #region Primitive Properties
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
        public global::System.Int32 EvrakID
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
        private global::System.Int32 _EvrakID;
    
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
namespace Yonetim.MerkezData
{
    /// <summary>
    /// A store; cashiers, cash reports and send flags refer to it by ID.
    /// </summary>
    [EdmEntityTypeAttribute(NamespaceName="MerkezKasaAlimModel", Name="Magaza")]
    [Serializable()]
    [DataContractAttribute(IsReference=true)]
    public class Magaza : EntityObject
    {
        #region Primitive Properties
        [EdmScalarPropertyAttribute(EntityKeyProperty=true, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.Int32 ID
        {
            get { return _ID; }
            set { if (_ID != value) { this.ReportPropertyChanging("ID"); _ID = StructuralObject.SetValidValue(value); this.ReportPropertyChanged("ID"); } }
        }
        private global::System.Int32 _ID;
    
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.String No
        {
            get { return _No; }
            set { this.ReportPropertyChanging("No"); _No = StructuralObject.SetValidValue(value, false); this.ReportPropertyChanged("No"); }
        }
        private global::System.String _No;
    
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.String Aciklama
        {
            get { return _Aciklama; }
            set { this.ReportPropertyChanging("Aciklama"); _Aciklama = StructuralObject.SetValidValue(value, false); this.ReportPropertyChanged("Aciklama"); }
        }
        private global::System.String _Aciklama;
        #endregion
    
    }
}
namespace Yonetim.MerkezData
{
    /// <summary>
    /// A cashier of one store.
    /// </summary>
    [EdmEntityTypeAttribute(NamespaceName="MerkezKasaAlimModel", Name="Kasiyer")]
    [Serializable()]
    [DataContractAttribute(IsReference=true)]
    public class Kasiyer : EntityObject
    {
        #region Primitive Properties
        [EdmScalarPropertyAttribute(EntityKeyProperty=true, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.Int32 ID
        {
            get { return _ID; }
            set { if (_ID != value) { this.ReportPropertyChanging("ID"); _ID = StructuralObject.SetValidValue(value); this.ReportPropertyChanged("ID"); } }
        }
        private global::System.Int32 _ID;
    
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.String Aciklama
        {
            get { return _Aciklama; }
            set { this.ReportPropertyChanging("Aciklama"); _Aciklama = StructuralObject.SetValidValue(value, false); this.ReportPropertyChanged("Aciklama"); }
        }
        private global::System.String _Aciklama;
    
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.Int32 MagazaID
        {
            get { return _MagazaID; }
            set { this.ReportPropertyChanging("MagazaID"); _MagazaID = StructuralObject.SetValidValue(value); this.ReportPropertyChanged("MagazaID"); }
        }
        private global::System.Int32 _MagazaID;
        #endregion
    
    }
}
namespace Yonetim.MerkezData
{
    /// <summary>
    /// A definition of one document type (Tip).
    /// </summary>
    [EdmEntityTypeAttribute(NamespaceName="MerkezKasaAlimModel", Name="Tanim")]
    [Serializable()]
    [DataContractAttribute(IsReference=true)]
    public class Tanim : EntityObject
    {
        #region Primitive Properties
        [EdmScalarPropertyAttribute(EntityKeyProperty=true, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.Int32 ID
        {
            get { return _ID; }
            set { if (_ID != value) { this.ReportPropertyChanging("ID"); _ID = StructuralObject.SetValidValue(value); this.ReportPropertyChanged("ID"); } }
        }
        private global::System.Int32 _ID;
    
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.Byte Tip
        {
            get { return _Tip; }
            set { this.ReportPropertyChanging("Tip"); _Tip = StructuralObject.SetValidValue(value); this.ReportPropertyChanged("Tip"); }
        }
        private global::System.Byte _Tip;
    
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.String Aciklama
        {
            get { return _Aciklama; }
            set { this.ReportPropertyChanging("Aciklama"); _Aciklama = StructuralObject.SetValidValue(value, false); this.ReportPropertyChanged("Aciklama"); }
        }
        private global::System.String _Aciklama;
        #endregion
    
    }
}
namespace Yonetim.MerkezData
{
    /// <summary>
    /// Header of a daily cash report; its lines are the Hareket rows whose EvrakID is its ID.
    /// </summary>
    [EdmEntityTypeAttribute(NamespaceName="MerkezKasaAlimModel", Name="UstBilgi")]
    [Serializable()]
    [DataContractAttribute(IsReference=true)]
    public class UstBilgi : EntityObject
    {
        #region Primitive Properties
        [EdmScalarPropertyAttribute(EntityKeyProperty=true, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.Int32 ID
        {
            get { return _ID; }
            set { if (_ID != value) { this.ReportPropertyChanging("ID"); _ID = StructuralObject.SetValidValue(value); this.ReportPropertyChanged("ID"); } }
        }
        private global::System.Int32 _ID;
    
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.Int32 KasiyerID
        {
            get { return _KasiyerID; }
            set { this.ReportPropertyChanging("KasiyerID"); _KasiyerID = StructuralObject.SetValidValue(value); this.ReportPropertyChanged("KasiyerID"); }
        }
        private global::System.Int32 _KasiyerID;
    
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.Int32 KasaNo
        {
            get { return _KasaNo; }
            set { this.ReportPropertyChanging("KasaNo"); _KasaNo = StructuralObject.SetValidValue(value); this.ReportPropertyChanged("KasaNo"); }
        }
        private global::System.Int32 _KasaNo;
    
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.Int32 MagazaID
        {
            get { return _MagazaID; }
            set { this.ReportPropertyChanging("MagazaID"); _MagazaID = StructuralObject.SetValidValue(value); this.ReportPropertyChanged("MagazaID"); }
        }
        private global::System.Int32 _MagazaID;
    
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.DateTime EvrakTarihi
        {
            get { return _EvrakTarihi; }
            set { this.ReportPropertyChanging("EvrakTarihi"); _EvrakTarihi = StructuralObject.SetValidValue(value); this.ReportPropertyChanged("EvrakTarihi"); }
        }
        private global::System.DateTime _EvrakTarihi;
    
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.Int32 FisSayisi
        {
            get { return _FisSayisi; }
            set { this.ReportPropertyChanging("FisSayisi"); _FisSayisi = StructuralObject.SetValidValue(value); this.ReportPropertyChanged("FisSayisi"); }
        }
        private global::System.Int32 _FisSayisi;
    
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.String Aciklama
        {
            get { return _Aciklama; }
            set { this.ReportPropertyChanging("Aciklama"); _Aciklama = StructuralObject.SetValidValue(value, false); this.ReportPropertyChanged("Aciklama"); }
        }
        private global::System.String _Aciklama;
    
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.Double ZRaporToplami
        {
            get { return _ZRaporToplami; }
            set { this.ReportPropertyChanging("ZRaporToplami"); _ZRaporToplami = StructuralObject.SetValidValue(value); this.ReportPropertyChanged("ZRaporToplami"); }
        }
        private global::System.Double _ZRaporToplami;
    
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.Double FaturaToplami
        {
            get { return _FaturaToplami; }
            set { this.ReportPropertyChanging("FaturaToplami"); _FaturaToplami = StructuralObject.SetValidValue(value); this.ReportPropertyChanged("FaturaToplami"); }
        }
        private global::System.Double _FaturaToplami;
    
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.Double KrediPosToplami
        {
            get { return _KrediPosToplami; }
            set { this.ReportPropertyChanging("KrediPosToplami"); _KrediPosToplami = StructuralObject.SetValidValue(value); this.ReportPropertyChanged("KrediPosToplami"); }
        }
        private global::System.Double _KrediPosToplami;
    
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.Double NakitToplami
        {
            get { return _NakitToplami; }
            set { this.ReportPropertyChanging("NakitToplami"); _NakitToplami = StructuralObject.SetValidValue(value); this.ReportPropertyChanged("NakitToplami"); }
        }
        private global::System.Double _NakitToplami;
    
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.Double GiderToplami
        {
            get { return _GiderToplami; }
            set { this.ReportPropertyChanging("GiderToplami"); _GiderToplami = StructuralObject.SetValidValue(value); this.ReportPropertyChanged("GiderToplami"); }
        }
        private global::System.Double _GiderToplami;
    
        [EdmScalarPropertyAttribute(EntityKeyProperty=false, IsNullable=false)]
        [DataMemberAttribute()]
        public global::System.Double KasaFarki
        {
            get { return _KasaFarki; }
            set { this.ReportPropertyChanging("KasaFarki"); _KasaFarki = StructuralObject.SetValidValue(value); this.ReportPropertyChanged("KasaFarki"); }
        }
        private global::System.Double _KasaFarki;
        #endregion
    
    }
}
