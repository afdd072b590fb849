Imports System.IO

' Cihaz bağlantısı: Cihaza Yükle, Cihazdan Oku, Anında Anons ve portlar (işler 10-12, 14)
Public Class CihazTestleri

    ''' <summary>
    ''' Polls the private IslemSuruyor flag for up to 15 seconds. It then pumps messages for 200 ms
    ''' more, so work queued after the flag clears, such as the result window, still gets to run.
    ''' </summary>
    Private Shared Sub IslemBitsin(f As MelnoZo.Form1)
        Assert.True(Bekle(Function() Not CBool(Alan(f, "IslemSuruyor")), 15), "cihaz işlemi bitmedi")
        Isle()
    End Sub

    ' Düğmeye basar, cihaz işleminin bitmesini ve başlığı verilen sonuç penceresini bekler
    Private Shared Sub IslemYap(f As MelnoZo.Form1, dugme As Button, sonucBasligi As String)
        ' The responder must exist before the click so that the result window is answered whenever
        ' it opens. It also counts each window whose title matches.
        Using y As New Yanitlayici(sonucBasligi, DialogResult.OK)
            dugme.PerformClick()
            IslemBitsin(f)
            Assert.True(Bekle(Function() y.Sayi = 1), sonucBasligi & " gösterilmedi")
        End Using
    End Sub

    <Fact>
    Public Sub CihazaYukle_ProgramiVeSaatiYazar_CihazdanOku_GeriGetirir()
        Using cihaz As New Cihaz()
            Dim klasor As String = YeniKlasor()
            Dim f = FormuAc(klasor)
            ' On opening, the form picks the converter port exposed by the device stub without any
            ' user choice.
            Assert.Equal("/dev/ttyUSB0", f.COMPORT.SelectedItem)
            ' The count box index equals the number of rows shown, so index 2 shows two rows.
            f.cboAnonsAdet.SelectedIndex = 2
            SatirYaz(f, 1, "08:30", 0)
            SatirYaz(f, 2, "12:15", 4)
            ' Switching to the Friday group first stores the weekday rows, so both groups are sent
            ' to the device.
            f.CUMA_BT.PerformClick()
            f.cboAnonsAdet.SelectedIndex = 1
            SatirYaz(f, 1, "13:05", 17)
            IslemYap(f, f.btnYukle, "Yükleme Tamamlandı")
            Assert.False(Kirli(f))
            Assert.True(File.Exists(Path.Combine(klasor, "CUMA.txt")))
            ' Announcement bytes show up one higher in the device output: byte 0 prints as 01,
            ' byte 4 as 05 and, further down, byte 17 as 18.
            Assert.Contains("Hafta İçi: 2 anons  08:30 → 01, 12:15 → 05", cihaz.Cikti)
            Assert.Contains("Cuma: 1 anons  13:05 → 18", cihaz.Cikti)
            ' The upload also sends the clock, and the stub prints today's date as dd.MM.yyyy.
            Assert.Contains("Saat: " & Date.Now.ToString("dd.MM.yyyy"), cihaz.Cikti)
            Kapat(f)

            ' Boş kayıt klasörüyle yeniden açılan program cihazdan okur; okunan kaydedilmemiştir
            f = FormuAc()
            ' The form now has a new, empty settings folder, so every value checked below can only
            ' have come from the device memory written by the upload.
            IslemYap(f, f.btnOku, "Okuma Tamamlandı")
            ' Read data fills the screen but is not saved, so the form counts as dirty.
            Assert.True(Kirli(f))
            Assert.Equal("08:30", SaatKutusu(f, 1).Text)
            Assert.Equal(4, AnonsKutusu(f, 2).SelectedIndex)
            ' Group index 1 is Friday, and its first row holds the byte 17 written above.
            Assert.Equal(17, Gun(f, 1).Anons(1))
            Assert.Equal("1 Anons", f.CUMA_BT.Controls.OfType(Of Label)().Last().Text)
            Kapat(f)
        End Using
    End Sub

    <Fact>
    Public Sub CihazdanOku_BosHafiza_UyariVerirEkranaDokunmaz()
        Using cihaz As New Cihaz()
            Dim klasor As String = YeniKlasor()
            ' The saved weekday file has count 1 and row 1 at 07:45 with byte 2. This stub's
            ' memory file was never written by the test.
            File.WriteAllLines(Path.Combine(klasor, "HAFTAICI.txt"), {"1", "7,45,2"})
            Dim f = FormuAc(klasor)
            ' An empty device memory gives a warning and leaves the loaded program on screen and
            ' not dirty.
            IslemYap(f, f.btnOku, "Cihaz Hafızası Boş")
            Assert.False(Kirli(f))
            Assert.Equal("07:45", SaatKutusu(f, 1).Text)
            Assert.Equal(1, Gun(f, 0).AnonsAdet)
            Kapat(f)
        End Using
    End Sub

    <Fact>
    Public Sub AnindaAnons_OnaydanSonraCalar_ProgramaDokunmaz()
        Using cihaz As New Cihaz()
            Dim f = FormuAc()
            f.btnAninda.PerformClick()
            Assert.True(f.pnlAninda.Visible)
            ' Picks the instant button whose Tag is 18. The stub later reports the same number.
            Dim dugme As Button = f.pnlAninda.Controls.OfType(Of Button)().First(Function(d) CInt(d.Tag) = 18)

            ' Hayır: hiçbir şey gönderilmez
            Using New Yanitlayici("Anında Anons", DialogResult.No)
                dugme.PerformClick()
            End Using
            ' Gives any wrongly sent command 300 ms to reach the stub output before checking that
            ' nothing arrived.
            Isle(300)
            Assert.DoesNotContain("Anında anons", cihaz.Cikti)

            Using New Yanitlayici("Anında Anons", DialogResult.Yes)
                dugme.PerformClick()
                ' The confirmation is answered during the click; waiting here lets the send finish
                ' before the output is checked.
                IslemBitsin(f)
            End Using
            Assert.Contains("Anında anons: 18", cihaz.Cikti)
            Assert.Contains("ANONS 18", f.lblDurum.Text)
            ' Playing an announcement does not touch the program, so nothing becomes dirty.
            Assert.False(Kirli(f))

            ' Bir gün düğmesi zaman programına döndürür
            f.HAFTAICI_BT.PerformClick()
            Assert.True(f.pnlSaatler.Visible)
            Assert.False(f.pnlAninda.Visible)
            Kapat(f)
        End Using
    End Sub

    <Fact>
    Public Sub CevapVermeyenCihaz_UcIslemdeDeSoylenir()
        Using cihaz As New Cihaz()
            Dim f = FormuAc()
            ' SIGSTOP keeps the port open while the stub stops answering, so each of the three
            ' operations must time out.
            cihaz.Durdur()
            ' One responder counts every no-answer window across all three operations. Each
            ' IslemBitsin lets the previous operation end before the next click.
            Using y As New Yanitlayici("Cihaz Cevap Vermedi", DialogResult.OK)
                f.btnYukle.PerformClick()
                IslemBitsin(f)
                f.btnOku.PerformClick()
                IslemBitsin(f)
                f.btnAninda.PerformClick()
                Using New Yanitlayici("Anında Anons", DialogResult.Yes)
                    ' Any instant button will do, since the device never answers.
                    f.pnlAninda.Controls.OfType(Of Button)().First().PerformClick()
                    IslemBitsin(f)
                End Using
                Assert.True(Bekle(Function() y.Sayi = 3))
            End Using
            ' After the failures the upload button is usable again.
            Assert.True(f.btnYukle.Enabled)
            Kapat(f)
        End Using
    End Sub

    <Fact>
    Public Sub KuralDisiCevaplar_IslemiDurdurur()
        ' Yanlış yankı
        Using New Cihaz("-c ""import os, cihaz" & vbLf & "a, y = cihaz.pty_ac('/dev/ttyUSB0')" & vbLf & "print('Cihaz hazır')" & vbLf &
                        "while True: os.write(a, bytes([os.read(a, 1)[0] ^ 1]))""")
            ' The custom stub opens the same port through the cihaz module and echoes each byte
            ' with its lowest bit flipped. The echo never matches, so reading stops with a
            ' connection error.
            Dim f = FormuAc()
            IslemYap(f, f.btnOku, "Bağlantı Hatası")
            Kapat(f)
        End Using

        ' Sınır dışı bayt (25. saat): okunan program ekrana gelmez
        Using cihaz As New Cihaz()
            ' Memory image that is all zero except the first two bytes, set to 1 and 25.
            Dim hafiza(4 * 97 - 1) As Byte
            hafiza(0) = 1
            hafiza(1) = 25
            File.WriteAllBytes(cihaz.Hafiza, hafiza)
            Dim f = FormuAc()
            IslemYap(f, f.btnOku, "Bağlantı Hatası")
            Assert.False(Kirli(f))
            ' The count box is still at 0, which shows nothing from the rejected read was applied.
            Assert.Equal(0, f.cboAnonsAdet.SelectedIndex)

            ' Port seçilmemiş
            f.COMPORT.SelectedIndex = -1
            ' With no port selected, the warning appears at once and no background operation
            ' starts, as the flag check below confirms.
            Using y As New Yanitlayici("Port Seçilmedi", DialogResult.OK)
                f.btnOku.PerformClick()
                Assert.True(Bekle(Function() y.Sayi = 1))
            End Using
            Assert.False(CBool(Alan(f, "IslemSuruyor")))
            Kapat(f)
        End Using
    End Sub

    <Fact>
    Public Sub Portlar_DonusturucuyuSecer_KullanicininSecimiKalir()
        Dim f As MelnoZo.Form1
        Using New Cihaz()
            f = FormuAc()
            Assert.Equal("/dev/ttyUSB0", f.COMPORT.SelectedItem)
            Assert.Equal("✓ USB-Seri dönüştürücü: /dev/ttyUSB0", f.lblBaglantiDurum.Text)
            Assert.Equal(Color.FromArgb(22, 163, 74), f.lblBaglantiDurum.ForeColor)

            ' Takes any listed port without "USB" in its name. If there is none, the selection
            ' check is skipped.
            Dim baska As Object = f.COMPORT.Items.Cast(Of Object)().FirstOrDefault(Function(p) Not CStr(p).Contains("USB"))
            If baska IsNot Nothing Then
                f.COMPORT.SelectedItem = baska
                ' A refresh keeps a port the user picked, even while the converter is present.
                Cagir(f, "PortlariTazele")
                Assert.Equal(baska, f.COMPORT.SelectedItem)
            End If
        End Using
        ' The stub was disposed at End Using and removed /dev/ttyUSB0. A refresh therefore drops
        ' that port and marks the status with ✗.
        f.btnPortYenile.PerformClick()
        Assert.DoesNotContain("/dev/ttyUSB0", f.COMPORT.Items.Cast(Of String)())
        Assert.StartsWith("✗", f.lblBaglantiDurum.Text)
        Kapat(f)
    End Sub

End Class
