' A report-definition window with no logic of its own: each control event it handles is passed to
' a clrDefinicaoRelatorio controller, which is built the first time the Controlador property is
' read. When the controller is built, it receives the form and direct references to its controls,
' so it reads and changes them itself. The form keeps only two local behaviours: placing the macro
' panel on load, and clearing itself once on paint when a marker is set in Tag. Whichever handler
' fires first triggers the controller's construction.
Option Explicit On

Imports VBLibrary
Imports PrilaLio

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDefinicaoRelatorio
    Inherits PrilaLio.SUForm
    Implements ISUFormControlado(Of clrDefinicaoRelatorio)

    ''' <summary>
    ''' Backing field for Controlador; stays Nothing until something first reads that property.
    ''' </summary>
    Private glfControlador As clrDefinicaoRelatorio
    Private components As System.ComponentModel.IContainer
    Public ocxContainer1 As VBLibrary.VB6ControlArray(Of PrilaLio.SUFrameNoBorder)

    Public ReadOnly Property Controlador As clrDefinicaoRelatorio Implements ISUFormControlado(Of clrDefinicaoRelatorio).Controlador
        Get
            ' Creating the controller on first read means every handler below shares one
            ' controller instance from then on.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If

            Return glfControlador
        End Get
    End Property

    ''' <summary>
    ''' Each call builds a new controller and does not store it, so calling this directly instead of
    ''' through Controlador gives an instance separate from the one the event handlers use. The
    ''' initializer assigns the controls only after the constructor has run with Me, so the
    ''' constructor cannot see any of these control properties yet.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrDefinicaoRelatorio Implements ISUFormControlado(Of clrDefinicaoRelatorio).CriaAssociaControlador
        Return New clrDefinicaoRelatorio(Me) With {.chkinSaidaCriptografada = chkinSaidaCriptografada,
                   .chkinUtilizaAssinatura = chkinUtilizaAssinatura, .cmdAnula = cmdAnula, .mskTituloCol = mskTituloCol,
                   .mskTamCol = mskTamCol, .mskMascara = mskMascara, .cboAlinTitCol = cboAlinTitCol, .cboAlinDadCol = cboAlinDadCol,
                   .chkColunaVisivel = chkColunaVisivel, .chkTraduzValores = chkTraduzValores, .cmdInsCol = cmdInsCol,
                   .cmdDelCol = cmdDelCol, .cmdMoveAnterior = cmdMoveAnterior, .cmdMoveProximo = cmdMoveProximo, .trgColunas = trgColunas,
                   .cmdCarregaRelatorios = cmdCarregaRelatorios, .lstRelatorios = lstRelatorios, .mskCodigo = mskCodigo,
                   .cmdFecha = cmdFecha, .panMacros = panMacros, .cmdLimpaFigura = cmdLimpaFigura, .cmdProcura = cmdProcura,
                   .imgFigura = imgFigura, .dlgConfPrn = dlgConfPrn, .mskAlturaFigura = mskAlturaFigura,
                   .mskComprimentoFigura = mskComprimentoFigura, .mskTitulo1 = mskTitulo1, .mskTitulo2 = mskTitulo2,
                   .mskTitulo3 = mskTitulo3, .tabDefinicao = tabDefinicao, .cboAlinhamento1 = cboAlinhamento1, .cboAlinhamento2 = cboAlinhamento2,
                   .cboAlinhamento3 = cboAlinhamento3, .lstMacros = lstMacros, .cboOrientacao = cboOrientacao, .cboTamanhoPapel = cboTamanhoPapel,
                   .sbbButtonBar = sbbButtonBar, .mskPular1 = mskPular1, .mskPular2 = mskPular2, .mskPular3 = mskPular3, .optSaiDsk = optSaiDsk,
                   .chkUsaTrueGrid = chkUsaTrueGrid, .chkImprimeGrade = chkImprimeGrade, .chkImprimePanoFundo = chkImprimePanoFundo,
                   .chkImprimeRodape = chkImprimeRodape, .chkImprimeAcentuacao = chkImprimeAcentuacao, .txtTextoFinal = txtTextoFinal,
                   .mskNrCopias = mskNrCopias, .mskMargemSuperior = mskMargemSuperior, .mskMargemEsquerda = mskMargemEsquerda,
                   .mskLinPag = mskLinPag, .mskDescricao = mskDescricao, .mskFonte1 = mskFonte1, .mskTamFonte1 = mskTamFonte1,
                   .mskFonte2 = mskFonte2, .mskTamFonte2 = mskTamFonte2, .mskFonte3 = mskFonte3, .mskTamFonte3 = mskTamFonte3,
                   .mskFonteDados = mskFonteDados, .mskTamFonDados = mskTamFonDados, .mskNomeArquivo = mskNomeArquivo,
                   .optSaiImp = optSaiImp, .optSaiPdf = optSaiPdf, .mskCoordenadaXFigura = mskCoordenadaXFigura, .mskCoordenadaYFigura = mskCoordenadaYFigura, .trgSequenciaPCL = trgSequenciaPCL, .mskPos1 = mskPos1, .mskPos2 = mskPos2, .mskPos3 = mskPos3, .chkInIntegradoGD = chkInIntegradoGD, .mskTpDocumentoGD = mskTpDocumentoGD}
    End Function

