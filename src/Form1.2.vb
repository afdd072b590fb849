Imports System.IO.Ports

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Kontroller"
#End Region

#Region "Kaynak yolu"
    ''' <summary>
    ''' A missing file still gets the resource-folder path back, so callers must check that it
    ''' exists before they use it.
    ''' </summary>
    Private Function KaynakYolu(ByVal altYol As String) As String
        ' Önce kaynak klasörü altındaki yol, sonra program klasörünün kökü denenir.
        ' İkisi de yoksa kaynak klasörü altındaki yol döndürülür.
        Dim siteYol As String = System.IO.Path.Combine(System.IO.Path.Combine(Application.StartupPath, KAYNAK_KLASOR), altYol)
        If System.IO.File.Exists(siteYol) OrElse System.IO.Directory.Exists(siteYol) Then
            Return siteYol
        End If
        Dim kokYol As String = System.IO.Path.Combine(Application.StartupPath, altYol)
        If System.IO.File.Exists(kokYol) OrElse System.IO.Directory.Exists(kokYol) Then
            Return kokYol
        End If
        Return siteYol
    End Function
#End Region

#Region "Form Yük"
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Ekran elemanları oluşturulurken olaylar işlenmesin diye bayrak açılır.
        GuncellemeSuruyor = True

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
        VarsayilanSesVar = IO.Directory.Exists(VarsayilanSesKlasoru())
        UsbDurumunuTazele()

        PortlariTazele()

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
            IO.File.WriteAllText(isaretYolu, "Bu dosya varken masaüstü kısayolu bir daha oluşturulmaz." & vbCrLf &
                                              "Kısayolu yeniden istiyorsanız bu dosyayı silip programı açın.")
        Catch
            ' Any failure here leaves no marker, so the next start tries again and no notice is
            ' shown.
            Exit Sub
        End Try

        If olusturuldu Then
            KisayolBildirisiniGoster()
        End If
    End Sub
#End Region

End Class
