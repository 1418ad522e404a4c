' Partial form code for a report viewer that checks print page ranges, paints report images onto
' the printer or a zoomed preview, and drives a hand-built vertical scroll bar. The scroll bar is
' made of two end buttons (cmdMove), a thumb (picPosicao) and edge lines (linLateral).
' zzzResizeScroll lays it out and stores the thumb's free travel in
' glfPropriedadesScroll.QuantidadeTwips, which zzzPosicaoScroll then uses to place the thumb for a
' given value. Opening a file can be refused by zzzVerificaAssinaturaArquivo, which closes
' glfArquivo and puts the toolbar back to a state where only opening is allowed.
' zzzValidaFocoControles limits keyboard tabbing to the controls of one panel at a time.
Imports VBLibrary

Partial Friend Class frmVisualizacaoRelatorio
    Inherits PrilaLio.SUForm

#Region " Variáveis Globais "

    Private glfNomeArquivo As String = "", glfNomeArquivoTemporario As String = "", glfMostrarMensagemFonte As String = ""
    Private glfArquivoSalvar As String = "", glfNomeArquivoExibicao As String = "", glfNomeImpressora As String = ""
    ''' <summary>
    ''' glfDescontoZoomLarguraPagina is the scale factor zzzPintaImagem applies, in place of an
    ''' integer zoom, while the page-width zoom is active.
    ''' </summary>
    Private glfDescontoZoomLarguraPagina As Single, glfPesquisa As String = ""

#End Region

#Region " Controles "

#End Region

#Region " Construtor "

    ''' <summary>
    ''' InitializeComponents creates the designer controls first and then groups cmdMove_000/_001
    ''' and linLateral_000/_001 into indexed arrays. cmdMove(0), cmdMove(1) and the linLateral
    ''' entries used by the scroll code exist only after this has run.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        cmdMove = New VBLibrary.VB6ControlArray(Of PrilaLio.SUFocuslessButton)(New PrilaLio.SUFocuslessButton() {cmdMove_000, cmdMove_001})
        linLateral = New VBLibrary.VB6ControlArray(Of PrilaLio.SULine)(New PrilaLio.SULine() {linLateral_000, linLateral_001})
        MyBase.ObjectIsInitializing = False
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if disposing the components
        ' container throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

#End Region

