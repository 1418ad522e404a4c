' Shows a modal dialog that collects the output settings for one report run. The caller assigns
' ParametrosRelatorio, calls MostraJanela and gets back a parameter string once the form unloads.
' cmdOK leaves the other choices in shared globals (glbNomeArquivoDisco, glbFontName,
' glbOrientacao, glbImprimeRelatorioPCL) and, for PDF output, replaces Impressora with a
' clsImpressoraPDF object. Printer and paper-size choices are pushed to Impressora as soon as the
' combos are clicked, not only on confirmation. A second panel stores in the Impressora table
' which of this computer's printers use PCL; that flag disables duplex and file output.
' Cancelling, or most failures while Tag is "#DIRETO#", set glbSaltouPagina to 99 and unload
' before glbNomeArquivoDisco is built.
Option Strict Off
Option Explicit On

Imports System.IO
Imports PrilaLio
Imports VBLibrary

<VBLibrary.VB6Object("dorsaBex.frmConfiguracoesRelatorio")> _
Partial Public Class frmConfiguracoesRelatorio

   ''' <summary>
   ''' Indexes into the optSaida control array, and the values optSaida_Click receives as Index.
   ''' </summary>
   Private Const OPT_IMPRESSORA As Short = 1
   Private Const OPT_ARQUIVO As Short = 2
   Private Const OPT_PDF As Short = 3

   ''' <summary>
   ''' Subscriber container; MostraJanela stores the caller's object here, so subscribers loaded or
   ''' edited through this form are in the same object the caller holds.
   ''' </summary>
   Private glfAssinantes As clsContainer
   Private glfSalvaCursor As Short
   ''' <summary>
   ''' Value returned by MostraJanela; reset to empty on each call and filled only by cmdOK when the
   ''' PUBLICA_TB option is checked.
   ''' </summary>
   Private glfParametros As String = ""
   Private glfParametrosRelatorio As clsParametrosRelatorio
   ''' <summary>
   ''' Parallel to the cboTamanhoPapel items: entry i describes list item i, as added by
   ''' zzzAdicionaTamanhoPapel; index 0 is treated everywhere as "no specific size" and is never
   ''' applied to the printer.
   ''' </summary>
   Private glfTamanhosPapel() As tyfTamanhoPapel

   Public optSaida As VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)
   Public lblMargem As VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)

   ''' <summary>
   ''' Paper size code with its width and height in twips; both stay 0 when zzzAdicionaTamanhoPapel
   ''' is given no scale.
   ''' </summary>
   Friend Structure tyfTamanhoPapel
      Dim Tamanho As VBRUN.PrinterObjectConstants
      Dim Largura As Integer
      Dim Altura As Integer
   End Structure

   <System.Diagnostics.DebuggerNonUserCode()> _
   Public Sub New()
      InitializeComponents()
      AddHandler MyBase.Load, AddressOf Form_Load
   End Sub

   <System.Diagnostics.DebuggerNonUserCode()> _
   Protected Overrides Sub InitializeComponents()
      MyBase.ObjectIsInitializing = True
      InitializeComponent()
      optSaida = New VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)(New PrilaLio.SUOptionButton() {optSaida_003, optSaida_002, optSaida_001})
      lblMargem = New VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)(New PrilaLio.SULabel() {lblMargem_002, lblMargem_003})
      MyBase.ObjectIsInitializing = False
   End Sub

   ''' <summary>
   ''' Set this before MostraJanela: that method reads cdRelatorio when no subscribers are passed,
   ''' zzzIntegradoGD reads inIntegradoGD, and cmdOK writes inIntegradoGD back.
   ''' </summary>
   Friend Property ParametrosRelatorio() As clsParametrosRelatorio
      Get
         Return glfParametrosRelatorio
      End Get
      Set(ByVal Value As clsParametrosRelatorio)
         glfParametrosRelatorio = Value
      End Set
   End Property


   ''' <summary>
   ''' Configures the optional publication controls, shows the form modally and returns
   ''' glfParametros, which is empty unless cmdOK added PUBLICA_TB.
   ''' </summary>
   Friend Function MostraJanela(ByVal parParametros As String, parAssinantes As clsContainer) As String

      ' Se possui assinantes
      Dim lfPossuiAssinantes As Boolean = (parAssinantes.Count > 0)

      glfParametros = ""
      glfAssinantes = parAssinantes

      ' The TB publication checkbox appears only when the caller's parameters contain the
      ' PUBLICA_TB tag and a TB connection string exists.
      chkPublicaTB.Visible = InStr(parParametros, "<PUBLICA_TB|") <> 0 AndAlso
                             supRetornaConexaoSistema("TB") <> ""
      chkPublicaGD.Enabled = zzzIntegradoGD()

      ' The subscriber button is shown only when the caller passed an empty container; in that
      ' case the container is filled from the report code and the same object is used later by
      ' cmdAssinantes and cmdOK.
      cmdAssinantes.Visible = Not lfPossuiAssinantes
      If Not lfPossuiAssinantes Then
         ' Ao informar o codigo do relatório ira realizar a consulta e montara o Assinantes
         xxxConsulta_Usuario_IJ_SU_Assinante(glfParametrosRelatorio.cdRelatorio, glfAssinantes)
      End If

      ' Blocks until cmdOK or cmdCancela unloads the form, so glfParametros has its final value
      ' when it is returned.
      Show(VBRUN.FormShowConstants.vbModal)

      Return glfParametros

   End Function

   ''' <summary>
   ''' Makes the chosen printer the default and reapplies the selected paper size to it, then
   ''' enables duplex options only for printer output on a printer not marked as PCL.
   ''' </summary>
   Private Sub cboImpressora_Click() Handles cboImpressora.Click
      On Error GoTo erro

      Dim habilitaFrenteVerso As Boolean

      ' While Tag still holds "#FORM_LOAD#", the default printer is changed only if printer output
      ' is selected; after load it changes on every click.
      If optSaida(OPT_IMPRESSORA).Value Or cboImpressora.Tag <> "#FORM_LOAD#" Then

         ' Se setou a impressora como padrão e, em seguida, o Tamanho do Papel, para gerar corretamente o arquivo
         'as linhas abaixo não podem ser executadas. Caso haja problema em alguma impressora seja necessário renomear o formato
         'de pagina na impressora.

         Impressora.SetDefaultPrinterByName(cboImpressora.List(cboImpressora.ListIndex))

         ' Errors are ignored here because a printer can reject a paper size; the result is
         ' checked by reading the value back instead.
         If cboTamanhoPapel.ListIndex <> 0 Then
            On Error Resume Next
            Impressora.PaperSize = cboTamanhoPapel.ItemData(cboTamanhoPapel.ListIndex)
            If Impressora.PaperSize <> cboTamanhoPapel.ItemData(cboTamanhoPapel.ListIndex) Then

               ' When the size code is not accepted, the stored twip dimensions are tried as a
               ' custom size.
               Impressora.Width = glfTamanhosPapel(cboTamanhoPapel.ListIndex).Largura
               Impressora.Height = glfTamanhosPapel(cboTamanhoPapel.ListIndex).Altura

               ' A 15-twip tolerance absorbs rounding; for example, asking for 11906 twips and
               ' reading back 11880 differs by 26, so the combo falls back to item 0.
               If (VB6Methods.Abs6(Impressora.Width - glfTamanhosPapel(cboTamanhoPapel.ListIndex).Largura) > 15) Or _
                  (VB6Methods.Abs6(Impressora.Height - glfTamanhosPapel(cboTamanhoPapel.ListIndex).Altura) > 15) Then
                  cboTamanhoPapel.ListIndex = 0
               End If

            End If
            On Error GoTo erro
         End If
      End If

      ' habilitaFrenteVerso keeps its default False for file and PDF output, so duplex controls
      ' are always disabled there.
      If optSaida(OPT_IMPRESSORA).Value Then
         If cmdCompatibilidadePCL.Enabled Then
            habilitaFrenteVerso = Not zzzImpressoraPCL(cboImpressora.Text)
         Else
            habilitaFrenteVerso = True
         End If
      End If

      fraOpcoesImpressao.Enabled = habilitaFrenteVerso
      cboOpcoesImpressao.Enabled = habilitaFrenteVerso

      Exit Sub

