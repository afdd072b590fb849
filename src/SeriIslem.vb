''' <summary>
''' Enumerates three operation kinds with the fixed values 0, 1 and 2.
''' </summary>
Public Enum SeriIslem
    CihazaYukle = 0
    CihazdanOku = 1
    AnindaAnons = 2
End Enum
