' Helpers for the report-definition controller: they validate the title and data-line formatting
' fields, offer and check font choices, size a list box's horizontal scrollbar and scan a binary
' file for a macro number. Each validation helper reports the first missing or invalid field with
' a message, switches tabDefinicao to the tab that holds it, moves focus there and returns False
' so the caller can stop. Font choices come from the same five names in zzzWIncluirFontes and
' zzzValidaFontePdf, and any other font is accepted only after the user confirms. Several helpers
' catch exceptions and pass them to supTrataErro, and the functions among them then return False
' or 0.
Imports Newtonsoft.Json
Imports PrilaLio
Imports VBLibrary
Imports System.Windows.Forms

Partial Public Class clrDefinicaoRelatorio
    Inherits SUControlador

#Region "Declaração de componentes"

    Public WithEvents cmdAnula As PrilaLio.ISUCommandButton
    Public WithEvents cmdCarregaRelatorios As PrilaLio.ISUCommandButton
    Public WithEvents cmdFecha As PrilaLio.ISUCommandButton
    Public WithEvents cmdLimpaFigura As PrilaLio.ISUCommandButton
    Public WithEvents mskComprimentoFigura As PrilaLio.ISUMask

#End Region

    Dim glfColunas As New clsContainer
    Dim glfMatrizSequenciaPCL As New clsContainer

    Public Sub New(ByVal parForm As PrilaLio.ISUForm)
        MyBase.New(parForm)
    End Sub

    Private Sub zzzAdicionaScrollHorizontalNoListBox(ByVal parListBox As ISUListBox)

        'Adiciona barra de rolagem horizontal no listbox
        Dim wwwContador As Short
        Dim wwwMaior As Short
        Dim wwwLargura As Short

        Try

            ' An empty list would make List(0) invalid, so the method returns before any
            ' measuring.
            If parListBox.ListCount = 0 Then
                Exit Sub
            End If

            ' The strict > keeps the first of several equally long items. Length is counted in
            ' characters, not measured width, so a shorter item in wide letters can still be wider
            ' on screen.
            For wwwContador = 0 To parListBox.ListCount - 1
                If VB6Methods.Len6(parListBox.List(wwwContador)) > VB6Methods.Len6(parListBox.List(wwwMaior)) Then
                    wwwMaior = wwwContador
                End If
            Next

            If supAmbienteDesktop() Then
                ' The width is measured in the parent's units with one trailing space as padding.
                ' Outside the desktop environment wwwLargura stays 0.
                wwwLargura = CObj(parListBox).Parent.TextWidth(parListBox.List(wwwMaior) & Space(1))
            End If

            ' TextWidth gives twips while the list box message expects pixels. For example, 1500
            ' twips at 15 twips per pixel gives 100, and the integer division drops any remainder.
            wwwLargura = CShort(wwwLargura \ VisualBasic6_Support.Screen6.TwipsPerPixelX)

            If supAmbienteDesktop() Then

                ' The message is sent only on the desktop, because it needs a native window
                ' handle.
                SendMessage(CObj(parListBox).hWnd, wLB_SETHORIZONTALEXTENT, wwwLargura, 0)

            End If

        Catch wErro As Exception

            If supTrataErro(Err, "") Then Stop

        End Try

    End Sub

    Private Sub zzzApresentarMacros(ByVal parTag As String)

        ' The caller's tag is stored on the panel, so code that later reads panMacros.Tag can tell
        ' what the macro list was opened for.
        panMacros.Tag = parTag
        panMacros.Visible = True

        supVoltaCampo(lstMacros)

    End Sub

    Private Sub zzzAtivaTab(ByVal parTab As Short)

        'Ativa o tab definido
        Try

            tabDefinicao.Tab = parTab

        Catch wErro As Exception

            If supTrataErro(Err, "") Then Stop

        End Try

    End Sub

    Private Function zzzDialogBoxFontes(ByVal pNomeFonte As ISUMask, ByVal pTamanho As ISUMask) As Boolean

        Try

            dlgConfPrn.DialogTitle = "Seleção de Fontes"
            ' These dialog flags are a fixed combination and are passed on unchanged.
            dlgConfPrn.Flags = 17666

            ' The dialog opens preset with the current font and size only when those fields hold
            ' something, so blank fields keep the dialog's previous values.
            If Trim(pNomeFonte.Text) <> "" Then
                dlgConfPrn.FontName = pNomeFonte.Text
            End If

            If Trim(pTamanho.Text) <> "" Then
                ' A non-numeric size throws here, and the Catch below then returns False.
                dlgConfPrn.FontSize = CSng(pTamanho.Text)
            End If

            ' With CancelError off, cancelling does not raise, so an empty font name is the only
            ' sign checked next.
            dlgConfPrn.CancelError = False
            dlgConfPrn.ShowFont()

            If Trim(dlgConfPrn.FontName) = "" Then
                Return False
            End If

            ' The name is upper-cased to match the upper-case list in zzzValidaFontePdf.
            If Not zzzValidaFontePdf(UCase(dlgConfPrn.FontName)) Then
                Return False
            End If

            pNomeFonte.Text = dlgConfPrn.FontName
            ' CShort rounds to the nearest whole number, with halves going to the even neighbour:
            ' 10.5 becomes 10 and 11.5 becomes 12.
            pTamanho.Text = CStr(CShort(dlgConfPrn.FontSize))

            Return True

        Catch wErro As Exception

            If supTrataErro(Err, "") Then Stop
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Expects an upper-case name. It returns True for the five listed fonts, or when the user
    ''' answers Yes to the warning, and returns False only when the user answers No.
    ''' </summary>
    Private Function zzzValidaFontePdf(ByVal parFonte As String) As Boolean

        If Not supPertence(parFonte, "ARIAL",
                                     UCase("Courier New"),
                                     "SYMBOL",
                                     "TIMES NEW ROMAN",
                                     "ZAPFDINGBATS") Then

            If supFMsgBox("Atualmente a fonte selecionada não poderá ser utilizada na impressão PDF " &
            "embutida no sistema e a sua escolha poderá resultar em diferenças no leiaute do relatório " &
            "gerado a partir de impressoras reais ou virtuais. " &
            "Deseja continuar assim mesmo?", vbQuestion + vbYesNo, 0) = vbNo Then
                Return False
            End If

        End If

        Return True


    End Function

    Private Function zzzValidaPreenchimentoTitulos() As Boolean

        'Verifica o preenchimento do título
        If Trim(mskTitulo1.Text) <> "" Or Trim(Fonte1) <> "" Then

            If Trim(mskTitulo1.Text) = "" Then
                zzzAtivaTab(0)
                supSMsgBox("O título principal não foi informado.", vbExclamation)
                supVoltaCampo(mskTitulo1)
                Return False
            End If

            If Trim(Fonte1) = "" Then
                zzzAtivaTab(0)
                supSMsgBox("A fonte do título principal não foi informada.", vbExclamation)
                ' The desktop form uses a mask field for the font and the other environment uses a
                ' combo box, so focus goes to whichever one is shown.
                If supAmbienteDesktop() Then
                    supVoltaCampo(mskFonte1)
                Else
                    supVoltaCampo(cboWFonte1)
                End If
                Return False
            End If

            If Trim(mskTamFonte1.Text) = "" Then
                zzzAtivaTab(0)
                supSMsgBox("O tamanho da fonte do título principal não pode ser nulo.", vbExclamation)
                supVoltaCampo(mskTamFonte1)
                Return False
            End If

        End If

        If Trim(mskTitulo2.Text) <> "" Or Trim(Fonte2) <> "" Then

            If Trim(mskTitulo2.Text) = "" Then
                zzzAtivaTab(0)
                supSMsgBox("A segunda linha do título não foi informada.", vbExclamation)
                supVoltaCampo(mskTitulo2)
                Return False
            End If

            If Trim(Fonte2) = "" Then
                zzzAtivaTab(0)
                supSMsgBox("A fonte da segunda linha do título não foi informada.", vbExclamation)
                If supAmbienteDesktop() Then
                    supVoltaCampo(mskFonte2)
                Else
                    supVoltaCampo(cboWFonte2)
                End If
                Return False
            End If

            If Trim(mskTamFonte2.Text) = "" Then
                zzzAtivaTab(0)
                supSMsgBox("O tamanho da fonte da segunda linha do título não pode ser nulo.", vbExclamation)
                supVoltaCampo(mskTamFonte2)
                Return False
            End If

        End If

        If Trim(mskTitulo3.Text) <> "" Or Trim(Fonte3) <> "" Then

            If Trim(mskTitulo3.Text) = "" Then
                zzzAtivaTab(0)
                supSMsgBox("A terceira linha do título não foi informada.", vbExclamation)
                supVoltaCampo(mskTitulo3)
                Return False
            End If

            If Trim(Fonte3) = "" Then
                zzzAtivaTab(0)
                supSMsgBox("A fonte da terceira linha do título não foi informada.", vbExclamation)
                If supAmbienteDesktop() Then
                    supVoltaCampo(mskFonte3)
                Else
                    supVoltaCampo(cboWFonte3)
                End If
                Return False
            End If

            If Trim(mskTamFonte3.Text) = "" Then
                zzzAtivaTab(0)
                supSMsgBox("O tamanho da fonte da terceira linha do título não pode ser nulo.", vbExclamation)
                supVoltaCampo(mskTamFonte3)
                Return False
            End If

        End If

        'Verifica os dados de formatação de linhas de dados
        If Trim(FonteDados) = "" Or Trim(mskNrCopias.Text) = "" Or Val(mskTamFonDados.Text) = 0 Then

            ' Tab 1 is activated once for all three data checks, and then only the first failing
            ' field is reported.
            zzzAtivaTab(1)

            If Trim(FonteDados) = "" Then
                supSMsgBox("A fonte da linha de dados não foi informada.", vbExclamation)
                If supAmbienteDesktop() Then
                    supVoltaCampo(mskFonteDados)
                Else
                    supVoltaCampo(cboWFonteDados)
                End If
                Return False
            End If

            If Trim(mskNrCopias.Text) = "" Then
                supSMsgBox("O número de cópias não foi informado.", vbExclamation)
                supVoltaCampo(mskNrCopias)
                Return False
            End If

            If Val(mskTamFonDados.Text) = 0 Then
                supSMsgBox("O tamanho da fonte da linha de dados não pode ser nula.", vbExclamation)
                supVoltaCampo(mskTamFonDados)
                Return False
            End If

        End If

        Return True


    End Function

    Private Function zzzValidaTamanhoFonte(ByVal parIndice As Short,
                                           ByVal parControle As ISUMask,
                                           ByVal parNome As String) As Boolean

        'Verifica se o tamanho da fonte foi preenchido
        If Not VB6Methods.IsNumeric6(parControle.Text) Or Val(parControle.Text) = 0 Then

            supSMsgBox("O tamanho da fonte " & parNome & " é inválido.", vbExclamation)
            supVoltaCampo(parControle)
            Return False

        End If

        Return True

    End Function

    ''' <summary>
    ''' Reads the file one byte at a time from offset 1, starting a new buffer at each escape
    ''' character (Chr(27)). When an escape arrives, the buffer built so far is checked for the form
    ''' ESC "&amp;f" digits "Y". Returns the 1-based offset of the escape that ends a sequence whose
    ''' number matches the one in parValue, or 0 after a message when no match is found.
    ''' </summary>
    Private Function zzzVerificaPosicaoMacro(ByVal parEndereco As String, ByVal parValue As String) As Integer
        'Verifica se a caracteristica impressora está em determinado offset do arquivo
        Dim wwwFreeFile As Integer
        Dim wwwFixedString As New VB6FixedString(1)
        Dim wwwBuffer As String = ""
        Dim wwwInicioMacro As Short
        Dim wwwPosicao As Integer

        Try

            wwwPosicao = 1

            ' Any "2X" in the requested value is normalised to "0X" before the number is
            ' extracted.
            parValue = Replace(parValue, "2X", "0X")

            wwwFreeFile = VB6FileMethods.FreeFile6(0)
            VB6FileMethods.FileOpen6(wwwFreeFile, parEndereco, OpenMode.Binary, OpenAccess.Default, OpenShare.Default, -1)

            Do While True

                VB6FileMethods.FileGet6(wwwFreeFile, wwwFixedString, wwwPosicao, False, False)
                wwwBuffer = wwwBuffer & wwwFixedString.Value

                ' Scanning ends when the accumulated buffer is exactly ESC, "E", Chr(0).
                If Mid(wwwBuffer, 1, 4) = Chr(27) & "E" & Chr(0) Then
                    Exit Do
                ElseIf wwwBuffer <> "" Then
                    If UCase(Mid(wwwBuffer, VB6Methods.Len6(wwwBuffer), 1)) = Chr(27) And
                        Mid(wwwBuffer, VB6Methods.Len6(wwwBuffer)) = Chr(27) Then

                        If VB6Methods.Len6(wwwBuffer) > 1 Then
                            If Mid(wwwBuffer, 2, 2) = "&f" Then
                                If InStr(UCase(wwwBuffer), "Y") > 0 Then
                                    'Avalia a macro
                                    wwwInicioMacro = CShort(Mid(wwwBuffer, 4, InStr(UCase(wwwBuffer), "Y") - 4))
                                    ' In parValue the number starts at position 8. If the "Y" is
                                    ' at position 10, the digits are characters 8 and 9.
                                    If VB6Methods.IsNumeric6(Mid(parValue, 8, InStr(UCase(parValue), "Y") - 8)) Then
                                        'Antes de autorizar a saída compara com o número do macro informado
                                        If wwwInicioMacro = CDbl(Mid(parValue, 8, InStr(UCase(parValue), "Y") - 8)) Then
                                            VB6FileMethods.FileClose6(wwwFreeFile)
                                            Return wwwPosicao
                                        End If
                                    End If
                                End If
                            End If
                        End If

                        ' The buffer restarts with the escape just read, so the next sequence is
                        ' checked from its own first byte.
                        wwwBuffer = Chr(27)

                    End If
                End If

                wwwPosicao += 1

                ' The buffer is reset at each escape, so it grows past 500 characters only when
                ' that many bytes pass without one, and the search then gives up.
                If VB6Methods.Len6(wwwBuffer) > 500 Then Exit Do

            Loop

            VB6FileMethods.FileClose6(wwwFreeFile)
            wwwFreeFile = 0

            supSMsgBox("O número de macro (" & Mid(parValue, 8, InStr(UCase(parValue),
                "Y") - 8) & ") não se encontra no arquivo informado.", vbExclamation)

            Return 0

        Catch ex As Exception

            ' A FreeFile handle of 0 means no file was opened, so only a real handle is closed
            ' before the error is handled.
            If wwwFreeFile <> 0 Then VB6FileMethods.FileClose6(wwwFreeFile)
            If supTrataErro(Err, "") Then Stop
            Return 0

        End Try

    End Function

    Private Sub zzzWIncluirFontes(parCboFonte As ISUComboBox, parFonteGravada As String)
        Dim wwwIndice As Integer
        Dim wwwPossuiValor As Boolean

        ' O objeto Font somente troca fontes entre as listadas abaixo
        parCboFonte.AddItem("ARIAL", -1)
        parCboFonte.AddItem(UCase("Courier New"), -1)
        parCboFonte.AddItem("SYMBOL", -1)
        parCboFonte.AddItem("TIMES NEW ROMAN", -1)
        parCboFonte.AddItem("ZAPFDINGBATS", -1)

        ' A saved font outside the standard list is added once, so an older definition still shows
        ' its font instead of an empty combo.
        If Not String.IsNullOrEmpty(parFonteGravada) Then

            For wwwIndice = 0 To parCboFonte.ListCount - 1

                If parCboFonte.List(wwwIndice) = parFonteGravada Then

                    wwwPossuiValor = True
                    Exit For

                End If

            Next

            If Not wwwPossuiValor Then
                parCboFonte.AddItem(parFonteGravada, -1)
            End If

        End If

        ' Text is always set from the saved value, so an empty saved font leaves the combo showing
        ' no selection.
        parCboFonte.Text = parFonteGravada

    End Sub

End Class
