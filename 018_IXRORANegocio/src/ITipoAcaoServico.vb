' Contract for loading one TipoAcao by a Short action-type code plus an area code.
Imports IXRORA.Dominio

Namespace IXRORA.Negocio
#Region "ITipoAcaoServico"
    Public Interface ITipoAcaoServico
        Function ObterPeloCodigoEArea(pCodigoTipoAcao As Short, pCodigoArea As Integer) As TipoAcao
    End Interface
#End Region
End Namespace
