Imports System.IO
Imports Microsoft.Win32

' USB bellek, USB sürücüsü ve Hakkında (işler 15, 16, 17)
Public Class UsbTestleri

    ''' <summary>
    ''' Registry key the form reads to report the USB driver. The test deletes it before and after,
    ''' so the result does not depend on the machine.
    ''' </summary>
    Private Const SURUCU_ANAHTARI As String = "SYSTEM\CurrentControlSet\Services\CH341SER_A64"

    <Fact>
    Public Sub UsbBellek_TakilincaGorunur_AcVeVarsayilanCalisir()
        Dim f = FormuAc()
        ' With no stick inserted, each stick button only shows a "USB Bellek" message, so two
        ' appear in total.
        Assert.Equal("Bellek takılı değil", f.lblUsbDurum.Text)
        Using y As New Yanitlayici("USB Bellek", DialogResult.OK)
            f.btnUsbAc.PerformClick()
            f.btnUsbVarsayilan.PerformClick()
            Assert.Equal(2, y.Sayi)
        End Using

        ' Gezgin yerine, açılması istenen klasörü yazan bir explorer.exe
        Dim araclar As String = YeniKlasor()
        ' A shell script named explorer.exe that records its first argument in acilan.txt.
        File.WriteAllText(Path.Combine(araclar, "explorer.exe"), "#!/bin/sh" & vbLf & "echo ""$1"" > """ & araclar & "/acilan.txt""" & vbLf)
        Komut("chmod", "+x """ & Path.Combine(araclar, "explorer.exe") & """")
        ' Putting its folder first on PATH makes the form's launch of explorer.exe run this
        ' script.
        Environment.SetEnvironmentVariable("PATH", araclar & ":" & Environment.GetEnvironmentVariable("PATH"))

        Dim bellek As String = YeniKlasor()
        ' The stub makes the given folder appear as the stick; exit code 0 means it succeeded.
        Assert.Equal(0, Komut("bash", """" & Path.Combine(Kok, "stubs", "bellek.sh") & """ tak """ & bellek & """"))
        Try
            ' The form notices the stick within three seconds and shows its mount point.
            Assert.True(Bekle(Function() f.lblUsbDurum.Text.Contains("/media/USB_BELLEK"), 3))
            f.btnUsbAc.PerformClick()
            Assert.True(Bekle(Function() File.Exists(Path.Combine(araclar, "acilan.txt"))))
            ' Opening the stick opens its 01 folder.
            Assert.Equal("/media/USB_BELLEK/01", File.ReadAllText(Path.Combine(araclar, "acilan.txt")).Trim())

            Using y As New Yanitlayici("Varsayılan Sesler", DialogResult.Yes)
                f.btnUsbVarsayilan.PerformClick()
                ' Two "Varsayılan Sesler" windows are expected, and the Yes answer is given to
                ' both.
                Assert.True(Bekle(Function() y.Sayi = 2))
            End Using
            Assert.Equal("3 ses dosyası kopyalandı", f.lblDurum.Text)
            ' The copied files land in the folder passed to the stub, under 01.
            Assert.True(File.Exists(Path.Combine(bellek, "01", "001_isbasi.mp3")))
        Finally
            ' Removing the stick in Finally keeps later tests from seeing it when an assertion
            ' fails.
            Komut("bash", """" & Path.Combine(Kok, "stubs", "bellek.sh") & """ cikar")
        End Try
        Assert.True(Bekle(Function() f.lblUsbDurum.Text = "Bellek takılı değil", 3))
        Kapat(f)
    End Sub

    <Fact>
    Public Sub SurucuKur_KurulumdanSonraKuruluGorunur()
        ' The False argument means no exception is thrown if the key is already absent.
        Registry.LocalMachine.DeleteSubKeyTree(SURUCU_ANAHTARI, False)
        Try
            Dim f = FormuAc()
            Assert.Equal("USB Sürücüsü Kurulu Değil", f.lblSurucuDurum.Text)
            f.btnSurucuKur.PerformClick()
            ' The install takes effect within the same click.
            Assert.Equal("✓ USB Sürücüsü Kurulu", f.lblSurucuDurum.Text)
            Kapat(f)
        Finally
            Registry.LocalMachine.DeleteSubKeyTree(SURUCU_ANAHTARI, False)
        End Try
    End Sub

    <Fact>
    Public Sub Hakkinda_SurumuGosterir_KilavuzBaglantisiPdfiBulur()
        Dim f = FormuAc()
        Dim satirlar As New List(Of String)
        Dim kilavuz As String = Nothing
        Using y As New Yanitlayici("Hakkında", DialogResult.OK,
            Sub(p)
                ' The callback runs before the window is closed. It collects every label text and
                ' the Tag of the manual link, which holds a file path.
                satirlar.AddRange(p.Controls.OfType(Of Label)().Select(Function(l) l.Text))
                kilavuz = CStr(p.Controls.OfType(Of LinkLabel)().Single(Function(l) l.Text.StartsWith("Kullanım Kılavuzu")).Tag)
            End Sub)
            f.btnHakkinda.PerformClick()
            Assert.Equal(1, y.Sayi)
        End Using
        ' Sürüm ve telif My.Application.Info'dan, yani giriş derlemesinden gelir; programda o MelnoZo.exe'dir
        Assert.Contains("Sürüm " & My.Application.Info.Version.ToString(), satirlar)
        Dim program As Reflection.Assembly = GetType(MelnoZo.Form1).Assembly
        Assert.Equal(New Version(2, 0, 0, 0), program.GetName().Version)
        Assert.Equal("Copyright © 2026", program.GetCustomAttributes(GetType(Reflection.AssemblyCopyrightAttribute), False).Cast(Of Reflection.AssemblyCopyrightAttribute)().Single().Copyright)
        ' The manual link points at a file that exists.
        Assert.True(File.Exists(kilavuz))
        Kapat(f)
    End Sub

End Class
