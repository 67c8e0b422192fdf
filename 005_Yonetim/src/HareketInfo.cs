/*
 * Holds one line of a document, a type byte and a decimal result; only Sonuc is written when
 * UstBilgiInfo saves its lines.
 */
namespace Yonetim
{
    public class HareketInfo
    {
        private byte _Tip;

        public byte Tip
        {
            get { return _Tip; }
            set { _Tip = value; }
        }

        private decimal _Sonuc;

        public decimal Sonuc
        {
            get { return _Sonuc; }
            set { _Sonuc = value; }
        }
    }
}
