''' <summary>
''' Bir seri işlemin sonucu.
''' </summary>
Public Class SeriSonuc
    Public Islem As SeriIslem
    Public Basarili As Boolean
    Public Baslik As String = ""
    Public Mesaj As String = ""

    ' Okunan günler
    Public OkunanGunler As GunAyar() = Nothing

    ' Okunan anonsun adı (bilgilendirici)
    Public AnonsAdi As String = ""
End Class
