''' <summary>
''' Names banks, each carrying its numeric code as the enum value.
''' </summary>
Public Enum BancoFebraban
    BancodoBrasil = 1
    Bradesco = 237
    Itau = 341
    Santander = 33
    Sicredi = 748
    CEF = 104
    Banrisul = 755
    Citibank = 477
End Enum
