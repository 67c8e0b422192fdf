/*
 * Describes one register by KasaAdi, KasaNo and three further strings, and raises PropertyChanged
 * under the property's name whenever a setter receives a different value. Identity is the name
 * alone: Equals treats two instances with the same KasaAdi as equal whatever their other fields
 * hold, and GetHashCode follows the same name, so list lookups and hash sets agree.
 */
using System;
using System.ComponentModel;

namespace SmartOfficeMerkez
{
    [Serializable]
    public class Kasa : INotifyPropertyChanged
    {
        private string _kasaAdi;
        private string _kasaNo;
        private string _mesajYolu;
        private string _dosyaYolu;
        private string _yardimciProgram;

        #region INotifyPropertyChanged Member

        public event PropertyChangedEventHandler PropertyChanged;
        /// <summary>
        /// Skips raising when nobody is subscribed; any handlers run synchronously on the thread
        /// that called the setter.
        /// </summary>
        protected void OnPropertyChanged(PropertyChangedEventArgs e)
        {
            if (PropertyChanged != null)
                PropertyChanged(this, e);
        }
        protected void OnPropertyChanged(string propertyName)
        {
            OnPropertyChanged(new PropertyChangedEventArgs(propertyName));
        }
        #endregion

        // Değerler

        public string KasaAdi
        {
            get
            { return _kasaAdi; }
            set
            {
                // String comparison is by value, so reassigning the same name text raises no
                // event.
                if (value != _kasaAdi)
                {
                    _kasaAdi = value;
                    this.OnPropertyChanged("KasaAdi");
                }
            }
        }

        public string KasaNo
        {
            get
            { return _kasaNo; }
            set
            {
                if (value != _kasaNo)
                {
                    _kasaNo = value;
                    this.OnPropertyChanged("KasaNo");
                }
            }
        }

        public string MesajYolu
        {
            get
            { return _mesajYolu; }
            set
            {
                if (value != _mesajYolu)
                {
                    _mesajYolu = value;
                    this.OnPropertyChanged("MesajYolu");
                }
            }
        }

        public string DosyaYolu
        {
            get
            { return _dosyaYolu; }
            set
            {
                if (value != _dosyaYolu)
                {
                    _dosyaYolu = value;
                    this.OnPropertyChanged("DosyaYolu");
                }
            }
        }

        public string YardimciProgram
        {
            get
            { return _yardimciProgram; }
            set
            {
                if (value != _yardimciProgram)
                {
                    _yardimciProgram = value;
                    this.OnPropertyChanged("YardimciProgram");
                }
            }
        }

        /// <summary>
        /// Compares only KasaAdi, using ordinal string equality. Two registers whose names are both
        /// null count as equal, and a null or non-Kasa argument returns false.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;

            Kasa item = obj as Kasa;

            if (item == null)
                return false;

            // Example: KasaAdi "K1" with KasaNo "1" equals KasaAdi "K1" with KasaNo "2", so
            // List<Kasa>.Contains or Remove given either one matches the other.
            if (item.KasaAdi == this.KasaAdi)
                return true;
            return false;

        }

        /// <summary>
        /// The hash comes from the name, as Equals does, so equal registers hash alike.
        /// </summary>
        public override int GetHashCode()
        {
            return KasaAdi == null ? 0 : KasaAdi.GetHashCode();
        }
    }
}
