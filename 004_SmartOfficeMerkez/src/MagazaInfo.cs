/*
 * Groups an entry's MagazaNo, MagazaAdi, a label flag and a YaziciYolu string with its lists of
 * registers and Terazi items. Scalar setters raise PropertyChanged only when the value differs.
 * The two list getters create an empty list on first read, so callers can add to Kasalar or
 * Teraziler without a null check. The list setters notify only when a different list object is
 * assigned.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;

namespace SmartOfficeMerkez
{
    [Serializable]
    public class MagazaInfo : INotifyPropertyChanged
    {
        private string _magazaNo;
        private string _magazaAdi;
        private bool _etiketBasildi;
        
        private List<Kasa> _kasalar;
        private List<Terazi> _teraziler;
        private string _yaziciYolu;

        #region INotifyPropertyChanged Member

        public event PropertyChangedEventHandler PropertyChanged;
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

        public string MagazaNo
        {
            get
            { return _magazaNo; }
            set
            {
                if (value != _magazaNo)
                {
                    _magazaNo = value;
                    this.OnPropertyChanged("MagazaNo");
                }
            }
        }
        public string MagazaAdi
        {
            get
            { return _magazaAdi; }
            set
            {
                if (value != _magazaAdi)
                {
                    _magazaAdi = value;
                    this.OnPropertyChanged("MagazaAdi");
                }
            }
        }
        public bool EtiketBasildi
        {
            get
            { return _etiketBasildi; }
            set
            {
                if (value != _etiketBasildi)
                {
                    _etiketBasildi = value;
                    this.OnPropertyChanged("EtiketBasildi");
                }
            }
        }

        public List<Kasa> Kasalar
        {
            get
            {
                // The first read stores a new empty list in the field. Later reads return that
                // same instance, so items added through it stay on this object.
                if (_kasalar == null)
                    _kasalar = new List<Kasa>();
                return _kasalar;
            }
            set
            {
                // Compares references, not contents. Adding or removing items through the getter
                // raises no PropertyChanged; only replacing the whole list does. Assigning null
                // clears the field, and the next read creates a fresh empty list.
                if (value != _kasalar)
                {
                    _kasalar = value;
                    this.OnPropertyChanged("Kasalar");
                }
            }
        }

        public List<Terazi> Teraziler
        {
            get
            {
                if (_teraziler == null)
                    _teraziler = new List<Terazi>();
                return _teraziler;
            }
            set
            {
                // Same reference rule as Kasalar: a notification fires only when a different list
                // object is assigned.
                if (value != _teraziler)
                {
                    _teraziler = value;
                    this.OnPropertyChanged("Teraziler");
                }
            }
        }
        public string YaziciYolu
        {
            get
            {
                return _yaziciYolu;
            }
            set
            {
                if (value != _yaziciYolu)
                {
                    _yaziciYolu = value;
                    this.OnPropertyChanged("YaziciYolu");
                }
            }
        }
    }
}
