/*
 * Describes one Terazi entry by the TeraziAdi, TeraziYolu, YardimciProgram and IpNo strings. Each
 * setter raises PropertyChanged under its property name when the new value differs from the stored
 * one. Equals counts two instances as equal when their TeraziAdi strings match, and ignores the
 * other three fields.
 */
using System;
using System.ComponentModel;

namespace SmartOfficeMerkez
{
    [Serializable]
    public class Terazi : INotifyPropertyChanged
    {
        private string _teraziAdi;
        private string _teraziYolu;
        private string _yardimciProgram;
        private string _ipNo;

        #region INotifyPropertyChanged Member

        public event PropertyChangedEventHandler PropertyChanged;
        /// <summary>
        /// Does nothing when no handler is attached.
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

        public string TeraziAdi
        {
            get
            { return _teraziAdi; }
            set
            {
                if (value != _teraziAdi)
                {
                    _teraziAdi = value;
                    this.OnPropertyChanged("TeraziAdi");
                }
            }
        }

        public string TeraziYolu
        {
            get
            { return _teraziYolu; }
            set
            {
                if (value != _teraziYolu)
                {
                    _teraziYolu = value;
                    this.OnPropertyChanged("TeraziYolu");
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

        public string IpNo
        {
            get
            { return _ipNo; }
            set
            {
                // IpNo is kept as plain text; the setter stores whatever string it gets, without
                // parsing or checking its format.
                if (value != _ipNo)
                {
                    _ipNo = value;
                    this.OnPropertyChanged("IpNo");
                }
            }
        }

        /// <summary>
        /// Matches on TeraziAdi alone, using ordinal string comparison. Null and non-Terazi
        /// arguments return false, and two instances with null names are equal.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;

            Terazi item = obj as Terazi;

            if (item == null)
                return false;

            // Example: TeraziAdi "T1" with TeraziYolu "a" equals TeraziAdi "T1" with TeraziYolu
            // "b", so List<Terazi>.Contains given either one finds the other.
            if (item.TeraziAdi == this.TeraziAdi)
                return true;
            return false;

        }

        public override int GetHashCode()
        {
            return base.GetHashCode();
        }
    }
}
