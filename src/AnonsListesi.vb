''' <summary>
''' Anonsların ad listesi.
'''
''' Anonslar sıra numarasıyla (1-34) anılır; sıra 0 hiçbir zaman kullanılmaz.
''' </summary>
Public Class AnonsListesi

    ''' <summary>
    ''' Arrays sized with this constant hold 35 entries, and index 0 stays unused.
    ''' </summary>
    Public Const ANONS_SAYISI As Integer = 34

    Private ReadOnly Adlar(ANONS_SAYISI) As String

    Public Sub New()
        For sira As Integer = 1 To ANONS_SAYISI
            Adlar(sira) = VarsayilanAd(sira)
        Next
    End Sub

    Public Shared Function VarsayilanAd(ByVal sira As Integer) As String
        Return "ANONS " & sira.ToString("D2")
    End Function

    ''' <summary>Bir anonsun adı; yoksa varsayılanı</summary>
    Default Public Property Ad(ByVal sira As Integer) As String
        Get
            ' An out-of-range number yields an empty string instead of an exception. A stored
            ' empty or null name falls back to the default.
            If sira < 1 OrElse sira > ANONS_SAYISI Then Return ""
            If String.IsNullOrEmpty(Adlar(sira)) Then Return VarsayilanAd(sira)
            Return Adlar(sira)
        End Get
        Set(ByVal degeri As String)
            If sira < 1 OrElse sira > ANONS_SAYISI Then Return
            ' Input is normalized before storing: null becomes "", it is trimmed and cut to 30
            ' characters, and an empty result becomes the default. For example, "  Kapı  " is
            ' stored as "Kapı". An out-of-range number is silently ignored.
            Dim temiz As String = If(degeri Is Nothing, "", degeri.Trim())
            ' En çok 30 harf
            If temiz.Length > 30 Then temiz = temiz.Substring(0, 30)
            Adlar(sira) = If(temiz.Length = 0, VarsayilanAd(sira), temiz)
        End Set
    End Property

    ''' <summary>Bir baytın (fark uygulanmış) karşılık geldiği ad ve sıra, etiket olarak</summary>
    Public Function BaytIcinEtiket(ByVal bayt As Integer, ByVal fark As Integer) As String
        ' The offset is subtracted to get the number. For example, bayt 7 with fark 2 gives sira 5
        ' and "05  ·  ANONS 05". bayt 40 with fark 0 is out of range and gives "40  ·  —".
        Dim sira As Integer = bayt - fark
        If sira < 1 OrElse sira > ANONS_SAYISI Then
            Return bayt.ToString("D2") & "  ·  —"
        End If
        Return sira.ToString("D2") & "  ·  " & Ad(sira)
    End Function

    Public Function Kopyala() As AnonsListesi
        Dim yeni As New AnonsListesi()
        For sira As Integer = 1 To ANONS_SAYISI
            yeni(sira) = Ad(sira)
        Next
        Return yeni
    End Function

    Public Function AyniMi(ByVal digeri As AnonsListesi) As Boolean
        If digeri Is Nothing Then Return False
        For sira As Integer = 1 To ANONS_SAYISI
            ' Compares through the getter, so a stored empty name and its default count as equal.
            If Ad(sira) <> digeri(sira) Then Return False
        Next
        Return True
    End Function

End Class
