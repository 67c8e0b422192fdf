// Stand-in for SmartOffice's SOAP web service (proxy class SmartOfficeService.Service: SOAP 1.1 document/literal,
// namespace http://tempuri.org/, path /SmartOffice/Service.asmx). A plain HTTP listener reads the envelope the
// generated proxy sends and does each method the program calls against the SQL Server its arguments name.
//   dotnet run --project stubs/SmartOfficeService -- --port 8090 --sql 127.0.0.1,1433 --files DIR
// StringCevir: gzip'd UTF-8 text, "name?type" per column then "v;v;..." per row, values as the client's tr-TR culture
//   writes them (decimal comma, dd.MM.yyyy HH:mm:ss), as Cls_Database.GetData reads it.
// ExecuteString: the first value of the first row, or for a statement the number of rows it touched.
// ExecuteSql: a DataSet (inline schema and diffgram). UploadFile: writes the bytes under --files, at the path named.
// ExecuteDepoSiparis and ExecuteBayisSiparis (DEPOLAR_ARASI_SIPARISLER), ExecuteIrsaliye (STOK_HAREKETLERI, depot
//   transfer: sth_tip 2, sth_cins 6, sth_evraktip 2): one row of dt per document line, its columns named after
//   SiparisUstBilgi and SiparisHareketBilgi (Seri, Sira, Satir, BelgeNo, EvrakTarihi, SrmMerkez, DepoNo, HedefDepo,
//   StokKodu, Miktar, Katsayi, BirimPntr, Aciklama) or after the table's own columns. Each line replaces the one with
//   the same Seri, Sira and Satir; the lines in dtDeletesRow (Seri, Sira, Satir) are deleted. The quantity is stored
//   in the base unit (Miktar * Katsayi), as SubeSiparisUstBilgi.KayitBul divides it back. These answer with the
//   number of rows written.
using System.Data;
using System.Data.SqlClient;
using System.Globalization;
using System.IO.Compression;
using System.Net;
using System.Text;
using System.Xml;
using System.Xml.Linq;
using System.Xml.Serialization;

static class Program
{
    const string Tns = "http://tempuri.org/", SoapNs = "http://schemas.xmlsoap.org/soap/envelope/";
    static readonly CultureInfo Inv = CultureInfo.InvariantCulture;
    static string sqlServer = "127.0.0.1,1433", filesDir = "files";

    // Table column, the document class's property that fills it (null: the fixed value beside it).
    static readonly (string Kol, string Alan, object Sabit)[] Siparis =
    {
        ("ssip_evrakno_seri", "Seri", null), ("ssip_evrakno_sira", "Sira", null), ("ssip_satirno", "Satir", null),
        ("ssip_belgeno", "BelgeNo", null), ("ssip_tarih", "EvrakTarihi", null), ("ssip_belge_tarih", "EvrakTarihi", null),
        ("ssip_sormerkezi", "SrmMerkez", null), ("ssip_girdepo", "DepoNo", null), ("ssip_cikdepo", "HedefDepo", null),
        ("ssip_stok_kod", "StokKodu", null), ("ssip_miktar", "Miktar", null), ("ssip_birim_pntr", "BirimPntr", null), ("ssip_aciklama", "Aciklama", null),
    };
    static readonly (string Kol, string Alan, object Sabit)[] Hareket =
    {
        ("sth_evrakno_seri", "Seri", null), ("sth_evrakno_sira", "Sira", null), ("sth_satirno", "Satir", null),
        ("sth_tip", null, 2), ("sth_cins", null, 6), ("sth_evraktip", null, 2),
        ("sth_belge_no", "BelgeNo", null), ("sth_tarih", "EvrakTarihi", null), ("sth_belge_tarih", "EvrakTarihi", null),
        ("sth_cari_srm_merkezi", "SrmMerkez", null), ("sth_cikis_depo_no", "DepoNo", null), ("sth_giris_depo_no", "HedefDepo", null),
        ("sth_stok_kod", "StokKodu", null), ("sth_miktar", "Miktar", null), ("sth_birim_pntr", "BirimPntr", null), ("sth_aciklama", "Aciklama", null),
    };

    static void Main(string[] args)
    {
        int port = 8090;
        for (int i = 0; i + 1 < args.Length; i += 2)
            switch (args[i])
            {
                case "--port": port = int.Parse(args[i + 1]); break;
                case "--sql": sqlServer = args[i + 1]; break;
                case "--files": filesDir = args[i + 1]; break;
            }
        var listener = new HttpListener();
        listener.Prefixes.Add($"http://127.0.0.1:{port}/");
        listener.Prefixes.Add($"http://localhost:{port}/");
        listener.Start();
        Console.WriteLine($"SOAP service stand-in on http://127.0.0.1:{port}/SmartOffice/Service.asmx");
        while (true)
        {
            var ctx = listener.GetContext();
            ThreadPool.QueueUserWorkItem(_ => Handle(ctx));
        }
    }

