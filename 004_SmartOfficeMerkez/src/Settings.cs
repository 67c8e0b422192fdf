using System;
using System.Collections.Generic;
using System.IO;

namespace SmartOfficeMerkez
{
    /// <summary>
    /// Reads Settings.ini in the startup folder. Each line is "Key;value": the transfer database
    /// keys (DataSource, Database, Authentication, UserID, Password) and the ERP connection keys,
    /// named after the members of Information.
    /// </summary>
    public class Settings
    {
        private static Settings _instance;
        private Dictionary<string, string> allValue;

        public static Settings Instance
        {
            get
            {
                if (_instance == null)
                    _instance = new Settings();
                return _instance;
            }
        }

        public string _Path
        {
            get { return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Settings.ini"); }
        }

        private string Oku(string key)
        {
            if (allValue == null)
            {
                allValue = new Dictionary<string, string>();
                if (File.Exists(_Path))
                    foreach (string line in File.ReadAllLines(_Path))
                    {
                        string[] lSplit = line.Split(';');
                        if (lSplit.Length > 1)
                            allValue[lSplit[0]] = lSplit[1];
                    }
            }
            string value;
            return allValue.TryGetValue(key, out value) ? value : string.Empty;
        }

        public string GetValue(Information info)
        {
            return Oku(info.ToString());
        }

        /// <summary>
        /// The transfer database (AKTARIM). Empty when Settings.ini is missing.
        /// </summary>
        public string GetKasaSqlCon()
        {
            if (!File.Exists(_Path))
                return string.Empty;
            return BaglantiCumlesi(Oku("DataSource"), Oku("Database"), Oku("Authentication"), Oku("UserID"), Oku("Password"));
        }

        /// <summary>
        /// The ERP database, from the Information keys.
        /// </summary>
        public string GetSqlCon()
        {
            return BaglantiCumlesi(GetValue(Information.SunucuAdi), GetValue(Information.DatabaseName), GetValue(Information.OturumAcmaSekli), GetValue(Information.KullaniciAdi), GetValue(Information.Sifre));
        }

        private static string BaglantiCumlesi(string server, string database, string type, string user, string password)
        {
            if (type == "Sql")
                return string.Format("Data Source={0};Initial Catalog={1};User ID={2};password={3}", server, database, user, password);
            return string.Format("Data Source={0};Initial Catalog={1};Integrated Security=True", server, database);
        }
    }
}
