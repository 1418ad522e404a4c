''' <summary>
''' One line of the PC return file, cut by position in modPCARCETIL.subGeraRegDetalhe.
''' </summary>
Friend Structure glbArquivoRetornoPCcetil
    Dim AnoCertidao As String
    Dim nrCertidao As String
    Dim AnoPeticao As String
    Dim nrPeticao As String
    Dim dtPeticao As String
    Dim Distribuicao As String
    Dim OABProcurador As String
    Dim Operacao As String
    Dim Rejeicao As String
End Structure
