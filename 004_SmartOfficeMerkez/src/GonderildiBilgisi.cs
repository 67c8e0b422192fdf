/*
 * Holds a status row: a Mesaj text and three flags. Each of these four raises PropertyChanged
 * under its own property name, but only when assigned a value that differs from the stored one, so
 * a bound view refreshes just that field. Assigning an equal value, including equal text to Mesaj,
 * stores nothing new and raises no event. MagazaAdi is the one plain property: it keeps the name
 * without any notification, so a bound view does not see later changes to it.
 */
using System.ComponentModel;

namespace SmartOfficeMerkez
{
    public class GonderildiBilgisi : INotifyPropertyChanged
    {
        private string _mesaj;
        
        private bool _kasayaBilgiGonderildi;
        private bool _teraziyeBilgiGonderildi;
        private bool _etiketBasildi;
        
        private string magazaAdi;

        public string MagazaAdi
        {
            get { return magazaAdi; }
            set { magazaAdi = value; }
        }

        #region INotifyPropertyChanged Member

        public event PropertyChangedEventHandler PropertyChanged;
        /// <summary>
        /// Raises the event only when a handler is attached; with no subscribers the call does
        /// nothing.
        /// </summary>
        protected void OnPropertyChanged(PropertyChangedEventArgs e)
        {
            if (PropertyChanged != null)
                PropertyChanged(this, e);
        }
        /// <summary>
        /// Wraps the name in new event args. The name must match the property name exactly, because
        /// data binding matches on that string.
        /// </summary>
        protected void OnPropertyChanged(string propertyName)
        {
            OnPropertyChanged(new PropertyChangedEventArgs(propertyName));
        }
        #endregion

        public string Mesaj
        {
            get
            { return _mesaj; }
            set
            {
                if (value != _mesaj)
                {
                    _mesaj = value;
                    this.OnPropertyChanged("Mesaj");
                }
            }
        }

        public bool KasayaBilgiGonderildi
        {
            get
            { return _kasayaBilgiGonderildi; }
            set
            {
                if (value != _kasayaBilgiGonderildi)
                {
                    _kasayaBilgiGonderildi = value;
                    this.OnPropertyChanged("KasayaBilgiGonderildi");
                }
            }
        }

        public bool TeraziyeBilgiGonderildi
        {
            get
            { return _teraziyeBilgiGonderildi; }
            set
            {
                if (value != _teraziyeBilgiGonderildi)
                {
                    _teraziyeBilgiGonderildi = value;
                    this.OnPropertyChanged("TeraziyeBilgiGonderildi");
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
    }
}
