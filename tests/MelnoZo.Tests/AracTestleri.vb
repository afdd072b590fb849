Imports System.IO

' Zaman programı araçları: Saatleri Sırala, Günlere Kopyala, Anons İsimleri, Vazgeç (işler 7, 8, 9, 13)
Public Class AracTestleri

    ' Anons İsimleri penceresinde sıra numarası verilen kutuya yazar
    Private Shared Function AdYaz(sira As Integer, ad As String) As Action(Of Form)
        ' The box is matched by its TabIndex, so each name box needs a distinct TabIndex, and
        ' First throws if no box has that number.
        Return Sub(p) p.Controls.OfType(Of TextBox)().First(Function(k) k.TabIndex = sira).Text = ad
    End Function

    <Fact>
    Public Sub SaatleriSirala_AnonslarSaatleriyleTasinir()
        Dim f = FormuAc()
        ' In these tests SelectedIndex equals the row count: 3 gives rows 1 to 3, and 2 gives the
        ' "2 Anons" badge below.
        f.cboAnonsAdet.SelectedIndex = 3
        SatirYaz(f, 1, "10:45", 5)
        SatirYaz(f, 2, "08:15", 1)
        SatirYaz(f, 3, "10:30", 9)
        ' Clearing the dirty flag first means the later Kirli check can only pass if sorting
        ' itself marks the program changed.
        AlanYaz(f, "Kirli", False)
        f.btnSirala.PerformClick()
        ' Worked case: the rows (10:45, 5), (08:15, 1) and (10:30, 9) sort by time, and each
        ' announcement moves with its time.
        Assert.Equal({"08:15", "10:30", "10:45"}, {1, 2, 3}.Select(Function(s) SaatKutusu(f, s).Text))
        Assert.Equal({1, 9, 5}, {1, 2, 3}.Select(Function(s) AnonsKutusu(f, s).SelectedIndex))
        Assert.True(Kirli(f))
        Kapat(f)
    End Sub

    <Fact>
    Public Sub GunlereKopyala_IsaretliGruplarKopyaAlir_VazgecDegistirmez()
        Dim f = FormuAc()
        f.cboAnonsAdet.SelectedIndex = 2
        SatirYaz(f, 1, "08:00", 2)
        SatirYaz(f, 2, "17:30", 3)
        Using New Yanitlayici("Günlere kopyala", DialogResult.OK,
            Sub(p)
                For Each kutu As CheckBox In p.Controls.OfType(Of CheckBox)()
                    ' Only the Cuma and Pazar boxes are ticked, so badges 1 and 3 receive the two
                    ' rows and badge 2 stays "Yok".
                    kutu.Checked = kutu.Text.EndsWith("Cuma") OrElse kutu.Text.EndsWith("Pazar")
                Next
            End Sub)
            f.btnEsitle.PerformClick()
        End Using
        Assert.Equal("2 Anons", Rozet(f, 1))
        Assert.Equal("2 Anons", Rozet(f, 3))
        Assert.Equal("Yok", Rozet(f, 2))
        Assert.True(Kirli(f))
        ' Switching to Sunday shows that the copied second row kept both its time and its
        ' announcement index.
        f.PAZAR_BT.PerformClick()
        Assert.Equal("17:30", SaatKutusu(f, 2).Text)
        Assert.Equal(3, AnonsKutusu(f, 2).SelectedIndex)

        ' A box is ticked but the dialog is cancelled, so no day should gain rows.
        Using New Yanitlayici("Günlere kopyala", DialogResult.Cancel, Sub(p) p.Controls.OfType(Of CheckBox)().First().Checked = True)
            f.btnEsitle.PerformClick()
        End Using
        ' The expression is zero only when the counts of days 0 and 2 still add up to 2, so the
        ' cancelled copy added nothing.
        Assert.Equal(0, Gun(f, 0).AnonsAdet + Gun(f, 2).AnonsAdet - 2)
        Kapat(f)
    End Sub

    <Fact>
    Public Sub HataliSaat_SiralamayiVeKopyalamayiDurdurur()
        Dim f = FormuAc()
        f.cboAnonsAdet.SelectedIndex = 2
        SatirYaz(f, 1, "12:00", 0)
        ' "08" has no minutes, so both the sort and the copy must stop at the error.
        SaatKutusu(f, 2).Text = "08"
        Using y As New Yanitlayici("Hatalı Saat", DialogResult.OK), k As New Yanitlayici("Günlere kopyala", DialogResult.Cancel)
            f.btnSirala.PerformClick()
            f.btnEsitle.PerformClick()
            ' There is one "Hatalı Saat" notice for each button, and the copy dialog never opens.
            Assert.Equal(2, y.Sayi)
            Assert.Equal(0, k.Sayi)
        End Using
        Assert.Equal("12:00", SaatKutusu(f, 1).Text)
        Assert.Equal(0, Gun(f, 0).AnonsAdet)
        Kapat(f)
    End Sub

    <Fact>
    Public Sub AnonsIsimleri_SatirlardaVeAnindaDugmelerindeGorunur()
        Dim f = FormuAc()
        ' Selecting item 4 before renaming lets the test check that rebuilding the list keeps the
        ' selection.
        AnonsKutusu(f, 1).SelectedIndex = 4
        AlanYaz(f, "Kirli", False)
        Using New Yanitlayici("Anons İsimleri", DialogResult.OK, AdYaz(5, "YANGIN"))
            f.btnIsimler.PerformClick()
        End Using
        ' The item format is a two-digit number, a spaced middle dot and the name; item 4 is
        ' announcement 05, written through TabIndex 5.
        Assert.Equal("05  ·  YANGIN", AnonsKutusu(f, 1).Items(4))
        Assert.Equal(4, AnonsKutusu(f, 1).SelectedIndex)
        ' The instant-play button is found by its Tag of 5 and must show the new name at once.
        Assert.Contains("YANGIN", f.pnlAninda.Controls.OfType(Of Button)().First(Function(d) CInt(d.Tag) = 5).Text)
        Assert.True(Kirli(f))
        Kapat(f)
    End Sub

    <Fact>
    Public Sub AnonsIsimleri_AyniAdlarVeVazgec_DegisiklikSayilmaz()
        Dim f = FormuAc()
        AlanYaz(f, "Kirli", False)
        ' Pressing OK without changing any name must not mark the program dirty.
        Using New Yanitlayici("Anons İsimleri", DialogResult.OK)
            f.btnIsimler.PerformClick()
        End Using
        Assert.False(Kirli(f))
        Using New Yanitlayici("Anons İsimleri", DialogResult.Cancel, AdYaz(1, "DEPREM"))
            f.btnIsimler.PerformClick()
        End Using
        Assert.False(Kirli(f))
        ' A cancelled rename leaves the default name in place.
        Assert.Equal("01  ·  ANONS 01", AnonsKutusu(f, 1).Items(0))
        Kapat(f)
    End Sub

    <Fact>
    Public Sub Vazgec_SonKaydedilenProgramVeAdlaraDoner()
        Dim klasor As String = YeniKlasor()
        ' The saved format is a count line followed by hour,minute,announcement lines, so "7,0,0"
        ' loads as 07:00 with announcement index 0.
        File.WriteAllLines(Path.Combine(klasor, "HAFTAICI.txt"), {"1", "7,0,0"})
        File.WriteAllLines(Path.Combine(klasor, "ANS_TEXT.txt"), {"ZİL"})
        Dim f = FormuAc(klasor)
        SatirYaz(f, 1, "09:00", 3)
        f.cboAnonsAdet.SelectedIndex = 2
        Using New Yanitlayici("Anons İsimleri", DialogResult.OK, AdYaz(1, "DEĞİŞTİ"))
            f.btnIsimler.PerformClick()
        End Using
        ' Vazgeç must undo the unsaved row, the count and the rename, restore the file contents
        ' and clear the dirty flag.
        f.btnVazgec.PerformClick()
        Assert.Equal(1, f.cboAnonsAdet.SelectedIndex)
        Assert.Equal("07:00", SaatKutusu(f, 1).Text)
        Assert.Equal(0, AnonsKutusu(f, 1).SelectedIndex)
        Assert.Equal("01  ·  ZİL", AnonsKutusu(f, 1).Items(0))
        Assert.False(Kirli(f))
        Kapat(f)
    End Sub

End Class