    static void Handle(HttpListenerContext ctx)
    {
        if (!ctx.Request.Url.AbsolutePath.Equals("/SmartOffice/Service.asmx", StringComparison.OrdinalIgnoreCase))
        {
            ctx.Response.StatusCode = 404;
            ctx.Response.Close();
            return;
        }
        string method = "", fault = null;
        object result = null;
        try
        {
            var call = XDocument.Load(ctx.Request.InputStream).Root.Elements().First(e => e.Name.LocalName == "Body").Elements().First();
            method = call.Name.LocalName;
            string Arg(string name) => (string)call.Element(XName.Get(name, Tns));
            string server = Arg("sql_server"), db = Arg("database_name");
            result = method switch
            {
                "StringCevir" => StringCevir(server, db, Arg("sql_string")),
                "ExecuteString" => ExecuteString(server, db, Arg("sql_string")),
                "ExecuteSql" => ExecuteSql(server, db, Arg("sql_string")),
                "UploadFile" => UploadFile(Arg("filedirectory"), Convert.FromBase64String(Arg("byt") ?? "")),
                "ExecuteDepoSiparis" or "ExecuteBayisSiparis" => Belge(server, db, Table(call, "dt"), Table(call, "dtDeletesRow"), Siparis, "DEPOLAR_ARASI_SIPARISLER"),
                "ExecuteIrsaliye" => Belge(server, db, Table(call, "dt"), Table(call, "dtDeletesRow"), Hareket, "STOK_HAREKETLERI"),
                _ => throw new InvalidOperationException("Unknown method: " + method),
            };
        }
        catch (Exception ex)
        {
            fault = ex.Message;
            Console.Error.WriteLine($"{method}: {ex.Message}");
        }
        var ms = new MemoryStream();
        using (var w = XmlWriter.Create(ms, new XmlWriterSettings { Encoding = new UTF8Encoding(false) }))
        {
            w.WriteStartElement("soap", "Envelope", SoapNs);
            w.WriteStartElement("soap", "Body", SoapNs);
            if (fault != null)
            {
                w.WriteStartElement("soap", "Fault", SoapNs);
                w.WriteElementString("faultcode", "soap:Server");
                w.WriteElementString("faultstring", fault);
                w.WriteElementString("detail", "");
                w.WriteEndElement();
            }
            else
            {
                w.WriteStartElement(method + "Response", Tns);
                if (result != null)
                {
                    w.WriteStartElement(method + "Result", Tns);
                    if (result is byte[] bytes) w.WriteBase64(bytes, 0, bytes.Length);
                    else if (result is DataSet ds) ((IXmlSerializable)ds).WriteXml(w);
                    else w.WriteString((string)result);
                    w.WriteEndElement();
                }
                w.WriteEndElement();
            }
            w.WriteEndElement();
            w.WriteEndElement();
        }
        ctx.Response.StatusCode = fault == null ? 200 : 500;
        ctx.Response.ContentType = "text/xml; charset=utf-8";
        ctx.Response.OutputStream.Write(ms.ToArray());
        ctx.Response.Close();
    }

    static DataTable Table(XElement call, string name)
    {
        var e = call.Element(XName.Get(name, Tns));
        if (e == null || !e.HasElements) return null;
        return (DataTable)new XmlSerializer(typeof(DataTable), new XmlRootAttribute(name) { Namespace = Tns }).Deserialize(e.CreateReader());
    }

    static SqlConnection Open(string server, string db)
    {
        var con = new SqlConnection(new SqlConnectionStringBuilder
        {
            DataSource = string.IsNullOrEmpty(server) ? sqlServer : server, InitialCatalog = db ?? "",
            UserID = "sa", Password = "", Encrypt = false, TrustServerCertificate = true, Pooling = false,
        }.ConnectionString);
        con.Open();
        return con;
    }

    // A value as the client's tr-TR culture writes it, so that CDec, CDate and a typed DataTable column read it back.
    static string Text(object v) => v switch
    {
        null or DBNull => "",
        DateTime d => d.ToString("dd.MM.yyyy HH:mm:ss", Inv),
        decimal m => m.ToString(Inv).Replace('.', ','),
        double f => f.ToString("0.###############", Inv).Replace('.', ','),
        float f => f.ToString("0.#######", Inv).Replace('.', ','),
        byte[] b => Convert.ToBase64String(b),
        _ => Convert.ToString(v, Inv),
    };

