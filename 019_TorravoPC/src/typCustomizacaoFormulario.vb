''' <summary>
''' All seven fields are Strings, so nrVias and nrSequencia must be parsed before arithmetic.
''' </summary>
Friend Structure typCustomizacaoFormulario
    Dim cdTipoDocto As String
    Dim nrDocto As String
    Dim nrSequencia As String
    Dim nrVias As String
    Dim dsTipoDocumento As String
    Dim dsDocumento As String
    Dim idOndeImprime As String
End Structure
