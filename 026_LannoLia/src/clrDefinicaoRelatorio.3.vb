' Field-exit, key, mouse and button handlers for a report-definition form. Leaving the code field
' loads that report's stored parameters into the form, or fills defaults when none exist, and then
' fills two grids: the report's columns and its PCL sequence rows. The figure path that the lookup
' stores in CaminhoFigura decides whether the figure size and position fields must be filled. The
' title handlers share glfSelStart as a selection anchor so that mskPos1 can show a one-based
' caret position that follows the direction of the selection. Handlers with a Try block pass
' exceptions to supTrataErro and run Stop when it returns True.
Imports VBLibrary

Partial Public Class clrDefinicaoRelatorio
    Inherits SUControlador

    ''' <summary>
    ''' Runs when focus leaves the code field. Validation and the filled check come first. The code
    ''' field is then locked, and the tabs and the Grava button are unlocked, before any lookup. A
    ''' code with no stored row can still be saved, and a failed lookup leaves the form in this
    ''' locked state.
    ''' </summary>
    Public Sub mskCodigo_Leave()

        Dim rsql As New clsContainer

        Try

            If Not supValidaCampo(mskCodigo) Then
                Exit Sub
            End If

            If Not supCampoPreenchido(mskCodigo) Then
                Exit Sub
            End If

            tabDefinicao.Enabled = True
            mskCodigo.Enabled = False

            sbbButtonBar.Buttons.Item("Grava").Enabled = True

            ' Val takes the leading number of the text: "12a" gives 12 and "abc" gives 0. A False
            ' result exits before either grid is loaded.
            If Not xxxConsulta_ParametrosRelatorio(Val(mskCodigo.Text), rsql) Then
                Exit Sub
            End If

            ' EOF means no stored definition for this code, so only the controls listed here get
            ' defaults. Fields such as the description, titles and fonts keep whatever they held.
            If rsql.EOF Then

                cboAlinhamento1.ListIndex = 0
                mskPular1.Text = "0"
                cboAlinhamento2.ListIndex = 0
                mskPular2.Text = "0"
                cboAlinhamento3.ListIndex = 0
                mskPular3.Text = "0"
                cboOrientacao.ListIndex = 0
                cboTamanhoPapel.ListIndex = 0

                optSaiImp.Value = False
                optSaiDsk.Value = True
                optSaiPdf.Value = False

                chkUsaTrueGrid.Value = vbUnchecked
                chkImprimeGrade.Value = vbUnchecked

                chkImprimePanoFundo.Value = vbChecked

                mskTamCol.Text = "0"
                cboAlinTitCol.ListIndex = 0
                cboAlinDadCol.ListIndex = 0


                chkColunaVisivel.Value = vbChecked
                chkTraduzValores.Value = vbUnchecked
                chkImprimeRodape.Value = vbChecked
                chkImprimeAcentuacao.Value = vbChecked

                txtTextoFinal.Text = ""

                mskNrCopias.Text = "1"

                mskMargemSuperior.Text = "0"
                mskMargemEsquerda.Text = "0"

                mskLinPag.Text = "0"

                ' Outside the desktop environment, the four font combos are built with an empty
                ' font name, so nothing is preselected.
                If Not supAmbienteDesktop() Then
                    zzzWIncluirFontes(cboWFonte1, "")
                    zzzWIncluirFontes(cboWFonte2, "")
                    zzzWIncluirFontes(cboWFonte3, "")
                    zzzWIncluirFontes(cboWFonteDados, "")
                End If

            Else

                mskDescricao.Text = rsql.FieldByName("nmRelatorio").AsString

                mskTitulo1.Text = rsql.FieldByName("dsTituloPrincipal").AsString

                mskFonte1.Text = rsql.FieldByName("nmFonteTitulo").AsString

                mskTamFonte1.Text = rsql.FieldByName("tmFonteTitulo").AsString

                cboAlinhamento1.ListIndex = rsql.FieldByName("inAlinhamentoTitulo").AsInteger

                mskPular1.Text = CStr(rsql.FieldByName("nrLinhasAposTitulo").AsInteger)

                mskTitulo2.Text = rsql.FieldByName("dsCabecalho1").AsString

                mskFonte2.Text = rsql.FieldByName("nmFonteCabecalho1").AsString

                mskTamFonte2.Text = rsql.FieldByName("tmFonteCabecalho1").AsString

                cboAlinhamento2.ListIndex = rsql.FieldByName("inAlinhamentoCabecalho1").AsInteger

                mskPular2.Text = CStr(rsql.FieldByName("nrLinhasAposCabecalho1").AsInteger)

                mskTitulo3.Text = rsql.FieldByName("dsCabecalho2").AsString

                mskFonte3.Text = rsql.FieldByName("nmFonteCabecalho2").AsString

                mskTamFonte3.Text = rsql.FieldByName("tmFonteCabecalho2").AsString

                cboAlinhamento3.ListIndex = rsql.FieldByName("inAlinhamentoCabecalho2").AsInteger

                mskPular3.Text = CStr(rsql.FieldByName("nrLinhasAposCabecalho2").AsInteger)

                mskFonteDados.Text = rsql.FieldByName("nmFonteDados").AsString

                mskTamFonDados.Text = rsql.FieldByName("tmFonteDados").AsString

                mskLinPag.Text = CStr(rsql.FieldByName("nrLinhasPagina").AsInteger)

                mskNomeArquivo.Text = rsql.FieldByName("dsNomeArquivo").AsString

                ' A value of 1 selects optSaiImp and 2 selects optSaiDsk. Any other value,
                ' including 0, falls to optSaiPdf. Exactly one option ends up True.
                Select Case rsql.FieldByName("inSaidaPadrao").AsInteger
                    Case 1

                        optSaiImp.Value = True

                        optSaiDsk.Value = False

                        optSaiPdf.Value = False

                    Case 2

                        optSaiImp.Value = False

                        optSaiDsk.Value = True

                        optSaiPdf.Value = False

                    Case Else

                        optSaiImp.Value = False

                        optSaiDsk.Value = False

                        optSaiPdf.Value = True

                End Select

                ' Only the exact string "N" unchecks the box. "", "S" and a lowercase "n" all
                ' leave it checked.
                chkUsaTrueGrid.Value = IIf(rsql.FieldByName("inUsaTrueGrid").AsString = "N", vbUnchecked, vbChecked)

                chkImprimeGrade.Value = IIf(rsql.FieldByName("inImpressaoGrade").AsString = "N", vbUnchecked, vbChecked)

                ' Boolean columns are mapped to checkbox values 1 or 0.
                chkinSaidaCriptografada.Value = If(rsql.FieldByName("inSaidaCriptografada").AsBoolean, 1, 0)
                chkinUtilizaAssinatura.Value = If(rsql.FieldByName("inUtilizaAssinatura").AsBoolean, 1, 0)

                chkImprimePanoFundo.Value = If(rsql.FieldByName("inImprimePanoFundo").AsBoolean, 1, 0)

                chkImprimeRodape.Value = If(rsql.FieldByName("inImprimeRodape").AsBoolean, 1, 0)

                chkImprimeAcentuacao.Value = If(rsql.FieldByName("inAcentuacao").AsBoolean, 1, 0)

                mskMargemEsquerda.Text = CStr(rsql.FieldByName("vlMargemEsquerda").AsInteger)

                mskMargemSuperior.Text = CStr(rsql.FieldByName("vlMargemSuperior").AsInteger)

                mskNrCopias.Text = CStr(rsql.FieldByName("nrCopias").AsInteger)

                txtTextoFinal.Text = rsql.FieldByName("dsTextoFinal").AsString

                cboOrientacao.ListIndex = rsql.FieldByName("inOrientacao").AsInteger

                Dim iCont As Int16

                ' Each item's ItemData is compared with tmPapel. If several items match, the last
                ' one wins. If none match, ListIndex keeps its earlier value.
                For iCont = 0 To (cboTamanhoPapel.ListCount - 1)
                    If cboTamanhoPapel.ItemData(iCont) = rsql.FieldByName("tmPapel").AsInteger Then cboTamanhoPapel.ListIndex = iCont
                Next

                chkInIntegradoGD.Checked = rsql.FieldByName("inIntegradoGD").AsBoolean

                ' The document-type field is editable only while the integration checkbox is both
                ' enabled and checked.
                mskTpDocumentoGD.Enabled = chkInIntegradoGD.Enabled AndAlso chkInIntegradoGD.Checked

                mskTpDocumentoGD.Text = rsql.FieldByName("tpDocumentoGD").AsString


                ' The currency values are turned into text with CStr, so the decimal separator
                ' follows the current culture.
                mskCoordenadaXFigura.Text = CStr(rsql.FieldByName("vlCoordenadaXFigura").AsCurrency)

                mskCoordenadaYFigura.Text = CStr(rsql.FieldByName("vlCoordenadaYFigura").AsCurrency)

                mskComprimentoFigura.Text = CStr(rsql.FieldByName("vlComprimentoFigura").AsCurrency)

                mskAlturaFigura.Text = CStr(rsql.FieldByName("vlAlturaFigura").AsCurrency)

                ' A blank path skips the figure entirely. A path to a missing file only raises a
                ' warning, and CaminhoFigura is not assigned on that path, so it keeps its
                ' previous value.
                If rsql.FieldByName("dsCaminhoFigura").TrimString <> "" Then

                    If Not supArquivoExiste(rsql.FieldByName("dsCaminhoFigura").AsString) Then

                        Dim sFigura As String

                        sFigura = rsql.FieldByName("dsCaminhoFigura").AsString

                        If Not supAmbienteDesktop() Then
                            ' Outside the desktop environment, only the part after the last
                            ' backslash is shown: "C:\img\logo.bmp" shows as "logo.bmp". With no
                            ' backslash, LastIndexOf returns -1 and Substring(0) keeps the whole
                            ' string.
                            sFigura = sFigura.Substring(sFigura.LastIndexOf("\") + 1)
                        End If

                        supSMsgBox("A figura '" & sFigura & "' não foi encontrada.", vbExclamation)

                    Else

                        ' CaminhoFigura is what the figure Leave handlers test when deciding
                        ' whether their fields must be filled.
                        CaminhoFigura = rsql.FieldByName("dsCaminhoFigura").AsString

                        If supAmbienteDesktop() Then
                            ' The image is loaded into imgFigura only in the desktop environment;
                            ' elsewhere just the path is kept.
                            imgFigura.Picture = LoadPicture6(CaminhoFigura, Nothing, Nothing, Nothing, Nothing)
                        End If

                    End If

                End If

                If Not supAmbienteDesktop() Then
                    ' The combos are rebuilt with the stored font name in uppercase, presumably to
                    ' match their entries.
                    zzzWIncluirFontes(cboWFonte1, mskFonte1.Text.ToUpper)
                    zzzWIncluirFontes(cboWFonte2, mskFonte2.Text.ToUpper)
                    zzzWIncluirFontes(cboWFonte3, mskFonte3.Text.ToUpper)
                    zzzWIncluirFontes(cboWFonteDados, mskFonteDados.Text.ToUpper)
                End If

                ' Exclui and Copia are enabled only when a stored definition was found. The EOF
                ' branch leaves them as they were.
                sbbButtonBar.Buttons.Item("Exclui").Enabled = True

                sbbButtonBar.Buttons.Item("Copia").Enabled = True

            End If

            ' Columns load for both new and existing codes. The grid row count is taken from
            ' glfColunas before the refresh.
            If Not xxxConsulta_ColunasRelatorio(Val(mskCodigo.Text), glfColunas) Then
                Exit Sub
            End If

            trgColunas.Rows = glfColunas.Count

            trgColunas.Refresh(0)

            If Not xxxConsulta_ParametrosRelatorioPCL(Val(mskCodigo.Text), glfMatrizSequenciaPCL) Then
                Exit Sub
            End If

            ' Walks each row until EOF and rewrites inVersoFixo as display text. It becomes blank
            ' when dsPCLVerso is blank, otherwise "Sim" or "Não" from the stored Boolean.
            Do While Not glfMatrizSequenciaPCL.EOF

                If glfMatrizSequenciaPCL.Fields("dsPCLVerso").TrimString = "" Then
                    glfMatrizSequenciaPCL.Fields("inVersoFixo").AsString = ""
                Else
                    glfMatrizSequenciaPCL.Fields("inVersoFixo").AsString = IIf(glfMatrizSequenciaPCL.Fields("inVersoFixo").AsBoolean, "Sim", "Não")
                End If

                glfMatrizSequenciaPCL.MoveNext()

            Loop

            ' In the desktop environment, Insert runs before Count is read, so the grid gets one
            ' row more than the stored sequence.
            If supAmbienteDesktop() Then
                glfMatrizSequenciaPCL.Insert()
            End If

            trgSequenciaPCL.Rows = glfMatrizSequenciaPCL.Count

            trgSequenciaPCL.Refresh(0)

        Catch ex As Exception

            ' Stop breaks into an attached debugger only when supTrataErro returns True.
            If supTrataErro(Err, "") Then : Stop : End If

        End Try

    End Sub

    ''' <summary>
    ''' A value that fails validation ends the handler. A filled length is required only once a
    ''' figure path has been loaded, and the result of that check is not used here.
    ''' </summary>
    Public Sub mskComprimentoFigura_Leave()

        Try
            If Not supValidaCampo(mskComprimentoFigura) Then
                Exit Sub
            End If

            If CaminhoFigura <> "" Then
                supCampoPreenchido(mskComprimentoFigura)
            End If

        Catch ex As Exception

            If supTrataErro(Err, "") Then : Stop : End If

        End Try


    End Sub

    ''' <summary>
    ''' Applies the same rule as the length field: validate first, and require a value only when
    ''' CaminhoFigura is not empty.
    ''' </summary>
    Public Sub mskCoordenadaXFigura_Leave()

        Try
            If Not supValidaCampo(mskCoordenadaXFigura) Then
                Exit Sub
            End If

            If CaminhoFigura <> "" Then supCampoPreenchido(mskCoordenadaXFigura)

        Catch ex As Exception

            If supTrataErro(Err, "") Then : Stop : End If

        End Try
    End Sub

    Public Sub mskCoordenadaYFigura_Leave()

        Try
            If Not supValidaCampo(mskCoordenadaYFigura) Then
                Exit Sub
            End If

            If CaminhoFigura <> "" Then supCampoPreenchido(mskCoordenadaYFigura)

        Catch ex As Exception

            If supTrataErro(Err, "") Then : Stop : End If

        End Try
    End Sub

    ''' <summary>
    ''' The font name and its size field are passed to zzzDialogBoxFontes as a pair.
    ''' </summary>
    Public Sub mskFonte1_ButtonClick()

        zzzDialogBoxFontes(mskFonte1, mskTamFonte1)

    End Sub

    Public Sub mskFonte1_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)

        Try
            ' The Delete key clears the name and the size together, so this key never leaves a
            ' size without a font.
            If KeyCode = vbKeyDelete Then
                mskFonte1.Text = ""
                mskTamFonte1.Text = ""
            End If

        Catch ex As Exception
            If supTrataErro(Err, "") Then : Stop : End If
        End Try

    End Sub

    Public Sub mskFonte2_ButtonClick()

        zzzDialogBoxFontes(mskFonte2, mskTamFonte2)

    End Sub

    Public Sub mskFonte2_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)

        Try
            If KeyCode = vbKeyDelete Then
                mskFonte2.Text = ""
                mskTamFonte2.Text = ""
            End If

        Catch ex As Exception
            If supTrataErro(Err, "") Then : Stop : End If
        End Try

    End Sub

    Public Sub mskFonte3_ButtonClick()

        zzzDialogBoxFontes(mskFonte3, mskTamFonte3)

    End Sub

    Public Sub mskFonte3_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)

        Try

            If KeyCode = vbKeyDelete Then
                mskFonte3.Text = ""
                mskTamFonte3.Text = ""
            End If

        Catch ex As Exception
            If supTrataErro(Err, "") Then : Stop : End If
        End Try

    End Sub

    Public Sub mskFonteDados_ButtonClick()

        zzzDialogBoxFontes(mskFonteDados, mskTamFonDados)

    End Sub

    ''' <summary>
    ''' Tab 1 is activated here and by the final-text field; the third skip field and the first
    ''' title activate tab 0.
    ''' </summary>
    Public Sub mskFonteDados_Enter()

        zzzAtivaTab(1)

    End Sub

    Public Sub mskFonteDados_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)

        Try

            If KeyCode = vbKeyDelete Then
                mskFonteDados.Text = ""
                mskTamFonDados.Text = ""
            End If

        Catch ex As Exception
            If supTrataErro(Err, "") Then : Stop : End If
        End Try

    End Sub

    Public Sub msknrCopias_Leave()

        Try
            ' The copy count must be valid and then filled; unlike the figure fields, this is
            ' unconditional.
            If Not supValidaCampo(mskNrCopias) Then
                Exit Sub
            End If

            supCampoPreenchido(mskNrCopias)

        Catch ex As Exception

            If supTrataErro(Err, "") Then : Stop : End If

        End Try

    End Sub

    Public Sub MskPular1_Leave()
        Try

            ' A blank skip count becomes "0" before validation, so validation sees "0" rather than
            ' an empty field. The validation result is not used.
            If Trim(mskPular1.Text) = "" Then mskPular1.Text = "0"

            supValidaCampo(mskPular1)

        Catch ex As Exception

            If supTrataErro(Err, "") Then : Stop : End If

        End Try
    End Sub

    Public Sub MskPular2_Leave()
        Try

            If Trim(mskPular2.Text) = "" Then mskPular2.Text = "0"

            supValidaCampo(mskPular2)

        Catch ex As Exception

            If supTrataErro(Err, "") Then : Stop : End If

        End Try
    End Sub

    Public Sub MskPular3_Enter()

        zzzAtivaTab(0)

    End Sub

    Public Sub MskPular3_Leave()
        Try

            If Trim(mskPular3.Text) = "" Then mskPular3.Text = "0"

            supValidaCampo(mskPular3)

        Catch ex As Exception

            If supTrataErro(Err, "") Then : Stop : End If

        End Try
    End Sub

    ''' <summary>
    ''' The column size is checked against Len6 of the column title, and a blank title skips the
    ''' check. For a blank size, the size takes Len6 of the title. If Len6 gives 5 and the size is
    ''' "3", a warning shows, the size becomes "5" and focus returns. Non-numeric text makes CShort
    ''' throw, which the Catch handles.
    ''' </summary>
    Public Sub MskTamCol_Leave()

        Try

            If Not supValidaCampo(mskTamCol) Then
                Exit Sub
            End If

            If Trim(mskTituloCol.Text) = "" Then Exit Sub

            If Trim(mskTamCol.Text) = "" Then mskTamCol.Text = CStr(Len6(mskTituloCol.Text))

            If CShort(mskTamCol.Text) < Len6(mskTituloCol.Text) Then

                supSMsgBox("O título está maior que o tamanho da coluna.", vbExclamation)

                mskTamCol.Text = CStr(Len6(mskTituloCol.Text))

                supVoltaCampo(mskTamCol)

            End If

        Catch ex As Exception

            If supTrataErro(Err, "") Then : Stop : End If

        End Try

    End Sub

    Public Sub txtTextoFinal_Enter()

        zzzAtivaTab(1)

    End Sub

    ''' <summary>
    ''' On the desktop, the button runs the F3 path of KeyDown with no modifier. iShift exists
    ''' because that parameter is ByRef. Elsewhere, it shows the TITULO-1 macros directly.
    ''' </summary>
    Public Sub mskTitulo1_ButtonClick()

        If supAmbienteDesktop() Then

            Dim iShift As Int16

            iShift = 0

            mskTitulo1_KeyDown(vbKeyF3, iShift)

        Else

            zzzApresentarMacros("TITULO-1")

        End If

    End Sub

    Public Sub mskTitulo1_Enter()

        Try

            If supAmbienteDesktop() Then

                ' SelStart is zero-based, so a caret before the first character shows 1.
                mskPos1.Text = CStr(mskTitulo1.TextBox.SelStart + 1)

            End If

            zzzAtivaTab(0)

        Catch ex As Exception
            If supTrataErro(Err, "") Then : Stop : End If
        End Try

    End Sub

    Public Sub mskTitulo1_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)

        Try
            Dim mskCampo As PrilaLio.BravoVex
            mskCampo = mskTitulo1

            ' The anchor is recorded only when Shift alone is held (Ctrl+Shift does not match) and
            ' nothing is selected yet. This marks where a keyboard selection begins.
            If Shift = vbShiftMask And mskCampo.TextBox.SelLength = 0 Then glfSelStart = mskCampo.TextBox.SelStart

            If KeyCode = vbKeyF3 Then zzzApresentarMacros("TITULO-1")

            ' KeyDown runs before the key moves the caret, so KeyUp repeats this calculation. With
            ' anchor 2, SelStart 2 and SelLength 3, 2<=2 gives 2+3+1=6, the right end. Extending
            ' left from anchor 5 to SelStart 2 gives 2+0+1=3.
            If mskCampo.TextBox.SelLength = 0 Then
                mskPos1.Text = CStr(mskCampo.TextBox.SelStart + 1)
            Else
                mskPos1.Text = CStr(mskCampo.TextBox.SelStart + IIf(glfSelStart <= mskCampo.TextBox.SelStart, mskCampo.TextBox.SelLength, 0) + 1)
            End If

        Catch ex As Exception
            If supTrataErro(Err, "") Then : Stop : End If
        End Try

    End Sub

    Public Sub mskTitulo1_KeyUp(ByRef KeyCode As Short, ByRef Shift As Short)

        Try
            Dim mskCampo As PrilaLio.BravoVex
            mskCampo = mskTitulo1

            ' Recomputes the position after the key has moved the caret, with the same anchor rule
            ' as KeyDown.
            If mskCampo.TextBox.SelLength = 0 Then
                mskPos1.Text = CStr(mskCampo.TextBox.SelStart + 1)
            Else
                mskPos1.Text = CStr(mskCampo.TextBox.SelStart + IIf(glfSelStart <= mskCampo.TextBox.SelStart, mskCampo.TextBox.SelLength, 0) + 1)
            End If

        Catch ex As Exception
            If supTrataErro(Err, "") Then : Stop : End If
        End Try

    End Sub

    Public Sub mskTitulo1_Leave()
        Try
            ' Leaving clears the position indicator. The validation result is not used.
            mskPos1.Text = ""

            supValidaCampo(mskTitulo1)

        Catch ex As Exception

            If supTrataErro(Err, "") Then : Stop : End If

        End Try
    End Sub

    Public Sub mskTitulo1_MouseDown(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single)

        Try

            ' A click without Shift moves the anchor to the clicked caret. A Shift-click keeps the
            ' old anchor, so MouseUp measures the extended selection from it.
            If Shift <> vbShiftMask Then
                If supAmbienteDesktop() Then
                    glfSelStart = mskTitulo1.TextBox.SelStart
                End If
            End If

        Catch ex As Exception

            If supTrataErro(Err, "") Then : Stop : End If

        End Try
    End Sub

    Public Sub mskTitulo1_MouseUp(ByRef Button As Short, ByRef Shift As Short, ByRef x As Single, ByRef y As Single)

        Try
            If supAmbienteDesktop() Then
                ' Same one-based rule as the key handlers, applied on the desktop only.
                mskPos1.Text = CStr(mskTitulo1.TextBox.SelStart + IIf(glfSelStart <= mskTitulo1.TextBox.SelStart, mskTitulo1.TextBox.SelLength, 0) + 1)
            End If

        Catch ex As Exception

            If supTrataErro(Err, "") Then : Stop : End If

        End Try
    End Sub

    ''' <summary>
    ''' Same flow as the first title's button, using the TITULO-2 macros and the second title's
    ''' KeyDown.
    ''' </summary>
    Public Sub mskTitulo2_ButtonClick()

        If supAmbienteDesktop() Then

            Dim iShift As Int16

            iShift = 0

            mskTitulo2_KeyDown(vbKeyF3, iShift)

        Else

            zzzApresentarMacros("TITULO-2")

        End If

    End Sub

End Class