    static byte[] StringCevir(string server, string db, string sql)
    {
        var sb = new StringBuilder();
        using (var con = Open(server, db))
        using (var r = new SqlCommand(sql, con) { CommandTimeout = 0 }.ExecuteReader())
        {
            for (int i = 0; i < r.FieldCount; i++) sb.Append(r.GetName(i)).Append('?').Append(r.GetDataTypeName(i)).Append("\r\n");
            // The client's lines have no escapes: ';' or '?' in a value would split it, a line break would end the row.
            while (r.Read())
                sb.Append(string.Join(";", Enumerable.Range(0, r.FieldCount).Select(i =>
                    Text(r.GetValue(i)).Replace(';', ' ').Replace('?', ' ').Replace('\r', ' ').Replace('\n', ' ')))).Append("\r\n");
        }
        var ms = new MemoryStream();
        using (var gz = new GZipStream(ms, CompressionLevel.Optimal)) gz.Write(Encoding.UTF8.GetBytes(sb.ToString()));
        return ms.ToArray();
    }

    static string ExecuteString(string server, string db, string sql)
    {
        using var con = Open(server, db);
        using var r = new SqlCommand(sql, con) { CommandTimeout = 0 }.ExecuteReader();
        if (r.FieldCount > 0) return r.Read() ? Text(r.GetValue(0)) : "";
        while (r.NextResult()) { }
        return r.RecordsAffected.ToString(Inv);
    }

    static DataSet ExecuteSql(string server, string db, string sql)
    {
        var ds = new DataSet();
        using var con = Open(server, db);
        new SqlDataAdapter(new SqlCommand(sql, con) { CommandTimeout = 0 }).Fill(ds);
        return ds;
    }

    static string UploadFile(string path, byte[] bytes)
    {
        // The client names a path on the service's machine (e.g. C:\Satis\HR151226.001): it is kept under --files.
        var parts = (path ?? "").Replace('\\', '/').Split('/', StringSplitOptions.RemoveEmptyEntries)
            .Where(p => p != "." && p != ".." && !p.EndsWith(':'));
        string file = Path.Combine(parts.Prepend(filesDir).ToArray());
        Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(file)));
        File.WriteAllBytes(file, bytes);
        return Path.GetFullPath(file);
    }

    static object Deger(DataRow r, (string Kol, string Alan, object Sabit) a, DataRowVersion v)
    {
        if (a.Alan == null) return a.Sabit;
        var c = r.Table.Columns[a.Alan] ?? r.Table.Columns[a.Kol];
        if (c == null) return DBNull.Value;
        object x = r[c, v];
        var k = r.Table.Columns["Katsayi"];
        if (c.ColumnName.Equals("Miktar", StringComparison.OrdinalIgnoreCase) && k != null && r[k, v] is not DBNull && Convert.ToDecimal(r[k, v]) != 0)
            x = Convert.ToDecimal(x) * Convert.ToDecimal(r[k, v]);
        return x;
    }

    static string Belge(string server, string db, DataTable dt, DataTable silinen, (string Kol, string Alan, object Sabit)[] alanlar, string tablo)
    {
        var anahtar = alanlar.Take(3).Concat(alanlar.Where(a => a.Alan == null)).ToArray();
        using var con = Open(server, db);
        using var tr = con.BeginTransaction();
        int Calistir(string sql, IEnumerable<object> degerler)
        {
            var cmd = new SqlCommand(sql, con, tr);
            foreach (var d in degerler) cmd.Parameters.AddWithValue("@p" + cmd.Parameters.Count, d ?? DBNull.Value);
            return cmd.ExecuteNonQuery();
        }
        void Sil(DataRow r, DataRowVersion v) => Calistir($"DELETE FROM {tablo} WHERE " + string.Join(" AND ", anahtar.Select((a, i) => $"{a.Kol} = @p{i}")),
            anahtar.Select(a => Deger(r, a, v)));
        foreach (DataRow r in silinen?.Rows.Cast<DataRow>() ?? [])
            Sil(r, r.RowState == DataRowState.Deleted ? DataRowVersion.Original : DataRowVersion.Current);
        int n = 0;
        foreach (DataRow r in dt?.Rows.Cast<DataRow>() ?? [])
        {
            if (r.RowState == DataRowState.Deleted)
            {
                Sil(r, DataRowVersion.Original);
                continue;
            }
            Sil(r, DataRowVersion.Current);
            n += Calistir($"INSERT INTO {tablo} ({string.Join(", ", alanlar.Select(a => a.Kol))}) VALUES ({string.Join(", ", alanlar.Select((a, i) => "@p" + i))})",
                alanlar.Select(a => Deger(r, a, DataRowVersion.Current)));
        }
        tr.Commit();
        return n.ToString(Inv);
    }
}
