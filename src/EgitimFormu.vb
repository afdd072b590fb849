''' <summary>
''' Adım adım kullanım eğitimi penceresi.
''' </summary>
Friend Class EgitimFormu

    ''' <summary>
    ''' The palette is shared by the three layout builders and AdimiGoster. RENK_VURGU is used for
    ''' the header band, the step-number text, the tip title and the Next button. RENK_VURGU_KOYU is
    ''' used only as the Next button's hover colour.
    ''' </summary>
    Private ReadOnly RENK_VURGU As Color = Color.FromArgb(37, 99, 235)
    Private ReadOnly RENK_VURGU_KOYU As Color = Color.FromArgb(29, 78, 216)
    Private ReadOnly RENK_METIN As Color = Color.FromArgb(30, 41, 59)
    ''' <summary>
    ''' RENK_SOLUK greys the "don't show at startup" check box. RENK_CIZGI colours the one-pixel
    ''' separator at the top of the bottom strip.
    ''' </summary>
    Private ReadOnly RENK_SOLUK As Color = Color.FromArgb(100, 116, 139)
    Private ReadOnly RENK_CIZGI As Color = Color.FromArgb(226, 232, 240)
    ''' <summary>
    ''' RENK_IPUCU is the pale background of the tip panel. RENK_UYARI is used only for the warning
    ''' label's text.
    ''' </summary>
    Private ReadOnly RENK_IPUCU As Color = Color.FromArgb(239, 246, 255)
    Private ReadOnly RENK_UYARI As Color = Color.FromArgb(185, 28, 28)

    ''' <summary>
    ''' AdimiGoster splits a step's body at the first occurrence of this marker. Text before it
    ''' stays in the main label, and text after it becomes the red warning line. If a body has no
    ''' marker, the warning line stays hidden.
    ''' </summary>
    Private Const UYARI_ISARETI As String = "«UYARI»"

    ''' <summary>
    ''' This is the index of the step on screen, starting at 0. Only AdimiGoster writes it, after
    ''' clamping. Both click handlers read it to decide where to move and whether Next acts as
    ''' Finish.
    ''' </summary>
    Private Adim As Integer = 0
    ''' <summary>
    ''' Each inner array must hold exactly three strings: title, body and tip. AdimiGoster reads
    ''' indexes 0, 1 and 2 without checking, so a step with fewer strings would throw. The outer
    ''' array's order is the display order, and its length is the N in "Adım n / N".
    ''' </summary>
    Private ReadOnly Adimlar As String()()

    ''' Onay kutusu işaretliyse kullanıcı, bu pencerenin açılışta
    ''' gösterilmesini istemiyor.
    Public ReadOnly Property GizleIstendi() As Boolean
        Get
            ' The Nothing check makes the property return False instead of throwing if the check
            ' box has not been created yet.
            Return chkGosterme IsNot Nothing AndAlso chkGosterme.Checked
        End Get
    End Property

    ''' <summary>
    ''' The labels and buttons that AdimiGoster writes to are created by the three builder calls.
    ''' That is why AdimiGoster(0) has to run last here.
    ''' </summary>
    Public Sub New()
        ' The bodies are laid out by hand with vbCrLf and leading spaces because they go into a
        ' plain Label, which does no list formatting. A body must fit the body label's 328-pixel
        ' height, or the label will clip it. Only the USB/MP3 step contains the «UYARI» marker.
        Adimlar = New String()() {
            New String() {"Hoş Geldiniz",
                "Bu program, iş yerinizin anons programını hazırlamanıza ve USB kablo ile" & vbCrLf &
                "anons cihazına yüklemenize yarar." & vbCrLf & vbCrLf &
                "İki işi birden yapar:" & vbCrLf & vbCrLf &
                "        •  Zaman Programı  —  hangi saatte hangi anonsun çalacağı" & vbCrLf &
                "        •  Anında Anons     —  acil durumda tek tıkla anons verme" & vbCrLf & vbCrLf &
                "Lütfen eğitimi gözden geçirip adımları sırayla izleyiniz." & vbCrLf &
                "Sorun yaşamanız durumunda bizimle irtibata geçiniz." & vbCrLf & vbCrLf &
                "            Deneme Yazılım            0212 555 00 00",
                "Bu pencereyi istediğiniz zaman sol alttaki ""Eğitim"" düğmesinden tekrar açabilirsiniz."},
            New String() {"1. Cihazı Bağlayın",
                "Anons cihazını USB-Seri kablo ile bilgisayara takın." & vbCrLf & vbCrLf &
                "Program, dönüştürücünün hangi COM portuna düştüğünü Windows'a sorarak" & vbCrLf &
                "kendisi bulur ve seçer. Alt şeritte yeşil renkte" & vbCrLf & vbCrLf &
                "        ✓  USB-Seri dönüştürücü: COM3" & vbCrLf & vbCrLf &
                "yazması bağlantının hazır olduğunu gösterir. Kabloyu program açıkken" & vbCrLf &
                "taktıysanız ""Yenile"" düğmesine basmanız yeterlidir; bu düğme portun" & vbCrLf &
                "gerçekten açılıp açılmadığını da sınar.",
                "Sol altta ""USB Sürücüsü Kurulu Değil"" yazıyorsa ""Sürücü Kur"" düğmesine basın." & vbCrLf &
                "Windows yönetici izni isteyecek, açılan pencerede INSTALL deyin."},
            New String() {"2. Gün Grubunu Seçin",
                "Cihaz haftayı dört gruba ayırır. Soldaki listeden düzenlemek istediğiniz" & vbCrLf &
                "grubu seçin; seçili grup mavi renkle gösterilir." & vbCrLf & vbCrLf &
                "        Hafta İçi     →  Pazartesi, Salı, Çarşamba, Perşembe" & vbCrLf &
                "        Cuma          →  yalnızca Cuma" & vbCrLf &
                "        Cumartesi     →  yalnızca Cumartesi" & vbCrLf &
                "        Pazar         →  yalnızca Pazar" & vbCrLf & vbCrLf &
                "Her grubun sağındaki rozet o grupta kaç anons olduğunu söyler:" & vbCrLf & vbCrLf &
                "        8 Anons   →  o gün 8 anons çalınır" & vbCrLf &
                "        Yok       →  o gün hiç anons çalınmaz",
                "Hafta İçi grubu dört günü birden kapsar; Pazartesi ile Perşembe için ayrı" & vbCrLf &
                "program yapılamaz — cihazın hafıza düzeni böyledir."},
            New String() {"3. Anons Adedini Ayarlayın",
                "Sağ üstteki ""Anons Adedi"" kutusu, seçili gün grubunun kaç anons" & vbCrLf &
                "çalacağını belirler (0 – 32)." & vbCrLf & vbCrLf &
                "        0 seçerseniz o gün hiç anons çalınmaz." & vbCrLf &
                "        Örneğin 8 seçerseniz ekranda 8 satır belirir." & vbCrLf & vbCrLf &
                "Adedi değiştirdiğinizde ekrandaki satır sayısı da anında değişir.",
                "Bir satırı geçici olarak susturmak isterseniz adedi azaltmanız yeterlidir;" & vbCrLf &
                "alttaki satırların saatleri silinmez, yalnızca cihaza gönderilmez."},
            New String() {"4. Saatleri ve Anonsları Yazın",
                "Her satırda iki kutu vardır:" & vbCrLf & vbCrLf &
                "SAAT" & vbCrLf &
                "        SS:DD biçiminde yazın.  Örnek:  08:30" & vbCrLf &
                "        Saat 00 – 23, dakika 00 – 59 aralığında olmalıdır." & vbCrLf &
                "        Hatalı ya da yarım kalmış değer kutuyu kırmızıya çevirir." & vbCrLf & vbCrLf &
                "ANONS" & vbCrLf &
                "        O saatte çalacak anonsu listeden seçin." & vbCrLf &
                "        Listede anonsun numarası ve adı birlikte görünür." & vbCrLf & vbCrLf &
                "Üzerinde çalıştığınız satır mavi çerçeveyle işaretlenir; Enter tuşuyla" & vbCrLf &
                "bir sonraki saate geçebilirsiniz.",
                "Saatleri sıraya göre yazmak zorunda değilsiniz; cihaz kendi saatine bakarak" & vbCrLf &
                """Saatleri Sırala"" düğmesi hepsini küçükten büyüğe dizer ve her saatin anonsunu" & vbCrLf &
                "kendisiyle birlikte taşır."},
            New String() {"5. Anons İsimleri",
                "Listede görünen ""01 · İŞBAŞI"" gibi adlar sizin için vardır; cihazdaki" & vbCrLf &
                "ses dosyasını değiştirmezler." & vbCrLf & vbCrLf &
                "Soldaki ""Anons İsimleri"" düğmesi 34 anonsun adını topluca düzenlediğiniz" & vbCrLf &
                "pencereyi açar. Anonsu değiştirdiğinizde (yeni bir mp3 kopyaladığınızda)" & vbCrLf &
                "adını da buradan güncelleyin ki listede doğru görünsün." & vbCrLf & vbCrLf &
                "Adlar bilgisayarda ANONS_KAYITLAR klasöründeki ANS_TEXT.txt dosyasında tutulur.",
                "Ad değiştirmek anonsun numarasını değiştirmez. Numara ile cihazdaki mp3" & vbCrLf &
                "dosyasının baştaki üç hanesi her zaman aynı olmalıdır."},
            New String() {"6. Anında Anons (Acil Durum)",
                "Soldaki kırmızı ""Anında Anons"" düğmesi 34 anonsun tek tıkla çalındığı" & vbCrLf &
                "ekranı açar." & vbCrLf & vbCrLf &
                "Bir düğmeye bastığınızda program önce onay ister, sonra anonsu cihaza" & vbCrLf &
                "gönderir ve anons hoparlörlerden HEMEN çalınır." & vbCrLf & vbCrLf &
                "Yangın, deprem, tahliye gibi acil durumlarda bu ekran kullanılır." & vbCrLf &
                "Zaman programını hiçbir şekilde değiştirmez.",
                "Bu ekran açıkken zaman programı düzenlenemez. Geri dönmek için soldaki" & vbCrLf &
                "listeden bir gün grubuna tıklamanız yeterlidir."},
            New String() {"7. Cihaza Yükleyin",
                "Yaptığınız değişiklikler kendiliğinden kaydedilmez. Alt satırda turuncu renkte" & vbCrLf &
                "● Kaydedilmedi yazısını görürsünüz." & vbCrLf & vbCrLf &
                """Cihaza Yükle"" düğmesi üç işi birden yapar:" & vbCrLf & vbCrLf &
                "        •  Ayarları ve anons adlarını bilgisayara kaydeder" & vbCrLf &
                "        •  Dört gün grubunun programını cihaza yazar" & vbCrLf &
                "        •  Cihazın saatini bilgisayarın saatiyle eşitler" & vbCrLf & vbCrLf &
                "İşlem bitince ""Yükleme Tamamlandı"" yazısı çıkar.",
                "Yükleme sırasında program donmaz; ilerleme çubuğundan durumu izleyebilirsiniz." & vbCrLf &
                "İşlem yaklaşık 5 saniye sürer, bu sırada kabloyu çıkarmayın."},
            New String() {"8. Vazgeçin veya Cihazdan Okuyun",
                """Vazgeç""" & vbCrLf &
                "        Kaydedilmemiş bütün değişiklikleri iptal eder ve en son kaydedilen" & vbCrLf &
                "        programa geri döner." & vbCrLf & vbCrLf &
                """Cihazdan Oku""" & vbCrLf &
                "        Cihazın hafızasındaki programı ekrana getirir. Bu program henüz" & vbCrLf &
                "        kaydedilmez; beğenmezseniz ""Vazgeç"" ile eski hâlinize dönersiniz." & vbCrLf & vbCrLf &
                "Cihazı yeni kurduysanız hafızası boş olabilir; bu durumda okuma uyarı verir" & vbCrLf &
                "ve ekrandaki ayarlarınıza dokunmaz.",
                "Bir cihazdaki programı başka bir cihaza taşımak için: önce ""Cihazdan Oku""," & vbCrLf &
                "sonra kabloyu diğer cihaza takıp ""Cihaza Yükle"" yapın."},
            New String() {"9. USB Bellek ve MP3 Düzeni",
                "Anonsların sesleri cihaza takılan USB bellekte durur." & vbCrLf & vbCrLf &
                "        1.  Bellek 32 GB'ın altında olmalı" & vbCrLf &
                "        2.  FAT32 biçiminde olmalı (NTFS olmaz)" & vbCrLf &
                "        3.  Belleğin ana dizininde ""01"" adlı bir klasör olmalı" & vbCrLf &
                "        4.  mp3 dosyaları bu klasöre kopyalanmalı" & vbCrLf & vbCrLf &
                "Dosya adının ilk üç hanesi, programda seçtiğiniz anons numarasının aynısı" & vbCrLf &
                "olmalıdır; gerisini istediğiniz gibi yazabilirsiniz:" & vbCrLf & vbCrLf &
                "        001_isbasi.mp3        019_ozel_melodi.mp3" & vbCrLf &
                "        002_cay_molasi.mp3    100_deprem_anons.mp3" & vbCrLf &
                "        003_mola_bitis.mp3    101_yangin_anons.mp3" & vbCrLf & vbCrLf &
                "Soldaki ""Aç"" ve ""Varsayılan"" düğmelerinin çalışması için belleğin" & vbCrLf &
                "cihazdan çıkarılıp BİLGİSAYARA TAKILMIŞ olması gerekir." & vbCrLf & vbCrLf &
                "«UYARI»100, 101, 200 ve 250 numaraları cihaz için ayrılmıştır, değiştirmeyin.",
                "18 numaralı sırayı seçerseniz cihaz, anons sisteminden bağımsız olarak" & vbCrLf &
                "ÇAN prizine 5 saniye 220 V verir ve çanı çaldırır."},
            New String() {"Hazırsınız",
                "Kısa özet:" & vbCrLf & vbCrLf &
                "        1.  Cihazı takın, bağlantının yeşil olduğunu görün" & vbCrLf &
                "        2.  Soldaki listeden gün grubunu seçin" & vbCrLf &
                "        3.  Anons adedini ayarlayın" & vbCrLf &
                "        4.  Saatleri ve her saatin anonsunu yazın" & vbCrLf &
                "        5.  Gerekiyorsa ""Günlere Kopyala"" ile diğer gruplara aktarın" & vbCrLf &
                "        6.  ""Cihaza Yükle"" ile bitirin" & vbCrLf & vbCrLf &
                "Bu adımları her hafta tekrarlamanız gerekmez; program cihazda kalır." & vbCrLf &
                "Elektrik kesilse bile cihaz programı ve saati unutmaz.",
                "Takıldığınız yerde teknik destek: 0212 555 00 00"}
        }

        Me.Text = "Nasıl Kullanılır?"
        ' The window is a fixed, non-resizable dialog that is not shown in the taskbar and is
        ' centred on its parent. The builders rely on a fixed size because every body control is
        ' placed with absolute bounds.
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        ' The client area is 606 pixels tall. The 88-pixel top strip and the 66-pixel bottom strip
        ' leave 452 pixels for the body, whose lowest child, the tip panel, ends at 430.
        Me.ClientSize = New Size(680, 606)
        Me.BackColor = Color.White
        Me.Font = New Font("Segoe UI", 9.0F)

        ' The call order sets the z-order used for docking, which is explained in GovdeyiKur.
        UstSeridiKur()
        GovdeyiKur()
        AltSeridiKur()
        AdimiGoster(0)
    End Sub

    Private Sub UstSeridiKur()
        Dim pnlUst As New Panel()
        pnlUst.BackColor = RENK_VURGU
        pnlUst.Dock = DockStyle.Top
        ' The header band is docked to the top. Its three labels are placed with fixed bounds
        ' inside the band.
        pnlUst.Height = 88
        Me.Controls.Add(pnlUst)

        lblAdimNo = New Label()
        lblAdimNo.BackColor = Color.White
        lblAdimNo.ForeColor = RENK_VURGU
        lblAdimNo.Font = New Font("Segoe UI Semibold", 19.0F, FontStyle.Bold)
        lblAdimNo.TextAlign = ContentAlignment.MiddleCenter
        ' This is a white 48×48 square that shows the 1-based step number in the accent colour,
        ' making it a badge on the blue band.
        lblAdimNo.Bounds = New Rectangle(24, 20, 48, 48)
        pnlUst.Controls.Add(lblAdimNo)

        lblBaslik = New Label()
        lblBaslik.ForeColor = Color.White
        lblBaslik.BackColor = Color.Transparent
        lblBaslik.Font = New Font("Segoe UI Semibold", 15.0F, FontStyle.Bold)
        lblBaslik.Bounds = New Rectangle(88, 22, 568, 28)
        pnlUst.Controls.Add(lblBaslik)

        lblAdimBilgi = New Label()
        ' The step counter uses a light blue so it reads as secondary text on the blue band.
        lblAdimBilgi.ForeColor = Color.FromArgb(191, 219, 254)
        lblAdimBilgi.BackColor = Color.Transparent
        lblAdimBilgi.Font = New Font("Segoe UI", 9.0F)
        lblAdimBilgi.Bounds = New Rectangle(90, 52, 300, 18)
        pnlUst.Controls.Add(lblAdimBilgi)
    End Sub

    Private Sub GovdeyiKur()
        Dim pnlGovde As New Panel()
        pnlGovde.BackColor = Color.White
        pnlGovde.Dock = DockStyle.Fill
        Me.Controls.Add(pnlGovde)
        ' Docking lays out controls from the back of the z-order to the front. Bringing the Fill
        ' panel to the front means it is docked last. It therefore takes only the space left by
        ' the top strip and by the bottom strip, which is added afterwards.
        pnlGovde.BringToFront()

        lblMetin = New Label()
        lblMetin.ForeColor = RENK_METIN
        lblMetin.Font = New Font("Segoe UI", 9.75F)
        ' The body label spans y = 20 to 348, ending just above the tip panel at y = 354.
        lblMetin.Bounds = New Rectangle(28, 20, 624, 328)
        pnlGovde.Controls.Add(lblMetin)

        ' The warning label starts hidden at y = 324. AdimiGoster moves it to just below the
        ' measured body text whenever a warning is present.
        lblUyari = New Label()
        lblUyari.AutoSize = False
        lblUyari.ForeColor = RENK_UYARI
        lblUyari.Font = New Font("Segoe UI Semibold", 9.75F, FontStyle.Bold)
        lblUyari.Bounds = New Rectangle(28, 324, 624, 20)
        lblUyari.Visible = False
        pnlGovde.Controls.Add(lblUyari)
        ' The warning label lies inside the body label's area. BringToFront keeps the warning
        ' drawn above that label wherever it is moved.
        lblUyari.BringToFront()

        pnlIpucu = New Panel()
        pnlIpucu.BackColor = RENK_IPUCU
        ' The tip panel sits at a fixed position under the body area. AdimiGoster hides it when a
        ' step's tip string is empty.
        pnlIpucu.Bounds = New Rectangle(28, 354, 624, 76)
        pnlGovde.Controls.Add(pnlIpucu)

        Dim lblIpucuBaslik As New Label()
        lblIpucuBaslik.Text = "İpucu"
        lblIpucuBaslik.Font = New Font("Segoe UI Semibold", 8.5F, FontStyle.Bold)
        lblIpucuBaslik.ForeColor = RENK_VURGU
        lblIpucuBaslik.Bounds = New Rectangle(14, 8, 100, 14)
        pnlIpucu.Controls.Add(lblIpucuBaslik)

        lblIpucu = New Label()
        lblIpucu.Font = New Font("Segoe UI", 9.0F)
        lblIpucu.ForeColor = RENK_METIN
        ' This label is 44 pixels high, which fits about two lines at 9 pt. Each tip is written as
        ' one or two lines.
        lblIpucu.Bounds = New Rectangle(14, 26, 596, 44)
        pnlIpucu.Controls.Add(lblIpucu)
    End Sub

    Private Sub AltSeridiKur()
        Dim pnlAlt As New Panel()
        pnlAlt.BackColor = Color.White
        pnlAlt.Dock = DockStyle.Bottom
        pnlAlt.Height = 66
        Me.Controls.Add(pnlAlt)

        Dim pnlCizgi As New Panel()
        pnlCizgi.BackColor = RENK_CIZGI
        pnlCizgi.Dock = DockStyle.Top
        ' This one-pixel panel docked at the top of the bottom strip draws the separator line
        ' between the body and the buttons.
        pnlCizgi.Height = 1
        pnlAlt.Controls.Add(pnlCizgi)

        ' The box's checked state is exposed through GizleIstendi.
        chkGosterme = New CheckBox()
        chkGosterme.Text = "Açılışta bu pencereyi gösterme"
        chkGosterme.ForeColor = RENK_SOLUK
        chkGosterme.Font = New Font("Segoe UI", 9.0F)
        chkGosterme.Bounds = New Rectangle(26, 24, 240, 20)
        pnlAlt.Controls.Add(chkGosterme)

        ' The Next button's text ("İleri ▶" or "Bitir") is set by AdimiGoster on every step
        ' change, so it is not set here.
        btnIleri = New Button()
        btnIleri.FlatStyle = FlatStyle.Flat
        btnIleri.FlatAppearance.BorderSize = 0
        btnIleri.BackColor = RENK_VURGU
        btnIleri.ForeColor = Color.White
        btnIleri.Font = New Font("Segoe UI Semibold", 9.5F, FontStyle.Bold)
        btnIleri.Cursor = Cursors.Hand
        btnIleri.FlatAppearance.MouseOverBackColor = RENK_VURGU_KOYU
        btnIleri.Bounds = New Rectangle(546, 16, 110, 34)
        AddHandler btnIleri.Click, AddressOf Ileri_Click
        pnlAlt.Controls.Add(btnIleri)

        ' AdimiGoster sets the Back button's enabled state and text colour on every step change.
        btnGeri = New Button()
        btnGeri.Text = "◀  Geri"
        btnGeri.FlatStyle = FlatStyle.Flat
        btnGeri.FlatAppearance.BorderColor = Color.FromArgb(203, 213, 225)
        btnGeri.ForeColor = Color.FromArgb(51, 65, 85)
        btnGeri.BackColor = Color.White
        btnGeri.Cursor = Cursors.Hand
        btnGeri.Bounds = New Rectangle(444, 16, 92, 34)
        AddHandler btnGeri.Click, AddressOf Geri_Click
        pnlAlt.Controls.Add(btnGeri)

        btnKapat = New Button()
        btnKapat.Text = "Kapat"
        btnKapat.FlatStyle = FlatStyle.Flat
        btnKapat.FlatAppearance.BorderColor = Color.FromArgb(203, 213, 225)
        btnKapat.ForeColor = Color.FromArgb(51, 65, 85)
        btnKapat.BackColor = Color.White
        btnKapat.Cursor = Cursors.Hand
        ' Setting DialogResult lets this button close the modal dialog with OK without a click
        ' handler. A caller therefore sees OK both after closing early and after finishing the
        ' last step.
        btnKapat.DialogResult = System.Windows.Forms.DialogResult.OK
        btnKapat.Bounds = New Rectangle(342, 16, 92, 34)
        pnlAlt.Controls.Add(btnKapat)

        ' With CancelButton set, pressing Esc clicks Kapat, so Esc also ends the dialog with OK.
        Me.CancelButton = btnKapat
    End Sub

    ''' indeks: 0 tabanlı adım numarası. Sınır dışı değerler köşeye alınır.
    ''' Uyarı cümleleri "«UYARI»" işaretinden sonra gelir; ayrıştırılır,
    ''' kırmızı tonlu bir satır olarak gösterilir.
    Private Sub AdimiGoster(ByVal indeks As Integer)
        ' The index is clamped to 0..Adimlar.Length-1. With the 11 steps defined here, -1 becomes
        ' 0 and 11 becomes 10. The click handlers therefore cannot leave the range.
        Adim = Math.Max(0, Math.Min(Adimlar.Length - 1, indeks))
        lblAdimNo.Text = (Adim + 1).ToString()
        lblBaslik.Text = Adimlar(Adim)(0)
        ' For index 2, this label reads "Adım 3 / 11" and the badge shows "3".
        lblAdimBilgi.Text = "Adım " & (Adim + 1).ToString() & " / " & Adimlar.Length.ToString()

        Dim govdeMetni As String = Adimlar(Adim)(1)
        Dim uyariCumlesi As String = ""
        ' Only the first marker counts. For the USB step, everything up to the two line breaks
        ' before the marker stays in the body. The sentence after the marker becomes the warning.
        Dim isaretKonumu As Integer = govdeMetni.IndexOf(UYARI_ISARETI)
        If isaretKonumu >= 0 Then
            uyariCumlesi = govdeMetni.Substring(isaretKonumu + UYARI_ISARETI.Length)
            govdeMetni = govdeMetni.Substring(0, isaretKonumu)
        End If
        lblMetin.Text = govdeMetni
        lblUyari.Text = uyariCumlesi
        ' An empty warning string hides the label. The label then keeps its previous location
        ' until a later step shows a warning again.
        lblUyari.Visible = (uyariCumlesi <> "")
        If lblUyari.Visible Then
            ' Uyarı satırını, ana metin kaç satır tutarsa onun hemen altına koy.
            Dim olculen As Size = TextRenderer.MeasureText(govdeMetni, lblMetin.Font,
                New Size(lblMetin.Width, 2000), TextFormatFlags.WordBreak)
            ' The warning line is left-aligned with the body label and placed directly under the
            ' measured text, so it follows the body however many lines it wraps to.
            lblUyari.Location = New Point(lblMetin.Left, lblMetin.Top + olculen.Height)
        End If

        Dim ipucuMetni As String = Adimlar(Adim)(2)
        ' An empty tip hides the whole tip panel, including its "İpucu" title.
        pnlIpucu.Visible = (ipucuMetni <> "")
        lblIpucu.Text = ipucuMetni

        ' The Back button is disabled only on the first step. Its text colour is switched between
        ' dark and light grey along with the enabled state.
        btnGeri.Enabled = (Adim > 0)
        btnGeri.ForeColor = If(btnGeri.Enabled, Color.FromArgb(51, 65, 85), Color.FromArgb(203, 213, 225))
        ' On the last step, the Next button is relabelled "Bitir". Ileri_Click checks the same
        ' condition to close the dialog.
        If Adim = Adimlar.Length - 1 Then
            btnIleri.Text = "Bitir"
        Else
            btnIleri.Text = "İleri  ▶"
        End If
    End Sub

    Private Sub Geri_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' At step 0, Back is disabled. Even if Back were clicked there, AdimiGoster would clamp -1
        ' back to 0.
        AdimiGoster(Adim - 1)
    End Sub

    Private Sub Ileri_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' On the last step, this button finishes: it sets DialogResult to OK and closes, matching
        ' the result Kapat returns.
        If Adim = Adimlar.Length - 1 Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            ' On any other step, this moves forward by one. AdimiGoster re-renders the title,
            ' body, warning, tip and button states for the new step.
            AdimiGoster(Adim + 1)
        End If
    End Sub
End Class
