' Builds in code a modal dialog for choosing which of four day groups should receive the source
' group's announcement schedule. The constructor stores the day array, source index and name list,
' then draws the title, a summary card of the source group, column headings, one row per group and
' the buttons, in that order, before SonraSutunuTazele fills the after column. Kutular and
' SonraEtiketleri are indexed by group 0–3 and shared by the refresh, the select-all handler and
' SecilenGunler. The source's slot stays Nothing, which is how every loop skips it. Nothing here
' writes to the day data: the choice leaves through SecilenGunler and the OK or Cancel result.
Option Strict On
Option Explicit On

''' <summary>
''' "Günlere kopyala" diyalog penceresi. Üst kısımda KAYNAK (kopyalanan)
''' güne ait anons özeti gösterilir; altta, hedef olarak kopyalanabilecek
''' diğer grupların onay kutuları ve durum sütunları yer alır.
''' </summary>
Friend Class GunSecimFormu
    Inherits Form

    ''' <summary>
    ''' Index of the source group into Veri; it must lie in 0–3, since the builders read
    ''' Veri(Kaynak) directly and the row loop compares it with 0–3.
    ''' </summary>
    Private ReadOnly Kaynak As Integer
    ''' <summary>
    ''' Must hold at least four GunAyar entries, because every loop over groups runs from 0 to 3.
    ''' </summary>
    Private ReadOnly Veri() As GunAyar
    Private ReadOnly Isimler As AnonsListesi
    ''' <summary>
    ''' Four slots, one per group; the source slot is never filled, so a Nothing check stands for
    ''' "this is the source" throughout.
    ''' </summary>
    Private ReadOnly Kutular(3) As CheckBox
    ''' <summary>
    ''' Filled in step with Kutular by SatirlariYaz; SonraSutunuTazele rewrites these labels on
    ''' every check change.
    ''' </summary>
    Private ReadOnly SonraEtiketleri(3) As Label

    ' Renk Paleti (ana programla uyumlu)
    Private ReadOnly RENK_METIN As Color = Color.FromArgb(15, 23, 42)
    Private ReadOnly RENK_SOLUK As Color = Color.FromArgb(100, 116, 139)
    Private ReadOnly RENK_VURGU As Color = Color.FromArgb(37, 99, 235)
    Private ReadOnly RENK_CIZGI As Color = Color.FromArgb(226, 232, 240)
    Private ReadOnly RENK_KART As Color = Color.FromArgb(239, 246, 255)
    Private ReadOnly RENK_PASIF As Color = Color.FromArgb(191, 199, 210)

    ' Sütun konumları (x koordinatları)
    Private Const SUTUN_SUAN As Integer = 236
    ''' <summary>
    ''' Column positions chain together: the Şu An labels span 236–320, the arrow 328–348 and Sonra
    ''' 352–450, leaving a 20 px right margin in the 470 px client area.
    ''' </summary>
    Private Const SUTUN_OK As Integer = 328
    Private Const SUTUN_SONRA As Integer = 352
    ''' <summary>
    ''' Row pitch: rows start at y = 160 and fall at 160, 194, 228 and 262, the last ending above
    ''' the separator at 306.
    ''' </summary>
    Private Const SATIR_YUKSEKLIK As Integer = 34

    ''' <summary>
    ''' Kullanıcının kopyalanmasını istediği hedef gün indekslerinin listesi.
    ''' </summary>
    Public ReadOnly Property SecilenGunler() As List(Of Integer)
        Get
            ' A new list is built on each read, in ascending group order; the source never appears
            ' because its box is Nothing. Example: source 1 with boxes 0 and 3 checked gives {0,
            ' 3}.
            Dim liste As New List(Of Integer)
            For i As Integer = 0 To 3
                If Kutular(i) IsNot Nothing AndAlso Kutular(i).Checked Then
                    liste.Add(i)
                End If
            Next
            Return liste
        End Get
    End Property

    Public Sub New(ByVal gunler() As GunAyar, ByVal kaynakIndeks As Integer, ByVal isimListesi As AnonsListesi)
        MyBase.New()
        Veri = gunler
        Kaynak = kaynakIndeks
        Isimler = isimListesi

        Me.Text = "Günlere kopyala"
        FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        ClientSize = New Size(470, 420)
        BackColor = Color.White
        Font = New Font("Segoe UI", 9.0F)

        ' SatirlariYaz must run before SonraSutunuTazele, which finds boxes and labels only after
        ' the rows have stored them; an out-of-range source index already throws in BaslikYaz.
        BaslikYaz()
        KaynakKartiYaz()
        SutunBasliklariYaz()
        SatirlariYaz()
        DugmeleriYaz()
        SonraSutunuTazele()
    End Sub

    ''' <summary>
    ''' Formun en üstüne "... programı kopyalanacak" başlığını yazar.
    ''' </summary>
    Private Sub BaslikYaz()
        Dim lblBaslik As New Label
        lblBaslik.Text = Veri(Kaynak).Ad & " programı kopyalanacak"
        lblBaslik.Font = New Font("Segoe UI Semibold", 11.5F, FontStyle.Bold)
        lblBaslik.ForeColor = RENK_METIN
        lblBaslik.Location = New Point(20, 16)
        lblBaslik.Size = New Size(430, 24)
        Me.Controls.Add(lblBaslik)
    End Sub

    ''' <summary>
    ''' Kaynak gün grubunu bir kart olarak gösterir ve altındaki anonsların
    ''' özetini (en fazla 3 anons, kalanların sayısı) metin olarak basar.
    ''' </summary>
    Private Sub KaynakKartiYaz()
        Dim g As GunAyar = Veri(Kaynak)

        Dim kart As New Panel
        kart.BackColor = RENK_KART
        kart.Location = New Point(20, 44)
        kart.Size = New Size(430, 76)
        Me.Controls.Add(kart)

        Dim lblAd As New Label
        lblAd.Font = New Font("Segoe UI Semibold", 9.5F, FontStyle.Bold)
        lblAd.ForeColor = RENK_VURGU
        lblAd.Location = New Point(12, 8)
        lblAd.Size = New Size(406, 16)
        ' An empty group gets its own wording instead of "0 anons".
        If g.AnonsAdet = 0 Then
            lblAd.Text = "Bu grupta hiç anons yok"
        Else
            lblAd.Text = g.AnonsAdet.ToString & " anons"
        End If
        kart.Controls.Add(lblAd)

        Dim lblOzet As New Label
        lblOzet.Font = New Font("Segoe UI", 8.75F)
        lblOzet.ForeColor = RENK_METIN
        lblOzet.Location = New Point(12, 27)
        ' The 44 px height leaves room for the two lines ProgramOzeti can return.
        lblOzet.Size = New Size(406, 44)
        lblOzet.Text = ProgramOzeti(g)
        kart.Controls.Add(lblOzet)
    End Sub

    ''' <summary>
    ''' Bir gün grubunun anons programının özetini üretir. En fazla 3 anons
    ''' gösterilir; kalanlar ayrı bir satırda sayı olarak belirtilir.
    ''' </summary>
    Private Function ProgramOzeti(ByVal g As GunAyar) As String
        ' With no announcements the card says the checked groups will play nothing either,
        ' matching the Sonra column, which then shows "anons yok".
        If g.AnonsAdet = 0 Then Return "İşaretlenen gruplarda da anons çalınmayacak."
        ' At most three entries, read with 1-based indexes 1..goster. Example: 5 announcements
        ' give three entries on one line separated by six spaces, then a second line "… ve 2 anons
        ' daha".
        Dim goster As Integer = Math.Min(g.AnonsAdet, 3)
        Dim satirlar As New List(Of String)
        For i As Integer = 1 To goster
            satirlar.Add(g.SaatMetni(i) & "  " & KisaAnonsAdi(g.Anons(i)))
        Next
        Dim sonuc As String = String.Join("      ", satirlar.ToArray)
        If g.AnonsAdet > goster Then
            sonuc &= vbCrLf & "… ve " & (g.AnonsAdet - goster).ToString & " anons daha"
        End If
        Return sonuc
    End Function

    Private Function KisaAnonsAdi(ByVal bayt As Integer) As String
        ' bayt is treated as a zero-based number while Isimler is indexed from 1, hence + 1.
        ' Without a list, or out of range, the number is shown two-digit in brackets: 7 gives
        ' "(07)".
        Dim sira As Integer = bayt + 1
        If Isimler Is Nothing OrElse sira < 1 OrElse sira > AnonsListesi.ANONS_SAYISI Then
            Return "(" & bayt.ToString("D2") & ")"
        End If
        Dim ad As String = Isimler(sira)
        ' Names over 12 characters are cut to 11 plus an ellipsis, so the result never exceeds 12;
        ' a 15-character name becomes its first 11 characters and "…".
        If ad.Length > 12 Then ad = ad.Substring(0, 11) & "…"
        Return ad
    End Function

    ''' <summary>
    ''' Hedef sütunlarının başlıklarını çizer.
    ''' </summary>
    Private Sub SutunBasliklariYaz()
        ' Headings sit at y = 134, below the card that ends at 120; Şu An and Sonra use the same
        ' x, width and alignment as the row labels beneath them.
        Dim y As Integer = 134
        Me.Controls.Add(SutunBasligi("Hedef Gün Grupları", 20, y, 200, ContentAlignment.MiddleLeft))
        Me.Controls.Add(SutunBasligi("Şu An", SUTUN_SUAN, y, 84, ContentAlignment.MiddleRight))
        Me.Controls.Add(SutunBasligi("Sonra", SUTUN_SONRA, y, 98, ContentAlignment.MiddleLeft))

        ' Başlık altına ince bir çizgi
        Dim cizgi As New Panel
        cizgi.BackColor = RENK_CIZGI
        cizgi.Location = New Point(20, y + 18)
        cizgi.Size = New Size(430, 1)
        Me.Controls.Add(cizgi)
    End Sub

    Private Function SutunBasligi(ByVal metin As String, ByVal x As Integer, ByVal y As Integer, ByVal genislik As Integer, ByVal hiza As ContentAlignment) As Label
        Dim l As New Label
        l.Text = metin
        l.Font = New Font("Segoe UI", 8.0F, FontStyle.Bold)
        l.ForeColor = RENK_SOLUK
        l.TextAlign = hiza
        l.Location = New Point(x, y)
        l.Size = New Size(genislik, 14)
        Return l
    End Function

    ''' <summary>
    ''' Dört gün grubunu satır olarak çizer. Kaynak grup vurgulanır, diğer
    ''' satırlarda onay kutusu, şu anki durum ve seçim sonrası durum yer alır.
    ''' </summary>
    Private Sub SatirlariYaz()
        Dim y As Integer = 160
        For i As Integer = 0 To 3
            Dim grup As GunAyar = Veri(i)
            Dim sayiMetni As String = (i + 1).ToString & "."

            ' The source row gets a tinted panel instead of a checkbox, so Kutular(i) and
            ' SonraEtiketleri(i) stay Nothing for it.
            If i = Kaynak Then
                ' Kaynak satır farklı çizilir: kutu yok, arkaplan vurgulu
                Dim zemin As New Panel
                zemin.BackColor = RENK_KART
                ' The panel starts 4 px above the row and is 30 high; its child labels are placed
                ' in panel coordinates, not form ones.
                zemin.Location = New Point(20, y - 4)
                zemin.Size = New Size(430, 30)
                Me.Controls.Add(zemin)

                Dim lblAd As New Label
                lblAd.Text = sayiMetni & "  " & grup.KisaAd
                lblAd.Font = New Font("Segoe UI Semibold", 10.0F, FontStyle.Bold)
                lblAd.ForeColor = RENK_VURGU
                lblAd.Location = New Point(8, 6)
                lblAd.Size = New Size(200, 18)
                zemin.Controls.Add(lblAd)

                Dim lblRol As New Label
                lblRol.Text = "Kaynak — Kopyalanan Grup"
                lblRol.Font = New Font("Segoe UI", 8.0F, FontStyle.Bold)
                lblRol.ForeColor = RENK_VURGU
                lblRol.TextAlign = ContentAlignment.MiddleRight
                lblRol.Location = New Point(210, 7)
                lblRol.Size = New Size(210, 16)
                zemin.Controls.Add(lblRol)
            Else
                ' Hedef gün grubu — onay kutusu, yanındaki "Şu an" ve "Sonra"
                ' bilgisi ile birlikte
                Dim kutu As New CheckBox
                kutu.Text = sayiMetni & "  " & grup.KisaAd
                kutu.Font = New Font("Segoe UI", 10.0F)
                kutu.ForeColor = RENK_METIN
                kutu.Location = New Point(22, y)
                kutu.Size = New Size(200, 24)
                kutu.Checked = False
                kutu.Tag = i
                AddHandler kutu.CheckedChanged, AddressOf Kutu_Degisti
                ' Storing the box and its after label at index i lets SecilenGunler, the refresh
                ' and select-all reach this row later.
                Kutular(i) = kutu
                Me.Controls.Add(kutu)

                Dim lblSuAn As New Label
                lblSuAn.Text = DurumMetni(grup)
                lblSuAn.Font = New Font("Segoe UI", 9.0F)
                lblSuAn.ForeColor = RENK_SOLUK
                lblSuAn.TextAlign = ContentAlignment.MiddleRight
                ' y + 4 lowers the 18 px labels to line up with the 24 px checkbox text.
                lblSuAn.Location = New Point(SUTUN_SUAN, y + 4)
                lblSuAn.Size = New Size(84, 18)
                Me.Controls.Add(lblSuAn)

                Dim lblOk As New Label
                lblOk.Text = "→"
                lblOk.Font = New Font("Segoe UI", 10.0F)
                lblOk.ForeColor = RENK_PASIF
                lblOk.TextAlign = ContentAlignment.MiddleCenter
                lblOk.Location = New Point(SUTUN_OK, y + 4)
                lblOk.Size = New Size(20, 18)
                Me.Controls.Add(lblOk)

                Dim lblSonra As New Label
                lblSonra.Font = New Font("Segoe UI Semibold", 9.0F, FontStyle.Bold)
                lblSonra.Location = New Point(SUTUN_SONRA, y + 4)
                lblSonra.Size = New Size(98, 18)
                SonraEtiketleri(i) = lblSonra
                Me.Controls.Add(lblSonra)
            End If

            y += SATIR_YUKSEKLIK
        Next
    End Sub

    Private Function DurumMetni(ByVal g As GunAyar) As String
        ' Shared by the Şu An column and the Sonra refresh, so both phrase counts the same way.
        If g.AnonsAdet = 0 Then Return "anons yok"
        Return g.AnonsAdet.ToString & " anons"
    End Function

    Private Sub Kutu_Degisti(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SonraSutunuTazele()
    End Sub

    ''' <summary>
    ''' Hedef gün grupları seçilirken, ilgili satırın "Sonra" sütunu güncellenir.
    ''' İşaretlenmemiş satırlarda "değişmez" yazar.
    ''' </summary>
    Private Sub SonraSutunuTazele()
        ' Every checked row shows the source's count; it is computed once outside the loop because
        ' it does not depend on i.
        Dim metin As String = DurumMetni(Veri(Kaynak))
        For i As Integer = 0 To 3
            ' Skips the source slot, and any row not yet stored when the refresh runs.
            If SonraEtiketleri(i) Is Nothing Then Continue For
            If Kutular(i) Is Nothing Then Continue For
            If Kutular(i).Checked Then
                SonraEtiketleri(i).Text = metin
                SonraEtiketleri(i).ForeColor = RENK_VURGU
            Else
                SonraEtiketleri(i).Text = "değişmez"
                SonraEtiketleri(i).ForeColor = RENK_PASIF
            End If
        Next
    End Sub

    ''' <summary>
    ''' Alttaki ayırıcı çizgi, bilgi notu ve tümünü seçme/vazgeçme/kopyalama
    ''' düğmelerini çizer.
    ''' </summary>
    Private Sub DugmeleriYaz()
        ' Ayırıcı çizgi
        Dim ciz As New Panel
        ciz.BackColor = RENK_CIZGI
        ciz.Location = New Point(20, 306)
        ciz.Size = New Size(430, 1)
        Me.Controls.Add(ciz)

        ' Bir uyarı notu
        Dim lbl As New Label
        lbl.Text = "İşaretli grupların mevcut saatleri ve anonsları silinir." & vbCrLf & _
                   "Değişiklik, Cihaza Yükle yapılana kadar kaydedilmez."
        lbl.Font = New Font("Segoe UI", 8.0F)
        lbl.ForeColor = RENK_SOLUK
        lbl.Location = New Point(20, 316)
        lbl.Size = New Size(430, 28)
        Me.Controls.Add(lbl)

        ' Tümünü Seç
        Dim bTumunu As New Button
        bTumunu.Text = "Tümünü seç"
        bTumunu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        bTumunu.FlatAppearance.BorderColor = Color.FromArgb(203, 213, 225)
        bTumunu.ForeColor = Color.FromArgb(51, 65, 85)
        bTumunu.Cursor = Cursors.Hand
        bTumunu.Location = New Point(20, 358)
        bTumunu.Size = New Size(104, 32)
        AddHandler bTumunu.Click, AddressOf TumunuSec_Click
        Me.Controls.Add(bTumunu)

        ' Vazgeç
        Dim bVazgecIptal As New Button
        bVazgecIptal.Text = "Vazgeç"
        bVazgecIptal.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        bVazgecIptal.FlatAppearance.BorderColor = Color.FromArgb(203, 213, 225)
        bVazgecIptal.ForeColor = Color.FromArgb(51, 65, 85)
        bVazgecIptal.Cursor = Cursors.Hand
        ' DialogResult makes Vazgeç and Kopyala close the modal form with Cancel or OK; Tümünü seç
        ' has none, so it leaves the form open.
        bVazgecIptal.DialogResult = System.Windows.Forms.DialogResult.Cancel
        bVazgecIptal.Location = New Point(258, 358)
        bVazgecIptal.Size = New Size(84, 32)
        Me.Controls.Add(bVazgecIptal)

        ' Kopyala (Tamam)
        Dim bKopyala As New Button
        bKopyala.Text = "Kopyala"
        bKopyala.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        bKopyala.FlatAppearance.BorderSize = 0
        bKopyala.BackColor = RENK_VURGU
        bKopyala.ForeColor = Color.White
        bKopyala.Cursor = Cursors.Hand
        bKopyala.Font = New Font("Segoe UI Semibold", 9.5F, FontStyle.Bold)
        bKopyala.DialogResult = System.Windows.Forms.DialogResult.OK
        bKopyala.Location = New Point(350, 358)
        bKopyala.Size = New Size(100, 32)
        Me.Controls.Add(bKopyala)

        ' Enter triggers Kopyala and Esc triggers Vazgeç.
        Me.AcceptButton = bKopyala
        Me.CancelButton = bVazgecIptal
    End Sub

    ''' <summary>
    ''' "Tümünü seç" düğmesi: kutuların hepsi işaretli değilse hepsini işaretler,
    ''' hepsi işaretliyse hepsini temizler. Yalnızca kaynak dışı hedef kutuları
    ''' etkilenir; kaynak grubun kutusu yoktur.
    ''' </summary>
    Private Sub TumunuSec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The first pass decides whether every existing box is checked. Example: 2 of 3 checked
        ' gives hepsi = False, so all become checked; with all 3 checked, all are cleared.
        Dim hepsi As Boolean = True
        For i As Integer = 0 To 3
            If Kutular(i) IsNot Nothing AndAlso Not Kutular(i).Checked Then
                hepsi = False
            End If
        Next
        For i As Integer = 0 To 3
            ' Each change raises CheckedChanged, so the Sonra column refreshes once per changed
            ' box.
            If Kutular(i) IsNot Nothing Then Kutular(i).Checked = Not hepsi
        Next
    End Sub
End Class
