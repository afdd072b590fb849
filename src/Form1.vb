<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Windows Form Tasarımcısı için gerekli
    Private components As System.ComponentModel.IContainer

    Friend WithEvents pnlBaslik As Panel
    Friend WithEvents pnlBaslikCizgi As Panel
    Friend WithEvents pnlLogoPlaka As Panel
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents lblUygulamaAdi As Label
    Friend WithEvents lblUygulamaAlt As Label
    Friend WithEvents lblSaat As Label
    Friend WithEvents lblTarihGun As Label
    Friend WithEvents pnlYan As Panel
    Friend WithEvents pnlYanCizgi As Panel
    Friend WithEvents lblGunlerBaslik As Label
    Friend WithEvents HAFTAICI_BT As Button
    Friend WithEvents CUMA_BT As Button
    Friend WithEvents CUMARTESI_BT As Button
    Friend WithEvents PAZAR_BT As Button
    Friend WithEvents lblAracBaslik As Label
    Friend WithEvents btnAninda As Button
    Friend WithEvents btnIsimler As Button
    Friend WithEvents btnSirala As Button
    Friend WithEvents btnEsitle As Button
    Friend WithEvents lblUsbBaslik As Label
    Friend WithEvents btnUsbAc As Button
    Friend WithEvents btnUsbVarsayilan As Button
    Friend WithEvents lblUsbDurum As Label
    Friend WithEvents lblSurucuDurum As Label
    Friend WithEvents btnSurucuKur As Button
    Friend WithEvents btnEgitim As Button
    Friend WithEvents btnHakkinda As Button
    Friend WithEvents pnlAlt As Panel
    Friend WithEvents pnlAltCizgi As Panel
    Friend WithEvents lblBaglantiBaslik As Label
    Friend WithEvents COMPORT As ComboBox
    Friend WithEvents btnPortYenile As Button
    Friend WithEvents lblBaglantiDurum As Label
    Friend WithEvents lblDurum As Label
    Friend WithEvents ProgressBar1 As ProgressBar
    Friend WithEvents btnVazgec As Button
    Friend WithEvents btnOku As Button
    Friend WithEvents btnYukle As Button
    Friend WithEvents pnlIcerik As Panel
    Friend WithEvents pnlKart As Panel
    Friend WithEvents pnlKartUst As Panel
    Friend WithEvents pnlGunCubuk As Panel
    Friend WithEvents lblGunBaslik As Label
    Friend WithEvents lblGunAlt As Label
    Friend WithEvents lblAnonsAdetBaslik As Label
    Friend WithEvents cboAnonsAdet As ComboBox
    Friend WithEvents pnlAnonsAdetCerceve As Panel
    Friend WithEvents pnlKartAyrac As Panel
    Friend WithEvents pnlSaatler As Panel
    Friend WithEvents lblTatil As Label
    Friend WithEvents pnlAninda As Panel
    Friend WithEvents lblAnindaBilgi As Label
    ''' <summary>
    ''' SerialPort raises DataReceived on a thread-pool thread, not the UI thread. A handler must
    ''' marshal back to the form before touching controls.
    ''' </summary>
    Friend WithEvents SerialPort1 As IO.Ports.SerialPort
    ''' <summary>
    ''' A Windows Forms timer ticks on the UI thread, so its handler can touch controls directly. A
    ''' long tick blocks the form.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    ''' <summary>
    ''' DoWork runs off the UI thread. ProgressChanged and RunWorkerCompleted come back to the UI
    ''' thread when the work is started from it.
    ''' </summary>
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker2 As System.ComponentModel.BackgroundWorker

    Private Const PROGRAM_ANONS_BAYT_FARKI As Integer = -1               'program anonsları için kayıtlı dosya bayt farkı
    Private Const ANINDA_ANONS_BAYT_FARKI As Integer = 0                 'anında anonslar için kayıtlı dosya bayt farkı
    Private Const BAUD As Integer = 9600                                 'mn-205v3 için baud rate sabiti
    Private Const KOMUT_YAZMA_MODU As Integer = 10                       'izinli yazma modu sabiti
    Private Const KOMUT_OKUMA_MODU As Integer = 15                       'okuma açık modu sabiti
    Private Const KOMUT_ANINDA_MODU As Integer = 20                      'anında anons modu sabiti
    ''' <summary>
    ''' This shares the value 10 with KOMUT_YAZMA_MODU. They are separate constants, so changing one
    ''' leaves the other as it is.
    ''' </summary>
    Private Const KOMUT_BLOK_ISTE As Integer = 10                        'ekrana istenecek blok değeri
    Private Const GUN_SAYISI As Integer = 4                              'toplam gün sayısı
    Private Const MAX_ANONS_ADET As Integer = 32                         'en fazla program anonsu sayısı
    Private Const DESTEK_TEL As String = "0555 000 00 00"                'bilgi istenecek numara
    Private Const DESTEK_ADRES As String = "https://destek.example/yazilim/zil-yazilimlari/"
    Private Const KLAVUZ_KLASOR As String = "KLAVUZ"                     'klavuz klasörü
    Private Const KLAVUZ_DOSYA As String = "KLAVUZ MN-205V3.pdf"         'klavuz dosyası
    Private Const KAYNAK_KLASOR As String = "DOSYALAR"                   'bilgilerin bulunduğu klasör

    Private ReadOnly RENK_VURGU As Color = Color.FromArgb(37, 99, 235)       'ana mavi vurgu
    Private ReadOnly RENK_VURGU_KOYU As Color = Color.FromArgb(29, 78, 216)  'mavi koyu
    Private ReadOnly RENK_ACIL As Color = Color.FromArgb(220, 38, 38)        'acil kırmızı
    Private ReadOnly RENK_ACIL_KOYU As Color = Color.FromArgb(185, 28, 28)   'acil koyu kırmızı
    Private ReadOnly RENK_YAN_PASIF As Color = Color.FromArgb(238, 243, 249) 'yan pasif zemin
    Private ReadOnly RENK_YAN_HOVER As Color = Color.FromArgb(219, 234, 254) 'yan üstüne gelinen zemin
    Private ReadOnly RENK_GUN_CERCEVE As Color = Color.FromArgb(148, 163, 184) 'gün pasif çerçeve rengi
    Private ReadOnly RENK_YAZI_PASIF As Color = Color.FromArgb(51, 65, 85)   'pasif yan yazı rengi
    Private ReadOnly RENK_METIN As Color = Color.FromArgb(15, 23, 42)        'ana metin koyu
    Private ReadOnly RENK_SOLUK As Color = Color.FromArgb(100, 116, 139)     'ikincil gri metin
    Private ReadOnly RENK_CERCEVE As Color = Color.FromArgb(203, 213, 225)   'kart çerçevesi
    Private ReadOnly RENK_BASARILI As Color = Color.FromArgb(22, 163, 74)    'yeşil bilgi
    Private ReadOnly RENK_HATA As Color = Color.FromArgb(220, 38, 38)        'hata kırmızısı
    Private ReadOnly RENK_ZEMIN As Color = Color.FromArgb(232, 237, 243)     'sayfa zemin
    Private ReadOnly RENK_SIRA_ZEMIN As Color = Color.FromArgb(226, 232, 240) 'sıra kolonu zemin
    Private ReadOnly RENK_SATIR_ODAK As Color = Color.FromArgb(219, 234, 254) 'yazılan/seçili satır vurgusu
    Private ReadOnly RENK_UYARI As Color = Color.FromArgb(180, 83, 9)        'uyarı rengi
    Private ReadOnly RENK_SAAT_HATA As Color = Color.FromArgb(254, 226, 226) 'hatalı saat kutusu zemini

    ''' <summary>
    ''' The upper bound is GUN_SAYISI - 1, so these arrays hold exactly 4 entries, indices 0 to 3.
    ''' </summary>
    Private Gunler(GUN_SAYISI - 1) As GunAyar            'her günün ayarları burada tutuluyor
    Private GunButonlari(GUN_SAYISI - 1) As Button       'dört gün düğmesinin denetimleri
    Private GunRozetleri(GUN_SAYISI - 1) As Label
    Private GunAltEtiketleri(GUN_SAYISI - 1) As Label
    ''' <summary>
    ''' This indexes Gunler, so it must stay within 0 to GUN_SAYISI - 1.
    ''' </summary>
    Private AktifGun As Integer = 0                      'en üstteki ayarlar bu güne göre
    Private Isimler As New AnonsListesi()                'elde kayıtlı tüm program anons isimleri bu sınıfta
    ''' <summary>
    ''' The upper bound is MAX_ANONS_ADET, so each of these arrays holds 33 entries, indices 0 to
    ''' 32, one per slot.
    ''' </summary>
    Private SaatKutulari(MAX_ANONS_ADET) As MaskedTextBox    'saat kutuları
    Private AnonsKutulari(MAX_ANONS_ADET) As ComboBox        'anons seçiciler
    Private SiraEtiketleri(MAX_ANONS_ADET) As Label          'sıra etiketleri
    ''' <summary>
    ''' The upper bound is AnonsListesi.ANONS_SAYISI, so buttons 1 to 34 use indices 1 to 34 and
    ''' index 0 stays empty. ANINDA_SUTUN * ANINDA_SATIR (5 * 7) is 35, so every button gets one grid
    ''' cell.
    ''' </summary>
    Private AnindaDugmeleri(AnonsListesi.ANONS_SAYISI) As Button    'anında anons düğmeleri

    Private GuncellemeSuruyor As Boolean = False             'arayüz doldururken, yazmayı engelle  
    Private Kirli As Boolean = False
    Private IslemSuruyor As Boolean = False
    Private AnindaModu As Boolean = False

    Private AyarKlasoruYolu As String = Nothing              'Ayarlar dosyasının konduğu klasör yolu

    Private IzgaraSol As Integer = 20
    Private IzgaraUst As Integer = 16

    ''' <summary>
    ''' It starts at -1, which lies outside the 0 to 32 box indices.
    ''' </summary>
    Private OdakSira As Integer = -1

    Private Const KISAYOL_ADI As String = "BriteTia Acil Anons Sistemi"

    'Ana ızgaranın boyutları
    Private Const SUTUN_SAYISI As Integer = 3            'her satırda üç sütun var
    ''' <summary>
    ''' 3 columns times 11 rows gives 33 cells, the same count as the slot arrays. Changing either
    ''' constant breaks that match.
    ''' </summary>
    Private Const SATIR_SAYISI As Integer = 11           'kaç satır olduğu
    Private Const SIRA_GENISLIK As Integer = 32
    Private Const SAAT_GENISLIK As Integer = 70
    Private Const ANONS_GENISLIK As Integer = 180
    Private Const HUCRE_YUKSEKLIK As Integer = 24
    Private Const HUCRE_GENISLIK As Integer = 280
    ''' <summary>
    ''' A step of 300 against a cell width of 280 leaves a 20 px gap between columns.
    ''' </summary>
    Private Const SUTUN_ADIMI As Integer = 300
    ''' <summary>
    ''' A step of 32 against a cell height of 24 leaves an 8 px gap between rows.
    ''' </summary>
    Private Const SATIR_ADIMI As Integer = 32

    Private YerlesimSuruyor As Boolean = False
    'anında anons düğmelerinin yerleşimi
    Private Const ANINDA_SUTUN As Integer = 5
    Private Const ANINDA_SATIR As Integer = 7
    Private Const ANINDA_GENISLIK As Integer = 168
    Private Const ANINDA_YUKSEKLIK As Integer = 40
    ''' <summary>
    ''' A step of 176 against a width of 168 leaves an 8 px gap. Five columns span 4 * 176 + 168 =
    ''' 872 px.
    ''' </summary>
    Private Const ANINDA_SUTUN_ADIMI As Integer = 176
    ''' <summary>
    ''' A step of 46 against a height of 40 leaves a 6 px gap. Seven rows span 6 * 46 + 40 = 316 px
    ''' below ANINDA_UST.
    ''' </summary>
    Private Const ANINDA_SATIR_ADIMI As Integer = 46
    Private Const ANINDA_UST As Integer = 44

    'kart üstündeki başlık şeridinin yüksekliği
    Private Const KART_BASLIK_YUKSEKLIK As Integer = 75

    Private KartYerlesimiSuruyor As Boolean = False

    ' seçili anlık anons satır indeksi ve dosya adı
    Private AnindaSira As Integer = 0
    Private AnindaAd As String = ""
    'sürücü kurulumu için setup.exe yolu
    Private Const SURUCU_KLASOR As String = "SURUCU"
    Private Const SURUCU_KURULUM As String = "SETUP.EXE"

    Private Const YENILE_GERI_SAYIM As Integer = 4
    Private YenileSayac As Integer = 0
    Private Const MOD_CEVAP_BEKLEME As Integer = 300    '0,3 sn.

    Private Const USB_KLASOR As String = "01"
    Private Const VARSAYILAN_USB_KLASOR As String = "VARSAYILAN_USB"
    Private UsbKopyaSuruyor As Boolean = False
    Private UsbVar As Boolean = False
    Private UsbKok As String = ""                          'bulunan belleğin kök klasörü
    Private VarsayilanSesVar As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form, bileşen listesini temizlemek için dispose kullanır.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' components stays Nothing when the designer adds no components, so the check avoids a
            ' null call.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This sits in Finally so the base form is still disposed when components.Dispose
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
