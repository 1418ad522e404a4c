' Modal dialog that collects how a spreadsheet report is output: screen, printer, file or PDF,
' plus file name, margins, orientation, first page number and publishing options. MostraJanela
' stores the caller's signer container and report parameters, prepares the publishing controls and
' shows the form modally. cmdOK_Click validates the input, copies the choices into global
' variables and unloads the form, and MostraJanela then returns glfParametros. optSaida_Click
' keeps the file, printer and publishing controls consistent with the chosen output. Cancelling,
' and some failed validations when Tag is "#DIRETO#", set glbSaltouPagina to 99 instead.
Imports System.IO
Imports PrilaLio.BravoVexAlignment
Imports PrilaLio.BravoVexButton

<VBLibrary.VB6ObjectAttribute("dorsaBex.frmConfiguracoesRelatorioXLS")>
Public Class frmConfiguracoesRelatorioXLS
    ''' <summary>
    ''' Indexes into optSaida, also stored unchanged in glbSaida by cmdOK_Click.
    ''' </summary>
    Private Const OPT_VIDEO As Short = 0
    Private Const OPT_IMPRESSORA As Short = 1
    Private Const OPT_ARQUIVO As Short = 2
    Private Const OPT_PDF As Short = 3
    ''' <summary>
    ''' User property name under which the alternative-generation checkbox state is saved.
    ''' </summary>
    Private Const PLANILHA_GERACAO_ALTERNATIVA = "PlanilhaGeracaoAlternativa"
    ''' <summary>
    ''' Container received by MostraJanela, passed to the signers dialog and required to be
    ''' non-empty when GD publishing is checked.
    ''' </summary>
    Dim glfAssinantes As clsContainer
    ''' <summary>
    ''' Result of MostraJanela; reset to "" on each call and filled only when TB publishing is
    ''' chosen on OK.
    ''' </summary>
    Dim glfParametros As String = ""
    Dim glfParametrosRelatorio As clsParametrosRelatorio
    ''' <summary>
    ''' Passed to supMousePointer when the form unloads.
    ''' </summary>
    Dim glfSalvaCursor As Short
    Public optSaida As VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        InitializeComponents()
        AddHandler Me.Load, AddressOf Form_Load
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        InitializeComponent()
        optSaida = New VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)(New PrilaLio.SUOptionButton() {optSaida_003, optSaida_002, optSaida_000, optSaida_001})
        Me.ObjectIsInitializing = False
    End Sub

    ''' <summary>
    ''' A non-empty container means the signers were already chosen, so the signers button is hidden
    ''' and no query runs; otherwise the query fills the container for the report's cdRelatorio.
    ''' Show(1) is modal, so the Return runs only after the form unloads.
    ''' </summary>
    Friend Function MostraJanela(parNumeroRelatorio As Short, parParametros As String, parAssinantes As clsContainer) As String
        Dim lcfRelatorioLazy = parAssinantes.Count > 0
        ' Must be assigned before zzzIntegradoGD runs two lines below, because that function reads
        ' it.
        glfParametrosRelatorio = glbNovoParametrosRelatorio
        glfParametros = ""
        glfAssinantes = parAssinantes
        ' Shown only when the parameters contain the "<PUBLICA_TB|" marker and a non-empty "TB"
        ' connection exists.
        chkPublicaTB.Visible = InStr(parParametros, "<PUBLICA_TB|") <> 0 AndAlso supRetornaConexaoSistema("TB") <> ""
        chkPublicaGD.Enabled = zzzIntegradoGD()
        cmdAssinantes.Visible = Not lcfRelatorioLazy
        If Not lcfRelatorioLazy Then xxxConsulta_Usuario_IJ_SU_Assinante(glfParametrosRelatorio.cdRelatorio, glfAssinantes)
        Me.Show(1)
        Return glfParametros
    End Function

    Private Sub cboImpressora_Click() Handles cboImpressora.Click

        ' Choosing a printer clears the virtual-printer option.
        chkImpressoraVirtual.Value = 0
    End Sub

    Private Sub chkPublicaGD_Click() Handles chkPublicaGD.Click
        ' GD publishing forces PDF output, and the signers button follows the checkbox.
        cmdAssinantes.Enabled = chkPublicaGD.Checked
        If chkPublicaGD.Checked Then
            optSaida(3).Value = True
        End If
    End Sub

    Private Sub cmdAssinantes_Click() Handles cmdAssinantes.Click
        clrAssinantesGD.MostraJanela(glfParametrosRelatorio.cdRelatorio, glfAssinantes)
    End Sub

    Private Sub cmdCancela_Click() Handles cmdCancela.Click
        ' Same value the abort paths of cmdOK_Click set in "#DIRETO#" mode.
        glbSaltouPagina = 99
        VBLibrary.VB6Methods.Unload6(Me)
    End Sub

    Private Sub cmdOK_Click() Handles cmdOK.Click
        Dim lcfNomeArquivo As String = ""

        On Error GoTo L0

        ' A blank name is replaced by a placeholder for printer output (index 1); other outputs
        ' abort, unloading in "#DIRETO#" mode or refocusing the field otherwise.
        If Trim(mskNmArquivo.Text) = "" Then
            If optSaida(1).Value Then
                mskNmArquivo.Text = "nome_planilha_nao_informada"
            Else
                supSMsgBox("Nome do arquivo de saída não informado.", vbExclamation)
                If Me.Tag = "#DIRETO#" Then
                    glbSaltouPagina = 99
                    VBLibrary.VB6Methods.Unload6(Me)
                Else
                    mskNmArquivo.SetFocus()
                End If
                Exit Sub
            End If
        End If
        If Not supCampoPreenchido((cboImpressora)) Then Exit Sub

        If chkPublicaGD.Checked Then
            ' GD publishing needs at least one signer.
            If glfAssinantes Is Nothing OrElse glfAssinantes.Count = 0 Then
                supSMsgBox("Não há assinantes selecionados para envio para assinatura eletrônica.", vbExclamation)
                If Me.Tag = "#DIRETO#" Then
                    glbSaltouPagina = 99
                    VBLibrary.VB6Methods.Unload6(Me)
                End If
                Exit Sub
            End If
        End If

        '--- Finaliza tratamento de impressão anterior e obtém uma nova
        '--- instância da impressora se algum.
        Impressora.EndDoc()

        ' Relies on the combo listing printers in the same order as the Printers6 collection.
        Impressora.DefaultPrinter = VisualBasic6_Support.Printers6(cboImpressora.ListIndex)

        ' A name containing a backslash is taken as a full path; otherwise it goes under
        ' glbPathDatabase, e.g. "vendas" becomes glbPathDatabase\vendas plus the extension held in
        ' the field's Tag.
        If InStr(mskNmArquivo.Text, "\") > 0 Then
            lcfNomeArquivo = mskNmArquivo.Text
        Else
            lcfNomeArquivo = supPathCombine(glbPathDatabase, mskNmArquivo.Text)
        End If
        If Not Path.HasExtension(lcfNomeArquivo) Then
            lcfNomeArquivo &= mskNmArquivo.Tag
        End If

        ' From here on, errors are ignored instead of reaching L0.
        On Error Resume Next

        ' Only checked when glbCaminhoPlanilha is empty; direct mode deletes without asking, and
        ' answering No keeps the dialog open.
        If glbCaminhoPlanilha = "" And supArquivoExiste(lcfNomeArquivo) Then
            If Me.Tag = "#DIRETO#" Then
                supExcluiArquivo(lcfNomeArquivo)
            ElseIf VBLibrary.VB6Methods.MsgBox6("Arquivo " & mskNmArquivo.Text & " já existe. Deseja recriá-lo?", vbQuestion Or vbYesNo, Nothing) = vbYes Then
                supExcluiArquivo(lcfNomeArquivo)
            Else
                Exit Sub
            End If
        End If

        '--- Obtém margens da folha
        glbnrMargemEsquerda = msknrMargemEsquerda.Text
        glbnrMargemDireita = msknrMargemDireita.Text
        glbnrMargemSuperior = msknrMargemSuperior.Text
        glbnrMargemInferior = msknrMargemInferior.Text
        '--- Obtém o número da página inicial quando existir
        glbnrPaginaInicial = If(Val(msknrPrimeiraPagina.Text) > 0, msknrPrimeiraPagina.Text, 1)
        '--- Obtém o indicador de geração alternativa
        glbGeracaoAlternativa = chkGeracaoAlternativa.Enabled AndAlso (chkGeracaoAlternativa.Checked)

        '--- Obtém margens do cabeçalho
        glbnrMargemCabecSuperior = msknrMargemCabecSuperior.Text
        glbnrMargemCabecInferior = msknrMargemCabecInferior.Text

        '--- Obtém orientação da página
        If optRetrato.Value Then glbnrOrientacao = 1 '--- xlRetrato
        If optPaisagem.Value Then glbnrOrientacao = 2 '--- xlPaisagem

        '--- Obtém saída-padrão
        If optSaida(OPT_VIDEO).Value Then
            glbSaida = OPT_VIDEO
        ElseIf optSaida(OPT_IMPRESSORA).Value Then
            glbSaida = OPT_IMPRESSORA
        ElseIf optSaida(OPT_ARQUIVO).Value Then
            glbSaida = OPT_ARQUIVO
        Else
            glbSaida = OPT_PDF
        End If

        glbNomeDoArquivo = lcfNomeArquivo

        glbNovoParametrosRelatorio.inSaidaRelatorio = 0
        If glbSaida = OPT_PDF Then
            ' Keeps everything up to and including the last dot, so "C:\r\rel.xls" becomes
            ' "C:\r\rel.pdf".
            glbNomeDoArquivo = Microsoft.VisualBasic.Left(glbNomeDoArquivo, InStrRev(glbNomeDoArquivo, ".")) & "pdf"
            ' CShort of True is -1, so this is -1 when preview is checked and 0 otherwise.
            glbNovoParametrosRelatorio.inSaidaRelatorio = CShort(chkVisualiza.Value = 1)
        End If

        ' Can only turn per-page printing off; nothing here turns it back on.
        If chkImpressoraVirtual.Enabled And chkImpressoraVirtual.Value = 1 Then
            glbImpressaoPorPagina = False
        End If
        If chkPublicaTB.Enabled And chkPublicaTB.Value = 1 Then
            glfParametros = supGravaParametro("", "PUBLICA_TB", "SIM")
        End If
        glbNovoParametrosRelatorio.inIntegradoGD = chkPublicaGD.Checked
        ' The checkbox Tag is compared with its current state, and the preference is saved only
        ' when they differ, as -1 for checked or 0 for unchecked.
        If chkGeracaoAlternativa.Enabled AndAlso chkGeracaoAlternativa.Tag <> chkGeracaoAlternativa.Checked Then
            supGravaPropriedadeUsuario(glbCdUsuario, PLANILHA_GERACAO_ALTERNATIVA, CInt(chkGeracaoAlternativa.Checked))
        End If
        VBLibrary.VB6Methods.Unload6(Me)

        Exit Sub

' A non-zero result from supTrataErro halts in the debugger.
L0:     If supTrataErro(Err, "") <> 0 Then Stop
    End Sub

    Private Sub Form_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles Me.KeyDown
        supForm_KeyDown(KeyCode, Shift, Me)
    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short) Handles Me.Unload
        ' Restores the cursor when the form unloads, whichever path closed it.
        supMousePointer(glfSalvaCursor)
    End Sub

    Private Sub msknmArquivo_ButtonClick() Handles mskNmArquivo.ButtonClick
        Try
            dlgNomeArquivo.Filter = "Planilha do Excel (*.xls)|*.xls|LibreOffice (*.swc)|*.swc|Todos os arquivos (*.*)|*.*"
            dlgNomeArquivo.DialogTitle = "Nome do arquivo a ser gerado"
            dlgNomeArquivo.InitDir = glbPathDatabase
            dlgNomeArquivo.Flags = 2048
            dlgNomeArquivo.FileName = ""
            dlgNomeArquivo.ShowSave()
            ' A cancelled dialog leaves FileName empty, so the typed name is kept.
            If dlgNomeArquivo.FileName <> "" Then
                mskNmArquivo.Text = dlgNomeArquivo.FileName
            End If
        Catch ex As Exception
            If supTrataErro(Err, "") <> 0 Then Stop
        End Try
    End Sub

    Private Sub msknrMargemEsquerda_LostFocus() Handles msknrMargemEsquerda.LostFocus
        ' A blank margin becomes "0" so the margin assignments in cmdOK_Click get numeric text;
        ' only the left and top margins get this.
        If Trim(msknrMargemEsquerda.Text) = "" Then msknrMargemEsquerda.Text = "0"
    End Sub

    Private Sub msknrMargemSuperior_LostFocus() Handles msknrMargemSuperior.LostFocus
        If Trim(msknrMargemSuperior.Text) = "" Then msknrMargemSuperior.Text = "0"
    End Sub

    ''' <summary>
    ''' Printer output disables the file frame, PDF preview and alternative generation, and allows
    ''' the virtual printer. Any other output disables the virtual printer and enables the file
    ''' frame only when no fixed glbCaminhoPlanilha is set.
    ''' </summary>
    Private Sub optSaida_Click(ByRef Index As Short)

        Try
            Select Case Index
                Case OPT_IMPRESSORA
                    fraArquivo.Enabled = False
                    fraImpressora.Caption = "Enviar para a impressora"
                    cboImpressora.HelpContextID = 990190011
                    ' Case-insensitive, so "Rel.PDF" becomes "Rel.xls".
                    mskNmArquivo.Text = Replace(mskNmArquivo.Text, ".pdf", ".xls", , , CompareMethod.Text)
                    chkImpressoraVirtual.Enabled = glbImpressaoPorPagina
                    chkVisualiza.Enabled = False
                    chkGeracaoAlternativa.Enabled = False
                Case Else
                    fraArquivo.Enabled = glbCaminhoPlanilha = ""
                    fraImpressora.Caption = "Gerar no formato da impressora"
                    cboImpressora.HelpContextID = 990190010
                    chkImpressoraVirtual.Enabled = False
                    If Index = 3 Then
                        mskNmArquivo.Text = Replace(mskNmArquivo.Text, ".xls", ".pdf", , , CompareMethod.Text)
                        chkVisualiza.Enabled = True
                        chkGeracaoAlternativa.Enabled = False
                    Else
                        mskNmArquivo.Text = Replace(mskNmArquivo.Text, ".pdf", ".xls", , , CompareMethod.Text)
                        chkVisualiza.Enabled = False
                        chkGeracaoAlternativa.Enabled = True
                    End If
            End Select
            chkPublicaTB.Enabled = Index <> OPT_IMPRESSORA
            If Not chkPublicaTB.Enabled Then chkPublicaTB.Value = 0
            ' GD publishing stays checked only for PDF output (index 3), and only if it was
            ' already enabled and checked.
            chkPublicaGD.Checked = Index = 3 AndAlso chkPublicaGD.Enabled AndAlso chkPublicaGD.Checked
            cmdAssinantes.Enabled = chkPublicaGD.Checked
        Catch ex As Exception
            If supTrataErro(Err, "") <> 0 Then Stop
        End Try
    End Sub
    Private Function zzzIntegradoGD() As Boolean
        Dim lcfIntegradoGD As New clsGestaoDocumentos
        ' True only when document management reports integration, its Provedor is 2 and the report
        ' parameters are set with inIntegradoGD on.
        Return lcfIntegradoGD.Integrado AndAlso lcfIntegradoGD.Provedor = 2 AndAlso glfParametrosRelatorio IsNot Nothing AndAlso glfParametrosRelatorio.inIntegradoGD
    End Function
End Class
