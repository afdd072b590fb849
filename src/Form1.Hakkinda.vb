' Builds and shows the About dialog in code when its button is clicked, then handles the two links
' placed on it. HakkindaGoster lays out a logo, four info rows, a separator, a support line, two
' link labels and a close button on a fixed 430×448 client area. A running y places the separator,
' support line and links below the info rows. BaglantiEtiketi stores each link's target in Tag and
' wires it to Baglanti_Tiklandi, which reads the Tag back on click and opens a web address or the
' manual file.
Option Strict On
Option Explicit On

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    '================================================================
    '  HAKKINDA PENCERESİ
    '================================================================

    Private Sub btnHakkinda_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHakkinda.Click
        HakkindaGoster()
    End Sub

    ''' <summary>
    ''' "HAKKINDA" penceresini açar. Üstte ortalanmış logo; ardından sürüm ve
    ''' telif bilgisi, teknik destek numarası, "Teknik Destek Merkezi" ile
    ''' "Kullanım Kılavuzu" bağlantıları ve "Kapat" düğmesi yer alır.
    ''' </summary>
    Private Sub HakkindaGoster()
        ' Using disposes the dialog and its controls when the block ends, so each click builds a
        ' fresh window; fonts are released separately below.
        Using frm As New Form
            frm.Text = "Hakkında"
            frm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            frm.MaximizeBox = False
            frm.MinimizeBox = False
            frm.ShowInTaskbar = False
            frm.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
            frm.ClientSize = New Size(430, 448)
            frm.BackColor = Color.White
            frm.Font = New Font("Segoe UI", 9.0F)
            frm.Icon = Me.Icon

            ' --- 1. LOGO (varsa, üstte ortalı) ---
            Dim logo As Image = Nothing
            ' Any exception from the resource lookup or the cast is swallowed, so a missing or
            ' non-image entry just leaves logo as Nothing for the fallback.
            Try
                Dim kaynaklar As New System.ComponentModel.ComponentResourceManager(GetType(Form1))
                logo = CType(kaynaklar.GetObject("LogoHakkinda"), Image)
            Catch
            End Try
            ' Falls back to the image shown in PictureBox1 on the main form; with neither, no
            ' picture box is added and the fixed positions below leave the top empty.
            If logo Is Nothing Then logo = PictureBox1.Image

            If logo IsNot Nothing Then
                Dim pb As New PictureBox
                ' x = 80 with width 270 centres the box in the 430-wide area (80 + 270 + 80); Zoom
                ' keeps the aspect ratio, and the box ends at y = 196.
                pb.Bounds = New Rectangle(80, 16, 270, 180)
                pb.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
                pb.BackColor = Color.Transparent
                pb.Image = logo
                frm.Controls.Add(pb)
            End If

            ' --- 2. BİLGİ SATIRLARI ---
            Dim satirlar() As String = New String() _
            { _
              "Acil Anons ve Otomatik Anons Sistemi", _
              "Sürüm " & My.Application.Info.Version.ToString, _
              "AlviNix Bilişim  ·  BriteTia Otomasyon", _
              My.Application.Info.Copyright _
            }
            ' Fonts and colours are parallel to satirlar by index, so a new row needs an entry in
            ' all three arrays or the loop runs out of range.
            Dim yaziTipleri() As Font = New Font() _
            { _
              New Font("Segoe UI Semibold", 12.0F, FontStyle.Bold), _
              New Font("Segoe UI", 9.0F, FontStyle.Regular), _
              New Font("Segoe UI Semibold", 9.75F, FontStyle.Bold), _
              New Font("Segoe UI", 8.25F, FontStyle.Regular) _
            }
            Dim renkler() As Color = New Color() _
            { _
              RENK_METIN, RENK_SOLUK, RENK_VURGU, RENK_SOLUK _
            }
            ' Rows start 10 px below the logo box, 24 high on a 26 px pitch: y = 206, 232, 258,
            ' 284, leaving y = 310 after the loop.
            Dim y As Integer = 206
            For i As Integer = 0 To satirlar.Length - 1
                Dim lbl As New Label
                lbl.AutoSize = False
                lbl.Bounds = New Rectangle(20, y, 390, 24)
                lbl.TextAlign = ContentAlignment.MiddleCenter
                lbl.Text = satirlar(i)
                lbl.Font = yaziTipleri(i)
                lbl.ForeColor = renkler(i)
                frm.Controls.Add(lbl)
                y += 26
            Next

            ' --- 3. İNCE AYIRICI ÇİZGİ ---
            Dim cizgi As New Panel
            cizgi.BackColor = RENK_CERCEVE
            ' Centred 310 px rule (60 + 310 + 60 = 430) at y + 8, i.e. 318 with four rows; the
            ' phone line follows at 330 and the links at 354 and 376.
            cizgi.Bounds = New Rectangle(60, y + 8, 310, 1)
            frm.Controls.Add(cizgi)

            ' --- 4. TELEFON NUMARASI (düz metin) ---
            Dim tel As New Label
            tel.AutoSize = False
            tel.Bounds = New Rectangle(20, y + 20, 390, 22)
            tel.TextAlign = ContentAlignment.MiddleCenter
            tel.Text = "Teknik Destek: 0212 555 01 01"
            tel.Font = New Font("Segoe UI", 9.0F)
            tel.ForeColor = RENK_METIN
            frm.Controls.Add(tel)

            ' --- 5. DESTEK VE KULLANIM KILAVUZU BAĞLANTILARI ---
            frm.Controls.Add(BaglantiEtiketi("Teknik Destek Merkezi", DESTEK_ADRES, 20, y + 44))
            ' The manual path is resolved when the window opens, but whether the file exists is
            ' checked only when the link is clicked.
            frm.Controls.Add(BaglantiEtiketi("Kullanım Kılavuzu (PDF)", KlavuzYolu(), 20, y + 66))

            ' --- 6. KAPAT DÜĞMESİ ---
            Dim kapat As New Button
            kapat.Text = "Kapat"
            ' The y is fixed at 406, not derived from y, so extra info rows would push the links
            ' (ending at 396 with four rows) into it; x = 165 centres the 100 px button.
            kapat.Bounds = New Rectangle(165, 406, 100, 30)
            kapat.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            kapat.FlatAppearance.BorderSize = 0
            kapat.BackColor = RENK_VURGU
            kapat.ForeColor = Color.White
            kapat.Font = New Font("Segoe UI Semibold", 9.5F, FontStyle.Bold)
            kapat.DialogResult = System.Windows.Forms.DialogResult.OK
            frm.Controls.Add(kapat)
            ' As both Accept and Cancel button, Kapat answers Enter and Esc alike, and its
            ' DialogResult.OK closes the modal window.
            frm.AcceptButton = kapat
            frm.CancelButton = kapat

            ' ShowDialog blocks until the window closes, so the font release below runs only once
            ' the controls are no longer drawn.
            frm.ShowDialog(Me)
            ' Denetimler yazı tiplerini bırakmaz; bu pencere için yaratılanlar burada bırakılır
            For Each c As Control In frm.Controls
                c.Font.Dispose()
            Next
            frm.Font.Dispose()
        End Using
    End Sub

    ''' <summary>
    ''' Hakkında penceresinde tıklanabilir bir bağlantı etiketi üretir.
    ''' Adres Tag içinde saklanır; tıklanınca ilgili adres açılır
    ''' (bkz. Baglanti_Tiklandi).
    ''' </summary>
    Private Function BaglantiEtiketi(ByVal metin As String, ByVal adres As String, _
                                     ByVal x As Integer, ByVal y As Integer) As LinkLabel
        ' The label spans the same 390 px column as the info rows, so x = 20 centres its text; its
        ' font is released by the loop after ShowDialog once the label is added to the dialog.
        Dim ll As New LinkLabel
        ll.AutoSize = False
        ll.Bounds = New Rectangle(x, y, 390, 20)
        ll.TextAlign = ContentAlignment.MiddleCenter
        ll.Text = metin
        ll.Font = New Font("Segoe UI", 9.0F)
        ll.LinkBehavior = LinkBehavior.HoverUnderline
        ll.LinkColor = RENK_VURGU
        ll.ActiveLinkColor = RENK_VURGU_KOYU
        ll.Cursor = Cursors.Hand
        ' Tag carries the target so one handler serves every link; Baglanti_Tiklandi expects a
        ' String here.
        ll.Tag = adres
        AddHandler ll.LinkClicked, AddressOf Baglanti_Tiklandi
        Return ll
    End Function

    ''' <summary>
    ''' Kullanım Kılavuzu PDF'inin tam yolunu döndürür. Program
    ''' dağıtılırken yanında KLAVUZ klasörü olması beklenir.
    ''' </summary>
    Private Function KlavuzYolu() As String
        ' Joins folder and file name and returns whatever KaynakYolu makes of that relative path;
        ' no existence check happens here.
        Return KaynakYolu(System.IO.Path.Combine(KLAVUZ_KLASOR, KLAVUZ_DOSYA))
    End Function

    ''' <summary>
    ''' "Hakkında" penceresindeki bağlantılardan birine tıklandığında ilgili
    ''' adresi açar. Adres "http" ile başlamıyorsa bir dosya yolu sayılır ve
    ''' önce dosyanın varlığı kontrol edilir. Açılamazsa kullanıcı uyarılır.
    ''' </summary>
    Private Sub Baglanti_Tiklandi(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Dim ctl As Control = DirectCast(sender, Control)
        Dim adres As String = CType(ctl.Tag, String)
        ' The top-level window is the About dialog, so the message boxes below open over it;
        ' TryCast gives Nothing if the link is not on a form.
        Dim pencere As Form = TryCast(ctl.TopLevelControl, Form)
        ' Case-insensitive prefix test, so https addresses count as web links too; everything else
        ' goes through the file check.
        Dim webAdresi As Boolean = adres.StartsWith("http", StringComparison.OrdinalIgnoreCase)
        If Not webAdresi AndAlso Not System.IO.File.Exists(adres) Then
            MessageBox.Show( _
                pencere, _
                "Kullanım kılavuzu bulunamadı:" & vbCrLf & vbCrLf & adres & vbCrLf & vbCrLf & _
                    "Programın yanındaki KLAVUZ klasörünün silinmediğinden emin olun.", _
                "Kullanım Kılavuzu", _
                MessageBoxButtons.OK, _
                MessageBoxIcon.Exclamation)
            Return
        End If
        Try
            ' Any exception from Process.Start becomes an information message whose title and text
            ' depend on the link kind.
            Process.Start(adres)
        Catch ex As Exception
            Dim baslik As String = If(webAdresi, "Bağlantı", "Kullanım Kılavuzu")
            Dim iletiMetni As String
            If webAdresi Then
                iletiMetni = "Bağlantı açılamadı:" & vbCrLf & vbCrLf & adres
            Else
                iletiMetni = "Kılavuz açılamadı:" & vbCrLf & vbCrLf & adres & vbCrLf & vbCrLf & _
                            "Bilgisayarda PDF okuyucu kurulu olmayabilir."
            End If
            MessageBox.Show( _
                pencere, _
                iletiMetni, _
                baslik, _
                MessageBoxButtons.OK, _
                MessageBoxIcon.Information)
        End Try
    End Sub

End Class
