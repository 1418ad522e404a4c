''' <summary>
''' Shares its first six fields with typExcCertidaoLote and adds tpCadastro, nrCadastro and
''' vlCertidaoOriginal; inbloqueada marshals as VARIANT_BOOL, -1 for True.
''' </summary>
Friend Structure typGeraProcessoLote
    Dim inSelecionado As Short
    Dim AnoCertidao As Short
    Dim nrCertidao As Integer
    Dim dtCertidao As String
    Dim cdPessoa As Integer
    Dim nmPessoa As String
    Dim tpCadastro As Short
    Dim nrCadastro As Double
    Dim vlCertidao As Decimal
    Dim vlCertidaoOriginal As Decimal
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)>
    Dim inbloqueada As Boolean
End Structure
