''' <summary>
''' Holds a Short selection flag, codes, Double amounts and totals; inbloqueada marshals as
''' VARIANT_BOOL, so unmanaged callers get -1 for True and 0 for False.
''' </summary>
Friend Structure typDistribuicaoProcessos
    Dim inSelecionado As Short
    Dim cdProcesso As Integer
    Dim cdPessoaReu As Integer
    Dim vlCausa As Double
    Dim cdPessoaAdvogado As Integer
    Dim percentual As Short
    Dim quantidade As String
    Dim totquantidade As Short
    Dim totvlCausa As Double
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)>
    Dim inbloqueada As Boolean
End Structure
