' Resets the rule editor, creates new rules and groups in the tree, checks condition rows and
' typed values, and reads argument and call fields from the database. The tree follows a call >
' rule group > rule hierarchy, and rule node keys double as cdRegra values in SQL against the
' Regra table. The methods share form state: glfCondicoes is walked from index 1,
' glfBloqueiaGravacao stops zzzPermiteGravacao from touching the Grava button, and
' glfVisualizaScript remembers a granted authorization. Most functions report failure by returning
' False after supTrataErro, which halts with Stop only when it returns True.
Imports VBLibrary

Partial Friend Class frmEditorRegras
    Inherits PrilaLio.SUForm

    'Variaveis globais que representam o formulario

    Private glfChamadaFiltro As String = ""

    'Dados das condicoes

    'Requerido pelo Criador do Windows Form

    Private Function zzzInsereAtribuicao(ByRef parAtribuicoes() As clsAtribuicao, parNome As String, parTipo As String, parDescricao As String, parValor As String, parEditavel As Boolean) As Boolean
        Try
            ' Grows the array by one, keeping existing items; UBound6 is read again on each
            ' following line and so always points at the new last slot. With an upper bound of 3,
            ' the array grows to 4 and every field below is written to index 4.
            ReDim Preserve parAtribuicoes(VB6ArrayMethods.UBound6(parAtribuicoes, 1) + 1)
            parAtribuicoes(VB6ArrayMethods.UBound6(parAtribuicoes, 1)) = New clsAtribuicao
            parAtribuicoes(VB6ArrayMethods.UBound6(parAtribuicoes, 1)).Campo = parNome
            ' The type text is converted by zzzConverteTipo, and the readable value comes from the
            ' product integration through zzzRetornaDescricaoValorArgumento.
            parAtribuicoes(VB6ArrayMethods.UBound6(parAtribuicoes, 1)).Tipo = zzzConverteTipo(parTipo)
            parAtribuicoes(VB6ArrayMethods.UBound6(parAtribuicoes, 1)).Descricao = parDescricao
            parAtribuicoes(VB6ArrayMethods.UBound6(parAtribuicoes, 1)).Valor = parValor
            parAtribuicoes(VB6ArrayMethods.UBound6(parAtribuicoes, 1)).DescricaoValor = zzzRetornaDescricaoValorArgumento(parNome, parValor)
            parAtribuicoes(VB6ArrayMethods.UBound6(parAtribuicoes, 1)).Editavel = parEditavel

            zzzInsereAtribuicao = True
        Catch Exc As Exception
            If supTrataErro(Err, "") Then Stop
            zzzInsereAtribuicao = False
        End Try
    End Function

    'Limpa os controles
    Private Function zzzLimpaControles(parLimpaTreeView As Boolean) As Boolean
        Try
            ' The tree is cleared only on request, so a caller can reset the detail panes and
            ' grids while keeping the loaded tree.
            If parLimpaTreeView Then
                'Efetua a limpeza do treeview
                Call tvwRegras.Nodes.Clear

            End If


            'Limpa o grid de condicoes
            Call trgCondicoes.Clear

            'Limpa o grid de atribuicoes
            Call trgAtribuicoes.Clear

            lblInstrucoes.Caption = ""

            'Limpa os campos da tela
            glfBloqueiaGravacao = True

            ' glfBloqueiaGravacao is set before the fields are emptied, and zzzPermiteGravacao
            ' exits at once while it is set, so clearing these controls leaves the Grava button
            ' alone.
            Call mskNomeRegra.Clear
            lblNrVersao.Caption = ""
            chkAtiva.Value = VBRUN.CheckBoxConstants.vbUnchecked
            chkFixa.Value = VBRUN.CheckBoxConstants.vbUnchecked
            chkTipo.Value = VBRUN.CheckBoxConstants.vbUnchecked
            txtScript.Text = ""

            zzzLimpaControles = True

        Catch Exc As Exception
            If supTrataErro(Err, "") Then Stop
            zzzLimpaControles = False
        End Try

    End Function

    'Limpa a tela 
    Private Function zzzLimpaTela(parLimpaTreeView As Boolean, parMostraChamada As Boolean) As Boolean
        Try
            ' Tabs are adjusted before anything is cleared; if that fails, the controls are left
            ' untouched and False is returned. Tab 0 is selected only after a successful
            ' adjustment.
            If Not zzzAjustaAbas(parMostraChamada) Then
                zzzLimpaTela = False
                Exit Function
            End If

            'Exibe apenas a aba de informacoes
            ocxAbas.Tab = 0


            'Limpa os dados da tela
            If Not zzzLimpaControles(parLimpaTreeView) Then
                zzzLimpaTela = False
                Exit Function
            End If

            'Retorna o sucesso da operacao
            zzzLimpaTela = True

        Catch Exc As Exception
            If supTrataErro(Err, "") Then Stop
            zzzLimpaTela = False
        End Try
    End Function

    Private Sub zzzMensagemLimpaTela()
        Call supSMsgBox("Não foi possível limpar a tela.", vbExclamation)
    End Sub

    'Monta a condicao
    Private Function zzzMontaCondicaoEval(parCampo As String, parOperador As String, parValor As String) As String
        Dim lcConteudo As clsMontaString

        lcConteudo = New clsMontaString

        ' An operator containing "*" becomes a wildcard call. With "*" at both ends it is Tem,
        ' with "*" only at the start it is RTem, otherwise LTem. For example, Cidade, "*=", Sao
        ' gives RTem("Cidade", "Sao"). Without "*", Idade, ">=", 18 gives "Idade" >= "18", with
        ' both operands quoted as strings.
        If InStr(parOperador, "*") > 0 Then
            If Strings.Left(parOperador, 1) = "*" And Strings.Right(parOperador, 1) = "*" Then
                lcConteudo.Adiciona("Tem(""", "")
            ElseIf (Strings.Left(parOperador, 1)) = "*" Then
                lcConteudo.Adiciona("RTem(""", "")
            Else
                lcConteudo.Adiciona("LTem(""", "")
            End If
            lcConteudo.Adiciona(parCampo & """, """, "")
            lcConteudo.Adiciona(parValor & """)", "")
        Else
            lcConteudo.Adiciona("""" & parCampo & """", "")
            lcConteudo.Adiciona(" " & parOperador & " ", "")
            lcConteudo.Adiciona("""" & parValor & """", "")
        End If

        zzzMontaCondicaoEval = lcConteudo.Texto
    End Function

    Private Function zzzNodeChamada(parNodeRegra As VB6Node) As VB6Node
        ' Assumes the rule node sits two levels below its call node, in the order call > group >
        ' rule.
        zzzNodeChamada = parNodeRegra.Parent.Parent
    End Function

    Private Function zzzNodeGrupoRegra(parNodeRegra As VB6Node) As VB6Node
        zzzNodeGrupoRegra = parNodeRegra.Parent
    End Function

    'Inicia criacao de uma nova regra
    Private Sub zzzNova()
        Dim lcNewNode As VB6Node
        Try
            'Verifica se e' um grupo de condicao
            If Not zzzEhGrupoRegra(tvwRegras.SelectedItem) Then
                Exit Sub
            End If

            'Habilita a tela para digitacao
            Call zzzHabilitaCamposRegra(True)

            'Cria um novo node
            lcNewNode = zzzCriaNode(tvwRegras.SelectedItem, "Nova Regra", zzzGeraGUID(), IMG_REGRA)

            ' The click handler is called directly so that the new node becomes the current one
            ' before the defaults below are written into the fields.
            tvwRegras_NodeClick(lcNewNode)

            'Marca os checks com os valores padroes
            If glfMotor.ModoAdministrador Then
                chkFixa.Value = VBRUN.CheckBoxConstants.vbChecked
            End If

            chkAtiva.Value = VBRUN.CheckBoxConstants.vbChecked
            mskNomeRegra.Text = "Nova Regra"
            Call supVoltaCampo(mskNomeRegra)

        Catch Exc As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    'Cria uma nova regra
    Private Sub zzzNovo()
        Try
            'Verifica se e' um grupo de condicao
            If zzzEhGrupoRegra(tvwRegras.SelectedItem) Then
                Call zzzNova()
            Else
                If zzzEhChamada(tvwRegras.SelectedItem) Then
                    Call zzzGrupoRegra()
                End If
            End If

        Catch Exc As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Private Function zzzObtemTipo(parCampo As String) As VariantType
        ' tpArgumento is read as text and cast to VariantType. An unknown argument yields an empty
        ' or null result, which CInt cannot convert, and that exception reaches the caller.
        zzzObtemTipo = CInt(zzzRetornaCampoArgumento(parCampo, "tpArgumento"))
    End Function

    Private Function zzzObtemValorNode(parNode As System.Xml.XmlNode, parXPath As String, Optional parPadrao As String = "") As String
        Dim lcNode As System.Xml.XmlNode

        ' Only the first match of the XPath is used; when nothing matches, parPadrao is returned.
        lcNode = parNode.SelectSingleNode(parXPath)

        If Not lcNode Is Nothing Then
            zzzObtemValorNode = lcNode.InnerText
        Else
            zzzObtemValorNode = parPadrao
        End If
    End Function

    'Habilita/desabilta o menu de gravar
    Private Sub zzzPermiteGravacao(Optional parCampoIgnorado As String = "")
        Dim lcLinha As Short

        'nao permite alterar dados em uma chamada
        If glfBloqueiaGravacao Then
            ' While saving is blocked, the button keeps whatever state it had.
            Exit Sub
        End If

        ' With no condition rows and a rule selected, the routine leaves the button unchanged
        ' rather than disabling it.
        If VB6ArrayMethods.UBound6(glfCondicoes, 1) = 0 And zzzEhRegra(tvwRegras.SelectedItem) Then
            Exit Sub
        End If

        'Valida existencia de preenchimento nulo
        sbbButtonBar.ButtonEnabled("Grava") = False

        ' The ignored column name is compared in upper case. Passing "valor", for example, skips
        ' the Valor check on every row while the other three columns are still required.
        parCampoIgnorado = UCase(parCampoIgnorado)

        For lcLinha = 1 To VB6ArrayMethods.UBound6(glfCondicoes, 1)
            If parCampoIgnorado <> "CONDICAO" Then
                If glfCondicoes(lcLinha).Condicao = "" Then
                    Exit Sub
                End If
            End If
            If parCampoIgnorado <> "CAMPO" Then
                If glfCondicoes(lcLinha).Campo = "" Then
                    Exit Sub
                End If
            End If
            If parCampoIgnorado <> "OPERADOR" Then
                If glfCondicoes(lcLinha).Operador = "" Then
                    Exit Sub
                End If
            End If
            If parCampoIgnorado <> "VALOR" Then
                If glfCondicoes(lcLinha).Valor = "" Then
                    Exit Sub
                End If
            End If
        Next

        'Preenchimento completo, permite gravacao
        sbbButtonBar.ButtonEnabled("Grava") = True
    End Sub

    Private Function zzzProduto() As JalbeniaInfra.IIntegracao
        zzzProduto = glfProduto.Objeto
    End Function

    'Remove o highlight do treeview
    Private Sub zzzRemoveHighLight()
        tvwRegras.DropHighlight = Nothing
        ' Besides clearing the drop highlight, selection goes back to the node held in
        ' glfNodeFonte.
        tvwRegras.SelectedItem = glfNodeFonte
    End Sub

    Private Sub zzzRemoveNodeTreeView(parNode As VB6Node)
        ' The fields are disabled first, and the node is then removed by its key.
        Call zzzDesabilitaCampos(False)

        tvwRegras.Nodes.Remove(parNode.Key)
    End Sub

    Private Function zzzRetornaCampoArgumento(parArgumento As String, parCampo As String) As String
        Return zzzRetornaCampoTabela("Argumento", parCampo, "nmArgumento", parArgumento)
    End Function

    Private Function zzzRetornaCampoChamada(parChamada As String, parCampo As String) As String
        Return zzzRetornaCampoTabela("Chamada", parCampo, "nmChamada", parChamada)
    End Function

    Private Function zzzRetornaCampoTabela(parTabela As String, parCampo As String, parCampoPesquisa As String, parValor As String) As String
        Dim lcRs As DAORecordset
        Try
            ' Only the lookup value has its single quotes doubled (a'b becomes 'a''b'); table and
            ' column names are concatenated as given. A failed query returns "".
            If Not supConsultaSQL("SELECT " & parCampo & " FROM " & parTabela & " WHERE " & parCampoPesquisa & " = '" & Replace(parValor, "'", "''") & "'", 512, glfBancoDados, lcRs) Then
                zzzRetornaCampoTabela = ""
                Exit Function
            End If

            ' When no row matches, nothing is assigned, so the function returns Nothing.
            If Not lcRs.EOF Then
                zzzRetornaCampoTabela = lcRs(parCampo).Value
            End If

            lcRs.Close()

        Catch Exc As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Function

    Private Function zzzRetornaDescricaoValorArgumento(parNome As String, parValor As String) As String
        ' The function's own return variable is passed as the third argument, so the result is
        ' whatever that variable holds after DescricaoCampo returns.
        zzzProduto.DescricaoCampo(parNome, parValor, zzzRetornaDescricaoValorArgumento)
    End Function

    'Retorna o node atraves da chave
    Private Function zzzRetornaNodePelaChave(parChave As String) As VB6Node
        Dim lcNode As VB6Node

        ' This is a linear scan over every node in the tree; Nothing is returned when no key
        ' matches.
        For Each lcNode In tvwRegras.Nodes
            If lcNode.Key = parChave Then
                zzzRetornaNodePelaChave = lcNode
                Exit Function
            End If
        Next
        zzzRetornaNodePelaChave = Nothing
    End Function

    Private Function zzzRetornaValorTabela(parCampo As String) As String
        Dim lcPesquisa As String

        lcPesquisa = ""

        Try
            ' The argument's inConsulta flag must be true before the lookup is offered. A value
            ' CBool cannot convert raises an error that the Catch block handles.
            If Not CBool(zzzRetornaCampoArgumento(parCampo, "inConsulta")) Then
                Call supSMsgBox("Não há dados a serem consultados.", vbExclamation)
                zzzRetornaValorTabela = ""
                Exit Function
            End If

            ' The motor fills lcPesquisa through its second argument. Because it starts as "", a
            ' lookup that sets nothing returns an empty string.
            glfMotor.OnConsultaTabela(parCampo, lcPesquisa)

            zzzRetornaValorTabela = lcPesquisa

        Catch Exc As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Function

    Private Function zzzSelecionaArquivo(parSalvar As Boolean) As String
        'Chama o dialog box de solicitacao de arquivo
        With dlgArquivo
            ' CancelError makes a cancel raise an error. The On Error Resume Next below turns that
            ' error into an unassigned result, so the caller gets Nothing instead of a file name.
            .CancelError = True
            .DialogTitle = "Nome do arquivo a ser " & If(parSalvar, "gerado", "importado")
            .Filter = "Arquivo de exportação de regra (*.regx)|*.regx|Todos os arquivos (*.*)|*.*"
            .Flags = 2048
            .InitDir = VisualBasic6_Support.App6.Path
        End With

        'Indica se trata-se de gravacao
        On Error Resume Next

        ' Action 2 opens the save dialog and Action 1 opens the open dialog, chosen by parSalvar.
        dlgArquivo.Action = If(parSalvar, 2, 1)

        If Err.Number = 0 Then
            zzzSelecionaArquivo = dlgArquivo.FileName
        End If
    End Function

    Private Sub zzzValida()
        Dim lcCampos As Collection

        Try
            ' The argument collection is built first. The test form receives it together with the
            ' currently selected tree node before it is shown with the motor and this form as
            ' owner.
            If Not zzzAtriubuiArgumentos(lcCampos) Then
                Call supSMsgBox("Não foi possível abrir o formulário de validação de regras.", vbExclamation)
                Exit Sub
            End If

            frmEditorRegrasTeste.Campos = lcCampos
            frmEditorRegrasTeste.Chamada = tvwRegras.SelectedItem

            Call frmEditorRegrasTeste.MostraJanela(glfMotor, Me)

        Catch Exc As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Private Function zzzValidaCamposObrigatorios() As Boolean
        Dim lcCondicao As Integer
        Dim lcCampo As Short
        Dim lcValor As String
        Dim lcNulo As Boolean

        lcValor = ""
        Try

            ' The flag is set before the loop and is not reset in this method.
            glfValidaCondicao = True

            For lcCondicao = 1 To VB6ArrayMethods.UBound6(glfCondicoes, 1)
                ' Only columns 1, 3, 4 and 5 are validated; column 2 falls to Case Else and jumps
                ' to the next column.
                For lcCampo = 1 To 5
                    Select Case lcCampo
                        Case 1 : lcValor = glfCondicoes(lcCondicao).Condicao
                        Case 3 : lcValor = glfCondicoes(lcCondicao).Descricao
                        Case 4 : lcValor = glfCondicoes(lcCondicao).Operador
                        Case 5 : lcValor = glfCondicoes(lcCondicao).Valor
                        Case Else
                            GoTo ProximoCampo
                    End Select

                    ' Each value goes through the grid's own CellValidate handler, which reports
                    ' an empty required cell through lcNulo.
                    Call trgCondicoes_CellValidate(lcCondicao, lcCampo, lcValor, lcNulo)

                    ' On the first empty cell, the grid cursor moves to that row and column, focus
                    ' returns to the grid if it is enabled, and validation stops with False.
                    If lcNulo Then
                        trgCondicoes.ColumnIndex = lcCampo
                        trgCondicoes.RowIndex = lcCondicao

                        If trgCondicoes.Enabled Then
                            Call supVoltaCampo(trgCondicoes)
                        End If

                        zzzValidaCamposObrigatorios = False
                        Exit Function
                    End If
ProximoCampo:
                Next
            Next

            'Dados validados
            zzzValidaCamposObrigatorios = True

        Catch Exc As Exception
            If supTrataErro(Err, "") Then Stop
            zzzValidaCamposObrigatorios = False
        End Try

    End Function

    Private Sub zzzValidaMinimoMaximo()
        ' Val reads the leading number of each text. If the maximum is below the minimum, it is
        ' raised to match; for example, min 50 and max 10 makes the max 50.
        If Val(mskLimiteMaximo.Text) < Val(mskLimiteMinimo.Text) Then
            mskLimiteMaximo.Text = Val(mskLimiteMinimo.Text)
        End If
    End Sub

    'Valida o tipo de dado vs o contrate no campo 
    Private Function zzzValidaTipoCampo(parTipo As VariantType, ByRef parValue As String) As Boolean
        ' References written as ORIGEM( or GLOBAL( skip the type check. They pass only when a
        ' quote follows the parenthesis, so ORIGEM(x) fails whatever parTipo is.
        If InStr(1, UCase(parValue), "ORIGEM(") > 0 Or InStr(1, UCase(parValue), "GLOBAL(") > 0 Then
            If InStr(1, UCase(parValue), "ORIGEM(""") = 0 And InStr(1, UCase(parValue), "GLOBAL(""") = 0 Then
                zzzValidaTipoCampo = False
            Else
                zzzValidaTipoCampo = True
            End If
            Exit Function
        End If

        If parTipo = VariantType.String Then
            zzzValidaTipoCampo = True
            Exit Function
        End If

        Select Case parTipo
            Case VariantType.Currency
                If Not VB6Methods.IsNumeric6(parValue) Then
                    zzzValidaTipoCampo = False
                    Exit Function
                End If
            Case VariantType.Integer, VariantType.Array
                If Not VB6Methods.IsNumeric6(parValue) Then
                    zzzValidaTipoCampo = False
                    Exit Function
                End If
                ' The string is compared against the 32-bit Integer limits, so 3000000000 is
                ' rejected as above &H7FFFFFFF.
                If (parValue < &H80000000) Or (parValue > &H7FFFFFFF) Then
                    zzzValidaTipoCampo = False
                    Exit Function
                End If
                ' Dots are turned into commas and any comma then marks a decimal, so 12.5 is
                ' rejected. Because parValue is ByRef, the caller sees this rewritten text.
                parValue = Replace(parValue, ".", ",")

                If InStr(1, parValue, ",") > 0 Then 'Numeros com decimais
                    zzzValidaTipoCampo = False
                    Exit Function
                End If
            Case VariantType.Date
                If Not VB6Methods.IsDate6(parValue) Then
                    zzzValidaTipoCampo = False
                    Exit Function
                End If

                ' The caller's value is replaced by the text of the converted date.
                parValue = VB6Methods.CDate6(parValue)
            Case Else
                ' Only String, Currency, Integer, Array and Date are handled; any other type warns
                ' the user and fails.
                Call supSMsgBox("O tipo do campo configurado no sistema é desconhecido.", vbExclamation)
                zzzValidaTipoCampo = False
                Exit Function
        End Select

        zzzValidaTipoCampo = True
    End Function

    Private Function zzzVerificaGravacaoCheckBox(parCheckBox As VB6CheckBox) As Boolean
        ' The #VALIDANDO# tag marks the programmatic revert below, so the click it triggers
        ' returns False without trying to save again.
        If parCheckBox.Tag = "#VALIDANDO#" Then
            zzzVerificaGravacaoCheckBox = False
            Exit Function
        End If

        ' Pending window messages are processed before the previous node's script is assigned and
        ' the save prompt runs.
        Call VB6Methods.DoEvents6()

        'Envia a atribuicao do script para o node anterior
        Call zzzAtribuiNodeAnterior()

        If Not zzzGravaPorMensagem(Me.tvwRegras.SelectedItem, True) Then
            parCheckBox.Tag = "#VALIDANDO#"
            ' A failed save flips the check back, because Xor with vbChecked (1) turns 1 into 0
            ' and 0 into 1.
            parCheckBox.Value = parCheckBox.Value Xor VBRUN.CheckBoxConstants.vbChecked
            parCheckBox.Tag = ""

            zzzVerificaGravacaoCheckBox = False
            Exit Function
        End If

        zzzVerificaGravacaoCheckBox = True
    End Function

    Private Function zzzVerificaRegraNaoSalva(parNode As VB6Node) As Boolean
        Dim lcRs As DAORecordset

        Try
            ' The result stays True unless the save prompt fails, so nodes that are missing, that
            ' are not rules, or that are already stored all return True.
            zzzVerificaRegraNaoSalva = True

            Dim lcNode As VB6Node
            lcNode = zzzRetornaNodePelaChave(parNode.Key)

            If lcNode Is Nothing Then
                Exit Function
            End If

            'Caso nao seja a regra atual, sai fora
            If Not zzzEhRegra(lcNode) Then
                Exit Function
            End If

            If Not supConsultaSQL("SELECT nmRegra FROM Regra WHERE cdRegra = '" & Replace(parNode.Key, "'", "''") & "'", 512, glfBancoDados, lcRs) Then
                Exit Function
            End If

            ' A row in Regra means the rule has already been saved, so no prompt is needed.
            If Not lcRs.EOF Then
                lcRs.Close()
                Exit Function
            End If
            lcRs.Close()

            'Indica que nao permite novamente o drag ate que grave as alteracoes
            glfBloqueiaDrag = True

            sbbButtonBar.ButtonEnabled("Grava") = True

            If Not zzzExibeMensagemGravacao(parNode, False) Then
                zzzVerificaRegraNaoSalva = False
            End If

        Catch Exc As Exception
            If supTrataErro(Err, "") Then Stop
            zzzVerificaRegraNaoSalva = False
        End Try
    End Function

    Private Sub zzzVisualiza()
        Dim lcNode As VB6Node
        Dim lcScriptCompactado As String
        Dim lcScript As String

        lcNode = tvwRegras.SelectedItem

        If Not zzzEhRegra(lcNode) Then
            Exit Sub
        End If

        ' The token authorization is asked for only once. After it succeeds, glfVisualizaScript
        ' skips the check on later views.
        If Not glfVisualizaScript Then
            If Not supVerificaAutorizacaoToken("VisualizaScriptRegra", "", "", True) Then
                Exit Sub
            End If
        End If

        glfVisualizaScript = True

        ' The dsVbs column holds the script compressed and in base64; it is decompressed before
        ' being shown in a message box.
        lcScriptCompactado = supValorSQL("SELECT dsVbs FROM Regra WHERE cdRegra = '" & Replace(lcNode.Key, "'", "''") & "'", 512, glfBancoDados, "dsVbs", "")

        If Not String.IsNullOrEmpty(lcScriptCompactado) Then
            lcScript = supDescompactaString64(lcScriptCompactado)

            Call supSMsgBox(lcScript, vbInformation)
        Else
            Call supSMsgBox("O script da regra está vazio. A regra pode não ter sido salva ainda, não há condições programadas ou há uma inconsistência do registro no banco de dados.", vbExclamation)
        End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Designer components are released only on an explicit dispose, while the base Dispose
            ' always runs through Finally.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
