' Backs a report-definition screen: it saves, clears and copies a definition, keeps the column and
' PCL-sequence grids in step with their backing lists, and handles PCL file picking and row
' deletion. On saving, control values are gathered into a clsContainer and written in one
' transaction, together with the rows of glfColunas, the rows of glfMatrizSequenciaPCL and the
' figure settings for each report selected in lstRelatorios. glfColunas and glfMatrizSequenciaPCL
' are shared state, addressed by grid row index: the Fetch, Click and RowDelete handlers all move
' their current Index. The copy action writes a code into mskCodigo and then reuses the save
' routine, so the save sequence must stay self-contained.
Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Imports VBLibrary.VB6
Imports PrilaLio

Partial Public Class clrDefinicaoRelatorio
   Inherits SUControlador

    ''' <summary>
    ''' Runs every validation in turn and stops at the first one that fails, leaving the form
    ''' untouched. It then builds the container and, inside a transaction, updates or inserts the
    ''' header, replaces the columns, replaces the PCL rows and updates the figure on the selected
    ''' reports. Any step that returns False rolls back and exits. Only full success commits and
    ''' clears the form.
    ''' </summary>
    Public Sub sbbButtonBar_Grava()

        Dim i As Integer
        Dim objContainerDefinicao As New clsContainer

        Try

            If Not supCampoPreenchido(mskDescricao) Then Exit Sub

            ' Description and write permission are checked before title validation, so a missing
            ' description is reported first.
            If Not supPermiteGravacao(Form, False, True) Then Exit Sub

            ' -=-=-=-=-=-=-

            If Not zzzValidaPreenchimentoTitulos() Then Exit Sub

            ' -=-=-=-=-=-=-

            If chkInIntegradoGD.Checked Then
                ' A document type is required only while the document-management integration box
                ' is checked.
                If Not supCampoPreenchido(mskTpDocumentoGD) Then
                    Exit Sub
                End If
            End If

            ' -=-=-=-=-=-=-

            If CaminhoFigura <> "" And (mskCoordenadaYFigura.Text = "" Or mskCoordenadaXFigura.Text = "" _
               Or mskComprimentoFigura.Text = "" Or mskComprimentoFigura.Text = "0,0" _
               Or mskAlturaFigura.Text = "" Or mskAlturaFigura.Text = "0,0") Then
                ' Tab 4 is activated first so that the field handed to supVoltaCampo is on the
                ' visible tab.
                Call zzzAtivaTab(4)
                If mskCoordenadaYFigura.Text = "" Then
                    supSMsgBox("O posicionamento a partir do topo não foi informado.", vbExclamation)
                    supVoltaCampo(mskCoordenadaYFigura)
                    Exit Sub
                ElseIf mskCoordenadaXFigura.Text = "" Then
                    supSMsgBox("O posicionamento a partir da margem direita não foi informado.", vbExclamation)
                    supVoltaCampo(mskCoordenadaXFigura)
                    Exit Sub
                ElseIf mskComprimentoFigura.Text = "" Or mskComprimentoFigura.Text = "0,0" Then
                    supSMsgBox("O comprimento da figura não foi informado.", vbExclamation)
                    supVoltaCampo(mskComprimentoFigura)
                    Exit Sub
                ElseIf mskAlturaFigura.Text = "" Or mskAlturaFigura.Text = "0,0" Then
                    supSMsgBox("A altura da figura não foi informada.", vbExclamation)
                    supVoltaCampo(mskAlturaFigura)
                    Exit Sub
                End If
            End If

            '-=-=-=-=-=-=-
            If Trim(mskTitulo1.Text) = "" Then
                ' A title made only of blanks is saved as a single space instead of an empty
                ' string. The same applies to the font boxes and to the file name below.
                mskTitulo1.Text = " "
            End If

            If Trim(Fonte1) = "" Then
                mskFonte1.Text = " "
                ' Outside the desktop environment the web font combo is also emptied when no font
                ' is set.
                If Not supAmbienteDesktop() Then cboWFonte1.Text = ""
            End If

            If Trim(mskTitulo2.Text) = "" Then
                mskTitulo2.Text = " "
            End If

            If Trim(Fonte2) = "" Then
                mskFonte2.Text = " "
                If Not supAmbienteDesktop() Then cboWFonte2.Text = ""
            End If

            If Trim(mskTitulo3.Text) = "" Then
                mskTitulo3.Text = " "
            End If

            If Trim(Fonte3) = "" Then
                mskFonte3.Text = " "
                If Not supAmbienteDesktop() Then cboWFonte3.Text = ""
            End If

            If Trim(mskNomeArquivo.Text) = "" Then
                mskNomeArquivo.Text = " "
            End If

            '-=-=-=-=-=-=-

            If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then Exit Sub

            Dim vllCdRelatorio As Integer
            Dim vllInRelatorioExiste As Boolean

            ' Val reads the leading numeric part of the text, so an empty code gives 0 and "12a"
            ' gives 12. Existence is checked before the transaction opens, and it decides between
            ' update and insert further down.
            vllCdRelatorio = CInt(Val(mskCodigo.Text))
            vllInRelatorioExiste = xxxExiste_ParametrosRelatorio(vllCdRelatorio)

            objContainerDefinicao.Fields("cdRelatorio").AsInteger = vllCdRelatorio
            objContainerDefinicao.Fields("nmRelatorio").AsString = mskDescricao.Text
            objContainerDefinicao.Fields("dsTituloPrincipal").AsString = mskTitulo1.Text
            objContainerDefinicao.Fields("dsCabecalho1").AsString = mskTitulo2.Text
            objContainerDefinicao.Fields("dsCabecalho2").AsString = mskTitulo3.Text
            objContainerDefinicao.Fields("nmFonteTitulo").AsString = Fonte1
            objContainerDefinicao.Fields("nmFonteCabecalho1").AsString = Fonte2
            objContainerDefinicao.Fields("nmFonteCabecalho2").AsString = Fonte3
            objContainerDefinicao.Fields("tmFonteTitulo").AsInteger = CInt(Val(mskTamFonte1.Text))
            objContainerDefinicao.Fields("tmFonteCabecalho1").AsInteger = CInt(Val(mskTamFonte2.Text))
            objContainerDefinicao.Fields("tmFonteCabecalho2").AsInteger = CInt(Val(mskTamFonte3.Text))
            ' The combo position itself is stored as the alignment code, so reordering the combo
            ' items changes the meaning of saved values.
            objContainerDefinicao.Fields("inAlinhamentoTitulo").AsInteger = cboAlinhamento1.ListIndex
            objContainerDefinicao.Fields("inAlinhamentoCabecalho1").AsInteger = cboAlinhamento2.ListIndex
            objContainerDefinicao.Fields("inAlinhamentoCabecalho2").AsInteger = cboAlinhamento3.ListIndex
            objContainerDefinicao.Fields("nrLinhasAposTitulo").AsInteger = CInt(Val(mskPular1.Text))
            objContainerDefinicao.Fields("nrLinhasAposCabecalho1").AsInteger = CInt(Val(mskPular2.Text))
            objContainerDefinicao.Fields("nrLinhasAposCabecalho2").AsInteger = CInt(Val(mskPular3.Text))
            objContainerDefinicao.Fields("nmFonteDados").AsString = FonteDados
            objContainerDefinicao.Fields("tmFonteDados").AsInteger = CInt(Val(mskTamFonDados.Text))
            ' tmLinha is always written as 0 from this screen.
            objContainerDefinicao.Fields("tmLinha").AsInteger = 0
            objContainerDefinicao.Fields("nrLinhasPagina").AsInteger = CInt(Val(mskLinPag.Text))
            ' Some flags are stored as "S"/"N" strings, such as grid printing and the TrueGrid
            ' flag, while others are stored as booleans. Each field's type must match what the xxx
            ' routines expect.
            objContainerDefinicao.Fields("inImpressaoGrade").AsString = If(chkImprimeGrade.Value = vbChecked, "S", "N")
            objContainerDefinicao.Fields("nrColunas").AsInteger = trgColunas.Rows
            objContainerDefinicao.Fields("inUsaTrueGrid").AsString = If(chkUsaTrueGrid.Value = vbChecked, "S", "N")
            ' Output code: 2 when disk is selected, otherwise 1 for printer, otherwise 3. Example:
            ' disk False and printer True gives 1.
            objContainerDefinicao.Fields("inSaidaPadrao").AsInteger = If(optSaiDsk.Value, 2, If(optSaiImp.Value, 1, 3))
            objContainerDefinicao.Fields("dsNomeArquivo").AsString = mskNomeArquivo.Text
            objContainerDefinicao.Fields("inSaidaCriptografada").AsBoolean = chkinSaidaCriptografada.Value = vbChecked
            objContainerDefinicao.Fields("inImprimeRodape").AsBoolean = chkImprimeRodape.Value = vbChecked
            objContainerDefinicao.Fields("dsTextoFinal").AsString = txtTextoFinal.Text
            objContainerDefinicao.Fields("dsCaminhoFigura").AsString = CaminhoFigura
            objContainerDefinicao.Fields("nrCopias").AsInteger = CInt(Val(mskNrCopias.Text))
            objContainerDefinicao.Fields("vlMargemSuperior").AsInteger = CInt(Val(mskMargemSuperior.Text))
            objContainerDefinicao.Fields("vlMargemEsquerda").AsInteger = CInt(Val(mskMargemEsquerda.Text))
            objContainerDefinicao.Fields("inImprimePanoFundo").AsBoolean = chkImprimePanoFundo.Value = vbChecked
            objContainerDefinicao.Fields("vlCoordenadaXFigura").AsCurrency = CDec(Val(mskCoordenadaXFigura.Text))
            objContainerDefinicao.Fields("vlCoordenadaYFigura").AsCurrency = CDec(Val(mskCoordenadaYFigura.Text))
            objContainerDefinicao.Fields("vlComprimentoFigura").AsCurrency = CDec(Val(mskComprimentoFigura.Text))
            objContainerDefinicao.Fields("vlAlturaFigura").AsCurrency = CDec(Val(mskAlturaFigura.Text))
            objContainerDefinicao.Fields("inAcentuacao").AsBoolean = chkImprimeAcentuacao.Value = vbChecked
            objContainerDefinicao.Fields("inOrientacao").AsInteger = cboOrientacao.ListIndex
            ' Unlike orientation, which stores the list position, paper size stores the selected
            ' item's ItemData value.
            objContainerDefinicao.Fields("tmPapel").AsInteger = cboTamanhoPapel.ItemData(cboTamanhoPapel.ListIndex)
            objContainerDefinicao.Fields("inUtilizaAssinatura").AsBoolean = chkinUtilizaAssinatura.Value = vbChecked
            objContainerDefinicao.Fields("inIntegradoGD").AsBoolean = chkInIntegradoGD.Checked
            objContainerDefinicao.Fields("tpDocumentoGD").AsInteger = CInt(Val(mskTpDocumentoGD.Text))

            '-=-=-=-=-=-
            supBeginTrans()

            If vllInRelatorioExiste Then
                If Not xxxAltera_ParametrosRelatorio(objContainerDefinicao) Then
                    supRollback()
                    Exit Sub
                End If
            Else
                If Not xxxInsere_ParametrosRelatorio(objContainerDefinicao) Then
                    supRollback()
                    Exit Sub
                End If
            End If

            ' Columns are replaced wholesale: all existing rows for the code are deleted and then
            ' reinserted.
            If Not xxxExclui_ColunasRelatorio(vllCdRelatorio) Then
                supRollback()
                Exit Sub
            End If

            ' i becomes the column sequence number, from 1 up in the current order of glfColunas.
            ' Moving rows in the list therefore changes the saved order.
            i = 0
            glfColunas.MoveFirst()
            While Not glfColunas.EOF
                i = i + 1
                ' The visibility flag is upper-cased before insertion, so a lower-case "s" is
                ' saved as "S".
                If Not xxxInsere_ColunasRelatorio(vllCdRelatorio, i, glfColunas.Fields("dsTituloColuna").AsString, glfColunas.Fields("tmColuna").AsInteger, glfColunas.Fields("inFormato").AsString, glfColunas.Fields("inTraduzValores").AsString, UCase(glfColunas.Fields("inColunaVisivel").AsString), glfColunas.Fields("inAlinhamentoTitulo").AsInteger, glfColunas.Fields("inAlinhamentoDados").AsInteger) Then
                    supRollback()
                    Exit Sub
                End If
                glfColunas.MoveNext()
            End While

            ' PCL rows are also deleted and then reinserted for this code.
            If Not xxxApaga_ParametrosRelatorioPCL(vllCdRelatorio) Then
                supRollback()
                Exit Sub
            End If

            glfMatrizSequenciaPCL.MoveFirst()
            While Not glfMatrizSequenciaPCL.EOF
                ' Insertion stops at the first row with an empty sequence number, and any rows
                ' after it are not saved.
                If glfMatrizSequenciaPCL.Fields("nrSequencia").AsString = "" Then
                    Exit While
                End If
                ' The fixed-back flag becomes True only when the cell reads exactly "Sim".
                If Not xxxInsere_ParametrosRelatorioPCL(vllCdRelatorio, glfMatrizSequenciaPCL.Fields("nrSequencia").AsInteger, glfMatrizSequenciaPCL.Fields("dsPCL").AsString, glfMatrizSequenciaPCL.Fields("dsPCLVerso").AsString, glfMatrizSequenciaPCL.Fields("inVersoFixo").AsString = "Sim", glfMatrizSequenciaPCL.Fields("dsArquivo").AsString) Then
                    supRollback()
                    Exit Sub
                End If
                glfMatrizSequenciaPCL.MoveNext()
            End While

            ' Each selected entry in lstRelatorios gets this screen's figure path, position and
            ' size. Its ItemData is passed as the report code.
            For i = 0 To lstRelatorios.ListCount - 1
                If lstRelatorios.Selected(i) Then
                    If Not xxxAltera_ParametrosRelatorio_Figura(lstRelatorios.ItemData(i), CaminhoFigura, CDec(Val(mskCoordenadaXFigura.Text)), CDec(Val(mskCoordenadaYFigura.Text)), CDec(Val(mskComprimentoFigura.Text)), CDec(Val(mskAlturaFigura.Text))) Then
                        supRollback()
                        Exit Sub
                    End If
                End If
            Next i

            ' The form is cleared only after a successful commit. On any failure path the entered
            ' data stays on screen.
            supCommitTrans()

            supLimpaForm(Form)

        Catch ex As Exception
            ' Errors go to supTrataErro, and execution stops in the debugger when it returns True.
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub

    ''' <summary>
    ''' Puts the screen back into its entry state. The code becomes editable, the save, delete and
    ''' copy buttons are disabled, and the fields get defaults: 0 lines to skip, 1 copy, disk
    ''' output. The column and PCL lists and grids are emptied, the figure is cleared, tab 0 is
    ''' shown but the tab control is disabled, and focus returns to the code.
    ''' </summary>
    Public Sub sbbButtonBar_Limpa()

        Try

            mskCodigo.Text = ""

            'Habilita a edição do código
            mskCodigo.Enabled = True

            'Desabilita o frame
            panMacros.Visible = False

            'Desabilita os botões da toolbar
            sbbButtonBar.Buttons.Item("Grava").Enabled = False
            sbbButtonBar.Buttons.Item("Exclui").Enabled = False
            sbbButtonBar.Buttons.Item("Copia").Enabled = False

            'Limpa o MaskEditBox da Definição
            mskDescricao.Clear()
            mskTitulo1.Clear()
            mskPos1.Clear()
            mskFonte1.Clear()
            mskTamFonte1.Clear()
            cboAlinhamento1.ListIndex = 0
            mskPular1.Text = "0"
            mskTitulo2.Clear()
            mskPos2.Clear()
            mskFonte2.Clear()
            mskTamFonte2.Clear()
            cboAlinhamento2.ListIndex = 0
            mskPular2.Text = "0"
            mskTitulo3.Clear()
            mskPos3.Clear()
            mskFonte3.Clear()
            mskTamFonte3.Clear()
            cboAlinhamento3.ListIndex = 0
            mskPular3.Text = "0"
            mskFonteDados.Clear()
            mskTamFonDados.Clear()
            mskLinPag.Clear()
            mskNomeArquivo.Clear()

            optSaiImp.Value = False
            ' Disk output is the default, which the save routine stores as 2.
            optSaiDsk.Value = True
            optSaiPdf.Value = False

            chkUsaTrueGrid.Value = vbUnchecked
            chkImprimeGrade.Value = vbUnchecked
            chkinSaidaCriptografada.Value = vbUnchecked
            chkImprimeRodape.Value = vbUnchecked

            txtTextoFinal.Text = ""
            mskNrCopias.Text = "1"

            ' The integration box can be used only when clsGestaoDocumentos reports IntegradoPD.
            ' The document-type field always starts disabled and empty.
            chkInIntegradoGD.Enabled = New clsGestaoDocumentos().IntegradoPD
            chkInIntegradoGD.Checked = False
            mskTpDocumentoGD.Enabled = False
            mskTpDocumentoGD.Clear()

            'Limpa o MaskEditBox das Colunas
            mskTituloCol.Clear()
            mskTamCol.Text = "0"
            mskMascara.Clear()
            cboAlinTitCol.ListIndex = 0
            cboAlinDadCol.ListIndex = 0
            chkColunaVisivel.Value = vbChecked
            chkTraduzValores.Value = vbUnchecked

            'Exclui as linhas do Grid de Colunas
            cmdDelCol.Enabled = False
            cmdMoveAnterior.Enabled = False
            cmdMoveProximo.Enabled = False

            ' The backing list is cleared before the grid row count is set to 0, so Fetch is not
            ' asked for rows that no longer exist.
            glfColunas.DeleteAll()
            trgColunas.Rows = 0
            trgColunas.Refresh(0)

            ' limpeza da figura
            CaminhoFigura = ""
            ' The picture control is reset only on the desktop.
            If supAmbienteDesktop() Then imgFigura.Picture = VB6Methods.LoadPicture6(Nothing, Nothing, Nothing, Nothing, Nothing)

            mskCoordenadaXFigura.Clear()
            mskCoordenadaYFigura.Clear()
            mskComprimentoFigura.Clear()
            mskAlturaFigura.Clear()

            lstRelatorios.Clear()

            Call zzzAtivaTab(0)

            tabDefinicao.Enabled = False

            ' Unlike RowDelete, clearing here leaves the PCL grid with zero rows instead of adding
            ' a blank one.
            glfMatrizSequenciaPCL.DeleteAll()

            trgSequenciaPCL.Rows = 0
            trgSequenciaPCL.Refresh(0)

            supVoltaCampo(mskCodigo)

            ' The web font combos and the PCL upload field exist only outside the desktop
            ' environment.
            If Not supAmbienteDesktop() Then
                cboWFonte1.Clear()
                cboWFonte2.Clear()
                cboWFonte3.Clear()
                cboWFonteDados.Clear()
                mskWUploadPCL.Clear()
                mskWUploadPCL.Visible = False
            End If

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    ''' <summary>
    ''' Copy action. The parEvento name is used for the authorization check. A modal copy screen
    ''' supplies a target code. If that code is positive and the user confirms, it is placed in
    ''' mskCodigo and the save routine runs, so the current screen contents are stored under that
    ''' code, as an update if it exists or an insert otherwise.
    ''' </summary>
    Public Sub sbbButtonBar_OutrosEventos(parEvento As String)

        Try

            ' Pending UI events are processed before validation starts.
            VB6Methods.DoEvents6()

            If Not zzzValidaPreenchimentoTitulos() Then Exit Sub

            If Not supVerificaAutorizacao(sbbButtonBar.Menu, parEvento) Then Exit Sub

            Dim objTela As clrCopiaDefinicaoRelatorio
            objTela = supInicializaFormModal(Of frmCopiaDefinicaoRelatorio, clrCopiaDefinicaoRelatorio)()
            Call supAbreFormModal(objTela, "", True)

            Dim vllCdRelCopiado As Integer = objTela.ObtemCodigo

            ' A code of 0 or less from the copy screen means nothing was chosen, and nothing is
            ' saved.
            If vllCdRelCopiado > 0 Then
                If supFMsgBox("Confirma a cópia dos parâmetros?", vbQuestion + vbYesNo, 0) = vbYes Then
                    mskCodigo.Text = CStr(vllCdRelCopiado)
                    sbbButtonBar_Grava()
                End If
            End If

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub

    ''' <summary>
    ''' Moves focus to the first control of the selected tab, but only when the current PCL row has
    ''' both dsPCL and dsArquivo filled in. Otherwise the handler does nothing.
    ''' </summary>
    Public Sub tabDefinicao_Enter()

        Try
            If glfMatrizSequenciaPCL.Fields("dsPCL").AsString = "" Then Exit Sub
            If glfMatrizSequenciaPCL.Fields("dsArquivo").AsString = "" Then Exit Sub

            Select Case tabDefinicao.Tab
                Case 0 : supVoltaCampo(mskTitulo1)
                Case 1 : supVoltaCampo(mskFonteDados)
                Case 2 : supVoltaCampo(mskTituloCol)
                Case 3 : supVoltaCampo(trgSequenciaPCL)
                Case 4 : supVoltaCampo(cmdProcura)
            End Select

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub
    ''' <summary>
    ''' Loads the selected grid row into the column editors, switches the insert button caption to
    ''' AlteraColuna, and enables delete and move. RowIndex is used directly as the glfColunas
    ''' index, and row 0 is ignored.
    ''' </summary>
    Public Sub trgColunas_Click()

        Try
            If trgColunas.Rows > 0 And trgColunas.RowIndex > 0 Then
                ' selecionou registro da matriz
                glfColunas.Index = (trgColunas.RowIndex)
                mskTituloCol.Text = glfColunas.Fields("dsTituloColuna").AsString
                mskTamCol.Text = CStr(glfColunas.Fields("tmColuna").AsInteger)
                mskMascara.Text = glfColunas.Fields("inFormato").AsString
                cboAlinTitCol.ListIndex = glfColunas.Fields("inAlinhamentoTitulo").AsInteger
                cboAlinDadCol.ListIndex = glfColunas.Fields("inAlinhamentoDados").AsInteger
                ' An "S" flag, an empty one, or one whose first character has code 0, counts as
                ' visible.
                chkColunaVisivel.Value = If((glfColunas.Fields("inColunaVisivel").AsString = "S") OrElse (Len(glfColunas.Fields("inColunaVisivel").AsString) = 0 OrElse Asc(glfColunas.Fields("inColunaVisivel").AsString) = 0), vbChecked, vbUnchecked)
                ' Value translation is checked only when the flag is exactly "S". Unlike
                ' visibility, an empty flag is left unchecked.
                chkTraduzValores.Value = If((glfColunas.Fields("inTraduzValores").AsString = "S"), vbChecked, vbUnchecked)
                cmdInsCol.Text = AlteraColuna
                cmdDelCol.Enabled = True
                cmdMoveAnterior.Enabled = True
                cmdMoveProximo.Enabled = True
            End If

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub
    ''' <summary>
    ''' Virtual-grid callback: for each cell the grid asks for, glfColunas is positioned at Row and
    ''' the field for columns 1 to 7 is returned. Any other column leaves Value unchanged. Because
    ''' this moves glfColunas.Index, code that relies on its current position must set it again
    ''' first, as the Click handler does.
    ''' </summary>
    Public Sub trgColunas_Fetch(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String) Handles trgColunas.Fetch

        Try
            glfColunas.Index = (Row)
            Select Case Col
                Case 1
                    Value = glfColunas.Fields("dsTituloColuna").AsString
                Case 2
                    Value = glfColunas.Fields("tmColuna").AsString
                Case 3
                    Value = glfColunas.Fields("inFormato").AsString
                Case 4
                    Value = glfColunas.Fields("inAlinhamentoTitulo").AsString
                Case 5
                    Value = glfColunas.Fields("inAlinhamentoDados").AsString
                Case 6
                    Value = glfColunas.Fields("inColunaVisivel").AsString
                Case 7
                    Value = glfColunas.Fields("inTraduzValores").AsString
            End Select
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub

    ''' <summary>
    ''' Keyboard row changes reuse the click handler, so the editors follow the selected row either
    ''' way.
    ''' </summary>
    Public Sub trgColunas_RowChange()

        Try
            trgColunas_Click()
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub

    ''' <summary>
    ''' Lets the user pick a file for the current PCL grid cell. CancelError makes a cancelled
    ''' dialog raise an error. Resume Next catches that error, and a positive Err.Number ends the
    ''' routine without changing the cell.
    ''' </summary>
    Public Sub trgSequenciaPCL_ButtonClick()

        On Error GoTo ErrorHandler

        ' Seleção do arquivo .pcl a ser lido
        dlgConfPrn.Filter = "Arquivos PCL (*.pcl)|*.pcl|Arquivos FON (*.fon)|*.fon|Todos os arquivos|*.*|"
        dlgConfPrn.InitDir = CStr(VB6VariantMethods.CurDir6(""))
        dlgConfPrn.DialogTitle = "Abrir arquivo PCL"
        dlgConfPrn.DefaultExt = ".pcl"
        dlgConfPrn.Flags = &H40000 Or &H1000 Or &H800 Or &H4

        dlgConfPrn.CancelError = True       ' abort operação, caso CANCELAR SELEÇÃO/ABERTURA
        On Error Resume Next
        dlgConfPrn.ShowOpen()               ' abre Dialog e retorna com o nome do arquivos

        ' se não selecionado, aborta procedimento
        If Err.Number > 0 Then
            Exit Sub
        End If

        ' From here on, any error goes to the ErrorHandler label.
        On Error GoTo ErrorHandler              ' o tratamento para o erro ocorre em ErrorHandler: no código abaixo

        ' A bare wildcard name means no real file was picked, so the cell is emptied.
        If dlgConfPrn.FileName = "*.pcl" Or dlgConfPrn.FileName = "*.*" Then
            trgSequenciaPCL.Text = ""
        Else
            ' .fon files are accepted without checking macros.
            If LCase(Right(dlgConfPrn.FileName, 4)) = ".fon" Then
                trgSequenciaPCL.Text = dlgConfPrn.FileName
            Else
                'Verifica as macros preenchidas
                trgSequenciaPCL.Text = dlgConfPrn.FileName

                Dim vllPosMacro As Integer
                ' For other files the cell keeps the chosen name. The macro text in grid column 2
                ' is looked up in the file, and a result of 0 ends the check.
                vllPosMacro = zzzVerificaPosicaoMacro(dlgConfPrn.FileName, trgSequenciaPCL.ColumnText(2))

                If vllPosMacro = 0 Then Exit Sub

                ' When column 3 also holds a macro, its position must come after the column 2
                ' macro. A lower position reports the macros as inverted, and an equal one reports
                ' them as identical. In both cases the chosen file name stays in the cell.
                If trgSequenciaPCL.ColumnText(3) <> "" Then
                    Dim vllPosMacroVerso As Integer
                    vllPosMacroVerso = zzzVerificaPosicaoMacro(dlgConfPrn.FileName, trgSequenciaPCL.ColumnText(3))

                    If vllPosMacroVerso = 0 Then Exit Sub

                    If vllPosMacro > vllPosMacroVerso Then
                        supSMsgBox("As macros informadas estão invertidas.", vbExclamation)
                        Exit Sub
                    ElseIf vllPosMacro = vllPosMacroVerso Then
                        supSMsgBox("As macros informadas não podem ser iguais.", vbExclamation)
                    End If
                End If
            End If

            Exit Sub

        End If

        Exit Sub
ErrorHandler:               ' executa tratamento de erro, caso encontre erro

        If supTrataErro(Err, "") Then Stop

    End Sub

    ''' <summary>
    ''' Removes the backing row at Row, ignoring Row 0, and then syncs the grid row count. On the
    ''' desktop, an empty list gets one new row through trgSequenciaPCL_RowInsert(1), so the grid
    ''' never shows zero rows. On the web the count can drop to zero, and the upload field is
    ''' hidden.
    ''' </summary>
    Public Sub trgSequenciaPCL_RowDelete(Row As Integer)

        Try
            If Row > 0 Then
                glfMatrizSequenciaPCL.Index = (Row)
                glfMatrizSequenciaPCL.Delete()
                If supAmbienteDesktop() Then
                    If glfMatrizSequenciaPCL.Count = 0 Then
                        Call trgSequenciaPCL_RowInsert(1)
                    Else
                        trgSequenciaPCL.Rows = glfMatrizSequenciaPCL.Count
                    End If
                Else
                    trgSequenciaPCL.Rows = glfMatrizSequenciaPCL.Count
                End If

                ' The grid is refreshed after the count changes so that Fetch-driven cells show
                ' the list as it now stands.
                trgSequenciaPCL.Refresh(0)
                If Not supAmbienteDesktop() Then mskWUploadPCL.Visible = False
            End If
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub
End Class
