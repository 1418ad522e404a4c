Namespace IXRORA.Dominio
''' <summary>
''' A problem found while sending a petition to the court (table InconsistenciaIntegracaoSAJ).
''' </summary>
Public Class InconsistenciaIntegracaoSAJ
    Public Property Processo As Processo
    Public Property CodigoEnvio As Long?
    Public Property CodigoErro As Integer?
    Public Property Mensagem As String
    Public Property FaseIntegracao As String
    Public Property SequenciaDocumentoProcesso As Integer?
    Public Property XML As String
    Public Property XML_RETORNO As String
End Class
End Namespace
