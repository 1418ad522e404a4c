''' <summary>
''' The parameters of the group IntegracaoAR; ParametroSistemaControlador.Carregar fills them by name.
''' </summary>
Public Class DTOParametroSistemaIntegracaoAR
    Public Property EnderecoServidor As String
    Public Property VerificaVersaoCDAInicializacao As String
End Class
