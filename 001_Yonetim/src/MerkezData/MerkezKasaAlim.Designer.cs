using System;
using System.Data.Objects.DataClasses;
using System.Runtime.Serialization;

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
