Imports System.IO
Imports System.Reflection

' Testlerin ortak yardımcıları: Form1'i geçici bir kayıt klasörüyle açar, gizli üyelere ulaşır,
' açılan modal pencereleri yanıtlar ve cihaz yer tutucusunu başlatır.
Friend Module Yardimci

    ''' <summary>
    ''' Private instance members, used by Alan, AlanYaz and Cagir to reach the form's internals.
    ''' </summary>
    Private Const GIZLI As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
    ''' <summary>
    ''' One watchdog per open form, created in FormuAc and disposed in Kapat.
    ''' </summary>
    Private ReadOnly Bekciler As New Dictionary(Of MelnoZo.Form1, Bekci)

    ' Depo kökü: tests/MelnoZo.Tests/bin/Debug/net48 klasöründen beş üst
    Friend ReadOnly Kok As String = Path.GetFullPath(Path.Combine(Application.StartupPath, "..", "..", "..", "..", ".."))

    Friend Function YeniKlasor() As String
        ' The Guid "N" format gives 32 hex digits without dashes, so each call makes a new folder
        ' name.
        Dim yol As String = Path.Combine(Path.GetTempPath(), "melnozo_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(yol)
        Return yol
    End Function

    ' Eğitim ve kısayol pencereleri istenmedikçe işaret dosyaları önceden yazılır
    Friend Function FormuAc(Optional klasor As String = Nothing, Optional egitim As Boolean = False, Optional kisayol As Boolean = False) As MelnoZo.Form1
        ' The settings folder field is set before Show, so the form's load reads and writes only
        ' in this folder.
        Dim f As New MelnoZo.Form1
        klasor = If(klasor, YeniKlasor())
        Directory.CreateDirectory(klasor)
        AlanYaz(f, "AyarKlasoruYolu", klasor)
        ' An empty EGITIM.txt marks the tutorial as already seen.
        If Not egitim Then File.WriteAllText(Path.Combine(klasor, "EGITIM.txt"), "")
        ' The marker path comes from the form itself. Deleting the file brings back the shortcut
        ' prompt, and creating it suppresses the prompt.
        Dim isaret As String = CStr(Cagir(f, "KisayolIsaretiYolu"))
        If kisayol Then
            If File.Exists(isaret) Then File.Delete(isaret)
        Else
            Directory.CreateDirectory(Path.GetDirectoryName(isaret))
            File.WriteAllText(isaret, "")
        End If
        ' The watchdog starts before Show, so a window raised during load is also caught.
        Bekciler(f) = New Bekci()
        f.Show()
        ' Pumps messages for 200 ms so load-time work finishes before the test goes on.
        Isle()
        Return f
    End Function

    ' Kaydedilmemiş değişiklik sorusuna Hayır denerek kapatır; beklenmeyen pencere açılmış olmamalı
    Friend Sub Kapat(f As MelnoZo.Form1)
        ' The responder is created before Close because the save prompt is modal and would
        ' otherwise block.
        Using New Yanitlayici("Değişiklikler Kaydedilsin mi?", DialogResult.No)
            f.Close()
        End Using
        f.Dispose()
        ' Disposing stops the watchdog, and any window it had to cancel fails the test with that
        ' window's title.
        Using b As Bekci = Bekciler(f)
            Assert.Empty(b.Beklenmeyenler)
        End Using
    End Sub

    ''' <summary>
    ''' Tests run on the UI thread, so timers, responders and cross-thread callbacks run only while
    ''' this loop calls DoEvents. The loop always runs at least once.
    ''' </summary>
    Friend Sub Isle(Optional ms As Integer = 200)
        Dim son As Date = Date.Now.AddMilliseconds(ms)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While Date.Now < son
    End Sub

    ''' <summary>
    ''' Checks the condition first, then pumps about 20 ms at a time. It returns False once the
    ''' deadline, given in seconds, passes with the condition still false.
    ''' </summary>
    Friend Function Bekle(kosul As Func(Of Boolean), Optional saniye As Integer = 10) As Boolean
        Dim son As Date = Date.Now.AddSeconds(saniye)
        Do Until kosul()
            If Date.Now > son Then Return False
            Isle(20)
        Loop
        Return True
    End Function

    Friend Function Alan(f As Object, ad As String) As Object
        ' GetField returns Nothing for a wrong name, which then ends here as a
        ' NullReferenceException.
        Return f.GetType().GetField(ad, GIZLI).GetValue(f)
    End Function

    Friend Sub AlanYaz(f As Object, ad As String, deger As Object)
        f.GetType().GetField(ad, GIZLI).SetValue(f, deger)
    End Sub

    Friend Function Cagir(f As Object, ad As String, ParamArray argumanlar() As Object) As Object
        ' Passes the extra arguments in order to a private instance method and returns that
        ' method's result, or Nothing.
        Return f.GetType().GetMethod(ad, GIZLI).Invoke(f, argumanlar)
    End Function

    Friend Function SaatKutusu(f As MelnoZo.Form1, sira As Integer) As MaskedTextBox
        ' sira is used as the array index exactly as given, the same numbers the tests use for
        ' rows.
        Return CType(Alan(f, "SaatKutulari"), MaskedTextBox())(sira)
    End Function

    Friend Function AnonsKutusu(f As MelnoZo.Form1, sira As Integer) As ComboBox
        Return CType(Alan(f, "AnonsKutulari"), ComboBox())(sira)
    End Function

    Friend Function Gun(f As MelnoZo.Form1, g As Integer) As MelnoZo.GunAyar
        Return CType(Alan(f, "Gunler"), MelnoZo.GunAyar())(g)
    End Function

    ' Ekrandaki bir satırı kullanıcı gibi doldurur
    Friend Sub SatirYaz(f As MelnoZo.Form1, sira As Integer, saat As String, anonsBayti As Integer)
        ' Setting Text and SelectedIndex raises the same change events a user's input would, so
        ' validation and dirty marking run.
        SaatKutusu(f, sira).Text = saat
        AnonsKutusu(f, sira).SelectedIndex = anonsBayti
    End Sub

    Friend Function Rozet(f As MelnoZo.Form1, g As Integer) As String
        Return CType(Alan(f, "GunRozetleri"), Label())(g).Text
    End Function

    ' Bir pencerenin iç içe bütün denetimleri
    Friend Function Denetimler(kok As Control) As IEnumerable(Of Control)
        ' Walks depth first: each control comes before all of its descendants.
        Return kok.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(Denetimler(c)))
    End Function

    Friend Function Kirli(f As MelnoZo.Form1) As Boolean
        Return CBool(Alan(f, "Kirli"))
    End Function

    Friend Function Komut(dosya As String, argumanlar As String) As Integer
        ' Without shell execute the file is started directly and found on PATH. The call blocks
        ' until the process exits.
        Using p As Process = Process.Start(New ProcessStartInfo(dosya, argumanlar) With {.UseShellExecute = False})
            p.WaitForExit()
            Return p.ExitCode
        End Using
    End Function

