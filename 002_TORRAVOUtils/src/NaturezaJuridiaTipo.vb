''' <summary>
''' Tells natural persons (Fisica) apart from legal entities (Juridica).
''' </summary>
Public Enum NaturezaJuridiaTipo
    Fisica = 1
    Juridica = 2
End Enum
