' Builds and drives the main window of an announcement scheduler: the side menu of day groups, a
' grid of time and announcement rows, a panel of instant-play buttons, and the dialogs and checks
' around them. Each group's settings live in Gunler. GunuSec writes the active group onto the
' controls while GuncellemeSuruyor is set, so that filling the screen does not count as an edit.
' User edits set Kirli. EkrandanAktifGuneAktar validates the screen and copies it back before a
' day switch, a mode switch, sorting, copying or closing. ModuUygula then shows the grid or the
' instant panel and calls KartiYerlestir to size the card. Setup must run GunleriOlustur before
' YanMenuyuHazirla, which reads the group names, and SaatKutulariniOlustur before anything that
' indexes the row arrays.
Imports System.IO

Partial Public Class Form1
    Inherits Form

    ' =========================================================================
    ' KISAYOL bildirimi
    '  Masaüstüne kısayol eklendiğini bildiren küçük pencereyi gösterir.
    ' =========================================================================

    Private Sub KisayolBildirisiniGoster()
        ' The dialog is built entirely in code. The Using block disposes it, with all the controls
        ' added to it, once ShowDialog returns.
        Using d As New Form
            d.Text = "Kısayol Oluşturuldu"
            d.FormBorderStyle = FormBorderStyle.FixedDialog
            d.MaximizeBox = False
            d.MinimizeBox = False
            d.ShowInTaskbar = False
            d.StartPosition = FormStartPosition.CenterParent
            ' Every position below is centred by hand against this 440-pixel client width. The
            ' 68-wide picture at x 186 leaves 186 on each side, the 100-wide button at x 170
            ' leaves 170 on each side, and OrtaliSatir labels span 20 to 420.
            d.ClientSize = New Size(440, 236)
            d.BackColor = Color.White
            d.Font = New Font("Segoe UI", 9.0F)
            d.Icon = Me.Icon  ' uygulamanın kendi simgesi

            ' Üstte renkli ince bir şerit
            Dim ustCizgi As New Panel
            ustCizgi.BackColor = RENK_VURGU
            ustCizgi.Dock = DockStyle.Top
            ustCizgi.Height = 6
            d.Controls.Add(ustCizgi)

            ' --- Cihazın resmi ortalanmış ---
            Dim gorsel As New PictureBox
            gorsel.Bounds = New Rectangle(186, 26, 68, 68)
            gorsel.SizeMode = PictureBoxSizeMode.Zoom
            gorsel.BackColor = Color.Transparent
            ' The picture shows the same Image object that PictureBox1 is displaying, so no image
            ' is loaded here.
            gorsel.Image = Me.PictureBox1.Image
            d.Controls.Add(gorsel)

            ' --- Başlık, kısayol adı, açıklama (hepsi ortalı) ---
            d.Controls.Add(OrtaliSatir("Masaüstüne kısayol eklendi", 106, New Font("Segoe UI Semibold", 12.0F, FontStyle.Bold), RENK_METIN))
            d.Controls.Add(OrtaliSatir(KISAYOL_ADI, 134, New Font("Segoe UI Semibold", 10.0F, FontStyle.Bold), RENK_VURGU))
            ' This row passes a height of 36 instead of the default 22, so that both lines split
            ' by vbCrLf fit in the centred label.
            d.Controls.Add(OrtaliSatir("Programı bundan sonra masaüstündeki bu simgeden açabilirsiniz." & vbCrLf & "Kısayolu silerseniz program onu geri koymaz.", 160, New Font("Segoe UI", 8.75F), RENK_SOLUK, 36))

            ' --- Tamam düğmesi (ortalı, tıklayınca pencere kapanır) ---
            Dim tamam As New Button
            tamam.Text = "Tamam"
            tamam.Bounds = New Rectangle(170, 196, 100, 30)
            tamam.FlatStyle = FlatStyle.Flat
            tamam.FlatAppearance.BorderSize = 0
            tamam.FlatAppearance.MouseOverBackColor = RENK_VURGU_KOYU
            tamam.BackColor = RENK_VURGU
            tamam.ForeColor = Color.White
            tamam.Cursor = Cursors.Hand
            tamam.Font = New Font("Segoe UI Semibold", 9.5F, FontStyle.Bold)
            ' With DialogResult set on the button, a click closes the modal dialog without any
            ' Click handler. Making it both AcceptButton and CancelButton means Enter and Esc
            ' close it the same way.
            tamam.DialogResult = DialogResult.OK
            d.Controls.Add(tamam)
            d.AcceptButton = tamam
            d.CancelButton = tamam

            ' Passing Me makes Form1 the owner, which CenterParent needs to centre the dialog over
            ' it. The call blocks until the dialog closes.
            d.ShowDialog(Me)
        End Using
    End Sub

    ' Verilen satırı verilen y konumunda yatayda ortalı etiket olarak hazırla
    Private Function OrtaliSatir(ByVal metin As String, ByVal y As Integer, ByVal yazi As Font, ByVal renk As Color) As Label
        ' The four-argument overload supplies the default single-line height of 22.
        Return OrtaliSatir(metin, y, yazi, renk, 22)
    End Function

    Private Function OrtaliSatir(ByVal metin As String, ByVal y As Integer, ByVal yazi As Font, ByVal renk As Color, ByVal yukseklik As Integer) As Label
        Dim etiket As New Label
        etiket.AutoSize = False
        ' A left edge of 20 and a width of 400 centre the label box in the 440-wide dialog, and
        ' MiddleCenter centres the text inside it. The label is returned unparented, so the caller
        ' must add it to a Controls collection.
        etiket.Bounds = New Rectangle(20, y, 400, yukseklik)
        etiket.TextAlign = ContentAlignment.MiddleCenter
        etiket.Text = metin
        etiket.Font = yazi
        etiket.ForeColor = renk
        Return etiket
    End Function

    ' =========================================================================
    ' EĞİTİM penceresi
    '  "Bir daha gösterme" denirse, bayrak bir dosya olarak kalıcılaştırılır.
    ' =========================================================================

    Private Sub btnEgitim_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEgitim.Click
        EgitimiAc()
    End Sub

    Private Sub EgitimiAc()
        ' GizleIstendi is read after ShowDialog returns but before the Using block disposes the
        ' tutorial form. The flag file is written only when the user asked to hide the tutorial.
        Using ef As New EgitimFormu
            ef.ShowDialog(Me)
            If ef.GizleIstendi Then EgitimBayragiYaz()
        End Using
    End Sub

    Private Function EgitimGosterilsinMi() As Boolean
        Try
            ' Only the existence of EGITIM.txt in the settings folder matters. Any exception while
            ' building the path returns False, so an error suppresses the tutorial instead of
            ' showing it.
            Return Not File.Exists(Path.Combine(AyarKlasoru(), "EGITIM.txt"))
        Catch
            Return False
        End Try
    End Function

    Private Sub EgitimBayragiYaz()
        Try
            ' The file's text is only a note for a person reading the folder. A failed write is
            ' swallowed, and because the flag file is then absent, the tutorial shows again at the
            ' next start.
            File.WriteAllText(Path.Combine(AyarKlasoru(), "EGITIM.txt"), _
                              "Bu dosya varken eğitim penceresi açılışta gösterilmez.")
        Catch
        End Try
    End Sub

    ' =========================================================================
    ' KAPANIŞ KORUMASI
    '  - Cihaz işlem yaparken kapatmak için onay istenir.
    '  - Kaydedilmemiş değişiklik varsa soran pencere gösterir.
    ' =========================================================================

    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Cihaz ile veri alışverişi sürerken onay iste
        If IslemSuruyor Then
            ' Button2 is the default, so pressing Enter answers No and keeps the window open. Any
            ' answer other than Yes, including closing the message box, cancels the close.
            Dim cevap As DialogResult = MessageBox.Show(Me, _
                "Cihaz ile veri alışverişi sürüyor." & vbCrLf & vbCrLf & _
                "Şimdi kapatırsanız cihaz hafızası yarım kalabilir." & vbCrLf & _
                "Yine de kapatılsın mı?", "İşlem Sürüyor", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
            ' The colon joins two statements inside the single-line If, so Return runs only when
            ' the close has been cancelled.
            If cevap <> DialogResult.Yes Then e.Cancel = True : Return
        End If

        ' Kapanmadan önce ekrandaki son değişiklikleri aktif gruba aktar
        Try
            ' False suppresses the warning box. If a visible row holds a bad time, nothing is
            ' copied and the result is ignored, so the next check uses whatever Kirli already was.
            EkrandanAktifGuneAktar(False)
        Catch
        End Try

        ' With no pending edits the form closes without asking.
        If Not Kirli Then Return

        Dim sonuc As DialogResult = MessageBox.Show(Me, _
            "Kaydedilmemiş değişiklikleriniz var." & vbCrLf & vbCrLf & _
            "Evet  : değişiklikleri kaydet ve çık" & vbCrLf & _
            "Hayır : değişikliklerden vazgeç ve çık" & vbCrLf & _
            "İptal : programda kal", "Değişiklikler Kaydedilsin mi?", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)

        ' Cancel keeps the program open. No falls through with e.Cancel still False, so the window
        ' closes and the edits are dropped.
        If sonuc = DialogResult.Cancel Then
            e.Cancel = True
        ElseIf sonuc = DialogResult.Yes Then
            Try
                ' Settings are saved before names. If the first call throws, the second is
                ' skipped; a failed save is shown and the program stays open, so nothing is lost.
                AyarlariDosyayaKaydet()
                IsimleriDosyayaKaydet()
            Catch ex As Exception
                MessageBox.Show(Me, "Ayarlar kaydedilemedi:" & vbCrLf & vbCrLf & ex.Message, "Kayıt Hatası", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.Cancel = True
            End Try
        End If
    End Sub

    ' =========================================================================
    ' Forma özgü kurulum / doldurma / yerleştirme
    ' =========================================================================

    Private Sub GunleriOlustur()
        ' The index order here must match the button order set in YanMenuyuHazirla, because each
        ' button's Tag is used directly as an index into Gunler.
        Gunler(0) = New GunAyar("Hafta İçi", "Hafta İçi", "Pazartesi – Perşembe", "HAFTAICI")
        Gunler(1) = New GunAyar("Cuma", "Cuma", "Yalnızca Cuma günü", "CUMA")
        Gunler(2) = New GunAyar("Cumartesi", "Cumartesi", "Yalnızca Cumartesi günü", "CUMARTESI")
        Gunler(3) = New GunAyar("Pazar", "Pazar", "Yalnızca Pazar günü", "PAZAR")
    End Sub

    Private Sub ComboKutulariniDoldur()
        cboAnonsAdet.Items.Clear()
        ' Item n sits at index n, so SelectedIndex is used elsewhere as the announcement count
        ' itself. The loop runs to MAX_ANONS_ADET inclusive, and D2 turns 5 into "05".
        For n As Integer = 0 To MAX_ANONS_ADET
            cboAnonsAdet.Items.Add(n.ToString("D2"))
        Next
        ' Setting the index raises SelectedIndexChanged. That handler does nothing while
        ' GuncellemeSuruyor is set and otherwise calls ModuUygula and KirliIsaretle.
        cboAnonsAdet.SelectedIndex = 0
    End Sub

    ' =========================================================================
    '  YAN MENÜ VE DÜĞMELER
    '  Gün düğmelerini etiketleriyle kurar, düğmelerin görünümünü ve
    '  kısa bilgi notlarını ayarlar.
    ' =========================================================================
    Private Sub YanMenuyuHazirla()
        ' --- Yan menü gün düğmeleri sırası ---
        GunButonlari(0) = HAFTAICI_BT
        ' This order decides which Gunler entry each side button stands for.
        GunButonlari(1) = CUMA_BT
        GunButonlari(2) = CUMARTESI_BT
        GunButonlari(3) = PAZAR_BT

        For i As Integer = 0 To GUN_SAYISI - 1
            Dim dugme As Button = GunButonlari(i)
            ' The group index is stored in Tag here and again on every child label below, so
            ' GunButonu_Click gets the same group whichever part of the button is clicked.
            dugme.Tag = i
            dugme.Text = ""  ' metinler aşağıdaki etiketlerle gösteriliyor
            dugme.Cursor = Cursors.Hand
            AddHandler dugme.Click, AddressOf GunButonu_Click

            ' Üst satır: gün adı (sol)
            Dim baslik As New Label
            baslik.AutoSize = False
            ' This reads Gunler(i), so GunleriOlustur must already have filled the array.
            baslik.Text = Gunler(i).KisaAd
            baslik.Font = New Font("Segoe UI", 10.0F)
            baslik.BackColor = Color.Transparent
            baslik.ForeColor = RENK_YAZI_PASIF
            baslik.Bounds = New Rectangle(10, 4, 96, 18)
            baslik.Cursor = Cursors.Hand
            baslik.Tag = i
            AddHandler baslik.Click, AddressOf GunButonu_Click
            dugme.Controls.Add(baslik)
            ' The title label is kept separately so that GunuSec can give inactive titles a
            ' different colour from the other child labels.
            GunAltEtiketleri(i) = baslik

            ' Grubun hangi günleri kapsadığını gösteren alt satır
            Dim aciklama As New Label
            aciklama.AutoSize = False
            aciklama.Text = Gunler(i).Aciklama
            aciklama.Font = New Font("Segoe UI", 8.0F)
            aciklama.BackColor = Color.Transparent
            aciklama.ForeColor = RENK_SOLUK
            aciklama.Bounds = New Rectangle(11, 24, 160, 14)
            aciklama.Cursor = Cursors.Hand
            aciklama.Tag = i
            AddHandler aciklama.Click, AddressOf GunButonu_Click
            dugme.Controls.Add(aciklama)

            ' Anons adedi rozeti (sağ üst)
            Dim rozet As New Label
            rozet.AutoSize = False
            ' The badge's position is computed once from the button's current width, ending 12
            ' pixels from its right edge. For a 200-wide button it runs from x 112 to 188.
            rozet.Bounds = New Rectangle(dugme.Width - 88, 4, 76, 18)
            rozet.TextAlign = ContentAlignment.MiddleRight
            rozet.Font = New Font("Segoe UI", 8.0F, FontStyle.Bold)
            rozet.BackColor = Color.Transparent
            rozet.ForeColor = RENK_SOLUK
            rozet.Cursor = Cursors.Hand
            rozet.Tag = i
            AddHandler rozet.Click, AddressOf GunButonu_Click
            dugme.Controls.Add(rozet)
            ' The badge text is left empty here; ModuUygula fills it with the count or "Yok".
            GunRozetleri(i) = rozet
        Next

        ' =====================================================================
        '  DİĞER DÜĞMELER
        '  Üzerine gelince işaretçi "el" olsun ve hafif renk değişimi olsun.
        ' =====================================================================
        btnAninda.Cursor = Cursors.Hand
        btnAninda.FlatAppearance.MouseOverBackColor = Color.FromArgb(254, 226, 226)

        btnVazgec.Cursor = Cursors.Hand
        btnVazgec.FlatAppearance.MouseOverBackColor = Color.FromArgb(241, 245, 249)

        btnEsitle.Cursor = Cursors.Hand
        btnEsitle.FlatAppearance.MouseOverBackColor = Color.FromArgb(239, 246, 255)

        btnIsimler.Cursor = Cursors.Hand
        btnIsimler.FlatAppearance.MouseOverBackColor = Color.FromArgb(239, 246, 255)

        btnSirala.Cursor = Cursors.Hand
        btnSirala.FlatAppearance.MouseOverBackColor = Color.FromArgb(239, 246, 255)

        btnOku.Cursor = Cursors.Hand
        btnOku.FlatAppearance.MouseOverBackColor = Color.FromArgb(239, 246, 255)

        btnYukle.Cursor = Cursors.Hand
        btnYukle.FlatAppearance.MouseOverBackColor = RENK_VURGU_KOYU

        btnPortYenile.Cursor = Cursors.Hand
        btnPortYenile.FlatAppearance.MouseOverBackColor = Color.FromArgb(219, 234, 254)
        ' Only this button also changes colour while pressed.
        btnPortYenile.FlatAppearance.MouseDownBackColor = RENK_VURGU

        btnEgitim.Cursor = Cursors.Hand
        btnEgitim.FlatAppearance.MouseOverBackColor = Color.FromArgb(239, 246, 255)

        btnHakkinda.Cursor = Cursors.Hand
        btnHakkinda.FlatAppearance.MouseOverBackColor = Color.FromArgb(241, 245, 249)

        btnSurucuKur.Cursor = Cursors.Hand
        btnSurucuKur.FlatAppearance.MouseOverBackColor = Color.FromArgb(226, 232, 240)

        ' --- Kısa açıklamalar: düğmenin üstüne gelince beliren bilgi notu ---
        Dim ipucu As New ToolTip
        ' Both delays are in milliseconds. One ToolTip instance serves every control given a note
        ' below.
        ipucu.AutoPopDelay = 9000  ' not 9 saniye görünür kalır
        ipucu.InitialDelay = 400   ' fare geldikten kısa süre sonra belirsin

        ' Cihaz düğmeleri
        ipucu.SetToolTip(btnYukle, "Ekrandaki bütün zaman programını bilgisayara KAYDEDER," & vbCrLf & _
                                   "sonra programı ve PC saatini cihaza yazar.")
        ipucu.SetToolTip(btnOku, "Cihaz hafızasındaki programı okuyup ekrana getirir." & vbCrLf & _
                                 "Okunan program siz Cihaza Yükle demeden kaydedilmez.")
        ipucu.SetToolTip(btnVazgec, "Kaydedilmemiş değişiklikleri iptal eder ve" & vbCrLf & _
                                    "en son kaydedilen programa geri döner.")

        ' Araç düğmeleri
        ipucu.SetToolTip(btnAninda, "34 anonsu tek tıkla hemen çaldırma ekranını açar." & vbCrLf & _
                                    "Acil durum anonsları buradan verilir.")
        ipucu.SetToolTip(btnIsimler, "Anonsların ekranda görünen adlarını değiştirir." & vbCrLf & _
                                     "Ad değişmesi cihazdaki ses dosyasını değiştirmez.")
        ipucu.SetToolTip(btnEsitle, "Seçili günün programını diğer gün gruplarına kopyalar.")
        ipucu.SetToolTip(btnSirala, "Seçili günün saatlerini küçükten büyüğe dizer;" & vbCrLf & _
                                    "her saatin anonsu kendisiyle birlikte taşınır.")
        ' Açılır kutu: tıklayınca listedeki seçenekler açılır.
        cboAnonsAdet.Cursor = Cursors.Hand
        ipucu.SetToolTip(cboAnonsAdet, "O gün kaç anons çalınacağı. 0 seçilirse o gün hiç anons olmaz." & vbCrLf & _
                                       "Tıklayıp listeden seçin.")

        ' Ayarlar düğmeleri
        ipucu.SetToolTip(btnSurucuKur, "USB-Seri (CH340/CH341) dönüştürücü sürücüsünü kurar." & vbCrLf & _
                                       "Windows yönetici izni isteyecektir.")
        ipucu.SetToolTip(btnPortYenile, "Seri portları ve USB belleği yeniden denetler." & vbCrLf & _
                                        "Seçili portun gerçekten açılıp açılmadığını sınar.")

        ' USB bellek düğmeleri
        ipucu.SetToolTip(btnUsbAc, "Cihazın USB belleğindeki ""01"" klasörünü" & vbCrLf & _
                                   "Windows Gezgini'nde açar." & vbCrLf & vbCrLf & _
                                   "Belleğin cihazdan çıkarılıp bilgisayara" & vbCrLf & _
                                   "takılmış olması gerekir.")
        ipucu.SetToolTip(btnUsbVarsayilan, "Programın yanındaki fabrika ses setini USB belleğe kopyalar." & vbCrLf & _
                                           "Aynı adlı dosyaların üzerine yazar; önce onay sorar." & vbCrLf & vbCrLf & _
                                           "Belleğin cihazdan çıkarılıp bilgisayara takılmış olması gerekir.")

        btnUsbAc.Cursor = Cursors.Hand
        btnUsbAc.FlatAppearance.MouseOverBackColor = Color.FromArgb(239, 246, 255)

        btnUsbVarsayilan.Cursor = Cursors.Hand
        btnUsbVarsayilan.FlatAppearance.MouseOverBackColor = Color.FromArgb(239, 246, 255)
    End Sub

    Private Sub pnlKart_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles pnlKart.Paint
        Using cerceve As New Pen(RENK_CERCEVE)
            ' Width and Height are reduced by one because DrawRectangle with a one-pixel pen
            ' covers one pixel more than the given size. A 600×300 panel is outlined from 0,0 to
            ' 599,299.
            e.Graphics.DrawRectangle(cerceve, 0, 0, pnlKart.Width - 1, pnlKart.Height - 1)
        End Using
    End Sub

    ' =========================================================================
    '  SAAT IZGARASI
    '  İlk kurulumda 32 satırlık denetimler oluşturuluyor (no, saat,
    '  anons), sonra ızgara yerleştiriliyor.
    ' =========================================================================
    Private Sub SaatKutulariniOlustur()
        ' Layout is suspended while the controls are added. The row arrays are filled from index
        ' 1, so index 0 is never used.
        pnlSaatler.SuspendLayout()
        For s As Integer = 1 To MAX_ANONS_ADET
            ' Sıra numarası etiketleri
            Dim etiket As New Label
            etiket.Text = s.ToString("D2")
            etiket.AutoSize = False
            etiket.Size = New Size(SIRA_GENISLIK, HUCRE_YUKSEKLIK)
            etiket.TextAlign = ContentAlignment.MiddleCenter
            etiket.BorderStyle = BorderStyle.FixedSingle
            etiket.BackColor = RENK_SIRA_ZEMIN
            etiket.Font = New Font("Segoe UI", 8.5F, FontStyle.Bold)
            etiket.ForeColor = RENK_SOLUK
            SiraEtiketleri(s) = etiket
            pnlSaatler.Controls.Add(etiket)

            ' Saat alanı (HH:MM) - maskeli kutu (örn. "08:00")
            Dim saat As New MaskedTextBox
            ' The mask takes four digits around a literal colon. SaatCoz trims each half and
            ' requires two characters, so a partly typed time fails to parse.
            saat.Mask = "00:00"
            saat.PromptChar = "_"c
            saat.Size = New Size(SAAT_GENISLIK, HUCRE_YUKSEKLIK)
            saat.Font = New Font("Segoe UI", 10.5F, FontStyle.Bold)
            saat.BorderStyle = BorderStyle.FixedSingle
            saat.BackColor = Color.White
            saat.ForeColor = RENK_METIN
            saat.TextAlign = HorizontalAlignment.Center
            ' Tag carries the row number that the Enter, Leave and KeyDown handlers use. TabIndex
            ' s*2 for the time and s*2+1 for the announcement makes Tab move across each row: row
            ' 1 uses 2 and 3, row 2 uses 4 and 5.
            saat.Tag = s
            saat.TabIndex = s * 2
            AddHandler saat.TextChanged, AddressOf SaatKutusu_Degisti
            AddHandler saat.Enter, AddressOf Hucre_Enter
            AddHandler saat.Leave, AddressOf SaatKutusu_Leave
            AddHandler saat.KeyDown, AddressOf SaatKutusu_KeyDown
            SaatKutulari(s) = saat
            pnlSaatler.Controls.Add(saat)

            ' Anons kutusu - çalınacak anons
            Dim anons As New ComboBox
            ' DropDownList allows only listed items, so SelectedIndex is exactly the announcement
            ' number stored for the row.
            anons.DropDownStyle = ComboBoxStyle.DropDownList
            anons.Size = New Size(ANONS_GENISLIK, HUCRE_YUKSEKLIK)
            anons.Font = New Font("Segoe UI", 8.75F)
            anons.ForeColor = RENK_METIN
            anons.Tag = s
            anons.TabIndex = s * 2 + 1
            anons.DropDownWidth = 240
            AddHandler anons.SelectedIndexChanged, AddressOf AnonsKutusu_Degisti
            AddHandler anons.Enter, AddressOf Hucre_Enter
            AnonsKutulari(s) = anons
            pnlSaatler.Controls.Add(anons)
        Next
        pnlSaatler.ResumeLayout()
        ' Positions are assigned only after every row exists, because the layout indexes all three
        ' arrays for each row.
        SaatIzgarasiniYerlestir()

        ' "Hafta tatili" notu - etkinken hücreleri örtsün
        lblTatil.BringToFront()
    End Sub

    ' =========================================================================
    '  ANONS KUTULARINI YENİLEME
    '  Seçim korunur, uygun olduğunda aynı seçim kullanılır,
    '  aksi takdirde ilk eleman seçilir.
    ' =========================================================================
    Private Sub AnonsKutulariniTazele()
        ' The previous guard value is saved and restored instead of being cleared. A caller that
        ' already set the guard therefore keeps it after this call.
        Dim eskiDurum As Boolean = GuncellemeSuruyor
        GuncellemeSuruyor = True

        ' The label array is built once and shared by every row's ComboBox. Item i is the label
        ' that Isimler gives for announcement i.
        Dim etiketler(0 To AnonsListesi.ANONS_SAYISI - 1) As Object
        For i As Integer = 0 To AnonsListesi.ANONS_SAYISI - 1
            etiketler(i) = Isimler.BaytIcinEtiket(i, PROGRAM_ANONS_BAYT_FARKI)
        Next

        For s As Integer = 1 To MAX_ANONS_ADET
            Dim c As ComboBox = AnonsKutulari(s)
            ' The index is captured before Items.Clear resets it to -1.
            Dim secimi As Integer = c.SelectedIndex
            c.BeginUpdate()
            c.Items.Clear()
            c.Items.AddRange(etiketler)
            c.EndUpdate()
            ' Varsa aynı seçimi koru, değilse ilk elemana dön
            If secimi >= 0 AndAlso secimi < c.Items.Count Then
                c.SelectedIndex = secimi
            Else
                c.SelectedIndex = 0
            End If
        Next

        GuncellemeSuruyor = eskiDurum
    End Sub

    Private Sub SaatIzgarasiniYerlestir()
        ' Resize can fire before SaatKutulariniOlustur has built the rows, and this check skips
        ' layout until they exist.
        If SaatKutulari(1) Is Nothing Then Return
        ' Moving child controls can raise events that lead back here. The flag stops that reentry,
        ' and Finally clears it even if layout throws. The instant grid uses the same flag, so
        ' neither grid is placed while the other is being laid out.
        If YerlesimSuruyor Then Return
        YerlesimSuruyor = True
        Try
            SaatIzgarasiniYerlestirGercek()
        Finally
            YerlesimSuruyor = False
        End Try
    End Sub

    Private Sub SaatIzgarasiniYerlestirGercek()
        ' Izgara sabit genişliktedir ve panelde yatay olarak ortalanır.
        Dim izgaraGenisligi As Integer = 880
        ' When the panel is narrower than the grid, the left edge is held at 20.
        ' CInt rounds halves to even: a width of 1001 gives (1001 - 880) / 2 = 60.5, which becomes
        ' 60.
        Dim sol As Integer = Math.Max(20, CInt((pnlSaatler.ClientSize.Width - izgaraGenisligi) / 2))

        IzgaraSol = sol   ' fare isabet bölgesi için saklanır
        IzgaraUst = 16

        pnlSaatler.SuspendLayout()
        ' 3 sütun: 0 = sol, 1 = orta, 2 = sağ
        For sutun As Integer = 0 To SUTUN_SAYISI - 1
            For satir As Integer = 0 To SATIR_SAYISI - 1
                ' The inner loop places SATIR_SAYISI rows per column. With 11 rows, the columns hold
                ' 1–11, 12–22 and 23–32, and the s <= MAX_ANONS_ADET check leaves the last slot of
                ' the third column empty.
                Dim s As Integer = sutun * SATIR_SAYISI + satir + 1
                If s <= MAX_ANONS_ADET Then
                    ' For example, if SUTUN_ADIMI is 300 and SATIR_ADIMI is 30, the cell in column
                    ' 1, row 2 is at (sol + 300, 76).
                    Dim x As Integer = sol + sutun * SUTUN_ADIMI
                    Dim y As Integer = IzgaraUst + satir * SATIR_ADIMI
                    SiraEtiketleri(s).Location = New Point(x, y)
                    ' The time box starts one pixel inside the number label, so the two
                    ' single-line borders overlap instead of doubling.
                    SaatKutulari(s).Location = New Point(x + SIRA_GENISLIK - 1, y)
                    AnonsKutulari(s).Location = New Point(x + SIRA_GENISLIK + SAAT_GENISLIK, y)
                End If
            Next
        Next
        pnlSaatler.ResumeLayout()
        ' The focus highlight is painted by the panel itself, so it must be redrawn after the rows
        ' move.
        pnlSaatler.Invalidate()
    End Sub

    Private Sub pnlSaatler_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles pnlSaatler.Paint
        If SaatKutulari(1) Is Nothing Then Return
        ' Only rows up to the selected count are visible. A focused row that was hidden by
        ' lowering the count gets no highlight.
        Dim gorunur As Integer = Kirp(cboAnonsAdet.SelectedIndex, 0, MAX_ANONS_ADET)
        If gorunur = 0 Then Return
        ' Odaktaki satır görünürse vurgula
        If OdakSira >= 1 AndAlso OdakSira <= gorunur Then

            Dim etiket As Label = SiraEtiketleri(OdakSira)
            Dim kutu As ComboBox = AnonsKutulari(OdakSira)
            If etiket Is Nothing OrElse kutu Is Nothing Then Exit Sub

            ' Aktif satırın zeminini ve çerçevesini çiz
            Dim dis As New Rectangle(etiket.Left - 4, etiket.Top - 4, kutu.Right - etiket.Left + 8, 32)
            Using dolgu As New SolidBrush(RENK_SATIR_ODAK)
                e.Graphics.FillRectangle(dolgu, dis)
            End Using
            Using kalem As New Pen(RENK_VURGU)
                ' The one-pixel reduction keeps the outline inside the filled area, as in
                ' pnlKart_Paint.
                e.Graphics.DrawRectangle(kalem, dis.X, dis.Y, dis.Width - 1, dis.Height - 1)
            End Using
        End If
    End Sub

    Private Sub pnlSaatler_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles pnlSaatler.Resize
        SaatIzgarasiniYerlestir()
    End Sub

    ' =========================================================================
    '  "ANINDA ANONS" modu
    '  - 34 düğmelik bir ızgara (5 sütun × 7 satır), üstte bilgi notu.
    ' =========================================================================
    Private Sub AnindaPaneliniOlustur()
        pnlAninda.SuspendLayout()

        lblAnindaBilgi.Text = "Bir düğmeye bastığınızda anons cihazdan HEMEN çalınır." & _
                               "   Adları değiştirmek için soldaki ""Anons İsimleri"" düğmesini kullanın."
        pnlAninda.Controls.Add(lblAnindaBilgi)

        ' Buttons are numbered from 1, and Tag holds that 1-based announcement number for
        ' AnindaDugme_Click.
        For a As Integer = 1 To AnonsListesi.ANONS_SAYISI
            Dim dugme As New Button
            dugme.FlatStyle = FlatStyle.Flat
            dugme.FlatAppearance.BorderSize = 1
            dugme.FlatAppearance.BorderColor = Color.FromArgb(252, 165, 165)
            ' The hover background pairs with AnindaDugme_MouseEnter, which turns the text white
            ' so it stays readable on this colour.
            dugme.FlatAppearance.MouseOverBackColor = RENK_ACIL
            dugme.BackColor = Color.White
            dugme.ForeColor = RENK_ACIL_KOYU
            dugme.Font = New Font("Segoe UI Semibold", 8.5F, FontStyle.Bold)
            dugme.Size = New Size(ANINDA_GENISLIK, ANINDA_YUKSEKLIK)
            dugme.Cursor = Cursors.Hand
            dugme.Tag = a
            dugme.TextAlign = ContentAlignment.MiddleCenter
            AddHandler dugme.Click, AddressOf AnindaDugme_Click
            AddHandler dugme.MouseEnter, AddressOf AnindaDugme_MouseEnter
            AddHandler dugme.MouseLeave, AddressOf AnindaDugme_MouseLeave
            AnindaDugmeleri(a) = dugme
            pnlAninda.Controls.Add(dugme)
        Next
        pnlAninda.ResumeLayout()
        AnindaIzgarasiniYerlestir()
    End Sub

    Private Sub AnindaIzgarasiniYerlestir()
        If AnindaDugmeleri(1) Is Nothing Then Return
        ' This uses the same reentry flag as the time grid, with the same Finally reset.
        If YerlesimSuruyor Then Return
        YerlesimSuruyor = True
        Try
            AnindaIzgarasiniYerlestirGercek()
        Finally
            YerlesimSuruyor = False
        End Try
    End Sub

    Private Sub AnindaIzgarasiniYerlestirGercek()
        ' 5 sütunluk ızgara, panelde yatay olarak ortalanır.
        Dim izgaraGenisligi As Integer = 872
        Dim sol As Integer = Math.Max(20, _
                                      CInt((pnlAninda.ClientSize.Width - izgaraGenisligi) / 2))
        lblAnindaBilgi.Location = New Point(sol, 14)
        ' The note spans the whole grid width.
        lblAnindaBilgi.Size = New Size(izgaraGenisligi, 18)

        pnlAninda.SuspendLayout()
        For a As Integer = 1 To AnonsListesi.ANONS_SAYISI
            ' The number is made 0-based before dividing. For example, with 5 columns, a = 7 gives
            ' row 6 \ 5 = 1 and column 6 Mod 5 = 1.
            Dim satir As Integer = (a - 1) \ ANINDA_SUTUN
            Dim sutun As Integer = (a - 1) Mod ANINDA_SUTUN
            AnindaDugmeleri(a).Location = New Point(sol + sutun * ANINDA_SUTUN_ADIMI, _
                                                    ANINDA_UST + satir * ANINDA_SATIR_ADIMI)
        Next
        pnlAninda.ResumeLayout()
    End Sub

    Private Sub pnlAninda_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles pnlAninda.Resize
        AnindaIzgarasiniYerlestir()
    End Sub

    ' Düğme metinlerini mevcut anons isimleriyle yenile

    Private Sub AnindaDugmeleriniTazele()
        For a As Integer = 1 To AnonsListesi.ANONS_SAYISI
            ' Buttons that do not exist yet are skipped, so the names can be refreshed before
            ' AnindaPaneliniOlustur has run.
            If AnindaDugmeleri(a) Is Nothing Then Continue For
            ' The text becomes the two-digit number, a line break, then the current name, for
            ' example "07" over the name of announcement 7.
            AnindaDugmeleri(a).Text = a.ToString("D2") & vbCrLf & Isimler(a)
        Next
    End Sub

    ' Üzerine gelince yazı beyaz, çıkınca yeniden koyu kırmızı olur.
    Private Sub AnindaDugme_MouseEnter(ByVal sender As Object, ByVal e As EventArgs)
        CType(sender, Button).ForeColor = Color.White
    End Sub

    Private Sub AnindaDugme_MouseLeave(ByVal sender As Object, ByVal e As EventArgs)
        CType(sender, Button).ForeColor = RENK_ACIL_KOYU
    End Sub

    ' =========================================================================
    '  ANA KART YERLEŞİMİ
    '  Kart, içerik alanında moda ve anons adedine göre boyutlanır.
    ' =========================================================================
    Private Sub KartiYerlestir()
        If KartYerlesimiSuruyor Then Return
        ' Setting pnlKart.Bounds can raise resize events that lead back here. This flag is
        ' separate from the grid layout flag, so card sizing and grid layout can nest.
        KartYerlesimiSuruyor = True
        Try
            KartiYerlestirGercek()
        Finally
            KartYerlesimiSuruyor = False
        End Try
    End Sub

    Private Sub KartiYerlestirGercek()
        Dim icerik As Size = pnlIcerik.ClientSize
        Dim bosluk As Integer = 16
        Dim genislik As Integer
        Dim yukseklik As Integer

        If AnindaModu Then
            ' Kart, bilgi notunu ve düğme ızgarasını kapsar.
            Dim izgaraGenisligi As Integer = 872
            Dim izgaraYuksekligi As Integer = 316
            ' In instant mode the card has a fixed size: 872 + 44 = 916 wide and 119 + 316 + 20 =
            ' 455 high.
            genislik = izgaraGenisligi + 44
            yukseklik = 119 + izgaraYuksekligi + 20
        Else
            ' Kart, seçilen günün anons adedi kadar satırı kapsar.
            Dim adet As Integer = 0
            If cboAnonsAdet.Items.Count > 0 Then adet = Kirp(cboAnonsAdet.SelectedIndex, 0, MAX_ANONS_ADET)
            ' The count decides how many columns are used. With 11 rows per column, 15
            ' announcements need Ceiling(15 / 11) = 2 columns and 11 rows. A count of 0 still
            ' sizes for 1 column and 1 row.
            Dim sutun As Integer = Math.Max(1, Math.Min(SUTUN_SAYISI, CInt(Math.Ceiling(adet / SATIR_SAYISI))))
            Dim satir As Integer = Math.Max(1, Math.Min(adet, SATIR_SAYISI))
            Dim izgaraGenisligi As Integer = (sutun - 1) * SUTUN_ADIMI + HUCRE_GENISLIK
            Dim izgaraYuksekligi As Integer = (satir - 1) * SATIR_ADIMI + HUCRE_YUKSEKLIK
            ' The card is never narrower than 660, even for a single short column.
            genislik = Math.Max(660, izgaraGenisligi + 48)
            yukseklik = KART_BASLIK_YUKSEKLIK + izgaraYuksekligi + 34
            ' With no announcements the grid is empty, and a fixed height leaves room for the
            ' holiday note.
            If adet = 0 Then yukseklik = 225
        End If

        ' Pencereye sığdırmak için
        genislik = Math.Min(genislik, Math.Max(400, icerik.Width - 2 * bosluk))
        yukseklik = Math.Min(yukseklik, Math.Max(200, icerik.Height - bosluk - 12))

        ' Kart, içerik alanında yatay olarak ortalanır.
        Dim sol As Integer = Math.Max(bosluk, CInt((icerik.Width - genislik) / 2))
        pnlKart.Bounds = New Rectangle(sol, bosluk, genislik, yukseklik)
    End Sub

    Private Sub pnlIcerik_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles pnlIcerik.Resize
        KartiYerlestir()
    End Sub

    ' =========================================================================
    '  GÜN DÜĞMELERİ
    '  Başka bir güne geçmeden önce ekrandaki değişiklikler aktif güne
    '  aktarılır.
    ' =========================================================================
    Private Sub GunButonu_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' İşlem sürerken güne geçiş reddediliyor.
        If IslemSuruyor Then Return
        ' Tag holds the group index whether the button itself or one of its labels was clicked.
        Dim g As Integer = CInt(CType(sender, Control).Tag)
        ' Aynı güne tıklamak bir şey değiştirmez.
        If Not AnindaModu AndAlso g = AktifGun Then Return
        ' In schedule mode the screen must copy back cleanly first. A bad time keeps the user on
        ' the current group, and the warning focuses the bad row.
        If Not AnindaModu AndAlso Not EkrandanAktifGuneAktar(True) Then Return
        ' The mode is cleared before GunuSec, so its closing call to ModuUygula shows the grid
        ' instead of the instant panel.
        AnindaModu = False
        GunuSec(g)
    End Sub

    Private Sub btnAninda_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAninda.Click
        ' İşlem sürerken ya da zaten bu moddayken bir şey yapma
        If IslemSuruyor OrElse AnindaModu Then Return
        ' Moda geçmeden önce ekrandaki değişiklikleri aktif güne aktar
        If Not EkrandanAktifGuneAktar(True) Then Return
        AnindaModu = True
        ' Entering instant mode does not call GunuSec. AktifGun and the count box keep the last
        ' group's values, which the badges go on showing.
        ModuUygula()
    End Sub

    ' =========================================================================
    '  GÜN SEÇİMİ VE MOD
    '  Seçilen grubun ayarları ekrana yazılır; kart, satırlar ve rozetler
    '  moda ve anons adedine göre yeniden düzenlenir.
    ' =========================================================================
    Private Sub GunuSec(ByVal g As Integer)
        ' AktifGun is set first because ModuUygula uses it to choose which badge shows the
        ' on-screen count.
        AktifGun = g
        Dim gun As GunAyar = Gunler(g)

        ' Ekran doldurulurken değişiklik olayları "kaydedilmedi" saymasın
        Dim eskiDurum As Boolean = GuncellemeSuruyor
        GuncellemeSuruyor = True
        ' This change happens under the guard, so cboAnonsAdet_SelectedIndexChanged neither
        ' re-lays out the grid nor marks the form dirty. ModuUygula runs once at the end instead.
        cboAnonsAdet.SelectedIndex = Kirp(gun.AnonsAdet, 0, MAX_ANONS_ADET)
        For s As Integer = 1 To MAX_ANONS_ADET
            ' Every row is filled, including rows hidden by the count, so raising the count
            ' reveals the stored values.
            SaatKutulari(s).Text = gun.SaatMetni(s)
            ' Any red error background left by the previous group is cleared.
            SaatKutulari(s).BackColor = Color.White
            AnonsKutulari(s).SelectedIndex = Kirp(gun.Anons(s), 0, AnonsListesi.ANONS_SAYISI - 1)
        Next
        GuncellemeSuruyor = eskiDurum

        lblGunBaslik.Text = gun.Ad
        lblGunAlt.Text = gun.Aciklama

        ' Seçili grubun düğmesi mavi zemin üstünde beyaz yazılı, diğerleri pasif
        For i As Integer = 0 To GUN_SAYISI - 1
            Dim aktif As Boolean = (i = g)
            GunButonlari(i).BackColor = If(aktif, RENK_VURGU, RENK_YAN_PASIF)
            GunButonlari(i).FlatAppearance.BorderColor = If(aktif, RENK_VURGU, RENK_GUN_CERCEVE)
            ' First every child label is set to white or the soft colour. Then inactive titles are
            ' recoloured, so on inactive buttons the title stands apart from the description and
            ' the badge.
            For Each etiket As Control In GunButonlari(i).Controls
                etiket.ForeColor = If(aktif, Color.White, RENK_SOLUK)
            Next
            If Not aktif Then GunAltEtiketleri(i).ForeColor = RENK_YAZI_PASIF
        Next

        ModuUygula()
    End Sub

    Private Sub ModuUygula()
        pnlSaatler.Visible = Not AnindaModu
        pnlAninda.Visible = AnindaModu
        lblAnonsAdetBaslik.Visible = Not AnindaModu
        pnlAnonsAdetCerceve.Visible = Not AnindaModu
        If AnindaModu Then
            lblGunBaslik.Text = "Anında Anons"
            lblGunAlt.Text = "Acil durum  ·  seçilen anons cihazdan hemen çalınır"
            pnlGunCubuk.BackColor = RENK_ACIL
        Else
            pnlGunCubuk.BackColor = RENK_VURGU
        End If

        ' Yalnızca 1. satırdan anons adedine kadar olan satırlar görünür
        Dim adet As Integer = Kirp(cboAnonsAdet.SelectedIndex, 0, MAX_ANONS_ADET)
        For s As Integer = 1 To MAX_ANONS_ADET
            SiraEtiketleri(s).Visible = (s <= adet)
            SaatKutulari(s).Visible = (s <= adet)
            AnonsKutulari(s).Visible = (s <= adet)
        Next
        lblTatil.Visible = (adet = 0)
        KartiYerlestir()

        ' Aktif grubun rozeti ekrandaki adedi, diğerleri kayıtlı adedi gösterir
        For i As Integer = 0 To GUN_SAYISI - 1
            ' The active group's badge shows the on-screen count, which can differ from the stored
            ' one until the next copy back. For example, a stored 10 with the box set to 12 shows
            ' "12 Anons".
            Dim n As Integer = If(i = AktifGun, adet, Gunler(i).AnonsAdet)
            GunRozetleri(i).Text = If(n = 0, "Yok", n.ToString() & " Anons")
        Next
        pnlSaatler.Invalidate()
    End Sub

    ' =========================================================================
    '  EKRANDAN AKTİF GRUBA AKTARMA
    '  Görünen satırlardan biri hatalıysa hiçbir şey aktarılmaz.
    ' =========================================================================
    Private Function EkrandanAktifGuneAktar(ByVal uyar As Boolean) As Boolean
        ' The first pass checks only the visible rows, 1 to adet. It returns on the first bad row
        ' before gun is touched, so the copy happens completely or not at all.
        Dim gun As GunAyar = Gunler(AktifGun)
        Dim adet As Integer = Kirp(cboAnonsAdet.SelectedIndex, 0, MAX_ANONS_ADET)
        Dim saat As Integer
        Dim dakika As Integer

        For s As Integer = 1 To adet
            If Not SaatCoz(SaatKutulari(s).Text, saat, dakika) Then
                If uyar Then
                    MessageBox.Show(Me, s.ToString("D2") & ". satırdaki saat hatalı ya da yarım kalmış." & vbCrLf & vbCrLf & _
                                    "Saati SS:DD biçiminde yazın (saat 00 – 23, dakika 00 – 59).", _
                                    "Hatalı Saat", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    SaatKutulari(s).Focus()
                End If
                Return False
            End If
        Next

        ' degisti records whether anything actually differs, so a copy that changes nothing does
        ' not set Kirli.
        Dim degisti As Boolean = (gun.AnonsAdet <> adet)
        gun.AnonsAdet = adet
        For s As Integer = 1 To MAX_ANONS_ADET
            ' Adedin dışındaki satırlar da saklanır (cihaza gönderilmez); hatalı olanlar eski değerinde kalır
            If SaatCoz(SaatKutulari(s).Text, saat, dakika) Then
                degisti = degisti OrElse gun.Saat(s) <> saat OrElse gun.Dakika(s) <> dakika
                gun.Saat(s) = saat
                gun.Dakika(s) = dakika
            End If
            ' The announcement choice is stored for every row, visible or hidden.
            Dim anons As Integer = Kirp(AnonsKutulari(s).SelectedIndex, 0, AnonsListesi.ANONS_SAYISI - 1)
            degisti = degisti OrElse gun.Anons(s) <> anons
            gun.Anons(s) = anons
        Next

        ' Kirli is only ever set here, never cleared.
        If degisti Then KirliIsaretle()
        Return True
    End Function

    ' "SS:DD" metnini çözer; yarım kalmış ya da sınır dışı saat geçersizdir
    Private Function SaatCoz(ByVal metin As String, ByRef saat As Integer, ByRef dakika As Integer) As Boolean
        ' "08:30" splits into "08" and "30" and becomes 8 and 30. "8:30" fails the two-character
        ' check, and a half-typed mask fails once its blanks are trimmed.
        Dim parca() As String = metin.Split(":"c)
        If parca.Length <> 2 OrElse parca(0).Trim().Length <> 2 OrElse parca(1).Trim().Length <> 2 Then Return False
        If Not Integer.TryParse(parca(0), saat) OrElse Not Integer.TryParse(parca(1), dakika) Then Return False
        ' Comparing each value with its clamped form is a range test: "24:00" parses as 24, Kirp
        ' gives 23, so the result is False.
        Return saat = Kirp(saat, 0, 23) AndAlso dakika = Kirp(dakika, 0, 59)
    End Function

    ' =========================================================================
    '  SATIR DÜZENLEME
    '  Hatalı saat kırmızı, Enter sonraki saate geçer, odaktaki satır
    '  vurgulanır; her değişiklik "Kaydedilmedi" olarak işaretlenir.
    ' =========================================================================
    Private Sub SaatKutusu_Degisti(ByVal sender As Object, ByVal e As EventArgs)
        ' Changes made while the screen is being filled in code are ignored.
        If GuncellemeSuruyor Then Return
        Dim kutu As MaskedTextBox = CType(sender, MaskedTextBox)
        Dim saat As Integer
        Dim dakika As Integer
        ' Tamamlanmış ama hatalı saat hemen, yarım kalmış saat kutudan çıkınca kırmızı olur
        If SaatCoz(kutu.Text, saat, dakika) Then
            kutu.BackColor = Color.White
        ElseIf kutu.MaskCompleted Then
            kutu.BackColor = RENK_SAAT_HATA
        End If
        ' Any text change marks the form dirty. The real comparison with stored values happens
        ' only in EkrandanAktifGuneAktar.
        KirliIsaretle()
    End Sub

    Private Sub SaatKutusu_Leave(ByVal sender As Object, ByVal e As EventArgs)
        If GuncellemeSuruyor Then Return
        Dim kutu As MaskedTextBox = CType(sender, MaskedTextBox)
        Dim saat As Integer
        Dim dakika As Integer
        If Not SaatCoz(kutu.Text, saat, dakika) Then kutu.BackColor = RENK_SAAT_HATA
    End Sub

    Private Sub SaatKutusu_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        If e.KeyCode <> Keys.Enter Then Return
        ' Enter bir sonraki görünen saat kutusuna geçirir
        e.SuppressKeyPress = True
        Dim s As Integer = CInt(CType(sender, Control).Tag)
        ' Enter on the last visible row does nothing more. With a count of 5, Enter on row 5 keeps
        ' the focus where it is.
        If s >= Kirp(cboAnonsAdet.SelectedIndex, 0, MAX_ANONS_ADET) Then Return
        ' Saat seçili gelir; yazılan rakamlar eskisinin yerine geçer
        SaatKutulari(s + 1).Focus()
        SaatKutulari(s + 1).SelectAll()
    End Sub

    Private Sub AnonsKutusu_Degisti(ByVal sender As Object, ByVal e As EventArgs)
        If GuncellemeSuruyor Then Return
        KirliIsaretle()
    End Sub

    Private Sub Hucre_Enter(ByVal sender As Object, ByVal e As EventArgs)
        ' Odaktaki satır pnlSaatler_Paint içinde vurgulanır
        OdakSira = CInt(CType(sender, Control).Tag)
        pnlSaatler.Invalidate()
    End Sub

    Private Sub cboAnonsAdet_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboAnonsAdet.SelectedIndexChanged
        If GuncellemeSuruyor Then Return
        ' The rows and the card update immediately, but Gunler takes the new count only on the
        ' next EkrandanAktifGuneAktar.
        ModuUygula()
        KirliIsaretle()
    End Sub

    Private Sub KirliIsaretle()
        ' Kirli drives the save question in Form1_FormClosing. In this file only btnVazgec_Click
        ' clears it.
        Kirli = True
        DurumBildir("● Kaydedilmedi", RENK_UYARI)
    End Sub

    Private Function Kirp(ByVal deger As Integer, ByVal enAz As Integer, ByVal enCok As Integer) As Integer
        ' For example, Kirp(-1, 0, 10) = 0, which turns "no selection" into 0, and Kirp(40, 0, 10)
        ' = 10.
        Return Math.Max(enAz, Math.Min(enCok, deger))
    End Function

    Private Sub DurumBildir(ByVal metin As String, ByVal renk As Color)
        lblDurum.Text = metin
        lblDurum.ForeColor = renk
    End Sub

    ' =========================================================================
    '  SAAT VE TARİH
    '  Başlıktaki saat Timer1 ile her yarım saniyede yenilenir.
    ' =========================================================================
    Private Sub SaatiGuncelle()
        Dim simdi As DateTime = DateTime.Now
        lblSaat.Text = simdi.ToString("HH:mm:ss")
        ' The day name always uses Turkish, whatever the system culture is. The dots in
        ' "dd.MM.yyyy" are literal characters.
        lblTarihGun.Text = simdi.ToString("dddd", New Globalization.CultureInfo("tr-TR")) & "  ·  " & simdi.ToString("dd.MM.yyyy")
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        SaatiGuncelle()
        ' Sonradan takılan bellek de tıklamadan görünsün diye birkaç saniyede bir aranır
        YenileSayac -= 1
        If YenileSayac > 0 Then Return
        YenileSayac = YENILE_GERI_SAYIM
        If Not IslemSuruyor AndAlso Not UsbKopyaSuruyor Then UsbDurumunuTazele()
    End Sub

    ' =========================================================================
    '  ZAMAN PROGRAMI ARAÇLARI
    '  Anons İsimleri, Saatleri Sırala, Günlere Kopyala ve Vazgeç.
    ' =========================================================================
    Private Sub btnIsimler_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnIsimler.Click
        If IslemSuruyor Then Return
        ' The dialog starts from the current names. Its result is applied only on OK and only if
        ' it differs. An early Return still disposes the dialog through Using.
        Using af As New AnonsIsimFormu(Isimler)
            If af.ShowDialog(Me) <> DialogResult.OK Then Return
            ' Adlar aynı kaldıysa değişiklik sayılmaz
            If Isimler.AyniMi(af.Sonuc) Then Return
            Isimler = af.Sonuc
        End Using
        ' The combo boxes keep their selected indexes through the refresh and only their labels
        ' change. The instant buttons are relabelled too.
        AnonsKutulariniTazele()
        AnindaDugmeleriniTazele()
        KirliIsaretle()
    End Sub

    Private Sub btnSirala_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSirala.Click
        If IslemSuruyor OrElse AnindaModu Then Return
        ' The screen is copied back first, so the sort works on what the user sees. A bad time
        ' cancels the sort.
        If Not EkrandanAktifGuneAktar(True) Then Return
        Dim gun As GunAyar = Gunler(AktifGun)
        Dim eski As New GunAyar("", "", "", "")
        ' A snapshot is needed because rows are overwritten in place, and reading from gun itself
        ' would pick up values that had already been moved.
        gun.Kopyala(eski)
        ' Eşit saatler yerinde kalır (OrderBy kararlıdır); anons saatiyle birlikte taşınır
        Dim sirali() As Integer = Enumerable.Range(1, gun.AnonsAdet).OrderBy(Function(s) eski.Saat(s) * 60 + eski.Dakika(s)).ToArray()
        For i As Integer = 1 To sirali.Length
            gun.Saat(i) = eski.Saat(sirali(i - 1))
            gun.Dakika(i) = eski.Dakika(sirali(i - 1))
            gun.Anons(i) = eski.Anons(sirali(i - 1))
        Next
        ' GunuSec rewrites the sorted values onto the screen without marking the form dirty.
        GunuSec(AktifGun)
        ' Position i holds row i + 1 when nothing moved. A result such as [2, 1, 3] means at least
        ' one row moved, so the form is marked dirty.
        If sirali.Where(Function(s, i) s <> i + 1).Any() Then KirliIsaretle()
    End Sub

    Private Sub btnEsitle_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEsitle.Click
        If IslemSuruyor OrElse AnindaModu Then Return
        ' Copying back first makes the other groups receive the on-screen values, not older stored
        ' ones.
        If Not EkrandanAktifGuneAktar(True) Then Return
        Using sf As New GunSecimFormu(Gunler, AktifGun, Isimler)
            If sf.ShowDialog(Me) <> DialogResult.OK OrElse sf.SecilenGunler.Count = 0 Then Return
            For Each g As Integer In sf.SecilenGunler
                ' The active group's settings are copied onto each selected group.
                Gunler(AktifGun).Kopyala(Gunler(g))
            Next
        End Using
        ' The active group's screen is unchanged, so ModuUygula is enough to refresh the other
        ' groups' badges from their new counts.
        ModuUygula()
        KirliIsaretle()
    End Sub

    Private Sub btnVazgec_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnVazgec.Click
        If IslemSuruyor OrElse AnindaModu Then Return
        ' En son kaydedilen program ve adlar yeniden okunur
        IsimleriDosyadanYukle()
        AyarlariDosyadanYukle()
        AnonsKutulariniTazele()
        AnindaDugmeleriniTazele()
        GunuSec(AktifGun)
        ' Kirli is cleared last, once the screen matches what was just read from the files.
        Kirli = False
        DurumBildir("Değişiklikler geri alındı", RENK_SOLUK)
    End Sub

End Class
