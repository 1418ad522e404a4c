''' <summary>
''' Homologacao is -1, so Producao gets 0 and is the default value.
''' </summary>
Public Enum AmbienteWebService
    Producao
    Homologacao = -1
    ' Follows Homologacao = -1, so it takes 0, the value of Producao: production goes through
    ' the Outsystems address (018 WebServiceTJEServico).
    ProducaoOutsystems
End Enum
