' Event handlers for a report-definition form. They reorder report columns in a grid, attach a
' bitmap figure through a common dialog, insert date, page and time macros into three title masks,
' fill the alignment, orientation and paper-size lists at load, and pick a report code from a
' lookup query. State passes between handlers through shared values. panMacros.Tag names the title
' mask that receives a macro. Form.Tag holds "#LIMPA#" from load until the first paint clears the
' button bar. The global glbItemSelect carries the lookup result from supConsultaTabela2 to the
' mskCodigo handlers.
Imports VBLibrary
Imports PrilaLio
#Disable Warning IDE1006 ' Naming Styles
Partial Public Class clrDefinicaoRelatorio
    Inherits SUControlador

    ' Freqüentemente utilizado para conter as colunas do relatório

    Public WithEvents dlgConfPrn As SUCommonDialog
    ''' <summary>
    ''' Validated on leave, but marked as filled only when CaminhoFigura holds a figure path.
    ''' </summary>
    Public WithEvents mskAlturaFigura As ISUMask
    ''' <summary>
    ''' The three title masks are the targets of macro insertion and of the ESC return, chosen by
    ''' the "TITULO-n" value in panMacros.Tag.
    ''' </summary>
    Public WithEvents mskTitulo1 As ISUMask
    Public WithEvents mskTitulo2 As ISUMask
    Public WithEvents mskTitulo3 As ISUMask
    Public WithEvents cboAlinhamento1 As ISUComboBox
    Public WithEvents cboAlinhamento2 As ISUComboBox
    Public WithEvents cboAlinhamento3 As ISUComboBox
    ''' <summary>
    ''' Each non-blank row carries a macro code from 1 to 12 in ItemData, which lstMacros_DblClick
    ''' turns into macro text. Blank rows get no ItemData and act as separators.
    ''' </summary>
    Public WithEvents lstMacros As ISUListBox
    ''' <summary>
    ''' ItemData stores the orientation code (0, 1 or 2) that goes with each label, so code should
    ''' read ItemData, not the list position.
    ''' </summary>
    Public WithEvents cboOrientacao As ISUComboBox
    Public WithEvents cboTamanhoPapel As ISUComboBox

    ''' <summary>
    ''' Swaps the current grid row with the one below it in glfColunas, redraws, then moves the
    ''' selection down so the same column stays selected. For example, with RowIndex 2, rows 2 and 3
    ''' swap and RowIndex becomes 3.
    ''' </summary>
    Public Sub cmdMoveProximo_Click()

        Try

            ' When the current row index equals trgColunas.Rows there is no row below, so the
            ' method returns before Swap gets an index past the end.
            If trgColunas.RowIndex = trgColunas.Rows Then Exit Sub

            glfColunas.Swap(trgColunas.RowIndex, trgColunas.RowIndex + 1)

            ' Redraws the grid so the swapped contents show before the selection moves.
            trgColunas.Refresh(0)

            trgColunas.RowIndex += 1
        Catch e As Exception
            ' When supTrataErro returns True, Stop breaks into the debugger; otherwise the error
            ' is absorbed and the handler ends.
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub

    Public Sub cmdMoveProximo_Enter()
        ' Entering this button activates tab 2 through zzzAtivaTab, so the tab shown follows
        ' keyboard focus.
        zzzAtivaTab(2)
    End Sub

    ''' <summary>
    ''' Opens a bitmap file dialog and loads the chosen file into imgFigura. On success the path is
    ''' stored in CaminhoFigura; on a load failure the user is warned and both the image and the
    ''' path are cleared.
    ''' </summary>
    Public Sub cmdProcura_Click()
        dlgConfPrn.FileName = "*.bmp"
        dlgConfPrn.Filter = "Arquivos de bitmap (*.bmp)|*.bmp"
        dlgConfPrn.InitDir = CStr(VB6VariantMethods.CurDir6(""))
        dlgConfPrn.DialogTitle = "Abrir imagem"
        dlgConfPrn.DefaultExt = ".bmp"
        dlgConfPrn.Flags = 268292
        ' With CancelError set, pressing Cancel raises an error. Under On Error Resume Next this
        ' shows up as a nonzero Err.Number, and the method exits with the figure unchanged.
        dlgConfPrn.CancelError = True
        On Error Resume Next
        dlgConfPrn.ShowOpen()
        If Err.Number > 0 Then Exit Sub

        ' On Error Resume Next is still active here, so a file that cannot be decoded sets Err
        ' instead of jumping away.
        imgFigura.Picture = VB6Methods.LoadPicture6(dlgConfPrn.FileName, Nothing, Nothing, Nothing, Nothing)

        ' Err must be tested before the On Error GoTo statements, because any On Error statement
        ' clears the Err object.
        If Err.Number = 0 Then
            On Error GoTo L0

            CaminhoFigura = dlgConfPrn.FileName
        Else
            On Error GoTo L0
            supSMsgBox("O formato da imagem não pôde ser reconhecido.", 48)
            ' Passing Nothing to LoadPicture6 empties the picture, so no half-loaded image stays
            ' on the form.
            imgFigura.Picture = VB6Methods.LoadPicture6(Nothing, Nothing, Nothing, Nothing, Nothing)
            CaminhoFigura = ""
        End If

        supVoltaCampo(cmdProcura)
        Exit Sub
' Only errors raised after the dialog and picture steps reach this handler.
L0:
        If supTrataErro(Err, "") Then Stop

    End Sub

    Public Sub cmdProcura_Enter()
        zzzAtivaTab(4)
    End Sub

    ''' <summary>
    ''' ESC first closes an open macro panel and returns to the title mask named in panMacros.Tag.
    ''' Any tag other than TITULO-1 or TITULO-2 falls to mskTitulo3. Only when the panel is hidden
    ''' does ESC close the form.
    ''' </summary>
    Public Sub Form_KeyPress(ByRef KeyAscii As Short)
        Try
            If KeyAscii = vbEscape Then     'ESC
                If panMacros.Visible Then
                    Select Case panMacros.Tag
                        Case "TITULO-1"
                            supVoltaCampo(mskTitulo1)
                        Case "TITULO-2"
                            supVoltaCampo(mskTitulo2)
                        Case Else
                            supVoltaCampo(mskTitulo3)
                    End Select
                    panMacros.Visible = False
                Else
                    supFechaForm()
                End If
            End If
        Catch e As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub

    ''' <summary>
    ''' Fills every list once at load. The five alignment combos get the same three labels in the
    ''' same order, so indexes 0, 1 and 2 mean left, centered and right in each of them.
    ''' </summary>
    Public Sub Form_Load()
        Try
            supAtribuiIcone(Form)
            supAtribuiPermissaoBotoes(Form)
            supCentralizaForm(Form)

            'Marca que o Form está limpo. A limpeza está sendo feita no momento em que o Form é exibido.
            Form.Tag = "#LIMPA#"

            'Inicialização do combo box da mask Alinhamento das Strings
            cboAlinhamento1.AddItem("Esquerda", -1)
            cboAlinhamento1.AddItem("Centrado", -1)
            cboAlinhamento1.AddItem("Direita", -1)
            cboAlinhamento2.AddItem("Esquerda", -1)
            cboAlinhamento2.AddItem("Centrado", -1)
            cboAlinhamento2.AddItem("Direita", -1)
            cboAlinhamento3.AddItem("Esquerda", -1)
            cboAlinhamento3.AddItem("Centrado", -1)
            cboAlinhamento3.AddItem("Direita", -1)
            cboAlinTitCol.AddItem("Esquerda", -1)
            cboAlinTitCol.AddItem("Centrado", -1)
            cboAlinTitCol.AddItem("Direita", -1)
            cboAlinDadCol.AddItem("Esquerda", -1)
            cboAlinDadCol.AddItem("Centrado", -1)
            cboAlinDadCol.AddItem("Direita", -1)
            ' The ItemData codes set here must match the Select Case in lstMacros_DblClick. A new
            ' macro needs a code in both places.
            lstMacros.AddItem("Número da Página - 00000", -1)
            lstMacros.ItemData(lstMacros.NewIndex) = 1
            lstMacros.AddItem("Número da Página - #####", -1)
            lstMacros.ItemData(lstMacros.NewIndex) = 11
            lstMacros.AddItem("", -1)
            lstMacros.AddItem("Data - DD/MM/YYYY", -1)
            lstMacros.ItemData(lstMacros.NewIndex) = 2
            ' On desktop the second date row drops the "Data -" prefix and is indented, so it
            ' reads as a continuation of the row above. The same applies to the month and time
            ' rows below.
            If supAmbienteDesktop() Then
                lstMacros.AddItem("       DD/MM/YY", -1)
            Else
                lstMacros.AddItem("Data - DD/MM/YY", -1)
            End If
            lstMacros.ItemData(lstMacros.NewIndex) = 3
            lstMacros.AddItem("", -1)
            lstMacros.AddItem("Somente o Dia", -1)
            lstMacros.ItemData(lstMacros.NewIndex) = 4
            lstMacros.AddItem("Somente o Mês", -1)
            lstMacros.ItemData(lstMacros.NewIndex) = 5
            lstMacros.AddItem("Somente o Ano (YY)", -1)
            lstMacros.ItemData(lstMacros.NewIndex) = 6
            lstMacros.AddItem("Somente o Ano (YYYY)", -1)
            lstMacros.ItemData(lstMacros.NewIndex) = 7
            lstMacros.AddItem("", -1)
            lstMacros.AddItem("Mês por extenso - Esquerda", -1)
            lstMacros.ItemData(lstMacros.NewIndex) = 8
            If supAmbienteDesktop() Then
                lstMacros.AddItem("                  Direita", -1)
            Else
                lstMacros.AddItem("Mês por extenso - Direita", -1)
            End If
            lstMacros.ItemData(lstMacros.NewIndex) = 12
            lstMacros.AddItem("", -1)
            lstMacros.AddItem("Hora - HH:MM", -1)
            lstMacros.ItemData(lstMacros.NewIndex) = 9
            If supAmbienteDesktop() Then
                lstMacros.AddItem("       HH:MM:SS", -1)
            Else
                lstMacros.AddItem("Hora - HH:MM:SS", -1)
            End If
            lstMacros.ItemData(lstMacros.NewIndex) = 10
            cboOrientacao.AddItem("Sem configuração", -1)
            cboOrientacao.ItemData(cboOrientacao.NewIndex) = 0
            cboOrientacao.AddItem("Retrato", -1)
            cboOrientacao.ItemData(cboOrientacao.NewIndex) = 1
            cboOrientacao.AddItem("Paisagem", -1)
            cboOrientacao.ItemData(cboOrientacao.NewIndex) = 2

            cboOrientacao.ListIndex = 0

            ' Paper ItemData codes do not follow list order; for example, the second row carries 9
            ' and the fourth carries 1. Always read ItemData to get the code.
            cboTamanhoPapel.AddItem("Sem configuração", -1)
            cboTamanhoPapel.ItemData(cboTamanhoPapel.NewIndex) = 0
            cboTamanhoPapel.AddItem("A4 210 x 297 mm", -1)
            cboTamanhoPapel.ItemData(cboTamanhoPapel.NewIndex) = 9
            cboTamanhoPapel.AddItem("A5 148 x 210 mm", -1)
            cboTamanhoPapel.ItemData(cboTamanhoPapel.NewIndex) = 11
            cboTamanhoPapel.AddItem("Carta 8,5 x 11 pol", -1)
            cboTamanhoPapel.ItemData(cboTamanhoPapel.NewIndex) = 1
            cboTamanhoPapel.AddItem("Ofício 8,5 x 14 pol", -1)
            cboTamanhoPapel.ItemData(cboTamanhoPapel.NewIndex) = 5
            cboTamanhoPapel.AddItem("Tablóide 11 x 17 pol", -1)
            cboTamanhoPapel.ItemData(cboTamanhoPapel.NewIndex) = 3
            cboTamanhoPapel.AddItem("Ledger 17 x 11 pol", -1)
            cboTamanhoPapel.ItemData(cboTamanhoPapel.NewIndex) = 4
            cboTamanhoPapel.AddItem("Statement 5,5 x 8,5 pol", -1)
            cboTamanhoPapel.ItemData(cboTamanhoPapel.NewIndex) = 6
            cboTamanhoPapel.AddItem("Executivo 7,5 x 10,5 pol", -1)
            cboTamanhoPapel.ItemData(cboTamanhoPapel.NewIndex) = 7
            cboTamanhoPapel.AddItem("A3 297 x 420 mm", -1)
            cboTamanhoPapel.ItemData(cboTamanhoPapel.NewIndex) = 8
            cboTamanhoPapel.AddItem("B4 250 x 354 mm", -1)
            cboTamanhoPapel.ItemData(cboTamanhoPapel.NewIndex) = 12
            cboTamanhoPapel.AddItem("B5 182 x 257 mm", -1)
            cboTamanhoPapel.ItemData(cboTamanhoPapel.NewIndex) = 13
            cboTamanhoPapel.AddItem("Ofício 13 8,5 x 13 pol", -1)
            cboTamanhoPapel.ItemData(cboTamanhoPapel.NewIndex) = 14
            cboTamanhoPapel.AddItem("Quarto 215 x 275 mm", -1)
            cboTamanhoPapel.ItemData(cboTamanhoPapel.NewIndex) = 15
            cboTamanhoPapel.ListIndex = 0

            zzzAtivaTab(0)
            cboAlinTitCol.ListIndex = 0
            cboAlinDadCol.ListIndex = 0

            ' Resetting glbItemSelect to Null keeps mskCodigo_Enter from copying a stale lookup
            ' value when the form first takes focus.
            glbItemSelect = VB6VariantMethods.Null6

        Catch e As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub

    ''' <summary>
    ''' Runs sbbButtonBar_Limpa once for each time Form.Tag is set to "#LIMPA#". The tag is cleared
    ''' first, so later repaints do not wipe the form again.
    ''' </summary>
    Public Sub Form_Paint()
        Try
            If Form.Tag = "#LIMPA#" Then
                'Limpa o MarkBar (o form está sendo exibido como resultado de um click
                'no botao Incluir da barra de Button.Images . Ou ta sendo exibido porque é a primeira vez
                'que o Form é exibido e, neste caso, é responsabilidade do Form_Load inicializar o form ja que,
                'no momento da carga, o Form não é visível.
                Form.Tag = ""

                sbbButtonBar_Limpa()
            End If
        Catch e As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub

    ''' <summary>
    ''' A single click inserts the macro just as a double click does.
    ''' </summary>
    Public Sub lstMacros_Click()
        lstMacros_DblClick()
    End Sub

    ''' <summary>
    ''' Turns the selected row's ItemData into a macro string that starts with the ChrW(14) marker
    ''' and writes it into the title mask named by panMacros.Tag. On desktop it inserts at the caret
    ''' of the mask's inner text box and keeps the surrounding text. Elsewhere it replaces the whole
    ''' mask text, then deselects every row.
    ''' </summary>
    Public Sub lstMacros_DblClick()
        Dim m As ISUTextBox
        Dim conteudoMacro As String = ""
        Try
            ' Blank separator rows insert nothing: on desktop they beep, and focus goes back to
            ' the list.
            If Trim(lstMacros.List(lstMacros.ListIndex)) = "" Then
                If supAmbienteDesktop() Then Beep()
                supVoltaCampo(lstMacros)
                Exit Sub
            End If

            panMacros.Visible = False

            ' Example: "Data - DD/MM/YYYY" carries ItemData 2, giving ChrW(14) & "DDMMYYYY>". A
            ' code with no Case leaves conteudoMacro empty.
            Select Case lstMacros.ItemData(lstMacros.ListIndex)
                Case 1
                    conteudoMacro = ChrW(14) & "PPPP"
                Case 2
                    conteudoMacro = ChrW(14) & "DDMMYYYY>"
                Case 3
                    conteudoMacro = ChrW(14) & "DDMMYY>"
                Case 4
                    conteudoMacro = ChrW(14) & "d"
                Case 5
                    conteudoMacro = ChrW(14) & "m"
                Case 6
                    conteudoMacro = ChrW(14) & "y"
                Case 7
                    conteudoMacro = ChrW(14) & "YYY"
                Case 8
                    conteudoMacro = ChrW(14) & "EXTENSO>"
                Case 9
                    conteudoMacro = ChrW(14) & "HHMM"
                Case 10
                    conteudoMacro = ChrW(14) & "HHMMSS>"
                Case 11
                    conteudoMacro = ChrW(14) & "####"
                Case 12
                    conteudoMacro = ChrW(14) & "EXTENSO<"
            End Select

            If supAmbienteDesktop() Then
                Select Case panMacros.Tag
                    Case "TITULO-1"
                        m = CObj(mskTitulo1).TextBox
                    Case "TITULO-2"
                        m = CObj(mskTitulo2).TextBox
                    Case "TITULO-3"
                        m = CObj(mskTitulo3).TextBox
                End Select
                ' Mid(conteudoMacro, 2) drops the leading marker, so the text is rebuilt
                ' unchanged; an empty conteudoMacro gives ChrW(14) alone. m stays Nothing when the
                ' tag names no title, and then nothing is inserted.
                If m IsNot Nothing Then CObj(m).SelText = ChrW(14) & Mid(conteudoMacro, 2)
            Else
                Select Case panMacros.Tag
                    Case "TITULO-1"
                        mskTitulo1.Text = conteudoMacro
                    Case "TITULO-2"
                        mskTitulo2.Text = conteudoMacro
                    Case "TITULO-3"
                        mskTitulo3.Text = conteudoMacro
                End Select

                For i = 0 To lstMacros.ListCount - 1
                    lstMacros.Selected(i) = False
                Next i
            End If
        Catch e As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub

    Public Sub lstMacros_KeyPress(ByRef KeyAscii As Short)
        Try
            ' Enter only acts when a row is current. It selects that row, then runs the same
            ' insertion as a double click.
            If KeyAscii = Keys.Enter And lstMacros.ListIndex >= 0 Then
                lstMacros.Selected(lstMacros.ListIndex) = True
                lstMacros_DblClick()
            End If
        Catch e As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub

    Public Sub lstMacros_Leave()
        ' Leaving the list hides the macro panel, so panMacros.Visible is False once focus has
        ' moved elsewhere.
        panMacros.Visible = False
    End Sub

    Public Sub lstRelatorios_Enter()
        zzzAtivaTab(4)
    End Sub

    Public Sub mskAlturaFigura_Leave()
        Try
            ' If validation fails the method stops before marking the field, so an invalid height
            ' is never flagged as filled.
            If Not supValidaCampo(mskAlturaFigura) Then Exit Sub
            If CaminhoFigura <> "" Then
                supCampoPreenchido(mskAlturaFigura)
            End If
        Catch e As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub

    ''' <summary>
    ''' Sets the global lookup parameters: SQL over ParametrosRelatorio ordered by name, display
    ''' columns code and name, returned column cdRelatorio. It then runs supConsultaTabela2, and a
    ''' chosen code comes back in glbItemSelect.
    ''' </summary>
    Public Sub mskCodigo_ButtonClick()

        Try
            glbConnect = glbDataBaseODBC.Connect
            glbNomeDatabase = ""
            glbTituloConsulta = "Consulta de Relatórios"
            glbNomeTabela = ""
            glbCodigoConsulta = 1
            glbCampo = "[cdRelatorio] [nmRelatorio]"
            glbRetorno = "[cdRelatorio]"
            glbNomeColunas = "[Código] [Nome]"
            glbSQL = "SELECT cdRelatorio, nmRelatorio FROM ParametrosRelatorio ORDER BY nmRelatorio"

            supConsultaTabela2("", glbSQL, 0, Nothing)

            If glbItemSelect <> "" Then
                ' The chosen code is copied, the global is reset to Null so it is used only once,
                ' and focus moves to the next field.
                mskCodigo.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                supProximoCampo(Form)
            End If

        Catch e As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Public Sub mskCodigo_Enter()

        Try
            ' A lookup result left pending in glbItemSelect is used here when the mask gains
            ' focus, with the same copy, reset to Null and advance steps as the button handler.
            If Not VB6VariantMethods.IsNull6(glbItemSelect) Then
                mskCodigo.Text = glbItemSelect
                glbItemSelect = VB6VariantMethods.Null6
                supProximoCampo(Form)
            End If

        Catch e As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub

End Class
#Enable Warning IDE1006 ' Naming Styles
