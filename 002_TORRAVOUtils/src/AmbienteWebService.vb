''' <summary>
''' Homologacao is -1, so Producao gets 0 and is the default value.
''' </summary>
Public Enum AmbienteWebService
    Producao
    Homologacao = -1
End Enum
