using System;
using System.Collections.Generic;
using System.IO;

namespace Yonetim.SessionMaganager
{
    /// <summary>
    /// Keys of the session settings.
    /// </summary>
    public enum SettingValue
    {
        SqlServerName,
        SelectedDatabase,
        SecurityType,
        SqlPassword,
        DatabasePathCe
    }

    /// <summary>
    /// Settings of this run, kept in Session.ini under ApplicationStartupPath (one Key=Value a line,
    /// keys as in SettingValue). Read once on first use; SetValue writes the file back.
    /// </summary>
    public class Session
    {
        public static string ApplicationStartupPath { get; set; }

        private static Session _Instance;

        public static Session Instance
        {
            get
            {
                if (_Instance == null)
                    _Instance = new Session();
                return _Instance;
            }
        }

        private readonly Dictionary<SettingValue, string> _Degerler = new Dictionary<SettingValue, string>();

        private static string DosyaYolu
        {
            get { return Path.Combine(ApplicationStartupPath, "Session.ini"); }
        }

        private Session()
        {
            if (!File.Exists(DosyaYolu))
                return;
            foreach (string satir in File.ReadAllLines(DosyaYolu))
            {
                int i = satir.IndexOf('=');
                SettingValue anahtar;
                if (i > 0 && Enum.TryParse(satir.Substring(0, i).Trim(), out anahtar))
                    _Degerler[anahtar] = satir.Substring(i + 1).Trim();
            }
        }

        /// <summary>
        /// A key that is not set gives default(T), null for string.
        /// </summary>
        public T GetValue<T>(SettingValue anahtar)
        {
            string deger;
            if (!_Degerler.TryGetValue(anahtar, out deger))
                return default(T);
            return Converter.Conversion.Parse<T>(deger);
        }

        /// <summary>
        /// Sets the value and writes all values to Session.ini.
        /// </summary>
        public void SetValue(SettingValue anahtar, string deger)
        {
            _Degerler[anahtar] = deger;
            List<string> satirlar = new List<string>();
            foreach (var item in _Degerler)
                satirlar.Add(item.Key + "=" + item.Value);
            File.WriteAllLines(DosyaYolu, satirlar.ToArray());
        }
    }
}
