''' <summary>
''' Every field is Public; CdLogradouro, nrSegmento and cdCep have the same names and types as in
''' typLogradouro, cdMunicipio is also an Integer, and the rest are strings.
''' </summary>
Friend Structure typEnderecoPessoa
    Public inTipoEndereco As String
    Public cdMunicipio As Integer
    Public inLocalExtra As String
    Public dsComplemento As String
    Public nrImovel As String
    Public nrTelefoneResidencial As String
    Public nrTelefoneCelular As String
    Public nrTelefoneComercial As String
    Public nrFax As String
    Public dsEmail As String
    Public dsBairro As String
    Public dsLogradouro As String
    Public cdCep As Integer
    Public CdLogradouro As Integer
    Public nrSegmento As Short

End Structure
