''' <summary>
''' A certificate's year and number, with the year field named AnoCertidao.
''' </summary>
Friend Structure typCertidoesBloqueadas
    Dim AnoCertidao As Short
    Dim nrCertidao As Integer
End Structure
