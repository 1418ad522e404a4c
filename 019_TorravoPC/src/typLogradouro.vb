''' <summary>
''' Holds Integer codes with Short nrSegmento and CdTipoLogradouro; DsSegmento is text.
''' </summary>
Friend Structure typLogradouro
    Dim CdLogradouro As Integer
    Dim nrSegmento As Short
    Dim DsSegmento As String
    Dim CdTipoLogradouro As Short
    Dim cdBairro As Integer
    Dim cdCep As Integer
End Structure
