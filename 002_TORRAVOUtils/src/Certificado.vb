''' <summary>
''' Store groups and locations, numbered to match the .NET StoreName and StoreLocation enums.
''' </summary>
Public Enum CertificadoGrupoTipo
    AddressBook = 1
    AuthRoot = 2
    CertificateAuthority = 3
    Disallowed = 4
    My = 5
    Root = 6
    TrustedPeople = 7
    TrustedPublisher = 8
End Enum

Public Enum CertificadoLocalTipo
    CurrentUser = 1
    LocalMachine = 2
End Enum
