Namespace IXRORA.Dominio
''' <summary>
''' Kind of a process document (DocumentoProcesso.cdTipoDocumento). The screens store 3 for a petição intermediária
''' and 4 for its attachments; the names of both court integrations (SAJ and TJ) share those numbers.
''' </summary>
Public Enum TipoDocumento
    PeticionamentoInicial = 1
    CertidaoDividaAtiva = 2
    CDA = CertidaoDividaAtiva
    ''' <summary>
    ''' A CDA sent with the petição inicial to the SAJ, under its own name (DocumentoProcesso.dsDocumento).
    ''' </summary>
    DocumentoAnexo = CertidaoDividaAtiva
    PeticaoIntermediaria = 3
    PeticionamentoIntermediario = PeticaoIntermediaria
    ''' <summary>
    ''' The petição intermediária sent to the TJ.
    ''' </summary>
    Acordo = PeticaoIntermediaria
    Anexo = 4
    ''' <summary>
    ''' An attachment of a petição intermediária sent to the TJ.
    ''' </summary>
    ProcessoAdministrativo = Anexo
    GuiaCustasProcessuais = 10
    Outro = 11
    ''' <summary>
    ''' Only picks the authentication certificate; no document is stored with it.
    ''' </summary>
    PeticaoConsulta = 12
End Enum
End Namespace
