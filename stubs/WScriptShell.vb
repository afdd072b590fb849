' Yer tutucu: Windows Script Host'un "WScript.Shell" COM nesnesi.
' COM olmayan yerde (Mono) programa derlenir; CreateObject("WScript.Shell") bu sınıfı ProgId
' ile bulur. Yalnızca MasaustuKisayolunuOlustur'un çağırdığı üyeler vardır; Save, kısayolu düz
' metin bir dosya olarak yazar.
<Runtime.InteropServices.ProgId("WScript.Shell")>
Public Class KabukNesnesi

    Public Function CreateShortcut(ByVal yol As String) As KabukKisayolu
        Return New KabukKisayolu(yol)
    End Function

End Class

Public Class KabukKisayolu

    Private ReadOnly Yol As String
    Public TargetPath As String = ""
    Public WorkingDirectory As String = ""
    Public IconLocation As String = ""
    Public Description As String = ""

    Public Sub New(ByVal yol_ As String)
        Yol = yol_
    End Sub

    Public Sub Save()
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(Yol))
        IO.File.WriteAllLines(Yol, New String() {"[Kisayol]", "TargetPath=" & TargetPath, "WorkingDirectory=" & WorkingDirectory, _
                                                 "IconLocation=" & IconLocation, "Description=" & Description})
    End Sub

End Class
