' Yer tutucu: USB-Seri (CH340/CH341) dönüştürücü sürücüsünün kurulum programı (SURUCU\SETUP.EXE).
' Gerçek kurulum gibi sürücünün servis anahtarını kaydeder; programın kendi denetimi
' (SurucuDurumunuTazele) kurulumdan sonra sürücüyü kurulu bulur. Program çıktısında
' DOSYALAR\SURUCU\SETUP.EXE olarak durur.
Module SurucuKurulum

    Sub Main()
        Using anahtar As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SYSTEM\CurrentControlSet\Services\CH341SER_A64")
            anahtar.SetValue("DisplayName", "USB-SERIAL CH340")
        End Using
        Console.WriteLine("USB-Seri sürücüsü kuruldu.")
    End Sub

End Module
