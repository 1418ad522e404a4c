Imports IXRORA.Dominio

Namespace IXRORA.Negocio
Partial Public Class ProcessoServico

    ''' <summary>
    ''' Sends the petition data of the process (number, distribution, procurator and its certidões) to the AR again,
    ''' through the certidões linked to it; a process without certidões sends nothing.
    ''' </summary>
    Public Sub AtualizarDadosPeticionamentoNoAR(pProcesso As Processo) Implements IProcessoServico.AtualizarDadosPeticionamentoNoAR
        If pProcesso.Certidoes IsNot Nothing AndAlso pProcesso.Certidoes.Count > 0 Then
            CertidaoDividaAtivaServico.EnviaDadosPeticionamento(pProcesso.Certidoes.Select(Function(x) x.ID).ToList())
        End If
    End Sub

End Class
End Namespace
