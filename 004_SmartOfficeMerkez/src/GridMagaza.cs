/*
 * Holds one grid row of a Sec flag with MagazaNo and MagazaAdi text. These are plain properties
 * that raise no change notifications, so assigning them in code does not refresh a bound grid.
 */
namespace SmartOfficeMerkez
{
    public class GridMagaza
    {
        private bool sec;

        public bool Sec
        {
            get { return sec; }
            set { sec = value; }
        }
        private string magazaNo;

        public string MagazaNo
        {
            get { return magazaNo; }
            set { magazaNo = value; }
        }
        private string magazaAdi;

        public string MagazaAdi
        {
            get { return magazaAdi; }
            set { magazaAdi = value; }
        }

        public GridMagaza() { }
    }
}
