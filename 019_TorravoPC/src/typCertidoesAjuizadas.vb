''' <summary>
''' A certificate's key: its year (Short) and its number (Integer).
''' </summary>
Friend Structure typCertidoesAjuizadas
    Dim dtAnoCertidao As Short
    Dim nrCertidao As Integer
End Structure