End Module

' Başlığı verilen modal pencere açılınca önce islem'i yapar, sonra onu sonuc ile kapatır
Friend Class Yanitlayici
    Implements IDisposable

    ''' <summary>
    ''' A Windows Forms timer ticks on the UI thread, even inside a modal window's message loop.
    ''' That is how it can close a window opened by ShowDialog.
    ''' </summary>
    Private ReadOnly Zamanlayici As New Timer With {.Interval = 50}
    ''' <summary>
    ''' Number of matching windows seen. With sonuc set to None, the window is left open and is
    ''' counted again on every tick.
    ''' </summary>
    Public Sayi As Integer

    Public Sub New(baslik As String, sonuc As DialogResult, Optional islem As Action(Of Form) = Nothing)
        AddHandler Zamanlayici.Tick,
            Sub()
                ' Takes a snapshot, since closing a window changes OpenForms during the loop.
                For Each p As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                    If Not p.Modal OrElse Not p.Visible OrElse p.Text <> baslik Then Continue For
                    Sayi += 1
                    If islem IsNot Nothing Then islem(p)
                    ' Setting DialogResult on a modal window ends its ShowDialog with that value.
                    If sonuc <> DialogResult.None Then p.DialogResult = sonuc
                Next
            End Sub
        Zamanlayici.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Zamanlayici.Dispose()
    End Sub

