''' <summary>
''' Builds a fixed-size modal dialog for editing the 34 announcement names of an AnonsListesi in a
''' two-column grid of text boxes. The constructor stores the passed list first, then draws the
''' header, the boxes and the buttons; the boxes are seeded from that list, so it must be set before
''' KutulariYaz runs. The dialog only reads the passed list. After the dialog closes, the caller
''' reads Sonuc, which builds a new list from the current box texts. OK and Cancel close the form
''' through their DialogResult, and the defaults button only rewrites the box texts after a Yes
''' answer.
''' </summary>
Friend Class AnonsIsimFormu
    Inherits Form

    ' --- Görünüm renkleri ---
    Private ReadOnly RENK_METIN As Color = Color.FromArgb(15, 23, 42)
    Private ReadOnly RENK_SOLUK As Color = Color.FromArgb(100, 116, 139)
    Private ReadOnly RENK_VURGU As Color = Color.FromArgb(37, 99, 235)
    Private ReadOnly RENK_VURGU_KOYU As Color = Color.FromArgb(29, 78, 216)
    Private ReadOnly RENK_CIZGI As Color = Color.FromArgb(226, 232, 240)
    Private ReadOnly RENK_KART As Color = Color.FromArgb(239, 246, 255)

    ' --- Izgara geometrisi ---
    Private Const SUTUN_SAYISI As Integer = 2
    ''' <summary>
    ''' Two columns of 17 rows give exactly the 34 slots of AnonsListesi.ANONS_SAYISI; if that count
    ''' changes, these values must change with it, or KutulariYaz places boxes outside the form.
    ''' </summary>
    Private Const SATIR_SAYISI As Integer = 17
    Private Const SUTUN_ADIMI As Integer = 300
    Private Const SATIR_ADIMI As Integer = 28
    Private Const IZGARA_SOL As Integer = 22
    ''' <summary>
    ''' The grid starts below the description panel, which ends at 44 + 38 = 82. The last row sits
    ''' at 92 + 16 * 28 = 540, and its box bottom at 562 stays above the separator line at 568.
    ''' </summary>
    Private Const IZGARA_UST As Integer = 92

    ' Diyaloğun açıldığı andaki liste
    Private ReadOnly Kaynak As AnonsListesi

    ' Her anonsa ait isim kutusu; sıra numarasıyla (1-34)
    Private ReadOnly Kutular(AnonsListesi.ANONS_SAYISI) As TextBox

    ''' <summary>Formdaki adları toplayıp yeni bir AnonsListesi olarak verir</summary>
    Public ReadOnly Property Sonuc() As AnonsListesi
        Get
            ' Each text goes through the list's indexer, so it is trimmed, cut to 30 characters,
            ' and a blank box comes back as its default, for example "ANONS 05". This relies on
            ' every Kutular slot having been filled by KutulariYaz.
            Dim yeni As New AnonsListesi()
            For sira As Integer = 1 To AnonsListesi.ANONS_SAYISI
                yeni(sira) = Kutular(sira).Text
            Next
            Return yeni
        End Get
    End Property

    Public Sub New(ByVal mevcut As AnonsListesi)
        ' Must come before KutulariYaz, which reads each initial name from Kaynak.
        Kaynak = mevcut

        Me.Text = "Anons İsimleri"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        ' Sized so that the button row at y 582, with height 32, ends at 614 inside the 628-pixel
        ' client area.
        Me.ClientSize = New Size(624, 628)
        Me.BackColor = Color.White
        Me.Font = New Font("Segoe UI", 9.0F)

        BaslikYaz()
        KutulariYaz()
        DugmeleriYaz()
    End Sub

    Private Sub BaslikYaz()
        Dim baslik As New Label With {
            .Text = "Anonsların ekranda görünen adları",
            .Font = New Font("Segoe UI Semibold", 11.5F, FontStyle.Bold),
            .ForeColor = RENK_METIN,
            .Location = New Point(20, 16),
            .Size = New Size(584, 24)
        }
        Me.Controls.Add(baslik)

        Dim aciklamaZemini As New Panel With {
            .BackColor = RENK_KART,
            .Location = New Point(20, 44),
            .Size = New Size(584, 38)
        }
        Me.Controls.Add(aciklamaZemini)

        Dim aciklama As New Label With {
            .Text = "Soldaki numara, cihazdaki mp3 dosyasının baştaki üç hanesidir ve değişmez." & vbCrLf &
                    "Buradaki ad yalnızca listelerde ve düğmelerde görünür.",
            .Font = New Font("Segoe UI", 8.25F),
            .ForeColor = RENK_SOLUK,
            .Location = New Point(12, 5),
            .Size = New Size(560, 30)
        }
        aciklamaZemini.Controls.Add(aciklama)
    End Sub

    ' 34 isim kutusunu iki sütun hâlinde diz
    Private Sub KutulariYaz()
        For sira As Integer = 1 To AnonsListesi.ANONS_SAYISI
            ' Boxes fill the first column top to bottom, then the second. For example, sira 18
            ' gives sutun 1 and satir 0, so x = 22 + 300 = 322 and y = 92.
            Dim sutun As Integer = (sira - 1) \ SATIR_SAYISI
            Dim satir As Integer = (sira - 1) Mod SATIR_SAYISI
            Dim x As Integer = IZGARA_SOL + sutun * SUTUN_ADIMI
            Dim y As Integer = IZGARA_UST + satir * SATIR_ADIMI

            Dim no As New Label With {
                .Text = sira.ToString("D2"),
                .AutoSize = False,
                .Size = New Size(26, 22),
                .Location = New Point(x, y + 3),
                .TextAlign = ContentAlignment.MiddleRight,
                .Font = New Font("Segoe UI", 8.75F, FontStyle.Bold),
                .ForeColor = RENK_SOLUK
            }
            Me.Controls.Add(no)

            ' MaxLength 30 mirrors the 30-character cap in the list's setter. TabIndex follows
            ' sira, so Tab moves down the first column and then the second.
            Dim kutu As New TextBox With {
                .Text = Kaynak.Ad(sira),
                .MaxLength = 30,
                .Size = New Size(244, 22),
                .Location = New Point(x + 32, y),
                .Font = New Font("Segoe UI", 9.0F),
                .ForeColor = RENK_METIN,
                .BorderStyle = BorderStyle.FixedSingle,
                .TabIndex = sira
            }
            ' Kept by sira so that Sonuc and Varsayilan_Click can reach each box by announcement
            ' number.
            Kutular(sira) = kutu
            Me.Controls.Add(kutu)
        Next
    End Sub

    Private Sub DugmeleriYaz()
        Dim cizgi As New Panel With {
            .BackColor = RENK_CIZGI,
            .Location = New Point(20, 568),
            .Size = New Size(584, 1)
        }
        Me.Controls.Add(cizgi)

        Dim varsayilan As New Button With {
            .Text = "Varsayılan Adlar",
            .FlatStyle = FlatStyle.Flat,
            .ForeColor = Color.FromArgb(51, 65, 85),
            .Cursor = Cursors.Hand,
            .Location = New Point(20, 582),
            .Size = New Size(130, 32)
        }
        varsayilan.FlatAppearance.BorderColor = Color.FromArgb(203, 213, 225)
        AddHandler varsayilan.Click, AddressOf Varsayilan_Click
        Me.Controls.Add(varsayilan)

        ' Because DialogResult is set, a click closes the modal form with Cancel without any
        ' handler, and Sonuc is then not meant to be used.
        Dim vazgec As New Button With {
            .Text = "Vazgeç",
            .FlatStyle = FlatStyle.Flat,
            .ForeColor = Color.FromArgb(51, 65, 85),
            .Cursor = Cursors.Hand,
            .DialogResult = DialogResult.Cancel,
            .Location = New Point(412, 582),
            .Size = New Size(84, 32)
        }
        vazgec.FlatAppearance.BorderColor = Color.FromArgb(203, 213, 225)
        Me.Controls.Add(vazgec)

        Dim tamam As New Button With {
            .Text = "Tamam",
            .FlatStyle = FlatStyle.Flat,
            .BackColor = RENK_VURGU,
            .ForeColor = Color.White,
            .Cursor = Cursors.Hand,
            .Font = New Font("Segoe UI Semibold", 9.5F, FontStyle.Bold),
            .DialogResult = DialogResult.OK,
            .Location = New Point(504, 582),
            .Size = New Size(100, 32)
        }
        tamam.FlatAppearance.BorderSize = 0
        tamam.FlatAppearance.MouseOverBackColor = RENK_VURGU_KOYU
        Me.Controls.Add(tamam)

        ' Enter triggers Tamam and Escape triggers Vazgeç, wherever the focus is.
        Me.AcceptButton = tamam
        Me.CancelButton = vazgec
    End Sub

    Private Sub Varsayilan_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Button2 (No) is the default, so pressing Enter at this prompt does not reset the names.
        Dim cevap As DialogResult = MessageBox.Show(Me,
            "Bütün adlar ""ANONS 01"", ""ANONS 02"" ... biçimine döndürülecek." & vbCrLf & vbCrLf &
            "Devam edilsin mi?", "Varsayılan Adlar",
            MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If cevap <> DialogResult.Yes Then
            Exit Sub
        End If

        For sira As Integer = 1 To AnonsListesi.ANONS_SAYISI
            ' Only the box texts change here; nothing reaches any list until the caller reads
            ' Sonuc after OK, so Cancel still discards the reset.
            Kutular(sira).Text = AnonsListesi.VarsayilanAd(sira)
        Next
    End Sub

End Class
