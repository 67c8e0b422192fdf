' Loads the order list for the configured Mikro program version and splits its rows into two grids
' by the flag in the third column, with every quantity starting at zero. The user then edits the
' quantities. Button1 first clears today's rows for this depot in SMARTOFFICE_SIPARIS, then writes
' back one row per grid row through the remote service. Both handlers reach the grid cells by
' position: column 0 is the hidden stock code, column 1 the read-only name, and column 2 the
' editable quantity.
Imports DevExpress.XtraEditors
Imports SmartOfficeEngine
Imports SmartOffice.Mdl_Main

Public Class Frm_Siparis
    Private Sub Frm_Siparis_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The service endpoint and timeout are set here, before Button1_Click uses UzakServis.
        UzakServis.Timeout = 99999
        UzakServis.Url = Servis_Url
        Dim _DataBase = New Cls_Database
        ' If ProgramTipi is neither version, _ProgramID keeps whatever value Cls_Database starts
        ' with.
        If ProgramTipi = Mdl_Main.ProgramTipleri.MikroV10 Then
            _DataBase._ProgramID = Cls_Database.Program.MikroV10
        ElseIf ProgramTipi = Mdl_Main.ProgramTipleri.MikroV12 Then
            _DataBase._ProgramID = Cls_Database.Program.MikroV12
        End If

        Dim Tanim_DataTable As DataTable = New DataTable
        _DataBase._Bilgi = Cls_Database.Tip.SiparisListe
        ' GetData replaces the empty table created just above, so that table is never used.
        Tanim_DataTable = _DataBase.GetData()

        Tanim_DataTable.TableName = "SIPARIS"
        Dim VEREN_DATATABLE As New DataTable
        VEREN_DATATABLE.Columns.Add("Stok Kodu", GetType(String))
        VEREN_DATATABLE.Columns.Add("Stok Adı", GetType(String))
        VEREN_DATATABLE.Columns.Add("Sipariş Miktarı", GetType(Decimal))

        Dim VEREMEYEN_DATATABLE As New DataTable
        VEREMEYEN_DATATABLE.Columns.Add("Stok Kodu", GetType(String))
        VEREMEYEN_DATATABLE.Columns.Add("Stok Adı", GetType(String))
        VEREMEYEN_DATATABLE.Columns.Add("Sipariş Miktarı", GetType(Decimal))

        For a = 0 To Tanim_DataTable.Rows.Count - 1

            ' Rows whose third column equals 1 go to the first grid, and any other value goes to
            ' the second.
            If Tanim_DataTable.Rows(a).Item(2) = 1 Then
                ' Only the code and the name are carried over. The quantity is reset to 0 for the
                ' user to fill in.
                VEREN_DATATABLE.Rows.Add(Tanim_DataTable.Rows(a).Item(0), Tanim_DataTable.Rows(a).Item(1), 0)
            Else
                VEREMEYEN_DATATABLE.Rows.Add(Tanim_DataTable.Rows(a).Item(0), Tanim_DataTable.Rows(a).Item(1), 0)
            End If

        Next

        DataGridView1.DataSource = VEREN_DATATABLE
        DataGridView2.DataSource = VEREMEYEN_DATATABLE

        ' The stock code is hidden, but the save loop still reads it from column 0, so the column
        ' order must not change.
        DataGridView1.Columns(0).Visible = False
        DataGridView1.Columns(1).ReadOnly = True
        DataGridView2.Columns(0).Visible = False
        DataGridView2.Columns(1).ReadOnly = True

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim stok As String = ""
        Dim miktar As Decimal = 0
        Dim Envanter As Decimal = 0
        Dim Kayit As String = ""

        ' Month and day are not zero padded. The delete and the inserts both read this same string
        ' for the day through CONVERT style 102, whatever the login's date format.
        Dim TARIH As String = Now.Year & "-" & Now.Month & "-" & Now.Day

        ' Deleting this depot's rows for the day first means a second save on the same day
        ' replaces the earlier rows instead of adding to them.
        UzakServis.ExecuteSql(Sql_Server, Database_Name, "DELETE FROM SMARTOFFICE_SIPARIS where depo=" & Depo_Kod & " and (tarih = CONVERT(DATETIME, '" & TARIH & " 00:00:00', 102))")
        For Satir = 0 To DataGridView1.RowCount - 1
            stok = DataGridView1.Item(0, Satir).Value
            ' A cleared quantity cell holds DBNull and is saved as 0.
            If IsDBNull(DataGridView1.Item(2, Satir).Value) Then
                miktar = 0
            Else
                miktar = DataGridView1.Item(2, Satir).Value
            End If
            Kayit = "INSERT INTO SMARTOFFICE_SIPARIS  (tarih,depo, stokkod, miktar, envanter) " & _
                "VALUES     (CONVERT(DATETIME, '" & TARIH & " 00:00:00', 102)," & Depo_Kod & ", '" & Replace(stok, "'", "''") & "', " & _
                miktar.ToString(Globalization.CultureInfo.InvariantCulture) & ", " & Envanter & ")"
            UzakServis.ExecuteSql(Sql_Server, Database_Name, Kayit)
        Next

        ' The second grid is saved the same way, so both groups end up in the same table for the
        ' same day.
        For Satir = 0 To DataGridView2.RowCount - 1
            stok = DataGridView2.Item(0, Satir).Value
            If IsDBNull(DataGridView2.Item(2, Satir).Value) Then
                miktar = 0
            Else
                miktar = DataGridView2.Item(2, Satir).Value
            End If
            Kayit = "INSERT INTO SMARTOFFICE_SIPARIS  (tarih,depo, stokkod, miktar, envanter) " & _
                "VALUES     (CONVERT(DATETIME, '" & TARIH & " 00:00:00', 102)," & Depo_Kod & ", '" & Replace(stok, "'", "''") & "', " & _
                miktar.ToString(Globalization.CultureInfo.InvariantCulture) & ", " & Envanter & ")"
            UzakServis.ExecuteSql(Sql_Server, Database_Name, Kayit)
        Next
        MsgBox("Kaydedildi !")
        ' The form closes right after saving, so saving again means reopening it and reloading.
        Me.Close()
    End Sub

End Class
