Option Explicit On

Imports LannoLia

Namespace IXRORA.Negocio
    ''' <summary>
    ''' Settings of the arrecadação group: server address and the CDA version check at startup.
    ''' </summary>
    Public Class ParametroSistemaIntegracaoAR
        Inherits ParametroSistemaBase

#Region "Parametro"

        ''' <summary>
        ''' Endereço do Servidor
        ''' </summary>
        Public Property EnderecoServidor As String

        ''' <summary>
        ''' Verificar a versão da CDA antes da inicialização
        ''' </summary>
        Public Property VerificaVersaoCDAInicializacao As String

#End Region

#Region "Construtores"

        Public Sub New()
            ' Ties these parameters to GRUPO_ARRECADACAO.
            Me.Grupo = Dominio.ParametroSistemaGrupo.GRUPO_ARRECADACAO
        End Sub

#End Region

    End Class
End Namespace