End Class

' Beklenmeyen modal pencere testi kilitlemesin: 3 saniye açık kalan pencere kapatılır, adı not edilir
Friend Class Bekci
    Implements IDisposable

    Private ReadOnly Zamanlayici As New Timer With {.Interval = 250}
    ''' <summary>
    ''' Records when each modal window was first seen.
    ''' </summary>
    Private ReadOnly Acilis As New Dictionary(Of Form, Date)
    Public ReadOnly Beklenmeyenler As New List(Of String)

    Public Sub New()
        AddHandler Zamanlayici.Tick,
            Sub()
                For Each p As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal AndAlso x.Visible).ToArray()
                    If Not Acilis.ContainsKey(p) Then Acilis(p) = Date.Now
                    ' The 3-second grace period gives a responder, which ticks every 50 ms, time
                    ' to handle expected windows first.
                    If (Date.Now - Acilis(p)).TotalSeconds < 3 Then Continue For
                    Beklenmeyenler.Add(p.Text)
                    ' Cancel closes the window so the blocked test code can continue and then fail
                    ' in Kapat.
                    p.DialogResult = DialogResult.Cancel
                Next
            End Sub
        Zamanlayici.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Zamanlayici.Dispose()
    End Sub

End Class

' Cihaz yer tutucusu (stubs/cihaz.py), /dev/ttyUSB0 üzerinde; çıktısı Cikti'da birikir
Friend Class Cihaz
    Implements IDisposable

    ''' <summary>
    ''' Memory image path in a new folder. The file is not created here.
    ''' </summary>
    Public ReadOnly Hafiza As String = Path.Combine(YeniKlasor(), "hafiza.bin")
    Private ReadOnly Yazilanlar As New Text.StringBuilder
    Private ReadOnly Islem As Process

    Public Sub New(Optional betik As String = Nothing)
        ' The default arguments are the stub script, the port path and the memory file; a custom
        ' string replaces all three.
        Dim arguman As String = If(betik, """" & Path.Combine(Kok, "stubs", "cihaz.py") & """ /dev/ttyUSB0 """ & Hafiza & """")
        ' -u makes Python unbuffered so each line arrives at once. Using the stubs folder as the
        ' working directory lets a -c script import the cihaz module.
        Islem = Process.Start(New ProcessStartInfo("python3", "-u " & arguman) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .WorkingDirectory = Path.Combine(Kok, "stubs")})
        ' Output arrives on a worker thread, hence the lock. At end of stream Data is Nothing, and
        ' only a line break is added.
        AddHandler Islem.OutputDataReceived, Sub(s, e)
                                                 SyncLock Yazilanlar
                                                     Yazilanlar.AppendLine(e.Data)
                                                 End SyncLock
                                             End Sub
        Islem.BeginOutputReadLine()
        ' The constructor blocks until the stub prints its ready line, for up to 10 seconds.
        Assert.True(Bekle(Function() Cikti.Contains("Cihaz hazır")), "cihaz yer tutucusu başlamadı")
    End Sub

    Public ReadOnly Property Cikti As String
        Get
            SyncLock Yazilanlar
                Return Yazilanlar.ToString()
            End SyncLock
        End Get
    End Property

    ' Durdurulmuş cihaz: port açılır ama cevap gelmez
    Public Sub Durdur()
        ' SIGSTOP freezes the process without closing its pseudo-terminal, so the port still
        ' opens.
        Komut("kill", "-STOP " & Islem.Id)
    End Sub

    ' Durmuş cihaz sürdürülüp kapatılır; bağlantısı (/dev/ttyUSB0) da kalkar
    Public Sub Dispose() Implements IDisposable.Dispose
        Komut("kill", "-CONT " & Islem.Id)
        Islem.Kill()
        Islem.WaitForExit()
        Islem.Dispose()
        ' Removing the port path is what makes a later port refresh stop listing the converter.
        File.Delete("/dev/ttyUSB0")
    End Sub

End Class
