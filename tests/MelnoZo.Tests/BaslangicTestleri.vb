Imports System.IO

' Açılış, eğitim, masaüstü kısayolu ve kapanış (işler 1, 2, 3, 18)
Public Class BaslangicTestleri

    <Fact>
    Public Sub Acilis_SaatIsler_KayitliProgramVeAdlarYuklenir()
        Dim klasor As String = YeniKlasor()
        ' PAZAR.txt holds two rows, 09:00 with announcement 3 and 10:30 with announcement 5, and
        ' ANS_TEXT.txt gives one name per line, numbered from 01.
        File.WriteAllLines(Path.Combine(klasor, "PAZAR.txt"), {"2", "9,0,3", "10,30,5"})
        File.WriteAllLines(Path.Combine(klasor, "ANS_TEXT.txt"), {"İŞBAŞI", "ÇAY MOLASI"})
        Dim f = FormuAc(klasor)
        Assert.Equal("Hazır", f.lblDurum.Text)
        Dim gunAdlari() As String = {"Pazar", "Pazartesi", "Salı", "Çarşamba", "Perşembe", "Cuma", "Cumartesi"}
        ' The day name is taken from the array by DayOfWeek, where Sunday is 0, and the date is
        ' added in dd.MM.yyyy format.
        Assert.Equal(gunAdlari(Date.Now.DayOfWeek) & "  ·  " & Date.Now.ToString("dd.MM.yyyy"), f.lblTarihGun.Text)
        ' The label is blanked so that the wait can only succeed if a timer writes the clock
        ' again.
        f.lblSaat.Text = ""
        Assert.True(Bekle(Function() f.lblSaat.Text <> "", 3))
        Assert.Matches("^\d\d:\d\d:\d\d$", f.lblSaat.Text)

        ' The form opens on the weekday view, yet Sunday's badge already reflects PAZAR.txt.
        Assert.Equal("Hafta İçi", f.lblGunBaslik.Text)
        Assert.Equal("2 Anons", Rozet(f, 3))
        Assert.Equal("01  ·  İŞBAŞI", AnonsKutusu(f, 1).Items(0))
        f.PAZAR_BT.PerformClick()
        Assert.Equal("10:30", SaatKutusu(f, 2).Text)
        Assert.Equal(5, AnonsKutusu(f, 2).SelectedIndex)
        Assert.False(Kirli(f))
        Kapat(f)
    End Sub

    <Fact>
    Public Sub Egitim_IlkAcilistaGosterilir_GostermeIsaretiYazilir_DugmeyleYenidenAcilir()
        Dim klasor As String = YeniKlasor()
        Dim adimlar As New List(Of String)
        Dim f As MelnoZo.Form1
        ' The handler steps through the tutorial itself. Starting at step 1, ten clicks reach step
        ' 11; that last click stores "Adım 11 / 11" at index 9, and one Geri then stores step 10
        ' at index 10.
        Using y As New Yanitlayici("Nasıl Kullanılır?", DialogResult.None,
            Sub(p)
                Dim dugmeler = Denetimler(p).OfType(Of Button)().ToList()
                Dim ileri As Button = dugmeler.First(Function(d) d.Text.StartsWith("İleri"))
                Dim geri As Button = dugmeler.First(Function(d) d.Text.Contains("Geri"))
                Dim adim As Label = Denetimler(p).OfType(Of Label)().First(Function(l) l.Text.StartsWith("Adım "))
                Do While ileri.Text.StartsWith("İleri")
                    ileri.PerformClick()
                    adimlar.Add(adim.Text)
                Loop
                geri.PerformClick()
                adimlar.Add(adim.Text)
                ileri.PerformClick()
                ' Ticking the only checkbox before the final click should write EGITIM.txt, so the
                ' tutorial is not shown on later launches.
                Denetimler(p).OfType(Of CheckBox)().Single().Checked = True
                ileri.PerformClick()
            End Sub)
            f = FormuAc(klasor, egitim:=True)
            ' The tutorial appears only after the form opens, so the test waits for the dialog to
            ' be handled once.
            Assert.True(Bekle(Function() y.Sayi = 1))
        End Using
        Assert.Equal("Adım 11 / 11", adimlar(9))
        Assert.Equal("Adım 10 / 11", adimlar(10))
        Assert.True(File.Exists(Path.Combine(klasor, "EGITIM.txt")))

        Using y As New Yanitlayici("Nasıl Kullanılır?", DialogResult.OK)
            ' The button reopens the tutorial even though the marker file now exists.
            f.btnEgitim.PerformClick()
            Assert.Equal(1, y.Sayi)
        End Using
        Kapat(f)
    End Sub

    <Fact>
    Public Sub Kisayol_IlkAcilistaOlusturulurVeBildirilir_SonrakiAcilistaDegil()
        Dim masaustu As String = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
        ' Existing .lnk files are removed first, so that Single below sees only the new shortcut.
        If Directory.Exists(masaustu) Then Array.ForEach(Directory.GetFiles(masaustu, "*.lnk"), AddressOf File.Delete)
        Dim f As MelnoZo.Form1
        Using y As New Yanitlayici("Kısayol Oluşturuldu", DialogResult.OK)
            f = FormuAc(kisayol:=True)
            Assert.True(Bekle(Function() y.Sayi = 1))
        End Using
        Dim kisayol As String = Directory.GetFiles(masaustu, "*.lnk").Single()
        Assert.Contains("TargetPath=", File.ReadAllText(kisayol))
        Assert.True(File.Exists(CStr(Cagir(f, "KisayolIsaretiYolu"))))
        Kapat(f)

        ' Kullanıcı kısayolu silse bile işaret durdukça yeniden yapılmaz
        File.Delete(kisayol)
        Using y As New Yanitlayici("Kısayol Oluşturuldu", DialogResult.OK)
            f = FormuAc()
            ' Isle gives the form time to raise a notice; zero calls then shows that none came.
            Isle(300)
            Assert.Equal(0, y.Sayi)
        End Using
        Assert.Empty(Directory.GetFiles(masaustu, "*.lnk"))
        Kapat(f)
    End Sub

    <Fact>
    Public Sub Kapanis_IptalAcikTutar_IslemSurerkenSorar_EvetIkiDosyayiKaydeder()
        Dim klasor As String = YeniKlasor()
        Dim f = FormuAc(klasor)
        f.cboAnonsAdet.SelectedIndex = 1
        SatirYaz(f, 1, "06:45", 2)

        ' Cancelling the save question must keep the form open and not disposed.
        Using New Yanitlayici("Değişiklikler Kaydedilsin mi?", DialogResult.Cancel)
            f.Close()
        End Using
        Assert.False(f.IsDisposed)
        Assert.True(f.Visible)

        ' With IslemSuruyor set, closing asks "İşlem Sürüyor", and answering No keeps the form
        ' open.
        AlanYaz(f, "IslemSuruyor", True)
        Using y As New Yanitlayici("İşlem Sürüyor", DialogResult.No)
            f.Close()
            Assert.Equal(1, y.Sayi)
        End Using
        Assert.True(f.Visible)
        AlanYaz(f, "IslemSuruyor", False)

        ' Kaydedilemeyen değişiklik kaybolmaz: hata gösterilir, program açık kalır
        Directory.CreateDirectory(Path.Combine(klasor, "ANS_TEXT.txt"))
        Using New Yanitlayici("Değişiklikler Kaydedilsin mi?", DialogResult.Yes)
            Using y As New Yanitlayici("Kayıt Hatası", DialogResult.OK)
                f.Close()
                Assert.Equal(1, y.Sayi)
            End Using
        End Using
        Assert.True(f.Visible)
        ' Removing the directory lets the next save go through.
        Directory.Delete(Path.Combine(klasor, "ANS_TEXT.txt"))

        Using New Yanitlayici("Değişiklikler Kaydedilsin mi?", DialogResult.Yes)
            f.Close()
        End Using
        f.Dispose()
        Assert.True(File.Exists(Path.Combine(klasor, "ANS_TEXT.txt")))

        ' Reopening from the same folder shows that the first row (06:45, announcement 2) was
        ' saved and loads as unchanged.
        f = FormuAc(klasor)
        Assert.Equal("06:45", SaatKutusu(f, 1).Text)
        Assert.Equal(2, AnonsKutusu(f, 1).SelectedIndex)
        Assert.False(Kirli(f))
        Kapat(f)
    End Sub

End Class
