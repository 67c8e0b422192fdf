Imports System.IO

' The tests share Mdl_Main's values, the program folder's files and the stand-ins' data.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The settings dialog, the licence dialog and the report printer, as Frm_Main opens them.
''' </summary>
Public Class SettingsTests

    Public Sub New()
        ' Only the program folder's files are prepared here; the tests that change settings call
        ' Ayar_Oku themselves.
        ProgramFolder.Hazirla()
    End Sub

    <Fact>
    Public Sub GenelTanimlar_SavesWhatAyarOkuReadsBack()
        Dim path = Application.StartupPath & "\Ayarlar.xml"
        ' The file's text is kept so Finally can write it back and read it again, leaving the
        ' original settings for later tests.
        Dim saved = File.ReadAllText(path)
        Try
            Using frm As New Frm_Parametre()
                frm.Show()
                ' Grid rows are fixed positions: the asserts show that row 27's value column comes
                ' back as SubeMenu and row 2's as Depo_Kod.
                frm.dgvAyarlar.Rows(27).Cells(2).Value = "Şube Sipariş"
                frm.dgvAyarlar.Rows(2).Cells(2).Value = "7"
                frm.btnKaydet.PerformClick()
                Assert.Equal(DialogResult.OK, frm.DialogResult)
            End Using
            Assert.Equal("Şube Sipariş", SubeMenu)
            ' Both values are cleared before Ayar_Oku, so the asserts after it can only pass if
            ' the values were read back from the saved file.
            Depo_Kod = "" : SubeMenu = ""
            Ayar_Oku()
            Assert.Equal("7", Depo_Kod)
            Assert.Equal("Şube Sipariş", SubeMenu)
        Finally
            File.WriteAllText(path, saved)
            Ayar_Oku()
        End Try
    End Sub

    <Fact>
    Public Sub TeraziAyarlari_KeepsTheScaleList()
        BinarySerialization.DosyaAdi = "Terazi.bin"
        ' File.Delete does not throw when the file does not exist, so a first run starts from no
        ' scale list.
        File.Delete(BinarySerialization.Path)
        Try
            Using frm As New FrmTeraziAyarlari()
                frm.Show()
                frm.cmbTeraziTipi.SelectedIndex = TeraziTip.caslp
                frm.txtDosyaYolu.Text = "TERAZI"
                frm.btnEkle.PerformClick()
            End Using
            ' DosyaAdi is set again so that Path and Deserialize point at Terazi.bin whatever the
            ' form assigned.
            BinarySerialization.DosyaAdi = "Terazi.bin"
            Dim teraziler As List(Of SerializeParmss.TeraziTanim) = BinarySerialization.Deserialize()
            ' Single throws when the list holds no item or more than one, so exactly one scale
            ' must have been saved.
            Assert.Equal(CByte(TeraziTip.caslp), teraziler.Single().Tip)
            Assert.Equal("TERAZI", teraziler.Single().DosyaYolu)
        Finally
            File.Delete(BinarySerialization.Path)
        End Try
    End Sub

    <Fact>
    Public Sub LisansGirisi_TakesNoWrongKeyAndAbortsOnExit()
        Using frm As New FrmSifre()
            frm.Show()
            frm.txtFirma.Text = "MAGAZA"
            frm.txtLisans.Text = "0000-0000-0000-0000"
            frm.btnTamam.PerformClick()
            Assert.NotEqual(DialogResult.OK, frm.DialogResult)
            Assert.NotEqual("", frm.lblDurum.Text)
            Assert.Equal(DialogResult.Abort, frm.btnCikis.DialogResult)
        End Using
        ' OpenSubKey returns Nothing when the key is absent; the assert passes when there is no
        ' key or the key has no RegKey value.
        Dim key = My.Computer.Registry.CurrentUser.OpenSubKey("SmartOffice")
        Assert.True(key Is Nothing OrElse key.GetValue("RegKey") Is Nothing)
    End Sub

    <Fact>
    Public Sub DataGridViewPrinter_DrawsEveryRowOverAsManyPagesAsNeeded()
        Using grid As New DataGridView(), doc As New System.Drawing.Printing.PrintDocument(), bmp As New Bitmap(850, 1100)
            grid.AllowUserToAddRows = False
            grid.Columns.Add("kod", "Stok Kodu")
            grid.Columns.Add("ad", "Stok Adı")
            For i = 1 To 120
                grid.Rows.Add("S" & i, "Ürün " & i)
            Next
            doc.DefaultPageSettings.Margins = New System.Drawing.Printing.Margins(40, 40, 40, 40)
            Dim printer As New DataGridViewPrinter(grid, doc, True, True, "Sipariş Listesi", New Font("Arial", 8), Color.Black, True)
            ' The count starts at 1 because the first call draws page 1; each True result adds one
            ' more page.
            Dim pages = 1
            Using g = Graphics.FromImage(bmp)
                While printer.DrawDataGridView(g)
                    pages += 1
                End While
            End Using
            Assert.True(pages > 1)
            ' A second run (print after preview) starts again from the first row.
            Dim again = 1
            Using g = Graphics.FromImage(bmp)
                While printer.DrawDataGridView(g)
                    again += 1
                End While
            End Using
            Assert.Equal(pages, again)
        End Using
    End Sub

    ' The settings password is Ayarlar.xml's A34, typed into the password box.
    <Fact>
    Public Sub GenelTanimlar_OpensWithThePasswordOfAyarlar()
        Dim path = Application.StartupPath & "\Ayarlar.xml"
        Dim saved = File.ReadAllText(path)
        Try
            ' The regex removes any existing A34 element together with its leading whitespace,
            ' using the lazy .*? so it stops at the first closing tag; a new A34 is then put just
            ' before the closing root tag.
            File.WriteAllText(path, Text.RegularExpressions.Regex.Replace(saved, "\s*<A34>.*?</A34>", "").Replace("</AYARLAR>", "<A34>2468</A34></AYARLAR>"))
            Ayar_Oku()
            Dim acilan As String = ""
            ' The timer ticks on the UI thread every 300 ms while Ayarlar shows its modal dialogs.
            ' Each tick records the titles of the other open forms, skipping "Printing"; a form
            ' with a TextBox and an AcceptButton gets the password typed and accepted, and any
            ' other form is closed.
            Using frm As New Frm_Main(), t As New Timer With {.Interval = 300}
                AddHandler t.Tick, Sub()
                                       For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x IsNot frm AndAlso x.Text <> "Printing").ToList()
                                           acilan &= f.Text & vbLf
                                           Dim kutu = f.Controls.OfType(Of TextBox)().FirstOrDefault()
                                           If kutu IsNot Nothing AndAlso f.AcceptButton IsNot Nothing Then
                                               kutu.Text = "2468"
                                               f.AcceptButton.PerformClick()
                                           Else
                                               f.Close()
                                           End If
                                       Next
                                   End Sub
                t.Start()
                GetType(Frm_Main).GetMethod("Ayarlar", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, Nothing)
            End Using
            ' The title "Genel Tanımlar" is recorded only if the password was accepted and the
            ' settings dialog opened.
            Assert.Contains("Genel Tanımlar", acilan)
        Finally
            File.WriteAllText(path, saved)
            Ayar_Oku()
        End Try
    End Sub

    ' Smartoffice.ini is the one beside the program, whatever folder a file dialog left current.
    <Fact>
    Public Sub SmartofficeIni_IsReadBesideTheProgram()
        Dim klasor = Environment.CurrentDirectory
        ' The current directory is moved to the temp folder, so Load must still find the ini by
        ' the program's own folder.
        Environment.CurrentDirectory = Path.GetTempPath()
        Try
            Settings.Instance.Load()
            Assert.Equal("MERKEZ", Settings.Instance.GetValue(Information.CariAdi))
        Finally
            Environment.CurrentDirectory = klasor
        End Try
    End Sub
End Class
