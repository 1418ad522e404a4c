' Declares the controls of an SUControlador-derived controller as public WithEvents fields typed
' by ISU interfaces, so handlers in this partial class can bind to their events with Handles
' clauses.
Imports PrilaLio

Partial Public Class clrDefinicaoRelatorio
    Inherits SUControlador

    ''' <summary>
    ''' Each WithEvents field is Nothing until it is assigned, and assigning a new object moves any
    ''' Handles bindings from the old instance to the new one.
    ''' </summary>
    Public WithEvents tabDefinicao As ISUSSTab
    Public WithEvents mskPular1 As ISUMask
    Public WithEvents mskPular2 As ISUMask
    Public WithEvents mskPular3 As ISUMask
    ''' <summary>
    ''' Disk output option; the printer and PDF options are declared further down as optSaiImp and
    ''' optSaiPdf.
    ''' </summary>
    Public WithEvents optSaiDsk As ISUOptionButton
    Public WithEvents chkUsaTrueGrid As ISUCheckBox
    Public WithEvents chkImprimeGrade As ISUCheckBox
    Public WithEvents chkImprimePanoFundo As ISUCheckBox
    Public WithEvents chkImprimeRodape As ISUCheckBox
    Public WithEvents chkImprimeAcentuacao As ISUCheckBox
    Public WithEvents txtTextoFinal As ISUTextBox
    Public WithEvents mskNrCopias As ISUMask
    Public WithEvents mskMargemSuperior As ISUMask
    Public WithEvents mskMargemEsquerda As ISUMask
    Public WithEvents mskLinPag As ISUMask
    Public WithEvents mskTamFonte1 As ISUMask
    Public WithEvents mskTamFonte2 As ISUMask
    Public WithEvents mskTamFonte3 As ISUMask
    Public WithEvents mskTamFonDados As ISUMask
    Public WithEvents mskNomeArquivo As ISUMask
    ''' <summary>
    ''' Because these fields are public, outside code can replace the controls, and doing so also
    ''' rebinds their event handlers.
    ''' </summary>
    Public WithEvents optSaiImp As ISUOptionButton
    Public WithEvents optSaiPdf As ISUOptionButton
    Public WithEvents mskCoordenadaXFigura As ISUMask
    Public WithEvents mskCoordenadaYFigura As ISUMask
    Public WithEvents mskPos1 As ISUMask

End Class
