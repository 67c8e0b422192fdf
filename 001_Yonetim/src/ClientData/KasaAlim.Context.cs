/*
 * Gives typed access to the local SQL Server Compact store of cashiers, definitions, report
 * headers and their movement lines through one Entity Framework ObjectContext. Each entity set is
 * created on first read and then reused from its backing field. Each AddTo method queues a new
 * entity under the same set name, to be written when SaveChanges runs. The parameterless
 * constructor builds its connection from session settings, so those settings must be loaded before
 * it is called.
 */
namespace Yonetim.ClientData
{
    using System.Data.Entity.Core.EntityClient;
    using System.Data.Entity.Core.Objects.DataClasses;
    using System.Data.Entity.Core.Objects;
    
    public class KasaAlimEntities : ObjectContext
    {
        /// <summary>
        /// Reads the database file path from the session when the context is built;
        /// GetSqlCeEntityConnection supplies both the connection string and the model metadata.
        /// </summary>
        public KasaAlimEntities()
            : base(Extension.GetSqlCeEntityConnection(new EntityConnection()), "KasaAlimEntities")
        {
            // All three constructors set this the same way, so the behaviour does not depend on
            // how the context was built.
            this.ContextOptions.LazyLoadingEnabled = true;
        }
    
        public KasaAlimEntities(string connectionString)
            : base(connectionString, "KasaAlimEntities")
        {
            this.ContextOptions.LazyLoadingEnabled = true;
        }
    
        public KasaAlimEntities(EntityConnection connection)
            : base(connection, "KasaAlimEntities")
        {
            this.ContextOptions.LazyLoadingEnabled = true;
        }
    
        public ObjectSet<Kasiyer> Kasiyerler
        {
            get
            {
                if (_Kasiyerler == null)
                {
                    // The name must match an entity set in the container named in the constructor;
                    // a mismatch fails only at run time, on first access.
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
    
        public void AddToKasiyerler(Kasiyer kasiyer)
        {
            // Adds the entity in the Added state; nothing reaches the database until SaveChanges.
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
