''' <summary>
''' dtInclusao and Status are strings; inBloqueado marshals as VARIANT_BOOL, so True is -1.
''' </summary>
Friend Structure typProcesso
    Dim cdProcesso As Integer
    Dim dtInclusao As String
    Dim Status As String
    Dim nmReu As String
    Dim inSelecionado As Short
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)>
    Dim inBloqueado As Boolean
End Structure
