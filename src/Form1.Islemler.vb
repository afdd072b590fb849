Imports System.IO.Ports

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Kontroller"
    ''' <summary>
    ''' Uploading saves first. The on-screen group is pushed into Gunler, both setting files are
    ''' written and the dirty flag is cleared, and only then does the serial job start. A False from
    ''' EkrandanAktifGuneAktar or a failed save returns before the device is touched.
    ''' </summary>
    Private Sub btnYukle_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnYukle.Click
        ' IslemSuruyor is set by SeriIslemBaslat and cleared in
        ' BackgroundWorker1_RunWorkerCompleted. Returning here keeps RunWorkerAsync from being
        ' called on a worker that is still busy, which BackgroundWorker rejects with an exception.
        If IslemSuruyor Then Return
        If Not EkrandanAktifGuneAktar(True) Then Return
        ' Önce bilgisayara kaydedilir, sonra cihaza yazılır
        Try
            AyarlariDosyayaKaydet()
            IsimleriDosyayaKaydet()
        Catch ex As Exception
            MessageBox.Show(Me, "Ayarlar kaydedilemedi:" & vbCrLf & vbCrLf & ex.Message, "Kayıt Hatası", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try
        ' Reached only after both files were written, so a failed save returns above with the
        ' dirty flag still set.
        Kirli = False
        DurumBildir("Kaydedildi", RENK_BASARILI)
        ' The files are already saved at this point, so a later device failure leaves the computer
        ' copy ahead of the device.
        SeriIslemBaslat(SeriIslem.CihazaYukle)
    End Sub

    Private Sub btnOku_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOku.Click
        If IslemSuruyor Then Return
        SeriIslemBaslat(SeriIslem.CihazdanOku)
    End Sub

    Private Sub AnindaDugme_Click(ByVal sender As Object, ByVal e As EventArgs)
        If IslemSuruyor Then Return
        ' The button's Tag is expected to hold the announcement number. CInt throws here if it
        ' does not convert.
        Dim sira As Integer = CInt(CType(sender, Control).Tag)
        ' Yanlışlıkla çalınmasın diye varsayılan cevap Hayır
        Dim cevap As DialogResult = MessageBox.Show(Me, _
            sira.ToString("D2") & "  ·  " & Isimler(sira) & vbCrLf & vbCrLf & _
            "Bu anons cihazdan şimdi çalınsın mı?", "Anında Anons", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If cevap <> DialogResult.Yes Then Return
        ' Both values go into fields because AnindaCal reads them on the worker thread. The name
        ' is taken now, so the result shows the name that was confirmed in the dialog.
        AnindaSira = sira
        AnindaAd = Isimler(sira)
        SeriIslemBaslat(SeriIslem.AnindaAnons)
    End Sub

    Private Sub btnPortYenile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPortYenile.Click
        If IslemSuruyor Then Return
        PortlariTazele()
        UsbDurumunuTazele()
        ' Nothing is selected when no port exists and no converter was found, so there is nothing
        ' to test.
        If COMPORT.SelectedItem Is Nothing Then Return
        ' Seçili port gerçekten açılabiliyor mu?
        Try
            ' The port is only opened and closed at once, with no data sent. Closing it leaves it
            ' free for the worker or the next test.
            SerialPort1.PortName = CStr(COMPORT.SelectedItem)
            SerialPort1.Open()
            SerialPort1.Close()
            DurumBildir(SerialPort1.PortName & " portu açılabiliyor", RENK_BASARILI)
        Catch ex As Exception
            ' The failure goes to the connection label, not to DurumBildir, and replaces the
            ' converter text that PortlariTazele just wrote.
            lblBaglantiDurum.Text = "✗ " & SerialPort1.PortName & " açılamadı: " & ex.Message
            lblBaglantiDurum.ForeColor = RENK_HATA
        End Try
    End Sub

    Private Sub btnUsbAc_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnUsbAc.Click
        ' UsbVar holds the result of the last UsbDurumunuTazele scan, not a fresh check.
        If Not UsbVar Then
            UsbYokUyarisi()
            Return
        End If
        Try
            ' The path is wrapped in quotes so explorer.exe receives it as one argument even when
            ' it holds spaces.
            Process.Start("explorer.exe", """" & IO.Path.Combine(UsbKok, USB_KLASOR) & """")
        Catch ex As Exception
            MessageBox.Show(Me, "Klasör açılamadı:" & vbCrLf & vbCrLf & ex.Message, "USB Bellek", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub btnUsbVarsayilan_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnUsbVarsayilan.Click
        ' Either worker running blocks the copy, so the progress bar is never driven by both at
        ' once.
        If IslemSuruyor OrElse UsbKopyaSuruyor Then Return
        ' VarsayilanSesVar is set once in Form1_Load, so a folder removed later is not noticed
        ' here.
        If Not VarsayilanSesVar Then
            MessageBox.Show(Me, "Fabrika ses seti bulunamadı:" & vbCrLf & vbCrLf & VarsayilanSesKlasoru() & vbCrLf & vbCrLf & _
                            "Programın yanındaki " & VARSAYILAN_USB_KLASOR & " klasörünün silinmediğinden emin olun.", _
                            "Varsayılan Sesler", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        If Not UsbVar Then
            UsbYokUyarisi()
            Return
        End If
        ' The target is the USB_KLASOR folder under the root found by UsbDurumunuTazele.
        Dim hedef As String = IO.Path.Combine(UsbKok, USB_KLASOR)
        Dim cevap As DialogResult = MessageBox.Show(Me, _
            "Fabrika ses seti USB bellekteki """ & USB_KLASOR & """ klasörüne kopyalanacak:" & vbCrLf & vbCrLf & hedef & vbCrLf & vbCrLf & _
            "Aynı adlı dosyaların üzerine yazılır. Devam edilsin mi?", "Varsayılan Sesler", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If cevap <> DialogResult.Yes Then Return
        ' Set before the worker starts. BackgroundWorker2_RunWorkerCompleted clears it on both the
        ' success path and the error path.
        UsbKopyaSuruyor = True
        ProgressBar1.Value = 0
        ProgressBar1.Visible = True
        DurumBildir("Ses dosyaları kopyalanıyor...", RENK_VURGU)
        ' The target is passed as the worker argument, so DoWork does not read UsbKok from the
        ' worker thread.
        BackgroundWorker2.RunWorkerAsync(hedef)
    End Sub

    Private Sub btnSurucuKur_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSurucuKur.Click
        ' KaynakYolu returns a path even when nothing exists there, hence the existence check.
        Dim kurulum As String = KaynakYolu(IO.Path.Combine(SURUCU_KLASOR, SURUCU_KURULUM))
        If Not IO.File.Exists(kurulum) Then
            MessageBox.Show(Me, "Sürücü kurulum dosyası bulunamadı:" & vbCrLf & vbCrLf & kurulum, "Sürücü Kur", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        Try
            ' Kurulum yönetici izniyle çalışır; bitene kadar beklenir
            Dim bilgi As New ProcessStartInfo(kurulum)
            bilgi.UseShellExecute = True
            bilgi.Verb = "runas"
            bilgi.WorkingDirectory = IO.Path.GetDirectoryName(kurulum)
            ' WaitForExit runs on the UI thread, so the form does not respond until the installer
            ' ends.
            Using kur As Process = Process.Start(bilgi)
                kur.WaitForExit()
            End Using
        Catch ex As Exception
            ' Yönetici izni verilmezse de buraya düşülür
            MessageBox.Show(Me, "Sürücü kurulumu yapılamadı:" & vbCrLf & vbCrLf & ex.Message, "Sürücü Kur", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        ' Runs after success, failure or a refused elevation prompt, so the label shows whatever
        ' the installer left in the registry.
        SurucuDurumunuTazele()
    End Sub
#End Region

#Region "Kayıt dosyaları"
    ''' <summary>
    ''' The path is cached on first use, but the directory is checked on every call. A folder
    ''' deleted while running is recreated before the next read or write.
    ''' </summary>
    Private Function AyarKlasoru() As String
        ' Ayarlar programın yanındaki ANONS_KAYITLAR klasöründe; yoksa oluşturulur
        If AyarKlasoruYolu Is Nothing Then
            AyarKlasoruYolu = IO.Path.Combine(Application.StartupPath, "ANONS_KAYITLAR")
        End If
        If Not IO.Directory.Exists(AyarKlasoruYolu) Then IO.Directory.CreateDirectory(AyarKlasoruYolu)
        Return AyarKlasoruYolu
    End Function

    ' Her grup için bir dosya: ilk satır anons adedi, sonra her sırada "saat,dakika,anons"
    Private Sub AyarlariDosyadanYukle()
        ' Each group is reset before reading. A group with no file, or with a short file,
        ' therefore ends up with zeros rather than the values it held before.
        For Each gun As GunAyar In Gunler
            ' Dosyası olmayan grup boş kalır
            Call New GunAyar("", "", "", "").Kopyala(gun)
            ' The file name is DosyaAdi plus ".txt", the same name AyarlariDosyayaKaydet writes.
            Dim yol As String = IO.Path.Combine(AyarKlasoru(), gun.DosyaAdi & ".txt")
            If Not IO.File.Exists(yol) Then Continue For
            Dim satirlar() As String = IO.File.ReadAllLines(yol)
            ' The count goes through DegerAl like every other field, so a value outside 0 to
            ' MAX_ANONS_ADET loads as 0.
            If satirlar.Length > 0 Then gun.AnonsAdet = DegerAl(satirlar(0), MAX_ANONS_ADET)
            ' Line s holds slot s. A file of 5 lines fills slots 1 to 4. Lines past MAX_ANONS_ADET
            ' are ignored, and an empty file gives an upper bound of -1, so the loop does not run.
            For s As Integer = 1 To Math.Min(MAX_ANONS_ADET, satirlar.Length - 1)
                ' Appending ",," makes sure there are at least three parts. "7" becomes
                ' {"7","",""}, giving hour 7, minute 0 and announcement 0. "7,30,5" gives five
                ' parts, of which the first three are used.
                Dim parca() As String = (satirlar(s) & ",,").Split(","c)
                gun.Saat(s) = DegerAl(parca(0), 23)
                gun.Dakika(s) = DegerAl(parca(1), 59)
                gun.Anons(s) = DegerAl(parca(2), AnonsListesi.ANONS_SAYISI - 1)
            Next
        Next
    End Sub

    ' Sayı olmayan ya da 0 - enCok dışındaki değer alınmaz, boş grubun değeri (0) kalır
    Private Function DegerAl(ByVal metin As String, ByVal enCok As Integer) As Integer
        Dim deger As Integer
        ' Going by the note above, a value is kept only when Kirp leaves it unchanged, that is
        ' when it lies within 0 to enCok. With enCok 23, "12" gives 12, while "25", "-1" and "ab"
        ' all give 0.
        If Integer.TryParse(metin, deger) AndAlso deger = Kirp(deger, 0, enCok) Then Return deger
        Return 0
    End Function

    ''' <summary>
    ''' All MAX_ANONS_ADET slots are written whatever AnonsAdet is. Each file therefore has
    ''' MAX_ANONS_ADET+1 lines, which is exactly what AyarlariDosyadanYukle reads back.
    ''' </summary>
    Private Sub AyarlariDosyayaKaydet()
        For Each gun As GunAyar In Gunler
            Dim satirlar As New List(Of String)
            satirlar.Add(gun.AnonsAdet.ToString())
            For s As Integer = 1 To MAX_ANONS_ADET
                satirlar.Add(gun.Saat(s) & "," & gun.Dakika(s) & "," & gun.Anons(s))
            Next
            ' WriteAllLines replaces any earlier file in full.
            IO.File.WriteAllLines(IO.Path.Combine(AyarKlasoru(), gun.DosyaAdi & ".txt"), satirlar)
        Next
    End Sub

    ' ANS_TEXT.txt: her satırda bir anons adı; eksik satırlar varsayılan adda kalır
    Private Sub IsimleriDosyadanYukle()
        ' A fresh list is created first, so a missing file leaves every name at its default rather
        ' than at an earlier value.
        Isimler = New AnonsListesi()
        Dim yol As String = IO.Path.Combine(AyarKlasoru(), "ANS_TEXT.txt")
        If Not IO.File.Exists(yol) Then Return
        Dim satirlar() As String = IO.File.ReadAllLines(yol)
        ' File line N becomes announcement N, because names are indexed from 1 and the array from
        ' 0. Extra lines are ignored, and a shorter file leaves the remaining names at their
        ' defaults.
        For sira As Integer = 1 To Math.Min(AnonsListesi.ANONS_SAYISI, satirlar.Length)
            Isimler(sira) = satirlar(sira - 1)
        Next
    End Sub

    Private Sub IsimleriDosyayaKaydet()
        ' The array has ANONS_SAYISI entries, indexed 0 to ANONS_SAYISI-1. Name sira goes to index
        ' sira-1, mirroring IsimleriDosyadanYukle.
        Dim satirlar(AnonsListesi.ANONS_SAYISI - 1) As String
        For sira As Integer = 1 To AnonsListesi.ANONS_SAYISI
            satirlar(sira - 1) = Isimler(sira)
        Next
        IO.File.WriteAllLines(IO.Path.Combine(AyarKlasoru(), "ANS_TEXT.txt"), satirlar)
    End Sub
#End Region

#Region "Cihaz bağlantısı"
    Private Sub PortlariTazele()
        ' Kullanıcının seçtiği port hâlâ varsa seçili kalır
        Dim secili As Object = COMPORT.SelectedItem
        ' Sorting keeps the list order stable between refreshes. The order is by string, so
        ' "COM10" comes before "COM3".
        Dim portlar() As String = SerialPort.GetPortNames()
        Array.Sort(portlar)
        COMPORT.Items.Clear()
        COMPORT.Items.AddRange(portlar)
        Dim donusturucu As String = DonusturucuPortu(portlar)
        ' A port the user chose earlier wins over the detected converter. If there is neither,
        ' nothing is selected and SeriIslemBaslat refuses to start.
        If secili IsNot Nothing AndAlso COMPORT.Items.Contains(secili) Then
            COMPORT.SelectedItem = secili
        ElseIf donusturucu IsNot Nothing Then
            COMPORT.SelectedItem = donusturucu
        End If

        ' The label reports only whether a converter was detected, even when the user has picked a
        ' different port.
        If donusturucu IsNot Nothing Then
            lblBaglantiDurum.Text = "✓ USB-Seri dönüştürücü: " & donusturucu
            lblBaglantiDurum.ForeColor = RENK_BASARILI
        Else
            lblBaglantiDurum.Text = "✗ USB-Seri dönüştürücü bulunamadı." & vbCrLf & "Kabloyu takıp Yenile'ye basın."
            lblBaglantiDurum.ForeColor = RENK_HATA
        End If
    End Sub

    ''' <summary>
    ''' Returns the first port that the registry lists under a device name containing "USB" and that
    ''' is also in portlar. Otherwise it returns the first port whose own name contains "USB", and
    ''' Nothing if neither is found.
    ''' </summary>
    Private Function DonusturucuPortu(ByVal portlar() As String) As String
        ' Windows, her sürücü aygıtının bağlandığı portu HARDWARE\DEVICEMAP\SERIALCOMM altında tutar
        Try
            ' OpenSubKey returns Nothing when the key is absent. Any exception while reading is
            ' swallowed, so the name-based fallback below still runs.
            Using anahtar As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("HARDWARE\DEVICEMAP\SERIALCOMM")
                If anahtar IsNot Nothing Then
                    For Each aygit As String In anahtar.GetValueNames()
                        Dim port As String = CStr(anahtar.GetValue(aygit))
                        ' Array.IndexOf needs an exact, case-sensitive match between the registry
                        ' value and a name from GetPortNames.
                        If aygit.ToUpperInvariant().Contains("USB") AndAlso Array.IndexOf(portlar, port) >= 0 Then Return port
                    Next
                End If
            End Using
        Catch
        End Try
        ' Sistem bu bilgiyi vermiyorsa (Mono) adında USB geçen port
        For Each port As String In portlar
            If port.ToUpperInvariant().Contains("USB") Then Return port
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Every device job starts here. The port name is fixed and the controls are locked on the UI
    ''' thread, and the job value then goes to the worker as its argument.
    ''' </summary>
    Private Sub SeriIslemBaslat(ByVal islem As SeriIslem)
        If COMPORT.SelectedItem Is Nothing Then
            MessageBox.Show(Me, "Cihazın bağlı olduğu port seçilmedi." & vbCrLf & vbCrLf & _
                            "Kabloyu takıp ""Yenile"" düğmesine basın, sonra listeden portu seçin.", _
                            "Port Seçilmedi", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        ' The name is set before the worker opens the port. COMPORT is disabled next, so the name
        ' cannot change while the job runs.
        SerialPort1.PortName = CStr(COMPORT.SelectedItem)
        IslemSuruyor = True
        CihazDugmeleriniAyarla(False)
        ProgressBar1.Value = 0
        ProgressBar1.Visible = True
        DurumBildir("Cihaz ile bağlantı kuruluyor...", RENK_VURGU)
        ' The enum is passed as an Object, and BackgroundWorker1_DoWork casts it back with CType.
        BackgroundWorker1.RunWorkerAsync(islem)
    End Sub

    ''' <summary>
    ''' One switch for the controls that could start or disturb a serial job. The USB and driver
    ''' buttons are not included, so they stay usable during a job.
    ''' </summary>
    Private Sub CihazDugmeleriniAyarla(ByVal etkin As Boolean)
        btnYukle.Enabled = etkin
        btnOku.Enabled = etkin
        btnVazgec.Enabled = etkin
        btnPortYenile.Enabled = etkin
        COMPORT.Enabled = etkin
        pnlAninda.Enabled = etkin
    End Sub

    ''' <summary>
    ''' e.Result is set to the result object before any work starts, and every job fills that same
    ''' object. Each return path therefore leaves a result for BackgroundWorker1_RunWorkerCompleted.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim sonuc As New SeriSonuc
        sonuc.Islem = CType(e.Argument, SeriIslem)
        e.Result = sonuc
        Try
            ' The settings are applied each time before opening: 8 data bits, no parity and one
            ' stop bit at BAUD. With ReadTimeout set, a silent device makes Read and ReadByte
            ' throw TimeoutException instead of blocking.
            SerialPort1.BaudRate = BAUD
            SerialPort1.DataBits = 8
            SerialPort1.Parity = Parity.None
            SerialPort1.StopBits = StopBits.One
            SerialPort1.ReadTimeout = MOD_CEVAP_BEKLEME
            SerialPort1.Open()
        Catch ex As Exception
            ' The return happens before the second Try, so its Finally does not run. The port
            ' never opened, so there is nothing to close.
            sonuc.Baslik = "Port Açılamadı"
            sonuc.Mesaj = SerialPort1.PortName & " açılamadı:" & vbCrLf & vbCrLf & ex.Message
            Return
        End Try
        Try
            Select Case sonuc.Islem
                Case SeriIslem.CihazaYukle
                    CihazaYaz(sonuc)
                Case SeriIslem.CihazdanOku
                    CihazdanOku(sonuc)
                Case SeriIslem.AnindaAnons
                    AnindaCal(sonuc)
            End Select
        Catch ex As TimeoutException
            ' A TimeoutException means no answer within MOD_CEVAP_BEKLEME. A wrong echo or an
            ' out-of-range byte raises InvalidDataException and lands in the general handler
            ' below.
            sonuc.Baslik = "Cihaz Cevap Vermedi"
            sonuc.Mesaj = SerialPort1.PortName & " portundaki cihaz cevap vermedi." & vbCrLf & vbCrLf & _
                          "Kablonun takılı, cihazın açık ve doğru portun seçili olduğundan emin olun."
        Catch ex As Exception
            sonuc.Baslik = "Bağlantı Hatası"
            sonuc.Mesaj = SerialPort1.PortName & ": " & ex.Message
        Finally
            ' The port is closed after every job, on success or failure, so the next job or a port
            ' test can open it again.
            SerialPort1.Close()
        End Try
    End Sub

    ' Bir bayt gönderir; cihaz onu MOD_CEVAP_BEKLEME içinde yankılamalıdır
    Private Sub KomutGonder(ByVal bayt As Integer)
        ' CByte throws OverflowException for a value outside 0 to 255, and DoWork reports that as
        ' a connection error.
        SerialPort1.Write(New Byte() {CByte(bayt)}, 0, 1)
        YankiBekle(bayt)
    End Sub

    Private Sub YankiBekle(ByVal beklenen As Integer)
        ' Compares with the expected byte as an Integer. For example, sending 5 and reading 7
        ' throws with both numbers in the message.
        Dim cevap As Integer = SerialPort1.ReadByte()
        If cevap <> beklenen Then Throw New IO.InvalidDataException("Cihaz " & beklenen & " yerine " & cevap & " ile cevap verdi.")
    End Sub

    ' Her grup 97 bayt: anons adedi, sonra 1 - 32. sıraların saat, dakika ve anons baytı
    Private Sub CihazaYaz(ByVal sonuc As SeriSonuc)
        ' Each job opens with its mode byte, and the device must echo it before any data is sent.
        KomutGonder(KOMUT_YAZMA_MODU)
        For i As Integer = 0 To GUN_SAYISI - 1
            ' 3*MAX_ANONS_ADET+1 bytes: byte 0 holds the count, followed by three bytes per slot.
            Dim blok(3 * MAX_ANONS_ADET) As Byte
            blok(0) = CByte(Gunler(i).AnonsAdet)
            For s As Integer = 1 To MAX_ANONS_ADET
                ' Slot s uses bytes 3s-2, 3s-1 and 3s. Slot 1 uses bytes 1 to 3 and slot 2 uses 4
                ' to 6, and the last slot ends at index 3*MAX_ANONS_ADET, the final byte.
                blok(3 * s - 2) = CByte(Gunler(i).Saat(s))
                blok(3 * s - 1) = CByte(Gunler(i).Dakika(s))
                blok(3 * s) = CByte(Gunler(i).Anons(s))
            Next
            SerialPort1.Write(blok, 0, blok.Length)
            ' After each block the device answers with the write-mode byte, not with the block
            ' contents.
            YankiBekle(KOMUT_YAZMA_MODU)
            ' The divisor is GUN_SAYISI+1 because the clock packet counts as one more step. With 4
            ' groups the bar shows 20, 40, 60 and 80, then 100 after the clock.
            BackgroundWorker1.ReportProgress((i + 1) * 100 \ (GUN_SAYISI + 1))
        Next

        ' Cihazın saati bilgisayarın saatiyle eşitlenir
        Dim simdi As DateTime = DateTime.Now
        ' Seven bytes: hour, minute, second, day, month, year minus 2000, and DayOfWeek, where
        ' .NET gives 0 for Sunday up to 6 for Saturday. CByte needs a year from 2000 to 2255.
        Dim saat() As Byte = {CByte(simdi.Hour), CByte(simdi.Minute), CByte(simdi.Second), CByte(simdi.Day), _
                              CByte(simdi.Month), CByte(simdi.Year - 2000), CByte(simdi.DayOfWeek)}
        SerialPort1.Write(saat, 0, saat.Length)
        YankiBekle(KOMUT_YAZMA_MODU)
        BackgroundWorker1.ReportProgress(100)

        ' Success is recorded only after the last echo. Any earlier throw leaves it unset, and
        ' DoWork fills in the error text.
        sonuc.Basarili = True
        sonuc.Baslik = "Yükleme Tamamlandı"
        sonuc.Mesaj = "Zaman programı cihaza yüklendi ve cihazın saati" & vbCrLf & _
                      "bilgisayarın saatiyle eşitlendi (" & simdi.ToString("dd.MM.yyyy HH:mm:ss") & ")."
    End Sub

    ''' <summary>
    ''' Each group is requested with one byte and arrives as a block the same size as the upload.
    ''' The values go into a new array, not into Gunler, so the screen changes only when
    ''' BackgroundWorker1_RunWorkerCompleted copies them on the UI thread.
    ''' </summary>
    Private Sub CihazdanOku(ByVal sonuc As SeriSonuc)
        KomutGonder(KOMUT_OKUMA_MODU)
        Dim okunan(GUN_SAYISI - 1) As GunAyar
        For i As Integer = 0 To GUN_SAYISI - 1
            ' No echo is awaited for this request; the block that follows is the answer.
            SerialPort1.Write(New Byte() {KOMUT_BLOK_ISTE}, 0, 1)
            Dim blok(3 * MAX_ANONS_ADET) As Byte
            Dim alinan As Integer = 0
            ' Read can return fewer bytes than asked for, so the loop continues until the block is
            ' full. Each Read is bound by ReadTimeout, so a device that stops mid-block throws
            ' TimeoutException.
            Do While alinan < blok.Length
                alinan += SerialPort1.Read(blok, alinan, blok.Length - alinan)
            Loop
            ' Hiç yazılmamış hafıza 0xFF baytlarıyla döner: bu veri değil, boş hafızadır
            If Array.TrueForAll(blok, Function(b) b = &HFF) Then
                ' Returns before OkunanGunler is set, so nothing is copied to the screen. The
                ' check runs for each group, so a blank group discards the groups already read
                ' before it.
                sonuc.Baslik = "Cihaz Hafızası Boş"
                sonuc.Mesaj = "Cihazın hafızasında kayıtlı bir program yok." & vbCrLf & vbCrLf & _
                              "Ekrandaki ayarlarınız değiştirilmedi."
                Return
            End If
            ' Names and file names come from the current groups, and only the numbers come from
            ' the device.
            okunan(i) = New GunAyar(Gunler(i).Ad, Gunler(i).KisaAd, Gunler(i).Aciklama, Gunler(i).DosyaAdi)
            ' BaytDenetle throws instead of clamping, so a single bad byte, such as a minute of
            ' 60, ends the whole read with no changes on screen.
            okunan(i).AnonsAdet = BaytDenetle(blok(0), MAX_ANONS_ADET)
            For s As Integer = 1 To MAX_ANONS_ADET
                okunan(i).Saat(s) = BaytDenetle(blok(3 * s - 2), 23)
                okunan(i).Dakika(s) = BaytDenetle(blok(3 * s - 1), 59)
                okunan(i).Anons(s) = BaytDenetle(blok(3 * s), AnonsListesi.ANONS_SAYISI - 1)
            Next
            ' Reading has no extra step, so the divisor here is GUN_SAYISI and the last group
            ' reaches 100.
            BackgroundWorker1.ReportProgress((i + 1) * 100 \ GUN_SAYISI)
        Next

        sonuc.OkunanGunler = okunan
        sonuc.Basarili = True
        sonuc.Baslik = "Okuma Tamamlandı"
        sonuc.Mesaj = "Cihazdaki program ekrana getirildi." & vbCrLf & vbCrLf & _
                      "Cihaza Yükle demeden bilgisayara kaydedilmez."
    End Sub

    ''' <summary>
    ''' A Byte is never negative, so only the upper limit needs checking. The value is widened to
    ''' Integer for the GunAyar fields.
    ''' </summary>
    Private Function BaytDenetle(ByVal bayt As Byte, ByVal enCok As Integer) As Integer
        If bayt > enCok Then Throw New IO.InvalidDataException("Cihazdan geçersiz bir değer okundu (" & bayt & ").")
        Return bayt
    End Function

    Private Sub AnindaCal(ByVal sonuc As SeriSonuc)
        ' Two echoed bytes follow: the mode byte, then the announcement number plus
        ' ANINDA_ANONS_BAYT_FARKI.
        KomutGonder(KOMUT_ANINDA_MODU)
        ' Cihaz anonsu çalmaya başlayınca aynı baytı geri gönderir
        KomutGonder(AnindaSira + ANINDA_ANONS_BAYT_FARKI)
        sonuc.Basarili = True
        sonuc.AnonsAdi = AnindaAd
        sonuc.Baslik = "Anons Çalınıyor"
        sonuc.Mesaj = AnindaSira.ToString("D2") & "  ·  " & AnindaAd
    End Sub

    Private Sub IlerlemeDegisti(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged, BackgroundWorker2.ProgressChanged
        ' Shared by both workers. Kirp keeps the value within 0 to 100, because ProgressBar.Value
        ' throws outside its range.
        ProgressBar1.Value = Kirp(e.ProgressPercentage, 0, 100)
    End Sub

    ''' <summary>
    ''' Runs on the UI thread. The controls are unlocked before the result is examined, so they come
    ''' back after failures as well.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        IslemSuruyor = False
        CihazDugmeleriniAyarla(True)
        ProgressBar1.Visible = False
        Dim sonuc As SeriSonuc = CType(e.Result, SeriSonuc)
        DurumBildir(sonuc.Baslik, If(sonuc.Basarili, RENK_BASARILI, RENK_HATA))

        ' A successful instant announcement only updates the status line and shows no message box.
        If sonuc.Basarili AndAlso sonuc.Islem = SeriIslem.AnindaAnons Then
            DurumBildir("▶ Çalınıyor: " & sonuc.AnonsAdi, RENK_BASARILI)
            Return
        End If
        ' The copy into Gunler happens here on the UI thread. The current group is then redrawn,
        ' and the form is marked changed because the files still hold the old program.
        If sonuc.Basarili AndAlso sonuc.Islem = SeriIslem.CihazdanOku Then
            ' Okunan program ekrana gelir ama kaydedilmez
            For i As Integer = 0 To GUN_SAYISI - 1
                sonuc.OkunanGunler(i).Kopyala(Gunler(i))
            Next
            AnindaModu = False
            GunuSec(AktifGun)
            KirliIsaretle()
        End If
        ' Every other outcome ends in a message box: errors, empty memory, uploads and reads.
        ' Success gets the Information icon and anything else gets Exclamation.
        MessageBox.Show(Me, sonuc.Mesaj, sonuc.Baslik, MessageBoxButtons.OK, _
                        If(sonuc.Basarili, MessageBoxIcon.Information, MessageBoxIcon.Exclamation))
    End Sub
#End Region

#Region "USB bellek ve sürücü"
    Private Function VarsayilanSesKlasoru() As String
        Return KaynakYolu(VARSAYILAN_USB_KLASOR)
    End Function

    ''' <summary>
    ''' The scan stops at the first match in GetDrives order. An earlier removable drive without the
    ''' folder is chosen over a later drive that has it.
    ''' </summary>
    Private Sub UsbDurumunuTazele()
        ' Cihazın belleği: hazır ve çıkarılabilir ya da kökünde "01" klasörü olan sürücü.
        ' Mono hiçbir sürücüyü çıkarılabilir göstermediği için klasöre de bakılır.
        UsbVar = False
        For Each surucu As IO.DriveInfo In IO.DriveInfo.GetDrives()
            ' IsReady or RootDirectory can throw for some drives. The error is ignored and the
            ' scan moves on to the next drive.
            Try
                If surucu.IsReady AndAlso (surucu.DriveType = IO.DriveType.Removable OrElse _
                                           IO.Directory.Exists(IO.Path.Combine(surucu.RootDirectory.FullName, USB_KLASOR))) Then
                    ' UsbKok is not cleared when no drive matches. Callers rely on UsbVar to know
                    ' whether it is current.
                    UsbKok = surucu.RootDirectory.FullName
                    UsbVar = True
                    Exit For
                End If
            Catch
            End Try
        Next
        If UsbVar Then
            lblUsbDurum.Text = "✓ Bellek takılı: " & UsbKok
            lblUsbDurum.ForeColor = RENK_BASARILI
        Else
            lblUsbDurum.Text = "Bellek takılı değil"
            lblUsbDurum.ForeColor = RENK_SOLUK
        End If
    End Sub

    Private Sub UsbYokUyarisi()
        MessageBox.Show(Me, "Cihazın USB belleği bulunamadı." & vbCrLf & vbCrLf & _
                        "Belleği cihazdan çıkarıp bilgisayara takın; bellek birkaç saniye içinde" & vbCrLf & _
                        "soldaki listede görünür.", "USB Bellek", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    Private Sub BackgroundWorker2_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork
        Dim hedef As String = CStr(e.Argument)
        ' GetFiles lists only the top level of the folder. Subfolders are not copied.
        Dim dosyalar() As String = IO.Directory.GetFiles(VarsayilanSesKlasoru())
        IO.Directory.CreateDirectory(hedef)
        For i As Integer = 0 To dosyalar.Length - 1
            ' True overwrites files of the same name. An exception stops the loop and reaches
            ' RunWorkerCompleted as e.Error, leaving the files copied so far in place.
            IO.File.Copy(dosyalar(i), IO.Path.Combine(hedef, IO.Path.GetFileName(dosyalar(i))), True)
            ' An empty source folder skips the loop, so there is no division by zero, and the
            ' result is 0.
            BackgroundWorker2.ReportProgress((i + 1) * 100 \ dosyalar.Length)
        Next
        e.Result = dosyalar.Length
    End Sub

    Private Sub BackgroundWorker2_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker2.RunWorkerCompleted
        UsbKopyaSuruyor = False
        ProgressBar1.Visible = False
        ' e.Result is read only when e.Error is Nothing.
        If e.Error IsNot Nothing Then
            DurumBildir("Kopyalama yarım kaldı", RENK_HATA)
            MessageBox.Show(Me, "Ses dosyaları kopyalanamadı:" & vbCrLf & vbCrLf & e.Error.Message, "Varsayılan Sesler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        DurumBildir(CInt(e.Result) & " ses dosyası kopyalandı", RENK_BASARILI)
        MessageBox.Show(Me, CInt(e.Result) & " ses dosyası USB belleğe kopyalandı.", "Varsayılan Sesler", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub SurucuDurumunuTazele()
        ' CH340/CH341 sürücüsü kurulunca servis anahtarı oluşur (64 ve 32 bit adları)
        Dim kurulu As Boolean = False
        ' The driver counts as installed if either service key exists. A lookup that throws counts
        ' as not found.
        For Each servis As String In New String() {"CH341SER_A64", "CH341SER"}
            Try
                Using anahtar As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Services\" & servis)
                    If anahtar IsNot Nothing Then kurulu = True
                End Using
            Catch
            End Try
        Next
        If kurulu Then
            lblSurucuDurum.Text = "✓ USB Sürücüsü Kurulu"
            lblSurucuDurum.ForeColor = RENK_BASARILI
        Else
            lblSurucuDurum.Text = "USB Sürücüsü Kurulu Değil"
            lblSurucuDurum.ForeColor = RENK_HATA
        End If
    End Sub
#End Region

#Region "Kaynak yolu"
    ''' <summary>
    ''' A missing file still gets the resource-folder path back, so callers must check that it
    ''' exists before they use it.
    ''' </summary>
    Private Function KaynakYolu(ByVal altYol As String) As String
        ' Önce kaynak klasörü altındaki yol, sonra program klasörünün kökü denenir.
        ' İkisi de yoksa kaynak klasörü altındaki yol döndürülür.
        Dim kaynakYol As String = System.IO.Path.Combine(System.IO.Path.Combine(Application.StartupPath, KAYNAK_KLASOR), altYol)
        ' Accepts a file or a folder, so the same lookup serves the sound-set folder, the
        ' installer and the guide.
        If System.IO.File.Exists(kaynakYol) OrElse System.IO.Directory.Exists(kaynakYol) Then
            Return kaynakYol
        End If
        Dim kokYol As String = System.IO.Path.Combine(Application.StartupPath, altYol)
        If System.IO.File.Exists(kokYol) OrElse System.IO.Directory.Exists(kokYol) Then
            Return kokYol
        End If
        ' For example, with altYol "KLAVUZ\x.pdf" existing in neither place, the path under
        ' KAYNAK_KLASOR is returned.
        Return kaynakYol
    End Function
#End Region

#Region "Form Yük"
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Ekran elemanları oluşturulurken olaylar işlenmesin diye bayrak açılır.
        GuncellemeSuruyor = True

        ' Gunler must exist before AyarlariDosyadanYukle, which loops over it.
        GunleriOlustur()
        ComboKutulariniDoldur()
        YanMenuyuHazirla()
        SaatKutulariniOlustur()
        AnindaPaneliniOlustur()
        KartiYerlestir()

        ' The flag is cleared before the files are loaded, so the loading steps run with normal
        ' event handling.
        GuncellemeSuruyor = False

        IsimleriDosyadanYukle()
        AyarlariDosyadanYukle()
        AnonsKutulariniTazele()
        AnindaDugmeleriniTazele()

        ' Cleared only after the files are loaded and the boxes refreshed, so the state left by
        ' those steps does not mark the form as changed on start.
        Kirli = False

        SurucuDurumunuTazele()
        ' Checked once here, and the result is used later by btnUsbVarsayilan_Click.
        VarsayilanSesVar = IO.Directory.Exists(VarsayilanSesKlasoru())
        UsbDurumunuTazele()

        PortlariTazele()

        ' Called after all data has loaded, so the first group opens with its file values.
        GunuSec(0)
        DurumBildir("Hazır", RENK_SOLUK)
        SaatiGuncelle()
        ' Başlangıç eğitimi Form1_Shown içinde, pencere ilk kez çizildikten sonra açılır.
    End Sub

    ''' <summary>
    ''' Shown fires only the first time the form is displayed, so the shortcut check and the
    ''' tutorial offer run once per start.
    ''' </summary>
    Private Sub Form1_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Kısayol ve eğitim, pencere tam olarak çizildikten sonra açılır.
        MasaustuKisayolunuOlustur()
        If EgitimGosterilsinMi() Then
            EgitimiAc()
        End If
    End Sub
#End Region

#Region "Masaüstü kısayolu"
    ''' <summary>
    ''' The marker lives in the per-user local application data folder, so each Windows user gets
    ''' one attempt.
    ''' </summary>
    Private Function KisayolIsaretiYolu() As String
        ' Kısayol bir kez oluşturuldu bayrağı. Kullanıcı kısayolu silse bile tekrar
        ' üretilmesin diye kullanılıyor; aksi halde her açılışta rahatsız eder.
        Dim yerelAppData As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
        Return System.IO.Path.Combine(System.IO.Path.Combine(yerelAppData, "BriteTia Anons"), "KISAYOL.txt")
    End Function

    Private Sub MasaustuKisayolunuOlustur()
        ' İlk açılışta kullanıcının masaüstünde kısayol oluşturulmaya çalışılır. Ardından
        ' yerel uygulama verisi klasörüne bir işaret dosyası yazılır; sonraki açılışlarda
        ' kısayol oluşturma denemesi yapılmaz.
        Dim isaretYolu As String
        Try
            ' If the marker path cannot be built or checked, the whole step is skipped for this
            ' start.
            isaretYolu = KisayolIsaretiYolu()
            If IO.File.Exists(isaretYolu) Then Exit Sub
        Catch
            Exit Sub
        End Try

        Dim olusturuldu As Boolean = False
        Try
            ' Kısayol ne kullanıcı masaüstünde ne de ortak masaüstünde yoksa
            ' kullanıcı masaüstüne yazılır.
            Dim hedefKisayol As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), "BriteTia Acil Anons Sistemi.lnk")
            ' An empty value means the common desktop path could not be read, so only the user
            ' desktop is checked.
            Dim ortakKisayol As String = ""
            Try
                ortakKisayol = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonDesktopDirectory), "BriteTia Acil Anons Sistemi.lnk")
            Catch
            End Try
            ' A shortcut on either desktop stops a new one from being made, which avoids two icons
            ' for the same program.
            If Not IO.File.Exists(hedefKisayol) AndAlso (ortakKisayol = "" OrElse Not IO.File.Exists(ortakKisayol)) Then
                ' CreateObject gives a late-bound object, so the member calls below need Option
                ' Strict Off in this file.
                Dim kabuk = CreateObject("WScript.Shell")
                ' The shortcut goes only to the user's desktop and never to the common one.
                Dim kayit = kabuk.CreateShortcut(hedefKisayol)
                kayit.TargetPath = Application.ExecutablePath
                kayit.WorkingDirectory = Application.StartupPath
                ' The ",0" selects the first icon stored in the executable.
                kayit.IconLocation = Application.ExecutablePath & ",0"
                kayit.Description = "Acil Anons ve Otomatik Anons Sistemi"
                kayit.Save()
                ' The notice depends on the file actually being on disk afterwards, not on Save
                ' returning without an error.
                olusturuldu = IO.File.Exists(hedefKisayol)
            End If

            ' İşaret yazılmazsa kısayol her açılışta yeniden üretilmeye çalışılır.
            Dim dizin As String = IO.Path.GetDirectoryName(isaretYolu)
            If Not IO.Directory.Exists(dizin) Then IO.Directory.CreateDirectory(dizin)
            ' The marker is written even when no shortcut was made because one already existed, so
            ' later starts skip the desktop checks.
            IO.File.WriteAllText(isaretYolu, "Bu dosya varken masaüstü kısayolu bir daha oluşturulmaz." & vbCrLf &
                                              "Kısayolu yeniden istiyorsanız bu dosyayı silip programı açın.")
        Catch
            ' Any failure here leaves no marker, so the next start tries again and no notice is
            ' shown.
            Exit Sub
        End Try

        ' The notice appears only when a new shortcut file exists after Save, so it shows at most
        ' once per user.
        If olusturuldu Then
            KisayolBildirisiniGoster()
        End If
    End Sub
#End Region

End Class
