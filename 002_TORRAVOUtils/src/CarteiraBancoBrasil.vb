''' <summary>
''' Collection portfolio kinds for Banco do Brasil, each valued by its portfolio number.
''' </summary>
Public Enum CarteiraBancoBrasil
    CobrancaSimplesComRegistro = 11
    CobrancaIndexadaComRegistro = 12
    CobrancadePremiosdeSeguroComRegistro = 15
    CobrancaSimples = 16
    CobrancaDiretaEspecialComRegistro = 17
    CobrancaCaucionadaVinculadaComRegistro = 31
    CobrancaDescontadaComRegistro = 51
End Enum
