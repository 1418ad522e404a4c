Imports PrilaLio

Partial Public Class clrAutorizacaoTemporaria

	Public WithEvents tabPrincipal As ISUSSTab
	Public WithEvents mskNomeAutorizador As ISUMask
	Public WithEvents trgPermissoes As ISUGrid
	Public WithEvents sbbButtonBar As ISUButtonBar
	Public WithEvents mnuDuplicaAutorizacao As ISUMenu
	Public WithEvents tvwPermissoes As ISUTreeView
	Public WithEvents mnuAutorizacao As ISUMenu
	Public WithEvents mnuMostraDetalhes As ISUMenu
	Public WithEvents mnuRemoveSelecao As ISUMenu
	Public WithEvents mskResultadoSelecao As ISUMask
	Public WithEvents mnuRemoveSelecaoAutorizacao As ISUMenu
	Public WithEvents mnuSelecionaTodos As ISUMenu
	Public WithEvents mnuSelecionaTodosAutorizacao As ISUMenu
	Public WithEvents mskCodigoGerado As ISUMask
	Public WithEvents mskDataInicial As ISUMask
	Public WithEvents tabPermissoes As ISUSSTab
	Public WithEvents mskDataFinal As ISUMask
	Public WithEvents mskHoraInicial As ISUMask
	Public WithEvents mskHoraFinal As ISUMask
	Public WithEvents mskQuantidadeVezes As ISUMask
	Public WithEvents mnuTreeView As ISUMenu
	Public WithEvents cmdWDuplicaAutorizacao As ISUCommandButton
End Class
