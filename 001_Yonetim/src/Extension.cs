/*
 * Builds Entity Framework connection strings from values kept in the session: one for the central
 * SQL Server model and one for the local SQL Server Compact model. Both methods overwrite the
 * ConnectionString of the connection they receive and return that same object, which the context
 * constructors pass straight to their base class.
 */
using System;
using System.Data.Entity.Core.EntityClient;
using System.Data.SqlClient;

namespace Yonetim
{
    public static class Extension
    {
        /// <summary>
        /// Get Entity Connection ByUsing SessionMaganager
        /// </summary>
        public static EntityConnection GetEntityConnection(this EntityConnection source)
        {
            // Server and database are read when this runs, so a context built later picks up any
            // change to those settings.
            var server = SessionMaganager.Session.Instance.GetValue<string>(SessionMaganager.SettingValue.SqlServerName);
            var database = SessionMaganager.Session.Instance.GetValue<string>(SessionMaganager.SettingValue.SelectedDatabase);
            var provider = "System.Data.SqlClient";
            var providerBuilder = new SqlConnectionStringBuilder();
            providerBuilder.DataSource = server;
            providerBuilder.InitialCatalog = database;
            // Multiple active result sets let a second query, such as a lazy load, run while
            // another reader on the same connection is still open.
            providerBuilder.MultipleActiveResultSets = true;

            // Only the exact value "Sql" selects SQL login with the sa account and the stored
            // password; any other value uses Windows integrated security.
            bool sqlMi = SessionMaganager.Session.Instance.GetValue<string>(SessionMaganager.SettingValue.SecurityType) == "Sql";
            if (sqlMi)
            {
                providerBuilder.UserID = "sa";
                providerBuilder.Password = SessionMaganager.Session.Instance.GetValue<string>(SessionMaganager.SettingValue.SqlPassword);
                providerBuilder.IntegratedSecurity = false;
            }
            else
            {
                providerBuilder.IntegratedSecurity = true;
            }
            string providerConnectionString = providerBuilder.ToString();
            EntityConnectionStringBuilder entityBuilder = new EntityConnectionStringBuilder();
            entityBuilder.Provider = provider;
            entityBuilder.ProviderConnectionString = providerConnectionString;
            // These three embedded resources tie the connection to the MerkezKasaAlim model and
            // must exist under exactly these names.
            entityBuilder.Metadata = "res://*/MerkezData.MerkezKasaAlim.csdl|res://*/MerkezData.MerkezKasaAlim.ssdl|res://*/MerkezData.MerkezKasaAlim.msl";
            source.ConnectionString = entityBuilder.ToString();
            return source;
        }

        public static EntityConnection GetSqlCeEntityConnection(this EntityConnection source)
        {
            EntityConnectionStringBuilder entityBuilder = new EntityConnectionStringBuilder();
            entityBuilder.Provider = "System.Data.SqlServerCe.3.5";
            // For example, a stored path of C:\Data\Client.sdf yields the provider string Data
            // Source=C:\Data\Client.sdf.
            string path = String.Format(@"Data Source={0}", SessionMaganager.Session.Instance.GetValue<string>(SessionMaganager.SettingValue.DatabasePathCe));
            entityBuilder.ProviderConnectionString = path;
            entityBuilder.Metadata = "res://*/ClientData.KasaAlim.csdl|res://*/ClientData.KasaAlim.ssdl|res://*/ClientData.KasaAlim.msl";
            source.ConnectionString = entityBuilder.ToString();
            return source;
        }
    }
}
