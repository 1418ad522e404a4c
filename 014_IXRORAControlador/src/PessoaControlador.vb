' Forwards each person-related request unchanged to an IPessoaServico and returns its result,
' adding no logic of its own. The service comes from the constructor or, when none was set, from a
' PessoaServico created on first use, so both constructors leave the controller usable.
Imports IXRORA.Dominio
Imports IXRORA.Negocio
Imports TORRAVO.Utils
Public Class PessoaControlador
    Implements IPessoaControlador

    Private _servico As IPessoaServico

    Private Property Servico As IPessoaServico
        Get
            ' A Nothing service, including one passed explicitly to the second constructor, is
            ' replaced by a new PessoaServico on first access.
            If _servico Is Nothing Then
                _servico = New PessoaServico
            End If
            Return _servico
        End Get
        Set(value As IPessoaServico)
            _servico = value
        End Set
    End Property

    Public Sub New()
    End Sub

    Public Sub New(ByVal pPessoaServico As IPessoaServico)
        Servico = pPessoaServico
    End Sub

    Public Sub SubstituirPessoa(pCodigoPessoaQueSai As Integer, pCodigoPessoaQueFica As Integer, pControleProgresso As ControleProgresso) Implements IPessoaControlador.SubstituirPessoa
        ' The ControleProgresso is passed through to the service as is.
        Servico.SubstituirPessoa(pCodigoPessoaQueSai, pCodigoPessoaQueFica, pControleProgresso)
    End Sub

    Public Function VerificaSePessoaEstaVinculadaAoProcesso(codigoPessoa As Integer, codigoProcesso As Integer) As Boolean Implements IPessoaControlador.VerificaSePessoaEstaVinculadaAoProcesso
        Return Servico.VerificaSePessoaEstaVinculadaAoProcesso(codigoPessoa, codigoProcesso)
    End Function

    Public Function RetornaPessoaUsuario(pCodigoUsuario As Integer) As Integer Implements IPessoaControlador.RetornaPessoaUsuario
        Return Servico.RetornaPessoaUsuario(pCodigoUsuario)
    End Function

    Public Function RetornaPessoaProcurador(pCodigoPessoa As Integer) As Boolean Implements IPessoaControlador.RetornaPessoaProcurador
        Return Servico.RetornaPessoaProcurador(pCodigoPessoa)
    End Function

End Class
