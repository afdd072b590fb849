''' <summary>
''' Holds one day's announcement schedule: four name fields fixed at construction, plus parallel
''' public arrays of up to 32 slots (hour, minute, announcement number) indexed from 1, with
''' AnonsAdet as the slot count. SaatMetni formats a slot's time, so hour 7 and minute 5 give
''' "07:05". Kopyala copies all 32 slots and the count into another instance, but not its read-only
''' name fields.
''' </summary>
Public Class GunAyar

    ' Bir günde en fazla 32 anons saati
    Public Const SLOT_SAYISI As Integer = 32

    Public ReadOnly Ad As String
    Public ReadOnly KisaAd As String
    Public ReadOnly Aciklama As String
    Public ReadOnly DosyaAdi As String

    ' Diziler 1. saatlemeden başlıyor (1-32); 0 kullanılmıyor
    Public Saat(SLOT_SAYISI) As Integer
    Public Dakika(SLOT_SAYISI) As Integer
    Public Anons(SLOT_SAYISI) As Integer
    Public AnonsAdet As Integer

    Public Sub New(ByVal ad_ As String, ByVal kisaAd_ As String, ByVal aciklama_ As String, ByVal dosyaAdi_ As String)
        Ad = ad_
        KisaAd = kisaAd_
        Aciklama = aciklama_
        DosyaAdi = dosyaAdi_
        AnonsAdet = 0
    End Sub

    Public Function SaatMetni(ByVal sira As Integer) As String
        Return Saat(sira).ToString("D2") & ":" & Dakika(sira).ToString("D2")
    End Function

    ' Aynı günü hedef nesneye kopyala
    Public Sub Kopyala(ByVal hedef As GunAyar)
        For sira As Integer = 1 To SLOT_SAYISI
            hedef.Saat(sira) = Saat(sira)
            hedef.Dakika(sira) = Dakika(sira)
            hedef.Anons(sira) = Anons(sira)
        Next
        hedef.AnonsAdet = AnonsAdet
    End Sub

End Class