#Disable Warning IDE1006 ' Estilos de Nomenclatura
    ''' <summary>
    ''' Like every handler in this block, this only forwards the event, so any change to what the
    ''' event does belongs in the controller.
    ''' </summary>
    Private Sub chkInIntegradoGD_Click() Handles chkInIntegradoGD.Click
        Controlador.chkInIntegradoGD_Click()
    End Sub

    Private Sub chkinSaidaCriptografada_Click() Handles chkinSaidaCriptografada.Click
        Controlador.chkinSaidaCriptografada_Click()
    End Sub

    Private Sub cmdAnula_Click() Handles cmdAnula.Click
        Controlador.cmdAnula_Click()
    End Sub

    Private Sub cmdCarregaRelatorios_Click() Handles cmdCarregaRelatorios.Click
        Controlador.cmdCarregaRelatorios_Click()
    End Sub

    Private Sub CmdDelCol_Click() Handles cmdDelCol.Click
        Controlador.CmdDelCol_Click()
    End Sub

    Private Sub cmdFecha_Click() Handles cmdFecha.Click
        Controlador.cmdFecha_Click()
    End Sub

    Private Sub CmdInsCol_Click() Handles cmdInsCol.Click
        Controlador.CmdInsCol_Click()
    End Sub

    Private Sub cmdInsCol_Enter() Handles cmdInsCol.Enter
        Controlador.cmdInsCol_Enter()
    End Sub

    Private Sub cmdLimpaFigura_Click() Handles cmdLimpaFigura.Click
        Controlador.cmdLimpaFigura_Click()
    End Sub

    Private Sub cmdMoveAnterior_Click() Handles cmdMoveAnterior.Click
        Controlador.cmdMoveAnterior_Click()
    End Sub

    Private Sub cmdMoveProximo_Click() Handles cmdMoveProximo.Click
        Controlador.cmdMoveProximo_Click()
    End Sub

    Private Sub cmdMoveProximo_Enter() Handles cmdMoveProximo.Enter
        Controlador.cmdMoveProximo_Enter()
    End Sub

    Private Sub cmdProcura_Click() Handles cmdProcura.Click
        Controlador.cmdProcura_Click()
    End Sub

    Private Sub cmdProcura_Enter() Handles cmdProcura.Enter
        Controlador.cmdProcura_Enter()
    End Sub

    ''' <summary>
    ''' KeyAscii is passed on by reference, so the controller can change the value this handler was
    ''' given.
    ''' </summary>
    Private Sub Form_KeyPress(ByRef KeyAscii As Short) Handles Me.KeyPress
        Controlador.Form_KeyPress(KeyAscii)
    End Sub
#Enable Warning IDE1006 ' Estilos de Nomenclatura

    ''' <summary>
    ''' The panel is aligned to the tab control's top and placed at a fixed left of 5400 before the
    ''' controller's Form_Load runs, so the controller starts with the panel already in position.
    ''' </summary>
    Private Sub Form_Load() Handles MyBase.Load
        panMacros.Top = tabDefinicao.Top
        panMacros.Left = CSng(5400)

        Controlador.Form_Load()
    End Sub

    ''' <summary>
    ''' A Tag value of "#LIMPA#" acts as a pending-clear flag that is checked on every repaint.
    ''' </summary>
    Private Sub Form_Paint() Handles Me.Paint
        Try
            If CStr(Tag) = "#LIMPA#" Then
                ' Tag is reset before supLimpaForm is called, so later paints skip the clear, even
                ' if that call throws.
                Tag = ""
                supLimpaForm(Nothing)
            End If

        Catch e As Exception
            ' Errors go to supTrataErro; when it returns True, Stop suspends execution in the
            ' debugger.
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Private Sub lstMacros_DblClick() Handles lstMacros.DblClick
        Controlador.lstMacros_DblClick()
    End Sub

    ''' <summary>
    ''' The key value is passed by reference here too, so the controller's changes reach the list's
    ''' key handling.
    ''' </summary>
    Private Sub lstMacros_KeyPress(ByRef KeyAscii As Short) Handles lstMacros.KeyPress
        Controlador.lstMacros_KeyPress(KeyAscii)
    End Sub

    Private Sub lstMacros_Leave() Handles lstMacros.Leave
        Controlador.lstMacros_Leave()
    End Sub

    ''' <summary>
    ''' Focus entering the report list is forwarded like the other events; if it fires first, this
    ''' call is what creates the controller.
    ''' </summary>
    Private Sub lstRelatorios_Enter() Handles lstRelatorios.Enter
        Controlador.lstRelatorios_Enter()
    End Sub

End Class