erro:
   If supTrataErro(Err, "") Then Stop
   End Sub

   ''' <summary>
   ''' ItemData works as an "already applied" flag: the active option holds -1 and the other holds
   ''' 0, and only a click on an entry whose flag is 0 changes Impressora.Duplex.
   ''' </summary>
   Private Sub cboOpcoesImpressao_Click() Handles cboOpcoesImpressao.Click
      On Error Resume Next

      If cboOpcoesImpressao.ItemData(cboOpcoesImpressao.ListIndex) = 0 Then

         ' Choosing simplex: item 0 becomes -1 and the Not below sets item 1 to 0, so a later
         ' click on item 1 applies duplex again.
         If cboOpcoesImpressao.ListIndex = 0 Then
            Impressora.Duplex = VBRUN.PrinterObjectConstants.vbPRDPSimplex
            cboOpcoesImpressao.ItemData(0) = -1
         ElseIf cboOpcoesImpressao.ListIndex = 1 Then
            Impressora.Duplex = VBRUN.PrinterObjectConstants.vbPRDPHorizontal
            ' A duplex failure moves the selection back to item 0; item 0 still holds -1 from
            ' simplex, so that click changes nothing further.
            If Err.Number Then
               supSMsgBox("A impressora não possui a capacidade de imprimir no verso.", vbExclamation)
               cboOpcoesImpressao.ListIndex = 0
            Else
               cboOpcoesImpressao.ItemData(0) = 0
            End If
         End If

         ' Not -1 is 0 and Not 0 is -1, which keeps the two flags opposite.
         cboOpcoesImpressao.ItemData(1) = Not (cboOpcoesImpressao.ItemData(0))

      End If

   End Sub

   Private Sub cboTamanhoPapel_Click() Handles cboTamanhoPapel.Click

      ' ConfiguraTamanhoPapel sets this Tag while it changes ListIndex, so the size it already
      ' applied is not applied a second time.
      If cboTamanhoPapel.Tag <> "#CONFIGURANDO#" Then zzzSelecionaTamanhoPapel()

   End Sub

   Private Sub chkPublicaGD_Click() Handles chkPublicaGD.Click

      cmdAssinantes.Enabled = chkPublicaGD.Checked
      ' Publishing through GD needs PDF output, so checking the box selects the PDF option.
      If chkPublicaGD.Checked Then optSaida(OPT_PDF).Value = True

   End Sub

   Private Sub cmdAssinantes_Click() Handles cmdAssinantes.Click

      clrAssinantesGD.MostraJanela(glfParametrosRelatorio.cdRelatorio, glfAssinantes)

   End Sub

   Private Sub cmdCancela_Click() Handles cmdCancela.Click
      Try

         ' Uses the same value as the Saida path in cmdOK, so the caller sees a cancelled run
         ' either way.
         glbSaltouPagina = 99
         VB6Methods.Unload6(Me)
         Exit Sub

      Catch ex As Exception

         If supTrataErro(Err, "") Then Stop

      End Try
   End Sub

   Private Sub cmdCancelaPCL_Click() Handles cmdCancelaPCL.Click
      Try

         ' Returns from the PCL panel to the main settings panel without saving the list.
         picConfiguracao.Visible = True
         picCompatibilidade.Visible = False

      Catch ex As Exception

         If supTrataErro(Err, "") Then Stop

      End Try
   End Sub

   ''' <summary>
   ''' Opens the PCL panel: lists every printer in cboImpressora and pre-selects those stored as PCL
   ''' for this computer.
   ''' </summary>
   Private Sub cmdCompatibilidadePCL_Click() Handles cmdCompatibilidadePCL.Click
      Dim rs As clsContainer = New clsContainer
      Dim iContador As Short
      Try

         lstImpressora.Clear()
         For iContador = 0 To cboImpressora.ListCount - 1
            lstImpressora.AddItem(cboImpressora.List(iContador), -1)
         Next iContador

         ' If the query fails, the panel is not shown, leaving the list filled but hidden.
         If Not xxxConsulta_Impressora(zzzNomeComputador(), True, rs) Then Exit Sub

         Do While Not rs.EOF
            For iContador = 0 To lstImpressora.ListCount - 1
               ' Names are compared without case; stored printers that no longer appear in the
               ' combo are ignored.
               If StrComp(lstImpressora.List(iContador), rs.FieldByName("nmImpressora").AsString, CompareMethod.Text) = 0 Then
                  lstImpressora.Selected(iContador) = True
                  Exit For
               End If
            Next iContador
            rs.MoveNext()
         Loop

         picCompatibilidade.Visible = True
         picConfiguracao.Visible = False

         supVoltaCampo(lstImpressora)

         ' If the current printer is among the selected ones, duplex is disabled right away.
         For iContador = 0 To lstImpressora.ListCount - 1
            If lstImpressora.Selected(iContador) Then
               If lstImpressora.List(iContador) = cboImpressora.Text Then
                  fraOpcoesImpressao.Enabled = False
                  cboOpcoesImpressao.Enabled = False
                  Exit For
               End If
            End If
         Next iContador

         Exit Sub

      Catch ex As Exception

         If supTrataErro(Err, "") Then Stop

      End Try
   End Sub

   ''' <summary>
   ''' Saves the PCL panel by replacing all of this computer's rows inside one transaction: delete,
   ''' then insert one row per listed printer with its selection as the PCL flag.
   ''' </summary>
   Private Sub cmdConfirmaPCL_Click() Handles cmdConfirmaPCL.Click
      Dim iContador As Short
      Dim nmComputador As String = ""
      Try

         nmComputador = zzzNomeComputador()

         supBeginTrans()

         ' Any failed statement rolls back, so the delete never persists without the inserts.
         If Not xxxApaga_Impressora(nmComputador) Then
            supRollback()
            Exit Sub
         End If

         For iContador = 0 To lstImpressora.ListCount - 1
            If Not xxxInsere_Impressora(nmComputador, lstImpressora.List(iContador), lstImpressora.Selected(iContador)) Then
               supRollback()
               Exit Sub
            End If
         Next iContador

         supCommitTrans()

         ' Reuses the cancel handler only to switch the panels back.
         cmdCancelaPCL_Click()

         ' Duplex is re-evaluated against the freshly saved PCL flags.
         Dim habilitaFrenteVerso As Boolean = Not zzzImpressoraPCL(cboImpressora.Text)
         fraOpcoesImpressao.Enabled = habilitaFrenteVerso
         cboOpcoesImpressao.Enabled = habilitaFrenteVerso

         Exit Sub

      Catch ex As Exception

         If supTrataErro(Err, "") Then Stop

      End Try

   End Sub

   ''' <summary>
   ''' Validates the chosen output, prepares Impressora (a named printer or a new PDF printer) and
   ''' publishes the settings through globals before unloading. While Tag is "#DIRETO#", the form
   ''' runs without a user, so a validation failure jumps to Saida and cancels instead of waiting
   ''' for a correction.
   ''' </summary>
   Private Sub cmdOK_Click() Handles cmdOK.Click
      Dim oNomeCompletoDoArquivo As FileInfo
      Dim parImpressoraPDF As clsImpressoraPDF
      Dim iAlturaDoPapel As Integer
      Dim iLarguraDoPapel As Integer

      On Error GoTo erro

      If supDataAtualExpirada() Then Exit Sub

      If optSaida(OPT_ARQUIVO).Value Or optSaida(OPT_PDF).Value Then

         If Trim(mskNmArquivo.Text) = "" Then
            supSMsgBox("Nome do arquivo de saída não informado.", vbExclamation)
            If Me.Tag = "#DIRETO#" Then
               GoTo Saida
            Else
               mskNmArquivo.SetFocus()
               Exit Sub
            End If
         End If

         ' zzzTryNewFileInfo has already shown a message when it returns Nothing.
         oNomeCompletoDoArquivo = zzzTryNewFileInfo(mskNmArquivo.Text)
         If oNomeCompletoDoArquivo Is Nothing Then
            If Me.Tag = "#DIRETO#" Then
               GoTo Saida
            Else
               Exit Sub
            End If
         End If

      End If

      ' In direct mode with no printer chosen, control skips the Else block and reaches Saida,
      ' which cancels the run.
      If Not supCampoPreenchido(cboImpressora) Then
         If Me.Tag = "#DIRETO#" Then
            'Prossegue
         Else
            Exit Sub
         End If
      Else
         If chkPublicaGD.Checked Then
            If glfAssinantes Is Nothing OrElse glfAssinantes.Count = 0 Then
               supSMsgBox("Não há assinantes selecionados para envio para assinatura eletrônica.", vbExclamation)
               If Me.Tag = "#DIRETO#" Then
                  GoTo Saida
               Else
                  Exit Sub
               End If
            End If
         End If

         ' glbImprimeRelatorioPCL is True only when PCL checking is enabled, the printer is marked
         ' PCL and output goes to the printer; file or PDF output on such a printer is refused.
         If cmdCompatibilidadePCL.Enabled Then
            If zzzImpressoraPCL(cboImpressora.Text) Then
               If optSaida(OPT_ARQUIVO).Value Or optSaida(OPT_PDF).Value Then
                  supSMsgBox("Esse relatório foi configurado para ser impresso utilizando a linguagem PCL. O aplicativo não permitirá a impressão desse relatório diretamente para arquivo.", vbExclamation)
                  optSaida(OPT_IMPRESSORA).Value = True
                  supVoltaCampo(optSaida(OPT_IMPRESSORA))
                  If Me.Tag = "#DIRETO#" Then
                     GoTo Saida
                  Else
                     Exit Sub
                  End If
               Else
                  glbImprimeRelatorioPCL = True
               End If
            Else
               glbImprimeRelatorioPCL = False
            End If
         Else
            glbImprimeRelatorioPCL = False
         End If

         ' Closes any pending document on the current Impressora before it is reconfigured or
         ' replaced.
         Impressora.EndDoc()

         If optSaida(OPT_PDF).Value Then

            ' The extension is appended rather than replaced; "saida" becomes "saida.PDF", and
            ' "saida.txt" becomes "saida.txt.PDF".
            If Not modGenericas.supTextoIguais(oNomeCompletoDoArquivo.Extension, ".PDF") Then
               mskNmArquivo.Text &= ".PDF"
            End If

            ' Rebuilt because the text may have changed, so the directory and existence checks see
            ' the final name.
            oNomeCompletoDoArquivo = zzzTryNewFileInfo(mskNmArquivo.Text)

            If Not oNomeCompletoDoArquivo.Directory.Exists Then
               supSMsgBox("Não foi possível localizar o diretório/pasta informado. Verifique se o mesmo existe ou se você tem as permissões necessárias.", vbExclamation)
               If Me.Tag = "#DIRETO#" Then
                  GoTo Saida
               Else
                  Exit Sub
               End If
            End If

            ' False means the user kept the existing file or it could not be deleted.
            If Not zzzVerificaArquivoExistente(oNomeCompletoDoArquivo.FullName) Then
               If Me.Tag = "#DIRETO#" Then
                  GoTo Saida
               Else
                  Exit Sub
               End If
            End If

            parImpressoraPDF = New clsImpressoraPDF()

            If Not zzzAtribuirNomeArquivoPDF(parImpressoraPDF, oNomeCompletoDoArquivo.FullName) Then
               If Me.Tag = "#DIRETO#" Then
                  GoTo Saida
               Else
                  Exit Sub
               End If
            End If

            parImpressoraPDF.Titulo = glfParametrosRelatorio.nmRelatorio
            parImpressoraPDF.AssinaDocumento = (glfParametrosRelatorio.inUtilizaAssinatura <> 0)
            parImpressoraPDF.AbrirAposGerarPDF = chkVisualiza.Value
            parImpressoraPDF.PDFA = (chkPDFA.Enabled And chkPDFA.Value = VBRUN.CheckBoxConstants.vbChecked)

            parImpressoraPDF.Inicializa()

            ' From here on Impressora is the PDF object, so the attributes and paper size below
            ' are applied to it.
            Impressora = parImpressoraPDF

         Else

            Impressora.SetDefaultPrinterByName(cboImpressora.List(cboImpressora.ListIndex))

         End If

         ' Each pending attribute is applied only if set, and a printer that rejects one does not
         ' stop the rest.
         On Error Resume Next

         With glbDefinicaoAtributosImpressora
            If Not VB6VariantMethods.IsEmpty6(.nrOrientacao) Then Impressora.Orientation = .nrOrientacao
            If Not VB6VariantMethods.IsEmpty6(.nrCores) Then Impressora.ColorMode = .nrCores
            If Not VB6VariantMethods.IsEmpty6(.nrCopias) Then Impressora.Copies = .nrCopias
            ' Setting one dimension can change the other, so the width is saved and restored
            ' around the height change; the next block does the same for the height.
            If Not VB6VariantMethods.IsEmpty6(.nrAlturaPapel) Then
               iLarguraDoPapel = Impressora.Width
               Impressora.Height = .nrAlturaPapel
               Impressora.Width = iLarguraDoPapel
            End If
            If Not VB6VariantMethods.IsEmpty6(.nrComprimentoPapel) Then
               iAlturaDoPapel = Impressora.Height
               Impressora.Width = .nrComprimentoPapel
               Impressora.Height = iAlturaDoPapel
            End If
            If Not VB6VariantMethods.IsEmpty6(.nrTipoPapel) Then Impressora.PaperSize = .nrTipoPapel
            If Not VB6VariantMethods.IsEmpty6(.nrOrigemPapel) Then Impressora.PaperBin = .nrOrigemPapel
         End With

         ' Runs after nrTipoPapel, so a size chosen in the combo wins over the pending attribute.
         zzzSelecionaTamanhoPapel()

         On Error GoTo erro

         ' Pending attributes are cleared so they affect only this run.
         With glbDefinicaoAtributosImpressora
            .nrAlturaPapel = VB6VariantMethods.Empty6
            .nrComprimentoPapel = VB6VariantMethods.Empty6
            .nrCopias = VB6VariantMethods.Empty6
            .nrCores = VB6VariantMethods.Empty6
            .nrOrientacao = VB6VariantMethods.Empty6
            .nrOrigemPapel = VB6VariantMethods.Empty6
            .nrTipoPapel = VB6VariantMethods.Empty6
         End With


         ' File output: the path is validated, then opened in Append mode and closed at once,
         ' which creates the file and proves it can be written.
         If optSaida(OPT_ARQUIVO).Value Then
            On Error Resume Next
            If Not oNomeCompletoDoArquivo.Directory.Exists Then
               supSMsgBox("Não foi possível localizar o diretório/pasta informado. Verifique se o mesmo existe ou se você tem as permissões necessárias.", vbExclamation)
               If Me.Tag = "#DIRETO#" Then
                  GoTo Saida
               Else
                  Exit Sub
               End If
            End If
            If Not zzzVerificaArquivoExistente(oNomeCompletoDoArquivo.FullName) Then
               If Me.Tag = "#DIRETO#" Then
                  GoTo Saida
               Else
                  Exit Sub
               End If
            End If
            Dim iArquivo As Short = VB6FileMethods.FreeFile6(0)
            VB6FileMethods.FileOpen6(iArquivo, oNomeCompletoDoArquivo.FullName, OpenMode.Append, OpenAccess.Default, OpenShare.Default, -1)
            ' Resume Next is still active, so the open failure is detected through Err.
            If Err.Number Then
               iArquivo = 0
               supSMsgBox("Erro na criação do arquivo de saída.", vbExclamation)
               If Me.Tag = "#DIRETO#" Then
                  GoTo Saida
               Else
                  Exit Sub
               End If
            End If
            VB6FileMethods.FileClose6(New Integer() {iArquivo})
         End If

         Dim sNomeDoArquivoDeSaida As String

         ' Only file and PDF output assign oNomeCompletoDoArquivo, so printer output yields an
         ' empty name.
         If oNomeCompletoDoArquivo Is Nothing Then
            sNomeDoArquivoDeSaida = ""
         Else
            sNomeDoArquivoDeSaida = oNomeCompletoDoArquivo.FullName
         End If

         If optSaida(OPT_ARQUIVO).Value Then
            ' Packs flags into one string: with view on, accents off, background on, copies "3"
            ' and path C:\R\x.rel the result is "ASNS03C:\R\x.rel".
            glbNomeArquivoDisco = "A" & _
                  If(chkVisualiza.Value, "S", "N") & _
                  If(chkAcentuacao.Value, "S", "N") & _
                  If(chkImprimePanoFundo.Value, "S", "N") & _
                  VB6Methods.Format6(mskNrCopias.Text, "00", 0, 0) & _
                  sNomeDoArquivoDeSaida
         Else
            ' Printer and PDF output use the "IN" prefix without the view flag; accents on,
            ' background off and copies "1" give "INSN01" plus the path, which is empty for the
            ' printer.
            glbNomeArquivoDisco = "IN" & _
                  If(chkAcentuacao.Value, "S", "N") & _
                  If(chkImprimePanoFundo.Value, "S", "N") & _
                  VB6Methods.Format6(mskNrCopias.Text, "00", 0, 0) & _
                  sNomeDoArquivoDeSaida
         End If

         ' If neither orientation option is checked, glbOrientacao keeps its previous value.
         If optImprimePaisagem.Value Then
            glbOrientacao = enuOrientacao.suPaisagem
         ElseIf optImprimeRetrato.Value Then
            glbOrientacao = enuOrientacao.suRetrato
         End If

         ' Packs top margin, left margin (two digits each) and device name; margins "5" and "12"
         ' give "0512" followed by Impressora.DeviceName, and an empty margin becomes "00" through
         ' Val.
         glbFontName = ""
         glbFontName = glbFontName & VB6Methods.Format6(Val(msknrMargemSuperior.Text), "00", 0, 0)
         glbFontName = glbFontName & VB6Methods.Format6(Val(msknrMargemEsquerda.Text), "00", 0, 0)
         glbFontName = glbFontName & Impressora.DeviceName

         ' The TB checkbox is enabled only for PDF output, so PUBLICA_TB is never sent for the
         ' other modes.
         If chkPublicaTB.Enabled And chkPublicaTB.Value = 1 Then
            glfParametros = supGravaParametro("", "PUBLICA_TB", "SIM")
         End If

         glfParametrosRelatorio.inIntegradoGD = chkPublicaGD.Checked

         VB6Methods.Unload6(frmCancelaRelatorio)

         VB6Methods.Unload6(Me)

         Exit Sub

      End If

      'UPGRADE_NOTE: (7001) O rótulo a seguir é requerido pela instrução Resume ou On Error. Foi designado um rótulo com o nome "Saida".
