Namespace IXRORA.Dominio
''' <summary>
''' Cpf is 0, so an unassigned value reads as CPF.
''' </summary>
Public Enum TipoDocumentoCpfCnpj
    ''' <summary>
    ''' CPF.
    ''' </summary>
    Cpf = 0
    ''' <summary>
    ''' CNPJ.
    ''' </summary>
    Cnpj = 1
End Enum
End Namespace
