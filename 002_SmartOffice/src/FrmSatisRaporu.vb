Imports FastReport
Imports System.Data.SqlClient
Imports System.Text
Public Class FrmSatisRaporu

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' VERİ SETİ OLUŞTURLUYOR
        If String.IsNullOrEmpty(txtTeminci.Text) And String.IsNullOrEmpty(TextBox1.Text) = True Then
            MsgBox("Sipariş Oluşturmak İçin Teminci veya Stok Adı Girin")
            txtTeminci.Focus()
            Exit Sub
        End If

        Dim StokAdi As String = TextBox1.Text

        ' Builds the range bounds as year-month-day text with no zero padding, from midnight on
        ' the start day to 23:59:59 on the end day, so the whole end day is included.
        Dim BaslangıcTarih As String = DateTimePicker1.Value.Year & "-" & DateTimePicker1.Value.Month & "-" & DateTimePicker1.Value.Day & " 00:00:00"
        Dim BitisTarih As String = DateTimePicker2.Value.Year & "-" & DateTimePicker2.Value.Month & "-" & DateTimePicker2.Value.Day & " 23:59:59"


        Dim sb As New StringBuilder(5000)
        If Not String.IsNullOrEmpty(txtTeminci.Text) Then

            ' A supplier code takes precedence over the stock name: it runs the stored routine for
            ' that supplier, passing the date range, the store depot and the central depot. Single
            ' quotes in the code are doubled so the literal stays closed.
            sb.Append("exec dbo.fn_Teminci_Son_SAS_Urunleri @temincikodu='" & txtTeminci.Text.Replace("'", "''") & "' ,@baslangic='" & BaslangıcTarih & "',@bitis='" & BitisTarih & "',@depo='" & Depo_Kod & "',@merkezdepo='" & SatisDepoKod & "'")
            sb.Append(vbNewLine)
        Else
            ' When SatisDepoKod is filled, the query also returns a central depot stock column.
            ' Otherwise it returns only sales and on-hand quantities for Depo_Kod.
            If SatisDepoKod <> "" Then
                ' The SELECT sits inside an N'...' literal for sp_executesql, so quotes are
                ' doubled twice. A name like O'Brien becomes O''''Brien, which the inner query
                ' reads as one quote. The trailing % makes it a prefix match on sto_isim.
                sb.Append("exec sp_executesql N'SELECT     sto_kod as [Stok Kodu], sto_isim as [Stok Adı]  , dbo.DepoPosSatis(sto_kod, " & Depo_Kod & ", ''" & BaslangıcTarih & "'', ''" & BitisTarih & "'') AS [Satış Miktarı],dbo.fn_DepodakiMiktar(STOKLAR.sto_kod, " & Depo_Kod & ", '''') AS [Eldeki Miktar],dbo.fn_DepodakiMiktar(STOKLAR.sto_kod, " & SatisDepoKod & ", '''') AS [Merkez Depo Miktar] FROM         STOKLAR WHERE sto_isim like ''" & StokAdi.Replace("'", "''''") & "%'''")
            Else
                sb.Append("exec sp_executesql N'SELECT     sto_kod as [Stok Kodu], sto_isim as [Stok Adı]  , dbo.DepoPosSatis(sto_kod, " & Depo_Kod & ", ''" & BaslangıcTarih & "'', ''" & BitisTarih & "'') AS [Satış Miktarı],dbo.fn_DepodakiMiktar(STOKLAR.sto_kod, " & Depo_Kod & ", '''') AS [Eldeki Miktar] FROM         STOKLAR WHERE sto_isim like ''" & StokAdi.Replace("'", "''''") & "%'''")
            End If
            sb.Append(vbNewLine)
        End If

        ' Every report on this form sends its SQL text through UzakServis.ExecuteSql, using
        ' Sql_Server and Database_Name, after pointing the service at Servis_Url.
        UzakServis.Url = Servis_Url
        Dim dt As New DataSet
        dt = UzakServis.ExecuteSql(Sql_Server, Database_Name, sb.ToString())


        ' Binds the first result table directly, so the grid columns are whatever the query or
        ' stored routine returned.
        DataGridView1.DataSource = dt.Tables(0)
        DataGridView1.AutoResizeColumns()

        Return

    End Sub


    Private Sub FrmSatisRaporu_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        ' Each of the four date-range pairs defaults to the last 15 days up to now.
        DateTimePicker1.Value = DateAdd(DateInterval.Day, -15, Now)
        DateTimePicker2.Value = Now

        dteAna1.Value = DateAdd(DateInterval.Day, -15, Now)
        dteAna2.Value = Now

        dteEncok1.Value = DateAdd(DateInterval.Day, -15, Now)
        dteEncok2.Value = Now

        dteDuran1.Value = DateAdd(DateInterval.Day, -15, Now)
        dteDuran2.Value = Now

        ' Index 0 makes the best-seller report sort by quantity. Any other index sorts it by
        ' amount.
        ComboBox1.SelectedIndex = 0
    End Sub


    Private Sub btnAnaGrupRapor_Click(sender As Object, e As EventArgs) Handles btnAnaGrupRapor.Click


        Dim StokAdi As String = TextBox1.Text

        Dim BaslangıcTarih As String = dteAna1.Value.Year & "-" & dteAna1.Value.Month & "-" & dteAna1.Value.Day & " 00:00:00"

        Dim BitisTarih As String = dteAna2.Value.Year & "-" & dteAna2.Value.Month & "-" & dteAna2.Value.Day & " 23:59:59"


        Dim Stringbuild As New StringBuilder
        ' Groups sales by main stock group. Sales rows (sth_tip 1, not a return, evraktip 4 or 1)
        ' add quantity and amount including tax. Return rows (sth_tip 0, return flag 1, evraktip 3
        ' or 13) subtract them. For example, 5 sold and 2 returned gives 3.
        Stringbuild.Append("SELECT     STOK_ANA_GRUPLARI.san_isim as [Ana Grup Adı],")
        Stringbuild.Append(" cast(SUM(CASE ")
        Stringbuild.Append(" WHEN sth_tip = 1 AND sth_normal_iade = 0 AND sth_evraktip IN (4, 1) THEN sth_miktar ")
        Stringbuild.Append(" WHEN sth_tip = 0 AND sth_normal_iade = 1 AND sth_evraktip IN (3, 13) THEN - 1 * sth_miktar END) as decimal(16,2)) as [Satış Miktarı] ")
        Stringbuild.Append(" ,")
        Stringbuild.Append(" cast(SUM(CASE ")
        Stringbuild.Append(" WHEN sth_tip = 1 AND sth_normal_iade = 0 AND sth_evraktip IN (4, 1) THEN (sth_tutar + sth_vergi) ")
        Stringbuild.Append(" WHEN sth_tip = 0 AND sth_normal_iade = 1 AND sth_evraktip IN (3, 13) THEN - 1 * (sth_tutar + sth_vergi) END) as decimal(16,2)) as [Satış Tutarı] ")
        Stringbuild.Append(" ")
        Stringbuild.Append(" FROM         STOKLAR INNER JOIN ")
        Stringbuild.Append("                      STOK_ANA_GRUPLARI ON STOKLAR.sto_anagrup_kod = STOK_ANA_GRUPLARI.san_kod INNER JOIN ")
        Stringbuild.Append("                      STOK_HAREKETLERI ON STOKLAR.sto_kod = STOK_HAREKETLERI.sth_stok_kod ")
        Stringbuild.AppendFormat(" WHERE     (STOK_HAREKETLERI.sth_belge_tarih BETWEEN CONVERT(DATETIME, '{0}', 102) AND CONVERT(DATETIME, '{1}', 102)) and ", BaslangıcTarih, BitisTarih)
        ' Sales count only when they leave depot Depo_Kod, and returns only when they enter it.
        ' Both conditions use the same depot placeholder.
        Stringbuild.AppendFormat(" ((sth_evraktip IN (3, 13) and sth_giris_depo_no ={0}) or (sth_evraktip IN (4, 1) and sth_cikis_depo_no ={0})) ", Depo_Kod)
        ' Keeps only the two movement kinds the CASE expressions handle, so no other movement
        ' reaches the sums.
        Stringbuild.Append(" and ((sth_tip = 0 AND sth_normal_iade = 1 AND sth_evraktip IN (3, 13)) or (sth_tip = 1 AND sth_normal_iade = 0 AND sth_evraktip IN (4, 1)))")
        Stringbuild.Append(" GROUP BY STOK_ANA_GRUPLARI.san_isim ")
        Stringbuild.Append(" ORDER BY STOK_ANA_GRUPLARI.san_isim ")

        UzakServis.Url = Servis_Url
        Dim dt As New DataSet
        dt = UzakServis.ExecuteSql(Sql_Server, Database_Name, Stringbuild.ToString())

        ' Totals are appended only when the service returned a table.
        If dt.Tables.Count > 0 Then
            Dim miktartoplam As Decimal = 0
            Dim tutartoplam As Decimal = 0
            ' Column 1 holds quantity and column 2 holds amount. NULL sums from groups with
            ' nothing counted are skipped. The totals row places each sum back under its own
            ' column.
            For i = 0 To dt.Tables(0).Rows.Count - 1
                If dt.Tables(0).Rows(i)(2) IsNot DBNull.Value Then
                    miktartoplam += dt.Tables(0).Rows(i)(2)
                End If
                If dt.Tables(0).Rows(i)(1) IsNot DBNull.Value Then
                    tutartoplam += dt.Tables(0).Rows(i)(1)
                End If
            Next
            ' Adds a blank separator row, then the labelled totals row. Both are added to the
            ' table itself, so they sort and display like data rows.
            dt.Tables(0).Rows.Add("")
            dt.Tables(0).Rows.Add("Toplam :", tutartoplam, miktartoplam)
        End If


        DataGridView2.DataSource = dt.Tables(0)
        DataGridView2.AutoResizeColumns()

    End Sub

    Private Sub btnEncok_Click(sender As Object, e As EventArgs) Handles btnEncok.Click



        Dim BaslangıcTarih As String = dteEncok1.Value.Year & "-" & dteEncok1.Value.Month & "-" & dteEncok1.Value.Day & " 00:00:00"

        Dim BitisTarih As String = dteEncok2.Value.Year & "-" & dteEncok2.Value.Month & "-" & dteEncok2.Value.Day & " 23:59:59"

        Dim Limit As Integer
        ' A limit that is not an integer stops the report before any query is sent.
        If Not Integer.TryParse(txtLimit.Text, Limit) Then
            MsgBox("Listelenecek Ürün Sayısını Girin")
            txtLimit.Focus()
            Exit Sub
        End If

        Dim Stringbuild As New StringBuilder
        ' TOP is applied to the outer SELECT, after grouping by stock name, so the limit picks the
        ' first N grouped rows in the chosen order rather than N raw movements.
        Stringbuild.AppendFormat("select top {0} * from (SELECT  STOKLAR.sto_isim as [Stok Adı],", Limit)
        Stringbuild.Append(" cast(SUM(CASE ")
        Stringbuild.Append(" WHEN sth_tip = 1 AND sth_normal_iade = 0 AND sth_evraktip IN (4, 1) THEN sth_miktar ")
        Stringbuild.Append(" WHEN sth_tip = 0 AND sth_normal_iade = 1 AND sth_evraktip IN (3, 13) THEN - 1 * sth_miktar END) as decimal(16,2)) as [Satış Miktarı] ")
        Stringbuild.Append(" ,")
        Stringbuild.Append(" cast(SUM(CASE ")
        Stringbuild.Append(" WHEN sth_tip = 1 AND sth_normal_iade = 0 AND sth_evraktip IN (4, 1) THEN (sth_tutar + sth_vergi) ")
        Stringbuild.Append(" WHEN sth_tip = 0 AND sth_normal_iade = 1 AND sth_evraktip IN (3, 13) THEN - 1 * (sth_tutar + sth_vergi) END) as decimal(16,2)) as [Satış Tutarı] ")
        Stringbuild.Append(" ")
        Stringbuild.Append(" FROM         STOKLAR INNER JOIN ")
        Stringbuild.Append("                      STOK_HAREKETLERI ON STOKLAR.sto_kod = STOK_HAREKETLERI.sth_stok_kod ")
        ' Uses the same date, depot and movement-kind filters as the main group report, but groups
        ' by stock name instead of main group.
        Stringbuild.AppendFormat(" WHERE     (STOK_HAREKETLERI.sth_belge_tarih BETWEEN CONVERT(DATETIME, '{0}', 102) AND CONVERT(DATETIME, '{1}', 102)) and ", BaslangıcTarih, BitisTarih)
        Stringbuild.AppendFormat(" ((sth_evraktip IN (3, 13) and sth_giris_depo_no ={0}) or (sth_evraktip IN (4, 1) and sth_cikis_depo_no ={0})) ", Depo_Kod)
        Stringbuild.Append(" and ((sth_tip = 0 AND sth_normal_iade = 1 AND sth_evraktip IN (3, 13)) or (sth_tip = 1 AND sth_normal_iade = 0 AND sth_evraktip IN (4, 1)))")
        Stringbuild.Append(" GROUP BY STOKLAR.sto_isim) as tbl ")

        ' The ORDER BY is appended after the derived table is closed, so it sorts the grouped
        ' totals by the column aliases.
        If ComboBox1.SelectedIndex = 0 Then
            Stringbuild.Append(" ORDER BY [Satış Miktarı] desc ")
        Else
            Stringbuild.Append(" ORDER BY [Satış Tutarı] desc ")
        End If


        UzakServis.Url = Servis_Url
        Dim dt As New DataSet
        dt = UzakServis.ExecuteSql(Sql_Server, Database_Name, Stringbuild.ToString())

        ' Same totalling as the main group report: column 1 is quantity and column 2 is amount,
        ' and NULLs are skipped.
        If dt.Tables.Count > 0 Then
            Dim miktartoplam As Decimal = 0
            Dim tutartoplam As Decimal = 0
            For i = 0 To dt.Tables(0).Rows.Count - 1
                If dt.Tables(0).Rows(i)(2) IsNot DBNull.Value Then
                    miktartoplam += dt.Tables(0).Rows(i)(2)
                End If
                If dt.Tables(0).Rows(i)(1) IsNot DBNull.Value Then
                    tutartoplam += dt.Tables(0).Rows(i)(1)
                End If
            Next
            dt.Tables(0).Rows.Add("")
            dt.Tables(0).Rows.Add("Toplam :", tutartoplam, miktartoplam)
        End If


        DataGridView3.DataSource = dt.Tables(0)
        DataGridView3.AutoResizeColumns()

    End Sub

    Private Sub btnDuranMallar_Click(sender As Object, e As EventArgs) Handles btnDuranMallar.Click

        Dim BaslangıcTarih As String = dteDuran1.Value.Year & "-" & dteDuran1.Value.Month & "-" & dteDuran1.Value.Day & " 00:00:00"

        Dim BitisTarih As String = dteDuran2.Value.Year & "-" & dteDuran2.Value.Month & "-" & dteDuran2.Value.Day & " 23:59:59"


        Dim Stringbuild As New StringBuilder
        ' Lists items with positive stock across the depots for Depo_Kod, using a far-future
        ' cutoff, together with their sale price. Tutar is returned as a zero decimal column so it
        ' can be filled in here after the query.
        Stringbuild.AppendFormat("select * from (" & _
                  "SELECT     sto_isim as [Stok Adı], dbo.fn_DepolardakiMiktar(sto_kod, {0}, '2900-01-01') AS [Depodaki Miktar],cast(dbo.fn_StokSatisFiyati(sto_kod,1,{0}) as decimal(16,2)) as [Satış Fiyatı],(cast(0 as decimal)) as Tutar ", Depo_Kod)
        Stringbuild.Append(" FROM         STOKLAR")
        ' Placeholder {0} is reused for the depot. An item qualifies by main group code or by
        ' supplier code, and quotes in both text boxes are doubled.
        Stringbuild.AppendFormat(" where (sto_anagrup_kod = '{1}' or sto_sat_cari_kod = '{2}')  and dbo.fn_DepolardakiMiktar(sto_kod, {0}, '2900-01-01') > 0 and sto_kod not in ", Depo_Kod, txtAnaGrup.Text.Replace("'", "''"), txtAnaSaglayici.Text.Replace("'", "''"))
        ' Excludes any item that had a counted sale or return in the selected range, leaving only
        ' items that did not move.
        Stringbuild.Append("(SELECT     sth_stok_kod ")
        Stringbuild.Append(" FROM         STOK_HAREKETLERI ")
        Stringbuild.AppendFormat(" WHERE     (sth_belge_tarih BETWEEN CONVERT(DATETIME, '{0}', 102) AND CONVERT(DATETIME, '{1}', 102)) and ", BaslangıcTarih, BitisTarih)
        Stringbuild.AppendFormat(" ((sth_evraktip IN (3, 13) and sth_giris_depo_no ={0}) or (sth_evraktip IN (4, 1) and sth_cikis_depo_no ={0})) ", Depo_Kod)
        Stringbuild.Append(" and ((sth_tip = 0 AND sth_normal_iade = 1 AND sth_evraktip IN (3, 13)) or (sth_tip = 1 AND sth_normal_iade = 0 AND sth_evraktip IN (4, 1))) group by sth_stok_kod )) as tbl order by [Depodaki Miktar] desc")

        UzakServis.Url = Servis_Url
        Dim dt As New DataSet
        dt = UzakServis.ExecuteSql(Sql_Server, Database_Name, Stringbuild.ToString())

        Dim toptutar As Decimal
        Dim topmiktar As Decimal

        ' Each row's Tutar is price (column 2) times stock quantity (column 1). For example, 4
        ' units at 2.50 give 10.00. The loop also accumulates the quantity and amount totals.
        For i = 0 To dt.Tables(0).Rows.Count - 1

            dt.Tables(0).Rows(i)("Tutar") = dt.Tables(0).Rows(i)(2) * dt.Tables(0).Rows(i)(1)
            toptutar += dt.Tables(0).Rows(i)("Tutar")
            topmiktar += dt.Tables(0).Rows(i)(1)
        Next

        ' Adds an empty row, then a totals row with total quantity under stock, 0 under price, and
        ' total value under Tutar.
        dt.Tables(0).Rows.Add()
        dt.Tables(0).Rows.Add("TOPLAM :", topmiktar, 0, toptutar)

        DataGridView4.DataSource = dt.Tables(0)
        DataGridView4.AutoResizeColumns()

    End Sub
End Class