Saida:
      ' Shared exit for cancelled runs; it does not build glbNomeArquivoDisco.
      glbSaltouPagina = 99
      VB6Methods.Unload6(Me)
      Exit Sub

erro:
   If supTrataErro(Err, "") Then Stop
   End Sub

   ''' <summary>
   ''' Selects the first paper entry whose code matches and that zzzSelecionaTamanhoPapelImpressora
   ''' reports as applied; zero or no accepted match leaves the combo unchanged.
   ''' </summary>
   Friend Sub ConfiguraTamanhoPapel(ByVal parTamanhoPapel As Short)
      Dim iContador As Short
      If parTamanhoPapel = 0 Then Exit Sub

      ' Suppresses cboTamanhoPapel_Click while ListIndex changes, because the size has already
      ' been applied here.
      cboTamanhoPapel.Tag = "#CONFIGURANDO#"
      For iContador = 1 To VB6ArrayMethods.UBound6(glfTamanhosPapel, 1)
         If glfTamanhosPapel(iContador).Tamanho = parTamanhoPapel Then
            If zzzSelecionaTamanhoPapelImpressora(glfTamanhosPapel(iContador)) Then
               cboTamanhoPapel.ListIndex = iContador
               Exit For
            End If
         End If
      Next iContador
      cboTamanhoPapel.Tag = ""

   End Sub

   Private Sub Form_Activate() Handles MyBase.Activate

      ' Alteração na gravação do nome do relatório em disco, para permitir cópia simultânea para usuários da mesma unidade
      ' Se o caracter delimitador da gravação @@@ for encontrado no nome do arquivo, ele será substituído pelo código do usuário

      Try
         ' Replaces the first "@@@" with the user code in three digits; "rel@@@.pdf" for user 7
         ' becomes "rel" & "007" & Right(text, 10 - 4 - 2), that is "rel007.pdf".
         If InStr(mskNmArquivo.Text, "@@@", CompareMethod.Binary) > 0 Then
            mskNmArquivo.Text = Strings.Left(mskNmArquivo.Text, InStr(mskNmArquivo.Text, "@@@") - 1) _
                                   & VB6Methods.Format6(glbCdUsuario, "000", 0, 0) _
                                   & Strings.Right(mskNmArquivo.Text, VB6Methods.Len6(mskNmArquivo.Text) - InStr(mskNmArquivo.Text, "@@@") - 2)
         End If
      Catch ex As Exception
         If supTrataErro(Err, "") Then Stop
      End Try
   End Sub

   Private Sub Form_Unload(ByRef Cancel As Short) Handles MyBase.Unload
      ' Restores the mouse pointer saved in glfSalvaCursor, whichever path unloads the form.
      supMousePointer(CType(glfSalvaCursor, VBRUN.MousePointerConstants))
   End Sub

   ''' <summary>
   ''' Opens a save dialog filtered by output type and copies the chosen path into mskNmArquivo.
   ''' </summary>
   Private Sub msknmArquivo_ButtonClick() Handles mskNmArquivo.ButtonClick
      On Error GoTo erro

      With dlgNomeArquivo
         ' With CancelError set, cancelling the dialog raises an error instead of returning an
         ' empty name.
         .CancelError = True
         .DialogTitle = "Nome do arquivo a ser gerado"
         If optSaida(OPT_ARQUIVO).Value Then
            .Filter = "Arquivos de relatório (*.rel)|*.rel|Todos os arquivos (*.*)|*.*"
         Else
            .Filter = "PDF (*.pdf)|*.pdf|Todos os arquivos (*.*)|*.*"
         End If
         .Flags = 2048
         .InitDir = modGenericas.glbObjetoApp.Path
      End With

      On Error Resume Next
      dlgNomeArquivo.ShowSave()
      ' Error 32755 is passed over silently, leaving the field unchanged; any other error goes to
      ' the handler.
      If Err.Number = 0 Then
         mskNmArquivo.Text = dlgNomeArquivo.FileName
      ElseIf Err.Number <> 32755 Then
         GoTo erro
      End If
      Err.Number = 0
      On Error GoTo erro

      Exit Sub
erro:
   If supTrataErro(Err, "") Then Stop
   End Sub

   Private Sub msknrCopias_LostFocus() Handles mskNrCopias.LostFocus

      Try

         ' Empty copy and margin fields get defaults on leaving them, so the Format6 and Val calls
         ' in cmdOK receive a number.
         If Trim(mskNrCopias.Text) = "" Then mskNrCopias.Text = "1"

      Catch ex As Exception
         If supTrataErro(Err, "") Then Stop
      End Try
   End Sub

   Private Sub msknrMargemEsquerda_LostFocus() Handles msknrMargemEsquerda.LostFocus

      Try
         If Trim(msknrMargemEsquerda.Text) = "" Then msknrMargemEsquerda.Text = "0"

      Catch ex As Exception
         If supTrataErro(Err, "") Then Stop
      End Try
   End Sub

   Private Sub msknrMargemSuperior_LostFocus() Handles msknrMargemSuperior.LostFocus

      Try

         If Trim(msknrMargemSuperior.Text) = "" Then msknrMargemSuperior.Text = "0"

      Catch ex As Exception
         If supTrataErro(Err, "") Then Stop
      End Try
   End Sub

   ''' <summary>
   ''' Adapts the form to the chosen output mode. Only printer mode sets the default printer and can
   ''' enable duplex; file and PDF modes leave habilitaFrenteVerso False.
   ''' </summary>
   Private Sub optSaida_Click(ByRef Index As Short)
      Dim habilitaFrenteVerso As Boolean
      Try

         Select Case Index
            Case OPT_IMPRESSORA
               fraImpressora.Caption = "Enviar para a impressora:"
               cboImpressora.HelpContextID = 990190011
               mskNrCopias.Enabled = True
               fraArquivo.Enabled = False
               mskNmArquivo.Enabled = False
               chkVisualiza.Enabled = False
               chkVisualiza.Value = 0
               chkPDFA.Enabled = False

               Impressora.SetDefaultPrinterByName(cboImpressora.List(cboImpressora.ListIndex))
               If cmdCompatibilidadePCL.Enabled Then
                  habilitaFrenteVerso = Not zzzImpressoraPCL(cboImpressora.Text)
               Else
                  habilitaFrenteVerso = True
               End If


            Case OPT_ARQUIVO
               fraImpressora.Caption = "Gerar no formato da impressora:"
               cboImpressora.HelpContextID = 990190010
               mskNrCopias.Enabled = False
               fraArquivo.Enabled = True
               mskNmArquivo.Enabled = True
               ' Switching modes swaps the extension anywhere in the text, ignoring case: "x.PDF"
               ' becomes "x.rel" here, and the PDF case does the reverse.
               mskNmArquivo.Text = Replace(mskNmArquivo.Text, ".pdf", ".rel", , , vbTextCompare)
               chkVisualiza.Enabled = True
               chkVisualiza.Value = 1
               chkPDFA.Enabled = False

            Case OPT_PDF
               fraImpressora.Caption = "Gerar no formato da impressora:"
               cboImpressora.HelpContextID = 990190010
               mskNrCopias.Enabled = False
               fraArquivo.Enabled = True
               mskNmArquivo.Enabled = True
               mskNmArquivo.Text = Replace(mskNmArquivo.Text, ".rel", ".pdf", , , vbTextCompare)
               chkVisualiza.Enabled = True
               chkVisualiza.Value = 1
               chkPDFA.Enabled = True
         End Select

         ' TB publication and GD publication stay available only in PDF mode; leaving PDF clears
         ' both, and GD stays checked only if it was checked and enabled.
         chkPublicaTB.Enabled = (Index = OPT_PDF)
         If Not chkPublicaTB.Enabled Then chkPublicaTB.Value = 0
         chkPublicaGD.Checked = (Index = OPT_PDF) AndAlso chkPublicaGD.Enabled AndAlso chkPublicaGD.Checked
         cmdAssinantes.Enabled = chkPublicaGD.Checked

         fraOpcoesImpressao.Enabled = habilitaFrenteVerso
         cboOpcoesImpressao.Enabled = habilitaFrenteVerso

      Catch ex As Exception
         If supTrataErro(Err, "") Then Stop
      End Try

   End Sub

   ' Apaga as impressoras relacionadas a um determinado computador
   Friend Function xxxApaga_Impressora(ByVal parnmComputador As String) As Boolean

      ' Apostrophes in the name are doubled so it can sit inside the quoted SQL literal.
      Return supExecutaSQL("DELETE FROM Impressora" &
                           " WHERE nmComputador = '" & supDuplicaApostrofo(parnmComputador) & "'", 512, Nothing)

   End Function

   ' Consulta as impressoras de um determinado computador
	Friend Function xxxConsulta_Impressora(ByVal parnmComputador As String, ByVal parinPCL As Boolean, ByVal parRetorno As clsContainer) As Boolean

      Dim sSQL As String = ""
      sSQL = "SELECT nmImpressora"
      sSQL = sSQL & " FROM Impressora"
      sSQL = sSQL & " WHERE nmComputador = '" & supDuplicaApostrofo(parnmComputador) & "'"
      ' CInt turns True into -1 and False into 0, matching how xxxInsere_Impressora stores the
      ' flag.
      sSQL = sSQL & " AND inPCL = " & CInt(parinPCL)

      Return parRetorno.LoadFromSQL(sSQL, Nothing, 512, False)

   End Function

   ' Verifica se impressora já existe
   Friend Function xxxExiste_Impressora(ByVal parnmComputador As String, ByVal parnmImpressora As String, _
                                        ByVal parinPCL As Boolean) As Boolean

      ' True when this computer has a row for the printer with the given PCL flag.
      Return supExisteSQL("SELECT nmImpressora" &
                          " FROM Impressora" &
                          " WHERE nmComputador = '" & supDuplicaApostrofo(parnmComputador) & "'" &
                          " AND nmImpressora = '" & supDuplicaApostrofo(parnmImpressora) & "'" &
                          " AND inPCL = " & CInt(parinPCL), 512, Nothing)

   End Function

   ' Verifica se o parametro geral já existe
   Friend Function xxxExiste_ParametrosRelatorioPCL(ByVal parcdRelatorio As Short) As Boolean

      ' True when any ParametrosRelatorioPCL row exists for the report code.
      Return supExisteSQL("SELECT nrSequencia" &
                          " FROM ParametrosRelatorioPCL" &
                          " WHERE cdRelatorio = " & parcdRelatorio, 512, Nothing)

   End Function

   ' Insere uma impressora no banco
   Friend Function xxxInsere_Impressora(ByVal parnmComputador As String, ByVal parnmImpressora As String, _
                                        ByVal parinPCL As Boolean) As Boolean

      Return supExecutaSQL("INSERT INTO Impressora (nmComputador, nmImpressora, inPCL)" &
                           " VALUES ('" & supDuplicaApostrofo(parnmComputador) & "'" &
                           " , '" & supDuplicaApostrofo(parnmImpressora) & "'" &
                           " , " & CInt(parinPCL) & " )", 512, Nothing)

   End Function

   ''' <summary>
   ''' Appends a paper option to the combo and grows glfTamanhosPapel to the new item's index,
   ''' keeping both in step. Dimensions are converted to twips only when a scale is given; 210 by
   ''' 297 in millimetres becomes about 11906 by 16838 twips.
   ''' </summary>
   Private Sub zzzAdicionaTamanhoPapel(ByVal parNome As String, ByVal parTamanho As VBRUN.PrinterObjectConstants,
                                       Optional ByVal parLargura As Single = 0, Optional ByVal parAltura As Single = 0,
                                       Optional ByVal parEscala As VBRUN.ScaleModeConstants = 0)

      cboTamanhoPapel.AddItem(parNome, -1)
      cboTamanhoPapel.ItemData(cboTamanhoPapel.NewIndex) = parTamanho

      ReDim Preserve glfTamanhosPapel(cboTamanhoPapel.NewIndex)
      glfTamanhosPapel(cboTamanhoPapel.NewIndex).Tamanho = parTamanho

      If parEscala Then
         glfTamanhosPapel(cboTamanhoPapel.NewIndex).Largura = CInt(Impressora.ScaleX(parLargura, parEscala, VBRUN.ScaleModeConstants.vbTwips))
         glfTamanhosPapel(cboTamanhoPapel.NewIndex).Altura = CInt(Impressora.ScaleY(parAltura, parEscala, VBRUN.ScaleModeConstants.vbTwips))
      End If

   End Sub

   ''' <summary>
   ''' Returns False after showing a message when the PDF object rejects the path, so cmdOK can stop
   ''' before Inicializa; denied access gets its own message.
   ''' </summary>
   Private Function zzzAtribuirNomeArquivoPDF(ByVal parImpressoraPDF As clsImpressoraPDF, _
                                              ByVal parNomeCompletoArquivo As String) As Boolean
      Try
         parImpressoraPDF.Arquivo = parNomeCompletoArquivo

         Return True
      Catch ex As UnauthorizedAccessException
         supSMsgBox(String.Format("O acesso ao diretório/pasta ou arquivo '{0}' foi negado.", parNomeCompletoArquivo), vbExclamation)
         Return False
      Catch ex As Exception
         supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
         Return False
      End Try

   End Function

	'   Verifica se a impressora selecionada é PCL
	Private Function zzzImpressoraPCL(ByVal parnmImpressora As String) As Boolean

		' A printer counts as PCL when this computer has a row for it with the flag set.
		Return xxxExiste_Impressora(zzzNomeComputador(), parnmImpressora, True)

	End Function

   ''' <summary>
   ''' Widens the combo's drop-down to the widest item text, measured with the form's TextWidth and
   ''' converted from twips to pixels, but only when that text is wider than the combo.
   ''' </summary>
   Private Function zzzMudaLarguraListaCombo(ByVal parCombo As VB6ComboBox) As Object
      Dim iContador As Short
      Dim sngLarguraMaxima As Single
      Dim sngLarguraAtual As Single

      For iContador = 0 To parCombo.ListCount - 1
         sngLarguraAtual = TextWidth(parCombo.List(iContador))
         If sngLarguraAtual > sngLarguraMaxima Then sngLarguraMaxima = sngLarguraAtual
      Next iContador

      If sngLarguraMaxima > parCombo.Width Then
         parCombo.DropDownWidth = CInt(ScaleX(sngLarguraMaxima, VBRUN.ScaleModeConstants.vbTwips, VBRUN.ScaleModeConstants.vbPixels))
      End If
   End Function

   ''' <summary>
   ''' GD publication is possible only when document management is integrated, its provider is the
   ''' one this form expects and the current report is flagged as integrated in ParametrosRelatorio.
   ''' </summary>
   Private Function zzzIntegradoGD() As Boolean

      With New clsGestaoDocumentos
         Return .Integrado AndAlso
                .Provedor = eProvedorGestaoDocumentos.eDocsManager AndAlso
                glfParametrosRelatorio IsNot Nothing AndAlso
                glfParametrosRelatorio.inIntegradoGD
      End With

   End Function

   ''' <summary>
   ''' Reads the computer name into a 255-character buffer and keeps the text before the first
   ''' Chr(0) the API writes after the name.
   ''' </summary>
   Private Function zzzNomeComputador() As String

      ' Verifica nome do computador
      Dim sNomeMaquina As VB6FixedString = New VB6FixedString(255)

      Call GetComputerName(sNomeMaquina.Value, 255)

      zzzNomeComputador = Strings.Left(sNomeMaquina.Value, InStr(sNomeMaquina.Value, Chr(0)) - 1)

   End Function

   'Selecionar o tamanho do papel. senão ocorrerem problemas na hora de
   'gerar o relatório em PDF.
   Private Sub zzzSelecionaTamanhoPapel()

      ' Applies the selected paper size to the printer; on rejection, it warns, re-selects the
      ' printer to reset its settings and falls back to item 0, so no unsupported size stays
      ' selected.
      On Error Resume Next

      If cboTamanhoPapel.ListIndex <> 0 Then
         If Not zzzSelecionaTamanhoPapelImpressora(glfTamanhosPapel(cboTamanhoPapel.ListIndex)) Then

            supSMsgBox("A impressora não é compatível com o este tamanho de papel.", vbExclamation)

            Impressora.SetDefaultPrinterByName(cboImpressora.List(cboImpressora.ListIndex))
            cboTamanhoPapel.ListIndex = 0

         End If
      End If

   End Sub

   ''' <summary>
   ''' Builds a FileInfo, resolving relative names first; on an invalid path, it shows a message and
   ''' returns Nothing. For example, with the application at C:\App, a current directory of
   ''' C:\App\Dados and "r.pdf", the result is C:\App\Dados\r.pdf, while a current directory of
   ''' D:\Outro gives C:\App\r.pdf.
   ''' </summary>
   Private Function zzzTryNewFileInfo(ByVal parArquivo As String) As FileInfo
      Try
         ' Se não possui caminho definido, assume diretório padrão
         If Not Path.IsPathRooted(parArquivo) Then
            ' Director da Aplicação
            Dim dirAtual As String = CurDir()
            Dim dirAplicacao As String = supCaminhoAplicacao()
            ' Se diretório atual é o da aplicação ou o de dados
            If modGenericas.supTextoInicia(dirAtual, dirAplicacao) OrElse
               modGenericas.supTextoInicia(dirAtual, glbPathDatabase) Then
               ' Assume o diretório atual
               dirAplicacao = dirAtual
            End If
            ' Anexa nome do arquivo pelo dado parametro como path
            parArquivo = Path.Combine(dirAplicacao, parArquivo)
         End If
         ' Retorna objeto com o arquivo
         Return New FileInfo(parArquivo)
      Catch ex1 As NotSupportedException
         supSMsgBox("Não há suporte para o formato do caminho dado.", vbExclamation)
      Catch ex2 As ArgumentException
         supSMsgBox("Caminho ou nome de arquivo inválido, está vazio, somente com espaços ou contém caracteres inválidos.", vbExclamation)
      Catch ex3 As PathTooLongException
         supSMsgBox("O caminho especificado, o nome do arquivo ou ambos são muito longos. O nome de arquivo totalmente qualificado deve ter menos de 260 caracteres e o nome do diretório menos de 248 caracteres.", vbExclamation)
      Catch ex4 As Exception
         supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
      End Try
      Return Nothing
   End Function

   ''' <summary>
   ''' Returns True when the path is free to write: empty, absent, or deleted after confirmation.
   ''' Direct mode and the SubstituiArquivo property skip the question and delete at once; a refusal
   ''' or a failed delete returns False.
   ''' </summary>
   Private Function zzzVerificaArquivoExistente(ByVal parNomeCompletoDoArquivo As String) As Boolean

      Try

         If parNomeCompletoDoArquivo = "" Then Return True

         If Not supArquivoExiste(parNomeCompletoDoArquivo) Then Return True

         If Me.Tag <> "#DIRETO#" AndAlso _
            Not supRetornaPropriedade("SubstituiArquivo", False) Then
            If supFMsgBox("Arquivo " & parNomeCompletoDoArquivo & " já existe. Deseja recriá-lo?", _
                          MsgBoxStyle.Question Or MsgBoxStyle.YesNo, 0) = MsgBoxResult.No Then
               Return False
            End If
         End If

         If Not supExcluiArquivo(parNomeCompletoDoArquivo) Then
            supSMsgBox("Não foi possível escrever no arquivo. Verifique se o mesmo já está aberto, marcado como somente leitura ou se você tem permissão para gravação.", MsgBoxStyle.Exclamation)
            Return False
         End If

         Return True

      Catch ex As Exception

         If supTrataErro(Err, "") Then Stop

         Return False

      End Try

   End Function

End Class
