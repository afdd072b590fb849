Partial Class EgitimFormu
    Inherits System.Windows.Forms.Form

    Private lblAdimNo As Label
    Private lblBaslik As Label
    Private lblAdimBilgi As Label
    Private lblMetin As Label
    Private lblUyari As Label
    Private pnlIpucu As Panel
    Private lblIpucu As Label
    Private btnGeri As Button
    Private btnIleri As Button
    Private btnKapat As Button
    Private chkGosterme As CheckBox
End Class