#Region " Métodos Privados "

    ''' <summary>
    ''' Valida se as páginas desejadas estão contidas no numero de páginas do documento a ser impresso
    ''' </summary>
    ''' <returns>True: Intervalo está correto
    ''' False: Algum intervalo foi informado errado</returns>
    Private Function zzzPaginaForaIntervalo(ByVal parIntervalo As String, ByVal parTotalPaginas As Integer) As Boolean

        Try
            Dim viIndice As Integer
            Dim viPagInicial As Integer, viPagFinal As Integer
            Dim viPaginas As String()
            Dim viPosHifen As Short

            ' Entries are separated by ";", and each entry is either a single page or a
            ' "start-end" pair.
            viPaginas = VB6Methods.Split6(parIntervalo, ";", -1, CompareMethod.Binary)
            ' When the split gives a single element, the array is rebuilt to hold the whole input
            ' unchanged, so that one entry is still checked.
            If VB6ArrayMethods.UBound6(viPaginas, 1) = 0 Then
                ReDim viPaginas(0)
                viPaginas(0) = parIntervalo
            End If

            For viIndice = 0 To VB6ArrayMethods.UBound6(viPaginas, 1)
                ' InStr returns 0 when the entry has no hyphen, so the Mid calls below treat the
                ' whole entry as both the start and the end page.
                viPosHifen = CShort(InStr(viPaginas(viIndice), "-"))
                ' Takes the text after the hyphen, for example "3-7" gives 7 and "5" gives 5. The
                ' check runs against the document's page count: with 10 pages, "9-12" fails here.
                viPagFinal = CInt(Val(Mid(viPaginas(viIndice), viPosHifen + 1)))
                If viPagFinal > parTotalPaginas Then
                    zzzPaginaForaIntervalo = False
                    Exit Function
                End If
                ' Takes the text before the hyphen, or the whole entry when there is none, for
                ' example "3-7" gives 3.
                viPagInicial = CInt(Val(Mid(viPaginas(viIndice), 1, If(viPosHifen = 0, VB6Methods.Len6(viPaginas(viIndice)), viPosHifen - 1))))
                ' Page 0 is rejected, and so is any text Val cannot read as a number, since Val
                ' returns 0 for it. A reversed range such as "7-3" is rejected too. With 10 pages,
                ' "2-4;8" passes every check.
                If viPagInicial = 0 Then
                    zzzPaginaForaIntervalo = False
                    Exit Function
                ElseIf viPagFinal < viPagInicial Then
                    zzzPaginaForaIntervalo = False
                    Exit Function
                End If
            Next viIndice
            zzzPaginaForaIntervalo = True

        Catch ex As Exception
            ' When the shared error handler returns True, execution breaks at Stop. In every error
            ' case the range is reported as not valid.
            If supTrataErro(Err(), "") Then
                Stop
            End If
            Return False
        End Try

    End Function

    Private Sub zzzPintaImagem(ByRef parImagem As tyfImagem, ByVal parTipoImpressao As Short, ByVal parPanoFundo As Short)

        Try
            ' Print types 2 and 3 paint nothing, and they also return before the image file would
            ' be deleted.
            If parTipoImpressao = 2 Or parTipoImpressao = 3 Then
                Exit Sub
            End If
            If parImagem.Caminho = "" Then
                Exit Sub
            End If

            ' Type 1 draws on the printer at one tenth of the stored coordinates, with no zoom.
            ' Any other type draws on the picTexto preview, scaled by the current zoom.
            If parTipoImpressao = 1 Then
                Impressora.PaintPicture(VB6Methods.LoadPicture6(parImagem.Caminho, Nothing, Nothing, Nothing, Nothing), parImagem.CoordenadaX / 10, parImagem.CoordenadaY / 10, parImagem.Comprimento / 10, parImagem.Altura / 10)
            Else
                ' Before painting, picTexto is widened whenever the image's scaled right edge, (X
                ' + Comprimento) / 10 * factor, would fall outside it. For example, X=1000 and
                ' Comprimento=500 at factor 2 give 300, so a width of 250 becomes 300.05.
                If glfZoom = enuZoom.Zoom05x Then
                    If (parImagem.CoordenadaX + parImagem.Comprimento) / 10 * 0.5 > picTexto.Width Then
                        picTexto.Width = CSng(((parImagem.CoordenadaX + parImagem.Comprimento) / 10 * 0.5) + 0.025)
                    End If
                    picTexto.PaintPicture(VB6Methods.LoadPicture6(parImagem.Caminho, Nothing, Nothing, Nothing, Nothing), parImagem.CoordenadaX / 10 * 0.5, parImagem.CoordenadaY / 10 * 0.5, parImagem.Comprimento / 10 * 0.5, parImagem.Altura / 10 * 0.5, 0, 0, -1, -1, VBLibrary.VBRUN.DrawModeConstants.vbNop)
                ElseIf glfZoom = enuZoom.ZoomLarguraPagina Then
                    If (parImagem.CoordenadaX + parImagem.Comprimento) / 10 * glfDescontoZoomLarguraPagina > picTexto.Width Then
                        picTexto.Width = ((parImagem.CoordenadaX + parImagem.Comprimento) / 10 * glfDescontoZoomLarguraPagina) + 0.05
                    End If
                    picTexto.PaintPicture(VB6Methods.LoadPicture6(parImagem.Caminho, Nothing, Nothing, Nothing, Nothing), parImagem.CoordenadaX / 10 * glfDescontoZoomLarguraPagina, parImagem.CoordenadaY / 10 * glfDescontoZoomLarguraPagina, parImagem.Comprimento / 10 * glfDescontoZoomLarguraPagina, parImagem.Altura / 10 * glfDescontoZoomLarguraPagina, 0, 0, -1, -1, VBLibrary.VBRUN.DrawModeConstants.vbNop)
                Else
                    ' For the remaining zoom settings, the enum's integer value is used directly
                    ' as the scale factor.
                    If (parImagem.CoordenadaX + parImagem.Comprimento) / 10 * CInt(glfZoom) > picTexto.Width Then
                        picTexto.Width = ((parImagem.CoordenadaX + parImagem.Comprimento) / 10 * CInt(glfZoom)) + 0.05
                    End If
                    picTexto.PaintPicture(VB6Methods.LoadPicture6(parImagem.Caminho, Nothing, Nothing, Nothing, Nothing), parImagem.CoordenadaX / 10 * CInt(glfZoom), parImagem.CoordenadaY / 10 * CInt(glfZoom), parImagem.Comprimento / 10 * CInt(glfZoom), parImagem.Altura / 10 * CInt(glfZoom), 0, 0, -1, -1, VBLibrary.VBRUN.DrawModeConstants.vbNop)
                End If
            End If
            ' Not works bitwise on the Short, so only -1 (True) keeps the file. Any other value,
            ' including 0, deletes the image file once it has been painted.
            If Not parPanoFundo Then
                supExcluiArquivo(parImagem.Caminho)
            End If

        Catch ex As Exception
            If supTrataErro(Err(), "") Then Stop
        End Try

    End Sub

    Private Sub zzzPosicaoScroll(ByVal parPosicao As Integer)

        Try
            ' An out-of-range position sets Err.Number to 380 and returns without moving the thumb
            ' or the content.
            If parPosicao > glfPropriedadesScroll.Max Or parPosicao < 0 Then
                Err.Number = 380
                Exit Sub
            End If
            glfPropriedadesScroll.Value = parPosicao
            ' The two ends snap the thumb flush against the buttons. Since Max=0 only allows
            ' position 0, the middle branch always runs with Max > 0 and never divides by zero.
            If glfPropriedadesScroll.Value = 0 Then
                picPosicao.Top = cmdMove(0).Height
            ElseIf glfPropriedadesScroll.Value = glfPropriedadesScroll.Max Then
                picPosicao.Top = cmdMove(1).Top - picPosicao.Height
            Else
                ' Places the thumb in proportion to the value across its free travel. For example,
                ' with a button height of 0.3, QuantidadeTwips=4, Value=25 and Max=100, the top is
                ' 0.3 + 4*0.25 = 1.3. This requires zzzResizeScroll to have set QuantidadeTwips
                ' first.
                picPosicao.Top = cmdMove(0).Height + (glfPropriedadesScroll.QuantidadeTwips * (glfPropriedadesScroll.Value / (glfPropriedadesScroll.Max - 0)))
            End If
            ' Only a value that was accepted is passed on to zzzMoveVertical.
            zzzMoveVertical(glfPropriedadesScroll.Value)

        Catch ex As Exception
            If supTrataErro(Err(), "") Then Stop
        End Try

    End Sub

    Private Sub zzzResizeScroll()

        Try
            cmdMove(0).Width = picVertical.Width
            cmdMove(0).Left = 0
            cmdMove(0).Top = 0
            cmdMove(1).Width = picVertical.Width
            cmdMove(1).Left = 0
            cmdMove(1).Top = picVertical.Height - cmdMove(1).Height
            picPosicao.Width = picVertical.Width
            picPosicao.Left = 0
            picSombra.Visible = False
            picSombra.Width = picVertical.Width
            picSombra.Left = 0
            ' The thumb height is the track length (the space between the two buttons) times 10
            ' divided by Max, with Max=0 treated as 1, and it never goes below 0.256. With a track
            ' of 5: Max=100 gives 0.5, and Max=1000 gives 0.05, which is raised to 0.256.
            If ((cmdMove(1).Top - cmdMove(0).Height) * 10) / If(glfPropriedadesScroll.Max = 0, 1, glfPropriedadesScroll.Max) > 0.256 Then
                ' When the computed height would fill the whole track, the thumb is shrunk to the
                ' track minus 0.256 so that it can still move. For example, a track of 5 with
                ' Max=5 gives 10, which is replaced by 4.744.
                If VB6Methods.Round6(((cmdMove(1).Top - cmdMove(0).Height) * 10) / If(glfPropriedadesScroll.Max = 0, 1, glfPropriedadesScroll.Max), 4) >= VB6Methods.Round6(cmdMove(1).Top - cmdMove(0).Height, 4) Then
                    picPosicao.Height = cmdMove(1).Top - (cmdMove(0).Height + 0.256)
                Else
                    picPosicao.Height = ((cmdMove(1).Top - cmdMove(0).Height) * 10) / If(glfPropriedadesScroll.Max = 0, 1, glfPropriedadesScroll.Max)
                End If
            Else
                picPosicao.Height = 0.256
            End If
            ' The free travel (track minus thumb height) is stored for zzzPosicaoScroll. It must
            ' be recalculated whenever Max or the control's size changes.
            glfPropriedadesScroll.QuantidadeTwips = cmdMove(1).Top - cmdMove(0).Height - picPosicao.Height
            linLateral(0).X1 = 0
            linLateral(0).Y1 = cmdMove(0).Height
            linLateral(0).X2 = 0
            linLateral(0).Y2 = cmdMove(1).Top
            ' The right edge line is inset by 15 twips, converted from twips (scale mode 1) to
            ' centimetres (scale mode 7), so it stays inside the picture box.
            linLateral(1).X1 = picVertical.Width - ScaleX(15, 1, 7)
            linLateral(1).Y1 = cmdMove(0).Height
            linLateral(1).X2 = picVertical.Width - ScaleX(15, 1, 7)
            linLateral(1).Y2 = cmdMove(1).Top

        Catch ex As Exception
            If supTrataErro(Err(), "") Then Stop
        End Try

    End Sub

    Private Sub zzzValidaFocoControles(ByVal parControle As Short)

        Try
            ' Every tab stop is cleared first, so only the controls of the selected panel can be
            ' reached by Tab. A value not handled below, such as 3, leaves none reachable.
            cmdInicial.TabStop = False
            cmdAnterior.TabStop = False
            mskPaginaAtual.TabStop = False
            cmdProxima.TabStop = False
            cmdFinal.TabStop = False
            chkExportarCabecalhoRodape.TabStop = False
            chkExportarLinhasBranco.TabStop = False
            cmdGera.TabStop = False
            cmdCancelaExportacao.TabStop = False
            cboImpressora.TabStop = False
            mskPaginaInicial.TabStop = False
            mskPaginaFinal.TabStop = False
            mskNrCopias.TabStop = False
            cmdImprime.TabStop = False
            cmdCancela.TabStop = False

            If parControle = 0 Then 'Manipulação
                cmdInicial.TabStop = True
                cmdAnterior.TabStop = True
                mskPaginaAtual.TabStop = True
                cmdProxima.TabStop = True
                cmdFinal.TabStop = True
                cmdInicial.TabIndex = 0
                cmdAnterior.TabIndex = 1
                mskPaginaAtual.TabIndex = 2
                cmdProxima.TabIndex = 3
                cmdFinal.TabIndex = 4
            ElseIf parControle = 1 Then 'Exportação
                chkExportarCabecalhoRodape.TabStop = True
                chkExportarLinhasBranco.TabStop = True
                cmdGera.TabStop = True
                cmdCancelaExportacao.TabStop = True
                ' In the export panel, the blank-lines checkbox comes before the header/footer
                ' checkbox in the tab order.
                chkExportarLinhasBranco.TabIndex = 0
                chkExportarCabecalhoRodape.TabIndex = 1
                cmdGera.TabIndex = 2
                cmdCancelaExportacao.TabIndex = 3
            ElseIf parControle = 2 Then 'Impressão
                cboImpressora.TabStop = True
                mskPaginaInicial.TabStop = True
                mskPaginaFinal.TabStop = True
                mskNrCopias.TabStop = True
                cmdImprime.TabStop = True
                cmdCancela.TabStop = True
                cboImpressora.TabIndex = 0
                mskPaginaInicial.TabIndex = 1
                mskPaginaFinal.TabIndex = 2
                mskNrCopias.TabIndex = 3
                cmdImprime.TabIndex = 4
                cmdCancela.TabIndex = 5
            ElseIf parControle = 4 Then 'Gera arquivo
                cmdGera.TabStop = True
                cmdGera.TabIndex = 0
                cmdCancelaExportacao.TabStop = True
                cmdCancelaExportacao.TabIndex = 1
            End If

        Catch ex As Exception
            If supTrataErro(Err(), "") Then Stop
        End Try

    End Sub

    Private Function zzzVerificaAssinaturaArquivo(ByVal parArquivo As String) As Boolean

        Try
            Dim voSeguranca As New clsSeguranca

            ' Files whose returned signature is blank are not checked and are accepted. Only a
            ' non-blank signature that fails validation blocks the opening.
            If Trim(voSeguranca.RetornaAssinaturaMD5Arquivo(parArquivo)) <> "" Then
                If Not voSeguranca.ValidaAssinaturaMD5Arquivo(parArquivo) Then
                    voSeguranca = Nothing
                    MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbArrow
                    supMsgBox("O relatório foi modificado manualmente. Sua abertura será cancelada.", MsgBoxStyle.Exclamation, "")
                    If glfTipoVisualizacao = enuTipoVisualizacao.GRAFICA Then
                        zzzAjustaReguaLinhas(6, 1)
                        zzzAjustaReguaColunas(1)
                    End If
                    ' On rejection the report file handle is closed and zeroed, the rulers are
                    ' reset when in graphical mode, and the form is cleared. Every toolbar action
                    ' except opening is then disabled.
                    VB6FileMethods.FileClose6(glfArquivo)
                    glfArquivo = 0
                    zzzAjustaForm()
                    zzzDisponibilizaCampos(False, 0)
                    sbbButtonBar.ButtonEnabled("Abre") = True
                    sbbButtonBar.ButtonEnabled("Muda para modo gráfico") = False
                    sbbButtonBar.ButtonEnabled("Muda para modo texto") = False
                    sbbButtonBar.ButtonEnabled("Exclui") = False
                    sbbButtonBar.ButtonEnabled("Localiza") = False
                    sbbButtonBar.ButtonEnabled("Localiza próxima") = False
                    sbbButtonBar.ButtonEnabled("Imprime") = False
                    sbbButtonBar.ButtonEnabled("Exporta para Texto") = False
                    sbbButtonBar.ButtonEnabled("Exporta para HTML") = False
                    sbbButtonBar.ButtonEnabled("Exporta para LibreOffice") = False
                    sbbButtonBar.ButtonEnabled("Exporta para Microsoft Word") = False
                    sbbButtonBar.ButtonEnabled("Aumenta zoom") = False
                    sbbButtonBar.ButtonEnabled("Diminui zoom") = False
                    sbbButtonBar.ButtonEnabled("Largura da página") = False
                    Return False
                End If
            End If
            voSeguranca = Nothing

            Return True

        Catch ex As Exception
            If supTrataErro(Err(), "") Then Stop
            ' Any error while checking the signature counts as a rejection.
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Valida se o intervalo informado para impressão é válido
    ''' </summary>
    ''' <returns>True: Intervalo informado é válido
    ''' False: Intervalo informado é inválido</returns>
    Private Function zzzVerificaIntervaloValido(ByVal parIntervalo As String) As Boolean
        Dim viIntervalo As String

        Try
            ' The separators are removed so that IsNumeric sees only the digits. For example,
            ' "1-3;5" becomes "135".
            viIntervalo = Replace(Replace(parIntervalo, ";", ""), "-", "")

            If Not VB6Methods.IsNumeric6(viIntervalo) Then
                zzzVerificaIntervaloValido = False
                Exit Function
            End If
            ' Consecutive separators are rejected whatever their order, because they would leave
            ' an empty page number when zzzPaginaForaIntervalo splits the text.
            If InStr(parIntervalo, ";;") > 0 Then
                zzzVerificaIntervaloValido = False
                Exit Function
            End If
            If InStr(parIntervalo, ";-") > 0 Then
                zzzVerificaIntervaloValido = False
                Exit Function
            End If
            If InStr(parIntervalo, "-;") > 0 Then
                zzzVerificaIntervaloValido = False
                Exit Function
            End If
            If InStr(parIntervalo, "--") > 0 Then
                zzzVerificaIntervaloValido = False
                Exit Function
            End If
            ' The text may not start or end with a separator. This check covers only the shape of
            ' the text; page bounds are checked by zzzPaginaForaIntervalo.
            If Mid(parIntervalo, 1, 1) = ";" Or Mid(parIntervalo, 1, 1) = "-" Then
                zzzVerificaIntervaloValido = False
                Exit Function
            End If
            If Mid(parIntervalo, VB6Methods.Len6(parIntervalo), 1) = ";" Or Mid(parIntervalo, VB6Methods.Len6(parIntervalo), 1) = "-" Then
                zzzVerificaIntervaloValido = False
                Exit Function
            End If
            zzzVerificaIntervaloValido = True

        Catch ex As Exception
            If supTrataErro(Err(), "") Then Stop
            Return False
        End Try

    End Function

#End Region

End Class
