' Contract for looking up a single TipoPessoa either by its Integer code or by its description
' text.
Imports IXRORA.Dominio

Namespace IXRORA.Negocio

#Region "ITipoPessoaServico"

    ''' <summary>
    ''' Interface do tipo de pessoa
    ''' </summary>
    Public Interface ITipoPessoaServico

        Function ObterPeloCodigo(ByVal pCodigoTipoPessoa As Integer) As TipoPessoa

        Function ObterPelaDescricao(ByVal pDescricaoTipoPessoa As String) As TipoPessoa

    End Interface

#End Region

End Namespace
