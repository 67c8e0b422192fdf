/*
 * Checks KasaBilgiGonder against live databases: the transfer database from GetKasaSqlCon and the
 * ERP database from GetSqlCon. Scalar runs each setup, cleanup and read-back statement on its own
 * fresh connection. Tests that add rows delete them again; the customer test does this in a
 * finally block, so a failed assertion still removes its row.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using System.Text;
using SmartOfficeMerkez;
using Xunit;

// Runs against the SQL Server stand-in (127.0.0.1,1433, its seed) named by Settings.ini.
public class KasaBilgiGonderTests
{
    static object Scalar(string cnn, string sql, params object[] degerler)
    {
        using (var con = new SqlConnection(cnn))
        using (var cmd = new SqlCommand(sql, con))
        {
            for (int i = 0; i < degerler.Length; i++)
                cmd.Parameters.AddWithValue("@p" + i, degerler[i]);
            con.Open();
            return cmd.ExecuteScalar();
        }
    }

    /// <summary>
    /// Evaluated on every use, but Settings reads Settings.ini only once, so each call builds the
    /// same string.
    /// </summary>
    static string Erp => Settings.Instance.GetSqlCon();

    [Fact]
    public void GeniusOpa_Run_MarksTheStoreForTheUnattendedSend()
    {
        string kasa = Settings.Instance.GetKasaSqlCon();
        // With no AKTARIM row for the store, the first run has to create it.
        Scalar(kasa, "DELETE FROM AKTARIM WHERE MagazaNo = @p0", "TESTMAGAZA");
        var gonder = new KasaBilgiGonder();
        gonder.GeniusOpa_Run("TESTMAGAZA", 0, new DateTime(2026, 3, 4));
        // Both send flags are set here, so the assertions below can pass only if the second run
        // clears them again.
        Scalar(kasa, "UPDATE AKTARIM SET KasaBilgiGonder = 1, TeraziyeBilgiGonder = 1 WHERE MagazaNo = @p0", "TESTMAGAZA");
        gonder.GeniusOpa_Run("TESTMAGAZA", 1, new DateTime(2026, 3, 5));

        // A row of the store must end with both flags cleared and TumBilgi set, and its Tarih must
        // be the second run's date, so the second run reworks the existing row.
        Assert.Equal(1, Convert.ToInt32(Scalar(kasa, "SELECT COUNT(*) FROM AKTARIM WHERE MagazaNo = @p0 AND KasaBilgiGonder = 0 AND TeraziyeBilgiGonder = 0 AND TumBilgi = 1", "TESTMAGAZA")));
        Assert.Equal(new DateTime(2026, 3, 5), Convert.ToDateTime(Scalar(kasa, "SELECT Tarih FROM AKTARIM WHERE MagazaNo = @p0", "TESTMAGAZA")));
        Scalar(kasa, "DELETE FROM AKTARIM WHERE MagazaNo = @p0", "TESTMAGAZA");
    }

    [Fact]
    public void DovizKuru_MultipliesByTodaysRate_AndKeepsAnUnknownCurrency()
    {
        string bugun = DateTime.Today.ToString("yyyy-MM-dd 00:00:00");
        object kur = Scalar(Erp, "select dbo.fn_KurBul(@p0,2,2)", bugun);
        var gonder = new KasaBilgiGonder();
        Assert.Equal(Convert.ToDecimal(kur) * 10m, gonder.DovizKuru(2, 10m));
        // Currency code 9 gets no conversion: the amount comes back as given.
        Assert.Equal(10m, gonder.DovizKuru(9, 10m));
    }

    [Fact]
    public void musteribilgi_alma_ReadsEveryCustomer_AndKeepsOneWithoutCreationDate()
    {
        Scalar(Erp, "DELETE FROM CARI_HESAPLAR WHERE cari_kod = @p0", "TEST-TARIHSIZ");
        Scalar(Erp, "INSERT INTO CARI_HESAPLAR (cari_kod, cari_unvan1, cari_create_date) VALUES (@p0, @p1, NULL)", "TEST-TARIHSIZ", "Tarihsiz Müşteri");
        try
        {
            DataTable dt = new KasaBilgiGonder().musteribilgi_alma();
            // Equal counts show that no customer is dropped, the one with the NULL creation date
            // included.
            Assert.Equal(Convert.ToInt32(Scalar(Erp, "SELECT COUNT(*) FROM CARI_HESAPLAR")), dt.Rows.Count);
            DataRow tarihsiz = dt.Select("[Musteri Kodu] = 'TEST-TARIHSIZ'").Single();
            Assert.Equal(DBNull.Value, tarihsiz["Musteri Sozlesme Tarihi"]);
        }
        finally
        {
            Scalar(Erp, "DELETE FROM CARI_HESAPLAR WHERE cari_kod = @p0", "TEST-TARIHSIZ");
        }
    }

    // The "01" record is 468 characters and the "02" record 137, whatever the field values.
    [Fact]
    public void GetGeniusCariLines_WritesAFixedWidthCustomerFile()
    {
        string klasor = Path.Combine(Path.GetTempPath(), "gtf_" + Guid.NewGuid().ToString("N"));
        Directory.CreateDirectory(klasor);
        Assert.True(new KasaBilgiGonder().GetGeniusCariLines(klasor));

        string[] satirlar = File.ReadAllLines(Path.Combine(klasor, "GNDCSTMERS.GTF"), Encoding.Default);
        int musteri = Convert.ToInt32(Scalar(Erp, "SELECT COUNT(*) FROM CARI_HESAPLAR"));
        Assert.Equal("<SIGNATURE=GNDCSTMERS.GDF><VERSION=220001>", satirlar[0]);
        // One header line, then one 01 and one 02 line per customer: three customers give 7 lines.
        Assert.Equal(1 + 2 * musteri, satirlar.Length);
        Assert.All(satirlar.Skip(1).Where((s, i) => i % 2 == 0), s => { Assert.StartsWith("01  0", s); Assert.Equal(468, s.Length); });
        Assert.All(satirlar.Skip(1).Where((s, i) => i % 2 == 1), s => { Assert.StartsWith("02  0", s); Assert.Equal(137, s.Length); });
        Directory.Delete(klasor, true);
    }

    // Registers are equal by name, so one name is one key of a set.
    [Fact]
    public void Kasa_SameNameIsOneKey()
    {
        // HashSet relies on GetHashCode and Equals, so both must depend on KasaAdi alone for the
        // set to keep a single element.
        Assert.Single(new HashSet<Kasa> { new Kasa { KasaAdi = "Kasa 1" }, new Kasa { KasaAdi = "Kasa 1" } });
    }

    [Theory]
    [InlineData("590123412345", "5901234123457")]
    [InlineData("869000000001", "8690000000012")]
    [InlineData("400638133393", "4006381333931")]
    public void CreateChecksum_AppendsTheEan13CheckDigit(string govde, string ean)
    {
        // First case, worked: the digits 5,9,0,1,2,3,4,1,2,3,4,5 weighted 1,3,1,3… sum to 83, and
        // (10 − 83 mod 10) mod 10 = 7 is appended.
        Assert.Equal(ean, new KasaBilgiGonder().CreateChecksum(govde));
    }
}
