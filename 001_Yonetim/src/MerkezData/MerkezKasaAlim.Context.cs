/*
 * Gives typed access to the central SQL Server database through one Entity Framework
 * ObjectContext. That database holds stores, their send flags, cashiers, definitions, report
 * headers and movement lines. The parameterless constructor takes server, database and login mode
 * from the session through GetEntityConnection, so those settings must be set first; the other two
 * constructors accept a ready connection string or connection. Entity sets are created on first
 * read and cached, and the AddTo methods queue new rows for the next SaveChanges.
 */
namespace Yonetim.MerkezData
{
    using System.Data.Entity.Core.Objects;
    using System.Data.Entity.Core.EntityClient;
    
    public class MerkezKasaAlimEntities : ObjectContext
    {
        /// <summary>
        /// The container name given here must match the one in the MerkezKasaAlim metadata that
        /// GetEntityConnection selects.
        /// </summary>
        public MerkezKasaAlimEntities()
            : base(Extension.GetEntityConnection(new EntityConnection()), "MerkezKasaAlimEntities")
        {
            this.ContextOptions.LazyLoadingEnabled = true;
        }
    
        public MerkezKasaAlimEntities(string connectionString)
            : base(connectionString, "MerkezKasaAlimEntities")
        {
            this.ContextOptions.LazyLoadingEnabled = true;
        }
    
        public MerkezKasaAlimEntities(EntityConnection connection)
            : base(connection, "MerkezKasaAlimEntities")
        {
            this.ContextOptions.LazyLoadingEnabled = true;
        }
    
        public ObjectSet<BilgiAlimi> BilgiAlimlari
        {
            get
            {
                if (_BilgiAlimlari == null)
                {
                    // Later reads return this same cached set; the string must match an entity set
                    // name in the model.
                    _BilgiAlimlari = base.CreateObjectSet<BilgiAlimi>("BilgiAlimlari");
                }
                return _BilgiAlimlari;
            }
        }
        private ObjectSet<BilgiAlimi> _BilgiAlimlari;
    
        public ObjectSet<Magaza> Magazalar
        {
            get
            {
                if (_Magazalar == null)
                {
                    _Magazalar = base.CreateObjectSet<Magaza>("Magazalar");
                }
                return _Magazalar;
            }
        }
        private ObjectSet<Magaza> _Magazalar;
    
        public ObjectSet<Kasiyer> Kasiyerler
        {
            get
            {
                if (_Kasiyerler == null)
                {
                    // Kasiyer here resolves to the central type in the MerkezData namespace, not
                    // the client type of the same name; the two have different columns, for
                    // example only this one has MagazaID.
                    _Kasiyerler = base.CreateObjectSet<Kasiyer>("Kasiyerler");
                }
                return _Kasiyerler;
            }
        }
        private ObjectSet<Kasiyer> _Kasiyerler;
    
        public ObjectSet<Tanim> Tanimlar
        {
            get
            {
                if (_Tanimlar == null)
                {
                    _Tanimlar = base.CreateObjectSet<Tanim>("Tanimlar");
                }
                return _Tanimlar;
            }
        }
        private ObjectSet<Tanim> _Tanimlar;
    
        public ObjectSet<UstBilgi> UstBilgiler
        {
            get
            {
                if (_UstBilgiler == null)
                {
                    _UstBilgiler = base.CreateObjectSet<UstBilgi>("UstBilgiler");
                }
                return _UstBilgiler;
            }
        }
        private ObjectSet<UstBilgi> _UstBilgiler;
    
        public ObjectSet<Hareket> Hareketler
        {
            get
            {
                if (_Hareketler == null)
                {
                    _Hareketler = base.CreateObjectSet<Hareket>("Hareketler");
                }
                return _Hareketler;
            }
        }
        private ObjectSet<Hareket> _Hareketler;
    
        public void AddToBilgiAlimlari(BilgiAlimi bilgiAlimi)
        {
            // Queued in the Added state; the row is written only when SaveChanges is called on
            // this context.
            base.AddObject("BilgiAlimlari", bilgiAlimi);
        }
    
        public void AddToMagazalar(Magaza magaza)
        {
            base.AddObject("Magazalar", magaza);
        }
    
        public void AddToKasiyerler(Kasiyer kasiyer)
        {
            base.AddObject("Kasiyerler", kasiyer);
        }
    
        public void AddToTanimlar(Tanim tanim)
        {
            base.AddObject("Tanimlar", tanim);
        }
    
        public void AddToUstBilgiler(UstBilgi ustBilgi)
        {
            base.AddObject("UstBilgiler", ustBilgi);
        }
    
        public void AddToHareketler(Hareket hareket)
        {
            base.AddObject("Hareketler", hareket);
        }
    }
}
