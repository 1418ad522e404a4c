Namespace IXRORA.Dominio
''' <summary>
''' Tipos de Endereços.
''' </summary>
Public Enum TipoEndereco
    ''' <summary>
    ''' Correspondência.
    ''' </summary>
    Correspondencia = 1
    ''' <summary>
    ''' Residencial.
    ''' </summary>
    Residencial = 2
    ''' <summary>
    ''' Comercial.
    ''' </summary>
    Comercial = 3
    PessoaFisicaJuridica = Correspondencia
End Enum
End Namespace
