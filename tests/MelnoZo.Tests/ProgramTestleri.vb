Imports System.IO

' Zaman programı düzenleyicisi: gün grupları, anons adedi, satırlar ve kayıt dosyaları (işler 4-6)
Public Class ProgramTestleri

    ''' <summary>
    ''' Background colour of the selected day button.
    ''' </summary>
    Private Shared ReadOnly RENK_VURGU As Color = Color.FromArgb(37, 99, 235)

    <Fact>
    Public Sub GunDugmeleri_SecilenGrubuGosterir_HataliSaatteGecilmez()
        Dim f = FormuAc()
        ' Index 2 means two rows; index 0 means none, and the badge then reads "Yok".
        f.cboAnonsAdet.SelectedIndex = 2
        SatirYaz(f, 1, "08:00", 0)
        SatirYaz(f, 2, "09:00", 1)
        ' Leaving the weekday group saves its two rows into group 0 and updates its badge.
        f.CUMARTESI_BT.PerformClick()
        Assert.Equal("Cumartesi", f.lblGunBaslik.Text)
        Assert.Equal(RENK_VURGU, f.CUMARTESI_BT.BackColor)
        Assert.NotEqual(RENK_VURGU, f.HAFTAICI_BT.BackColor)
        Assert.Equal(2, Gun(f, 0).AnonsAdet)
        Assert.Equal("2 Anons", Rozet(f, 0))
        ' Group 2 is Saturday, which is still empty.
        Assert.Equal("Yok", Rozet(f, 2))

        f.cboAnonsAdet.SelectedIndex = 1
        ' Hour 24 is invalid, so the switch to Sunday is refused with exactly one warning.
        SaatKutusu(f, 1).Text = "24:00"
        Using y As New Yanitlayici("Hatalı Saat", DialogResult.OK)
            f.PAZAR_BT.PerformClick()
            Assert.Equal(1, y.Sayi)
        End Using
        ' The header stays on Saturday, and its new count of 1 has not been saved into the group
        ' yet.
        Assert.Equal("Cumartesi", f.lblGunBaslik.Text)
        Assert.Equal(0, Gun(f, 2).AnonsAdet)

        SaatKutusu(f, 1).Text = "23:00"
        ' With a valid time the switch goes through and commits Saturday. The weekday rows are
        ' then shown again, with row 2 still at 09:00.
        f.HAFTAICI_BT.PerformClick()
        Assert.Equal("09:00", SaatKutusu(f, 2).Text)
        Assert.Equal("1 Anons", Rozet(f, 2))
        Kapat(f)
    End Sub

    <Fact>
    Public Sub AnonsAdedi_SatirlariKartiVeRozetiAyarlar()
        Dim f = FormuAc()
        Assert.True(f.lblTatil.Visible)
        ' Card height with no rows, kept to compare once rows appear.
        Dim bosYukseklik As Integer = f.pnlKart.Height
        f.cboAnonsAdet.SelectedIndex = 11
        Assert.True(SaatKutusu(f, 11).Visible)
        Assert.False(SaatKutusu(f, 12).Visible)
        Assert.False(AnonsKutusu(f, 12).Visible)
        ' The holiday label shows only when the count is zero.
        Assert.False(f.lblTatil.Visible)
        Assert.True(f.pnlKart.Height > bosYukseklik)
        Assert.Equal("11 Anons", Rozet(f, 0))
        Assert.True(Kirli(f))

        f.cboAnonsAdet.SelectedIndex = 0
        Assert.True(f.lblTatil.Visible)
        Assert.False(SaatKutusu(f, 1).Visible)
        Assert.Equal("Yok", Rozet(f, 0))
        Kapat(f)
    End Sub

    <Fact>
    Public Sub SatirDuzenleme_HataliSaatKirmizi_EnterSonrakine_OdakVurgulu_Kaydedilmedi()
        Dim f = FormuAc()
        f.cboAnonsAdet.SelectedIndex = 3
        ' Clears the dirty flag and the status text so that only the edits below can set them.
        AlanYaz(f, "Kirli", False)
        f.lblDurum.Text = ""
        Dim kutu As MaskedTextBox = SaatKutusu(f, 1)
        ' A full but invalid time turns the box non-white immediately, while typing.
        kutu.Text = "25:10"
        Assert.NotEqual(Color.White, kutu.BackColor)
        kutu.Text = "23:59"
        Assert.Equal(Color.White, kutu.BackColor)
        Assert.True(Kirli(f))
        Assert.Equal("● Kaydedilmedi", f.lblDurum.Text)
        Assert.Equal(Color.FromArgb(180, 83, 9), f.lblDurum.ForeColor)

        ' Yarım saat kutudan çıkınca kırmızı olur
        kutu.Focus()
        ' An incomplete time is not flagged while the box has focus; it turns red only once focus
        ' leaves.
        kutu.Text = "1"
        Assert.Equal(Color.White, kutu.BackColor)
        SaatKutusu(f, 2).Focus()
        Isle()
        Assert.NotEqual(Color.White, kutu.BackColor)
        ' OdakSira follows the row that has focus.
        Assert.Equal(2, CInt(Alan(f, "OdakSira")))

        ' Enter bir sonraki görünen saate geçer, sonuncuda kalır
        Cagir(f, "SaatKutusu_KeyDown", SaatKutusu(f, 2), New KeyEventArgs(Keys.Enter))
        Assert.True(SaatKutusu(f, 3).Focused)
        Assert.Equal(5, SaatKutusu(f, 3).SelectionLength)
        ' Row 3 is the last visible row, so Enter leaves focus where it is.
        Cagir(f, "SaatKutusu_KeyDown", SaatKutusu(f, 3), New KeyEventArgs(Keys.Enter))
        Assert.True(SaatKutusu(f, 3).Focused)
        Isle()
        Assert.Equal(3, CInt(Alan(f, "OdakSira")))

        AlanYaz(f, "Kirli", False)
        ' Choosing an announcement also marks the form dirty.
        AnonsKutusu(f, 3).SelectedIndex = 7
        Assert.True(Kirli(f))
        Kapat(f)
    End Sub

    <Fact>
    Public Sub Aktarma_GizliSatirlarSaklanir_HataliGizliSatirEngellemez()
        Dim f = FormuAc()
        f.cboAnonsAdet.SelectedIndex = 2
        SatirYaz(f, 1, "07:00", 3)
        SatirYaz(f, 2, "09:15", 6)
        ' Dropping to one row hides row 2 but keeps its values in the group.
        f.cboAnonsAdet.SelectedIndex = 1
        ' A bad time in a hidden row is not validated, so the switch below shows no warning.
        SaatKutusu(f, 3).Text = "99:99"
        Using y As New Yanitlayici("Hatalı Saat", DialogResult.OK)
            f.CUMA_BT.PerformClick()
            Assert.Equal(0, y.Sayi)
        End Using
        Dim grup As MelnoZo.GunAyar = Gun(f, 0)
        Assert.Equal(1, grup.AnonsAdet)
        Assert.Equal("09:15", grup.SaatMetni(2))
        Assert.Equal(6, grup.Anons(2))
        ' The hidden bad text is stored as 00:00.
        Assert.Equal("00:00", grup.SaatMetni(3))
        Kapat(f)
    End Sub

    <Fact>
    Public Sub KayitDosyalari_SinirDisiDegerAlinmaz_DosyasizGrupBos()
        Dim klasor As String = YeniKlasor()
        ' Count 40 is out of range and becomes 0. "7,30,2" loads as 07:30 with byte 2. "24,61,34"
        ' is dropped entirely, leaving 00:00 and 0. "x,5,3" gives 00:05 with byte 3, the
        ' unreadable hour taken as 0.
        File.WriteAllLines(Path.Combine(klasor, "HAFTAICI.txt"), {"40", "7,30,2", "24,61,34", "x,5,3"})
        ' The Friday file is accepted as written, byte 33 included.
        File.WriteAllLines(Path.Combine(klasor, "CUMA.txt"), {"2", "6,0,0", "6,15,33"})
        Dim f = FormuAc(klasor)
        Dim haftaIci As MelnoZo.GunAyar = Gun(f, 0)
        Assert.Equal(0, haftaIci.AnonsAdet)
        Assert.Equal("07:30", haftaIci.SaatMetni(1))
        Assert.Equal(2, haftaIci.Anons(1))
        Assert.Equal("00:00", haftaIci.SaatMetni(2))
        Assert.Equal(0, haftaIci.Anons(2))
        Assert.Equal("00:05", haftaIci.SaatMetni(3))
        Assert.Equal(3, haftaIci.Anons(3))
        Assert.Equal(2, Gun(f, 1).AnonsAdet)
        Assert.Equal(33, Gun(f, 1).Anons(2))
        ' There is no Saturday file, so that group stays empty.
        Assert.Equal(0, Gun(f, 2).AnonsAdet)
        Kapat(f)
    End Sub

End Class
