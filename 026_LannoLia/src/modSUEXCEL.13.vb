' Prepares a spreadsheet report run and picks one of three output engines: Excel automation
' (glfPlanilha 1), LibreOffice Calc through its service manager (2), or an in-memory EPPlus
' package (3). It resets the module-wide report state, loads the report's parameters, and reads
' tags such as CAMINHOARQUIVO, PGINICIAL and IMPRESSAOPORPAGINA from parParametros. It then opens
' a template or creates a blank single-sheet workbook. Later routines write into that workbook
' through the shared globals glfCalc/glfPlanilhaAtual, glfExcel/glfWorkBook/glfWorkSheet or
' glfPacoteEPPlus/glfEPPlusPlanilhaAtual. It returns -1 on success and 0 on failure. Only one
' report can run at a time, because glfRelatorioExecutando is held at -1 until a failure path
' clears it.
Imports System.IO
Imports OfficeOpenXml
Imports OfficeOpenXml.Style
Imports OfficeOpenXml.Table
Imports VBLibrary

Partial Public Module modSUEXCEL

    Public Function supXLSInicializaRelatorio(parNumeroRelatorio As Short, parParametros As String, Optional parDepurar As Boolean = False) As Short

        ' Recordset for the user-preference query. It is read and closed before any workbook is
        ' opened.
        Dim vlSalva As DAORecordset

        ' Any runtime error jumps to L1. There the result is set to 0, the running flag is
        ' cleared, and the progress or cancel UI is taken down.
        On Error GoTo L1

        Dim vlNome As String, vlResultado As Integer
        Dim vlCancelando As Short
        Dim planilha As Short
        Dim vlPlanilhaOriginal As String
        Dim vlQtdPlanilhas As Short
        Dim vlParCriaArquivo(3) As Object
        Dim vlValor As String

        ' Every page, header and interruption global is reset here, so values left by a previous
        ' report cannot leak into this one.
        glbCabecLinIni = 0
        glbCabecLinFim = 0
        glbCabecColIni = 0
        glbCabecColFim = 0
        glbQuebraPagina = ""
        glfImprimeLogo = False
        glbnrLinhasPorPagina = 0
        glbRelatorioCancelado = False
        glfUltimaLinha = False
        glfExecucaoInterrompida = False
        glfMensagemExecucaoInterrompida = False
        glfTamanhoFontePadrao = 0
        glfNumeroRepeteInicio = "0"
        glfNumeroRepeteFim = 0
        glfNumeroUltimaLinha = 0
        glbnrPaginaInicial = 0
        ' Debug mode shows the spreadsheet application. It is honoured only when the command line
        ' contains #DESENVOLVIMENTO#; otherwise the request is ignored.
        If parDepurar And InStr(glbVbCommand, "#DESENVOLVIMENTO#") = 0 Then
            parDepurar = False
        End If
        ' This early exit leaves the return value at its default of 0 and does not touch the flag,
        ' because that flag belongs to the report already running.
        If glfRelatorioExecutando <> 0 Then
            supMsgBox("Já existe um relatório sendo impresso ou gerado. Relatório cancelado.", vbExclamation, "")
            Exit Function
        End If
        ' The flag is set before anything else can fail, and every failure path after this point
        ' resets it to 0.
        glfRelatorioExecutando = -1
        ' ----------------------------------------------------------------------
        ' Carrega os parâmetros padrão do relatório e, se o relatório não for
        ' encontrado, a geração é cancelada.
        ' ----------------------------------------------------------------------
        vlCancelando = 0
        ' If the report number is not found, control goes to L0. At that point vlCancelando is
        ' still 0, so cleanup only hides the progress display.
        If Not zzzLeParametrosRelatorio(parNumeroRelatorio) Then
            GoTo L0
        End If
        ' The result is marked as success early. The L0 and L1 paths overwrite it with 0 on
        ' failure.
        supXLSInicializaRelatorio = -1
        zzzTrataMargens(parParametros)
        If glfParametrosRelatorio.nrLinasPorPagina <> 0 Then
            glbnrLinhasPorPagina = glfParametrosRelatorio.nrLinasPorPagina
        End If
        ' ----------------------------------------------------------------------------
        ' Inicializa as variáveis de impressão das linhas de cabeçalho e rodapé
        ' ----------------------------------------------------------------------------
        glfCabecalhoEsquerdo = ""
        glfCabecalhoCentral = ""
        glfCabecalhoDireito = ""
        glfRodapeEsquerdo = ""
        glfRodapeCentral = ""
        glfRodapeDireito = ""
        glbCaminhoPlanilha = ""
        If InStr(parParametros, "<CAMINHOARQUIVO=") > 0 Then
            glbCaminhoPlanilha = zzzRetornaConteudoTag("CAMINHOARQUIVO", parParametros, "")
        End If
        ' A non-numeric PGINICIAL value makes CInt raise an error, which is handled at L1.
        vlValor = zzzRetornaConteudoTag("PGINICIAL", parParametros, "")
        If vlValor <> "" Then
            glbnrPaginaInicial = CInt(vlValor)
        End If
        glbImpressaoPorPagina = InStr(parParametros, "<IMPRESSAOPORPAGINA>") > 0
        supXLSGravaParametros(parParametros)
        If supAmbienteDesktop() Then
            ' ----------------------------------------------------------------------
            ' Determina se deve usar o Excel ao invés da planilha do OO
            ' ----------------------------------------------------------------------
            glbSQL = "SELECT inPlanilha " & _
                     "FROM Usuario " & _
                     "WHERE cdUsuario = " & glbCdUsuario
            ' A failed query aborts the run through L0. A missing user row or any inPlanilha other
            ' than 2 selects Excel (1); only inPlanilha = 2 selects LibreOffice (2).
            If Not supConsultaSQL(glbSQL, 512, Nothing, vlSalva) Then
                GoTo L0
            End If
            If vlSalva.EOF Then
                glfPlanilha = 1
            ElseIf vlSalva("inPlanilha").Value = 2 Then
                glfPlanilha = 2
            Else
                glfPlanilha = 1
            End If
            vlSalva.Close()
        Else
            ' Outside the desktop environment no Office automation is attempted: EPPlus (3) is
            ' used and the output type is forced to 0.
            glfPlanilha = 3
            glbSaida = 0
        End If
        If Not zzzInicializaAmbiente(parNumeroRelatorio, parParametros) Then
            GoTo L0
        End If
        ' Alternative generation overrides the engine chosen above and switches to EPPlus. It also
        ' changes a .swc extension in the output name to .xlsx, because EPPlus writes xlsx
        ' packages.
        If glbGeracaoAlternativa Then
            glfPlanilha = 3
            glbNomeDoArquivo = Replace(glbNomeDoArquivo, ".swc", ".xlsx")
        End If
        glbInicioImpressao = Now
        If supAmbienteDesktop() Then
            ' On the desktop, a status form shows the report name and destination with the cancel
            ' button hidden. vlCancelando = -1 records that this form, not the progress display,
            ' must be closed on failure.
            VB6Methods.Load6(My.Forms.frmCancelaRelatorio)
            frmCancelaRelatorio.lblnmRelatorio.Caption = Trim(glfParametrosRelatorio.nmRelatorio)
            frmCancelaRelatorio.lblPrimeiraLinha(0).Caption = "Gerando relatório"
            frmCancelaRelatorio.cmdCancela.Visible = False
            If glbSaida = 0 Then
                frmCancelaRelatorio.lblPrimeiraLinha(1).Caption = "no vídeo"
                frmCancelaRelatorio.lblPrimeiraLinha(3).Caption = glbNomeDoArquivo
            ElseIf glbSaida = 1 Then
                frmCancelaRelatorio.lblPrimeiraLinha(1).Caption = "na impressora"
                glfNomeImpressora = VB6Methods.String6(80, " ")
                ' The Windows "device" profile entry is a comma-separated string whose first field
                ' is the printer name. For example, "Printer1,winspool,Ne00:" is cut down to
                ' "Printer1".
                glbErro = GetProfileString("windows", "device", "Padrão", glfNomeImpressora, 80)
                If InStr(glfNomeImpressora, ",") > 0 Then
                    glfNomeImpressora = Left(glfNomeImpressora, InStr(glfNomeImpressora, ",") - 1)
                End If
                frmCancelaRelatorio.lblPrimeiraLinha(2).Caption = glfNomeImpressora
                frmCancelaRelatorio.lblPrimeiraLinha(3).Caption = glbNomeDoArquivo
            Else
                frmCancelaRelatorio.lblPrimeiraLinha(1).Caption = "no arquivo"
                frmCancelaRelatorio.lblPrimeiraLinha(3).Caption = glbNomeDoArquivo
            End If
            frmCancelaRelatorio.Show(0, Nothing)
            vlCancelando = -1
        Else
            supMostraProgresso("", "Geração de relatório")
        End If
        ' The output file's base name becomes the name of the single sheet in newly created
        ' workbooks. For example, C:\tmp\vendas.xlsx gives the sheet name "vendas".
        vlPlanilhaOriginal = Path.GetFileNameWithoutExtension(glbNomeDoArquivo)
        If glfPlanilha = 2 Then
            glfServiceManager = VB6Methods.CreateObject6("com.sun.star.ServiceManager", "")
            glfCoreReflection = glfServiceManager.CreateInstance("com.sun.star.reflection.CoreReflection")

            ' ------------------------------------------------
            ' Abre a planilha
            ' ------------------------------------------------
            glfDesktop = glfServiceManager.CreateInstance("com.sun.star.frame.Desktop")
            vlParCriaArquivo(0) = zzzCriaPropriedade("Password", "")
            vlParCriaArquivo(1) = zzzCriaPropriedade("ReadOnly", False)
            vlParCriaArquivo(2) = zzzCriaPropriedade("Preview", False)
            vlParCriaArquivo(3) = zzzCriaPropriedade("Hidden", Not parDepurar)
            If glbCaminhoPlanilha <> "" Then
                glfCalc = glfDesktop.loadComponentFromURL("file:///" & Replace(glbCaminhoPlanilha, "\", "/"), "_blank", 0, vlParCriaArquivo)
            Else
                glfCalc = glfDesktop.loadComponentFromURL("private:factory/scalc", "_blank", 0, vlParCriaArquivo)
            End If
            ' ----------------------------------------------------------------------
            ' Se o arquivo foi criado, exlui todas as planilhas criadas para
            ' manter apenas a primeira planilha
            ' ----------------------------------------------------------------------
            If glbCaminhoPlanilha = "" Then
                ' Calc sheet indexes start at 0. With 3 sheets the loop removes indexes 2 and then
                ' 1, leaving only index 0.
                vlQtdPlanilhas = glfCalc.getSheets().GetCount()
                For planilha = vlQtdPlanilhas - 1 To 1 Step -1
                    glfPlanilhaAtual = glfCalc.getSheets().getByIndex(planilha)
                    glfCalc.getSheets().removeByName(glfPlanilhaAtual.getName())
                Next planilha
            End If
            ' ------------------------------------------------
            ' Seleciona a primeira planilha
            ' ------------------------------------------------
            glfPlanilhaAtual = glfCalc.CurrentController.ActiveSheet()
            If glbCaminhoPlanilha = "" Then
                glfPlanilhaAtual.Name = vlPlanilhaOriginal
            End If
            ' Outside debug mode the Calc frame is hidden. Then the first window of class SALFRAME
            ' is disabled and minimized, and the application's own window is brought back to the
            ' front.
            If Not parDepurar Then
                glfCalc.getCurrentController().getFrame().getComponentWindow().setVisible(False)
                glfhWnd = FindWindow("SALFRAME", 0)
                If glfhWnd > 0 Then
                    vlNome = Space(255)
                    vlResultado = GetWindowText(glfhWnd, vlNome, 255)
                    If vlResultado > 0 Then
                        EnableWindow(glfhWnd, 0)
                        ShowWindow(glfhWnd, 2)
                        supAppActivate(glbObjetoApp.Title)
                    End If
                End If
            End If
        ElseIf glfPlanilha = 1 Then
            glfExcel = VB6Methods.CreateObject6("Excel.Application", "")
            ' Alerts are suppressed so that deleting sheets does not show confirmation prompts,
            ' and they are turned back on right afterwards.
            glfExcel.DisplayAlerts = False
            If glbCaminhoPlanilha <> "" Then
                glfWorkBook = glfExcel.Workbooks.Open(glbCaminhoPlanilha)
            Else
                glfWorkBook = glfExcel.Workbooks.Add()
            End If
            If glbCaminhoPlanilha = "" Then
                If glfWorkBook.Worksheets.Count > 1 Then
                    ' Excel sheet indexes start at 1. With 3 sheets the loop deletes index 2 and
                    ' then index 1, leaving a single sheet.
                    For planilha = glfWorkBook.Worksheets.Count - 1 To 1 Step -1
                        glfWorkBook.Sheets(planilha).Delete()
                    Next planilha
                End If
            End If
            glfExcel.DisplayAlerts = True
            glfWorkSheet = glfWorkBook.ActiveSheet()
            If glbCaminhoPlanilha = "" Then
                glfWorkSheet.Name = vlPlanilhaOriginal
            End If
            If parDepurar Then
                glfExcel.Visible = True
                glfExcel.ActiveSheet.Visible = True
                glfWorkSheet.Visible = True
                glfExcel.ActiveWorkbook.ActiveSheet.Visible = True
            End If
            ' ActivePrinter expects "<device> <word> <port>", where the linking word depends on
            ' the Office language. Version 8.0 and UI language IDs 1033, 1034 and 1046 are
            ' handled; any other language leaves the printer unchanged.
            If glfExcel.Version = "8.0" Then
                ' ----------------------------------------------------------------------
                ' Configura a impressora no Excel 97
                ' ----------------------------------------------------------------------
                On Error Resume Next
                glfExcel.ActivePrinter = Impressora.DeviceName & " em " & Impressora.Port
                If Err.Number <> 0 Then
                    supSMsgBox("A impressora selecionada não pôde ser atribuída ao Microsoft Office porque o mesmo se encontra em um idioma diferente do português. Para imprimir a planilha na impressora selecionada durante a configuração do relatório, é necessário configurá-la no Microsoft Excel manualmente.", vbExclamation)
                End If
                On Error GoTo L1

                ' ----------------------------------------------------------------------
                ' Configura a impressora no Excel 2000 sendo o produto no idioma inglês
                ' ----------------------------------------------------------------------
            ElseIf glfExcel.LanguageSettings.LanguageID(2S) = 1033S Then
                glfExcel.ActivePrinter = Impressora.DeviceName & " on " & Impressora.Port

                ' ----------------------------------------------------------------------
                ' Configura a impressora no Excel 2000 sendo o produto no idioma espanhol
                ' ----------------------------------------------------------------------
            ElseIf glfExcel.LanguageSettings.LanguageID(2S) = 1034S Then
                glfExcel.ActivePrinter = Impressora.DeviceName & " en " & Impressora.Port

                ' ----------------------------------------------------------------------
                ' Configura a impressora no Excel 2000 sendo o produto no idioma português
                ' ----------------------------------------------------------------------
            ElseIf glfExcel.LanguageSettings.LanguageID(2S) = 1046S Then
                glfExcel.ActivePrinter = Impressora.DeviceName & " em " & Impressora.Port
            End If
        ElseIf glfPlanilha = 3 Then
            ' EPPlus builds the workbook in memory. A template file is opened and its first
            ' worksheet is used, which is Nothing if the file has no sheets. Otherwise a new
            ' package gets one sheet named after the output file.
            If glbCaminhoPlanilha <> "" Then
                Dim vlArquivo As New FileInfo(glbCaminhoPlanilha)
                glfPacoteEPPlus = New ExcelPackage(vlArquivo)
                glfEPPlusPlanilhaAtual = glfPacoteEPPlus.Workbook.Worksheets.FirstOrDefault()
            Else
                glfPacoteEPPlus = New ExcelPackage()
                glfEPPlusPlanilhaAtual = glfPacoteEPPlus.Workbook.Worksheets.Add(vlPlanilhaOriginal)
            End If
        End If
        ' The database path is normalized to end in a backslash. If any logo.* file exists there,
        ' the first name Dir6 returns is inserted, and the function returns right away with the
        ' success value already set. If no file exists, the flag is cleared.
        If glfImprimeLogo Then
            If supArquivoExiste((If(Right(glbPathDatabase, 1) = "\", glbPathDatabase, glbPathDatabase & "\")) & "logo.*") Then
                zzzInserirFigura((If(Right(glbPathDatabase, 1) = "\", glbPathDatabase, glbPathDatabase & "\")) & VB6Methods.Dir6((If(Right(glbPathDatabase, 1) = "\", glbPathDatabase, glbPathDatabase & "\")) & "logo.*", FileAttribute.Normal))
                Exit Function
            End If
            glfImprimeLogo = False
        End If

        Exit Function

' Controlled failure: close whichever status UI was opened, return 0, and release the running flag
' so another report can start.
L0:
        If vlCancelando Then
            VB6Methods.Unload6(My.Forms.frmCancelaRelatorio)
        Else
            supEscondeProgresso()
        End If

        supXLSInicializaRelatorio = 0
        glfRelatorioExecutando = 0
        Exit Function

L1:
        supXLSInicializaRelatorio = 0
        glfRelatorioExecutando = 0
        ' Error 429 means the COM automation object could not be created. Both interruption flags
        ' are set so callers can tell that the run was stopped and that the user has already been
        ' told.
        If Err.Number = 429 Then
            glfMensagemExecucaoInterrompida = True
            glfExecucaoInterrompida = True
            If glfPlanilha = 2 Then
                supSMsgBox("Erro ao acessar o LibreOffice. O produto pode não estar instalado ou a instalação pode estar corrompida.", vbExclamation)
            ElseIf glfPlanilha = 1 Then
                supSMsgBox("Erro ao acessar o Microsoft Excel. O produto pode não estar instalado ou a instalação pode estar corrompida.", vbExclamation)
            End If
            If vlCancelando Then
                VB6Methods.Unload6(My.Forms.frmCancelaRelatorio)
            Else
                supEscondeProgresso()
            End If
        Else
            ' Resume re-runs the failing statement when the handler asks to retry. The running
            ' flag is set again before resuming.
            If zzzTrataExecucaoInterrompida(Err, "supXLSInicializaRelatorio") Then
                glfRelatorioExecutando = -1
                Resume
            End If
            If vlCancelando Then
                VB6Methods.Unload6(My.Forms.frmCancelaRelatorio)
            Else
                supEscondeProgresso()
            End If
        End If

    End Function

End Module
