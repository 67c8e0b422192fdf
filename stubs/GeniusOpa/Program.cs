// Stand-in for Genius OPA (geniusopa.exe), the Genius POS transfer program, which cannot be had.
// Started as `geniusopa.exe /I:<file>.INI`; the INI holds one section ([Gn:StockCards],
// [Gn:Customers], [Gn:DetailedSales], ...) with FileName= and TransferMode=.
// TransferMode 2 sends the GTF file to the registers: the file is checked (signature line) and its
// records counted. TransferMode 1 takes data from the registers: the GTF file is written, with its
// signature line and the records found in the POS folder (POS\<file name> beside this program; a
// stand-in register has none unless put there). Each run adds a line to AKTARIM.LOG beside the INI.
using System;
using System.IO;
using System.Linq;
using System.Text;

static class Program
{
    static string Yerel(string yol) => yol.Trim().Replace('\\', Path.DirectorySeparatorChar);

    static int Main(string[] args)
    {
        string ini = args.Where(a => a.StartsWith("/I:", StringComparison.OrdinalIgnoreCase)).Select(a => Yerel(a.Substring(3))).FirstOrDefault();
        if (ini == null || !File.Exists(ini)) { Console.Error.WriteLine("INI bulunamadi: " + ini); return 2; }
        string[] satirlar = File.ReadAllLines(ini, Encoding.Default);
        string bolum = satirlar.FirstOrDefault(s => s.Trim().StartsWith("["))?.Trim() ?? "";
        string Deger(string ad) => satirlar.Select(s => s.Split(new[] { '=' }, 2)).Where(p => p.Length == 2 && p[0].Trim().Equals(ad, StringComparison.OrdinalIgnoreCase)).Select(p => p[1].Trim()).FirstOrDefault() ?? "";
        string dosya = Yerel(Deger("FileName"));
        string mod = Deger("TransferMode");
        string sonuc;
        try
        {
            if (mod == "1")
            {
                string kaynak = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "POS", Path.GetFileName(dosya));
                string[] kayitlar = File.Exists(kaynak) ? File.ReadAllLines(kaynak, Encoding.Default) : new string[0];
                File.WriteAllLines(dosya, new[] { "<SIGNATURE=" + bolum.Trim('[', ']').Replace("Gn:", "GND").ToUpperInvariant() + ".GDF><VERSION=220001>" }.Concat(kayitlar), Encoding.Default);
                sonuc = kayitlar.Length + " kayit alindi";
            }
            else
            {
                string[] gtf = File.ReadAllLines(dosya, Encoding.Default);
                if (gtf.Length == 0 || !gtf[0].StartsWith("<SIGNATURE=")) throw new InvalidDataException(dosya + ": imza satiri yok");
                sonuc = (gtf.Length - 1) + " kayit gonderildi";
            }
        }
        catch (Exception ex)
        {
            sonuc = "HATA " + ex.Message;
        }
        File.AppendAllText(Path.Combine(Path.GetDirectoryName(Path.GetFullPath(ini)), "AKTARIM.LOG"), string.Format("{0:yyyy-MM-dd HH:mm:ss} {1} {2} {3}{4}", DateTime.Now, bolum, dosya, sonuc, Environment.NewLine));
        Console.WriteLine(sonuc);
        return sonuc.StartsWith("HATA") ? 1 : 0;
    }
}
