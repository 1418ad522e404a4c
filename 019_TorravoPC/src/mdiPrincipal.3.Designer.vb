Partial Class mdiPrincipal
    Inherits PrilaLio.SUMdiForm

    Public WithEvents mnuManAnexaDocumentos As PrilaLio.SUMenu
    Public WithEvents mnuDistribProcessos As PrilaLio.SUMenu
    Public WithEvents mnuJuntadaProcessos As PrilaLio.SUMenu
    Public WithEvents hifen11 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuManPessoas As PrilaLio.SUMenu
    Public WithEvents mnuSubstituicaoPessoas As PrilaLio.SUMenu
    Public WithEvents mnuManAgenda As PrilaLio.SUMenu
    Public WithEvents mnuConsulta As PrilaLio.SUMenu
    Public WithEvents mnuConProcesso As PrilaLio.SUMenu
    Public WithEvents mnuConArrecadacao As PrilaLio.SUMenu
    Public WithEvents hifen3 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuConCompromissos As PrilaLio.SUMenu
    Public WithEvents mnuRelatorios As PrilaLio.SUMenu
    Public WithEvents mnuRelProcessos As PrilaLio.SUMenu
    Public WithEvents mnuRelAndamProcessuais As PrilaLio.SUMenu
    Public WithEvents mnuRelProcAdvogado As PrilaLio.SUMenu
    Public WithEvents mnuRelCustasProcesso As PrilaLio.SUMenu
    Public WithEvents mnuRelProcEnviadosTJ As PrilaLio.SUMenu
    Public WithEvents mnuRelProntuarioProcesso As PrilaLio.SUMenu
    Public WithEvents mnuhifen6 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuRelCerAjuizadas As PrilaLio.SUMenu
    Public WithEvents hifen7 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuRelPessoas As PrilaLio.SUMenu
    Public WithEvents mnuRelProntuarioPessoas As PrilaLio.SUMenu
    Public WithEvents hifen10 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuRelTabelas As PrilaLio.SUMenu
    Public WithEvents mnuRelTabGerais As PrilaLio.SUMenu
    Public WithEvents mnuRelTabLocalizacao As PrilaLio.SUMenu
    Public WithEvents mnuGraficos As PrilaLio.SUMenu
    Public WithEvents mnuProcessosPorArea As PrilaLio.SUMenu
    Public WithEvents mnuProcessosPorTipoAcao As PrilaLio.SUMenu
    Public WithEvents mnuProcessosporAssunto As PrilaLio.SUMenu
    Public WithEvents mnuSucumbPrevistaXRealizada As PrilaLio.SUMenu
    Public WithEvents mnuIntegracoes As PrilaLio.SUMenu
    Public WithEvents mnuSistArrecadacao As PrilaLio.SUMenu
    Public WithEvents mnuIntegImpLocalizacao As PrilaLio.SUMenu
    Public WithEvents mnuAtualizaMovArqAR As PrilaLio.SUMenu
    Public WithEvents mnuTgalnovioJustEstado As PrilaLio.SUMenu
    Public WithEvents mnuIntegGeraProcessos As PrilaLio.SUMenu
    Public WithEvents mnuIntegAtualizaProcessos As PrilaLio.SUMenu
    Public WithEvents mnuIntegReenviaProcessosTJ As PrilaLio.SUMenu
End Class
