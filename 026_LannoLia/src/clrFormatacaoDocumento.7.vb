' Holds the controls this controller works with, all typed as PrilaLio interfaces and declared
' WithEvents so that handlers in this class can bind to their events through Handles clauses. The
' fields are public, so code outside the class can read them or assign other implementations.
Partial Public Class clrFormatacaoDocumento
    Inherits SUControlador

    ''' <summary>
    ''' Because these fields are WithEvents, assigning another object moves every Handles-bound
    ''' handler from the old instance to the new one, and assigning Nothing leaves those handlers
    ''' unattached.
    ''' </summary>
    Public WithEvents cmdCancelaCopia As PrilaLio.ISUCommandButton
    Public WithEvents cmdCancelaPropriedades As PrilaLio.ISUCommandButton
    Public WithEvents cmdOpenFinalizaFormatacao As PrilaLio.ISUCommandButton
    Public WithEvents cmdConfirmaCopia As PrilaLio.ISUCommandButton
    ''' <summary>
    ''' Typing the masks as ISUMask lets any implementation of that interface be assigned without
    ''' changing this class.
    ''' </summary>
    Public WithEvents msknmDocumentoPara As PrilaLio.ISUMask
    Public WithEvents msknmArquivoFisico As PrilaLio.ISUMask
    Public WithEvents lblTipoDocumentoDe As PrilaLio.ISULabel
    Public WithEvents lblDocumentoDe As PrilaLio.ISULabel
    Public WithEvents lblArquivoFisicoDe As PrilaLio.ISULabel
    Public WithEvents cmdOpenIncluiCampoInformativo As PrilaLio.ISUCommandButton
    Public WithEvents cmdOpenIncluiCampoTabela As PrilaLio.ISUCommandButton
    Public WithEvents cmdOpenRelatorioInformacoes As PrilaLio.ISUCommandButton
    Public WithEvents cmdOpenRelatorioIntegridade As PrilaLio.ISUCommandButton
    Public WithEvents cmdOpenVerificaIntegridade As PrilaLio.ISUCommandButton
    Public WithEvents cmdVolta As PrilaLio.ISUCommandButton
    ''' <summary>
    ''' The labels that follow are WithEvents as well, so their events can also be handled here.
    ''' </summary>
    Public WithEvents picFormatadorP As PrilaLio.ISUPictureBox
    Public WithEvents lblTipoDocumentoPara As PrilaLio.ISULabel
    Public WithEvents lblTipoDocumentoP As PrilaLio.ISULabel
    Public WithEvents lblnmDocumentoP As PrilaLio.ISULabel
    Public WithEvents lblinPermiteCopiaP As PrilaLio.ISULabel
    Public WithEvents lblinEspecieP As PrilaLio.ISULabel
    Public WithEvents lblnrVersaoP As PrilaLio.ISULabel
    Public WithEvents lblnrCamposIncluidosP As PrilaLio.ISULabel
    Public WithEvents lbldsTipoFormatadorP As PrilaLio.ISULabel
    Public WithEvents lblnrVersaoInternaP As PrilaLio.ISULabel
    Public WithEvents lblnrVersaoModeloP As PrilaLio.ISULabel
    Public WithEvents lbldtAtualizacaoModeloP As PrilaLio.ISULabel
    Public WithEvents lblMeCaption As PrilaLio.ISULabel

End Class
