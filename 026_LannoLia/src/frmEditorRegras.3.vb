Imports VBLibrary
Imports VBLibrary.VB6ArrayMethods

Partial Friend Class frmEditorRegras
    Inherits PrilaLio.SUForm

    ''' <summary>
    ''' Fills the form, glfCondicoes and glfAtribuicoes from one rule. Returns False when the query
    ''' fails, no row matches, the stored XML does not load, or an expected node is missing.
    ''' </summary>
    Private Function zzzCarrega(ByVal parRegra As String, ByVal parVersao As Short) As Boolean
        '-----------------------------------------------------------------------------------
        ' Função que tem como objetivo carregar a regra selecionada da memória
        ' para edição ou consulta.
        ' Parâmetros:
        '   parRegra -> Codigo da regra.
        '   parVersao -> Versao da regra que deve ser carregada (valor 0 indica que a
        '                atual deve ser carregada)
        '-----------------------------------------------------------------------------------
        Dim objRecordset As VBLibrary.DAORecordset
        Dim strSQL As String
        Dim strXml As String
        Dim strTabelaConsulta As String
        Dim objItemCondicao As System.Xml.XmlNode
        Dim objItemAtribuicao As System.Xml.XmlNode
        Dim intCondicao As Short
        Dim strDocument As System.Xml.XmlDocument
        Dim strCampo As String

        strSQL = ""
        strTabelaConsulta = ""
        strXml = ""
        strCampo = ""

        Try
            '-----------------------------------------------------------------------------------
            ' Definição em qual tabela encontrar as informações da regra
            '-----------------------------------------------------------------------------------
            If parVersao > 0 Then
                strTabelaConsulta = "RegraHistorico"
            Else
                strTabelaConsulta = "Regra"
            End If

            '-----------------------------------------------------------------------------------
            ' Carrega as informações da regra com base na consulta
            '-----------------------------------------------------------------------------------
            strSQL = "SELECT nmRegra, inFixa, inAtiva, tpRegra, nrVersao, dsXml"
            strSQL = strSQL & " FROM " & strTabelaConsulta
            strSQL = strSQL & " WHERE cdRegra = '" & Replace(parRegra, "'", "''") & "'"
            If parVersao > 0 Then
                strSQL = strSQL & " AND nrVersao = " & parVersao
            End If
            If Not supConsultaSQL(strSQL, 512, glfBancoDados, objRecordset) Then
                Return False
            End If
            If objRecordset.EOF Then
                objRecordset.Close()
                Return False
            End If

            ' glfCarregando is True only across the control assignments below. It is set back to
            ' False before the XML is read.
            glfCarregando = True
            mskNomeRegra.Text = objRecordset.Fields("nmRegra").Value
            chkFixa.Value = If(objRecordset.Fields("inFixa").Value <> 0, vbChecked, vbUnchecked)
            ' The tag is set before the Value assignment and cleared right after it. So
            ' "#HISTORICO#" is present only while inAtiva is written, and only for a fixed rule
            ' outside administrator mode.
            If Not glfMotor.ModoAdministrador And chkFixa.Value = 1 Then
                chkAtiva.Tag = "#HISTORICO#"
            End If
            chkAtiva.Value = If(objRecordset.Fields("inAtiva").Value <> 0, vbChecked, vbUnchecked)
            chkAtiva.Tag = ""
            chkTipo.Value = If(objRecordset.Fields("tpRegra").Value <> 0, vbChecked, vbUnchecked)
            chkTipo.Enabled = glfMotor.ModoAdministrador
            ' The active flag is editable in administrator mode, or by anyone when tpRegra is 0.
            chkAtiva.Enabled = glfMotor.ModoAdministrador Or chkTipo.Value = 0
            ' Rule fields are editable in administrator mode, or when the rule is not fixed.
            zzzHabilitaCamposRegra(glfMotor.ModoAdministrador Or chkFixa.Value = 0)
            lblNrVersao.Caption = objRecordset.Fields("nrVersao").Value
            glfCarregando = False
            ' Appending "" turns a null dsXml into an empty string before it is decompressed.
            strXml = objRecordset.Fields("dsXml").Value & ""

            '-----------------------------------------------------------------------------------
            ' Extrai da tabela as informações da regra armazenados em um formato de XML
            ' e os carrega em arrays para facilitar sua manipulação.
            '-----------------------------------------------------------------------------------
            '----------------------------------------------------
            ' Faz a descompactação do XML da chamada
            '----------------------------------------------------
            strDocument = New System.Xml.XmlDocument()
            ' dsXml goes through supDescompactaString64 before parsing. The recordset is closed on
            ' both the failure and the success path.
            If Not strDocument.TryLoadXml(supDescompactaString64(strXml)) Then
                objRecordset.Close()
                Return False
            End If
            objRecordset.Close()

            '----------------------------------------------------
            ' Percorre os elementos das condições da XML
            ' para preechimento do array
            '----------------------------------------------------
            ReDim glfCondicoes(0)

            ' SelectSingleNode returns Nothing when a path is absent. So a missing Condicoes
            ' section, or a condition lacking any of Inicio, Abre, Campo, Operador, Valor or
            ' Fecha, ends in the Catch and returns False.
            For Each objItemCondicao In strDocument.SelectSingleNode("/Regra/Condicoes").ChildNodes
                ' The ReDim above leaves slot 0 unused. Each node grows the array by one, so
                ' conditions occupy indices 1 to UBound.
                ReDim Preserve glfCondicoes(UBound6(glfCondicoes, 1) + 1)

                glfCondicoes(UBound6(glfCondicoes, 1)) = New clsCondicao()

                glfCondicoes(UBound6(glfCondicoes, 1)).Condicao = objItemCondicao.SelectSingleNode("Inicio").InnerText
                glfCondicoes(UBound6(glfCondicoes, 1)).Abre = objItemCondicao.SelectSingleNode("Abre").InnerText
                glfCondicoes(UBound6(glfCondicoes, 1)).Campo = objItemCondicao.SelectSingleNode("Campo").InnerText
                glfCondicoes(UBound6(glfCondicoes, 1)).Descricao = zzzRetornaCampoArgumento(objItemCondicao.SelectSingleNode("Campo").InnerText, "dsArgumento")
                ' Tipo and both descriptions are derived from Campo and Valor, so those must be
                ' assigned first.
                glfCondicoes(UBound6(glfCondicoes, 1)).Tipo = zzzObtemTipo(glfCondicoes(UBound6(glfCondicoes, 1)).Campo)
                glfCondicoes(UBound6(glfCondicoes, 1)).Operador = objItemCondicao.SelectSingleNode("Operador").InnerText
                glfCondicoes(UBound6(glfCondicoes, 1)).Valor = objItemCondicao.SelectSingleNode("Valor").InnerText
                glfCondicoes(UBound6(glfCondicoes, 1)).Fecha = objItemCondicao.SelectSingleNode("Fecha").InnerText
                glfCondicoes(UBound6(glfCondicoes, 1)).DescricaoValor = zzzCarregaDescricaoCondicao(glfCondicoes(UBound6(glfCondicoes, 1)).Campo, glfCondicoes(UBound6(glfCondicoes, 1)).Valor)
            Next

            '----------------------------------------------------
            ' Percorre os elementos das atribuições da XML
            ' para preechimento do array
            '----------------------------------------------------
            For Each objItemAtribuicao In strDocument.SelectSingleNode("/Regra/Atribuicoes").ChildNodes
                ' Assignments are not rebuilt. Each XML entry is matched case-insensitively by
                ' Campo against the entries already in glfAtribuicoes, and only the first match
                ' receives Valor and its description. XML entries whose field is not already in
                ' the array are ignored.
                strCampo = UCase(objItemAtribuicao.SelectSingleNode("Campo").InnerText)
                For intCondicao = 1 To UBound6(glfAtribuicoes, 1)
                    If UCase(glfAtribuicoes(intCondicao).Campo) = strCampo Then
                        glfAtribuicoes(intCondicao).Valor = objItemAtribuicao.SelectSingleNode("Valor").InnerText
                        glfAtribuicoes(intCondicao).DescricaoValor = zzzCarregaDescricaoAtribuicao(glfAtribuicoes(intCondicao).Campo, glfAtribuicoes(intCondicao).Valor)
                        Exit For
                    End If
                Next
            Next

            ' Row counts equal UBound because index 0 is unused. For example, three condition
            ' nodes give UBound 3 and three rows.
            trgCondicoes.Rows = UBound6(glfCondicoes, 1)
            trgAtribuicoes.Rows = UBound6(glfAtribuicoes, 1)

            '-----------------------------------------------------------------------------------
            ' Bloqueio de gravação para regra histórica
            '-----------------------------------------------------------------------------------
            If parVersao > 0 And (glfMotor.ModoAdministrador Or chkFixa.Value = 0) Then
                zzzPermiteGravacao("")
            End If

            Return True
        Catch ex As Exception
            ' When supTrataErro returns True, Stop breaks into an attached debugger before False
            ' is returned.
            If supTrataErro(Err, "") Then Stop
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns "" for an empty value or when glfIntegrador is Nothing. Otherwise it returns the
    ''' text zzzProduto.DescricaoCampo places in strDescricao, which stays "" if the call sets
    ''' nothing.
    ''' </summary>
    Private Function zzzCarregaDescricaoAtribuicao(ByVal parCampo As String, ByVal parValor As String) As String
        '------------------------------------------------------------------------------
        ' Função que tem como objetivo retornar a descrição do campo da regra
        ' A descrição de campo é obtida com a chamada da função do motor DescricaoCampo
        ' As descrições são importantes no caso de campos com tabelas de referência.
        '
        ' Parâmetros:
        '   parCampo -> Nome do campo (ou atributo)
        '   parValor -> Valor do campo
        '------------------------------------------------------------------------------
        Dim strDescricao As String = ""

        '----------------------------------------------------
        ' Caso não tenha valor definido não há o que mostrar
        ' como descrição
        '----------------------------------------------------
        If parValor = "" Then Return ""

        If glfIntegrador Is Nothing Then Return ""

        zzzProduto.DescricaoCampo(parCampo, parValor, strDescricao)
        Return strDescricao

    End Function

    ''' <summary>
    ''' Unlike the assignment version, there is no glfIntegrador check. An empty value still returns
    ''' "" without calling glfMotor.
    ''' </summary>
    Private Function zzzCarregaDescricaoCondicao(ByVal parCampo As String, ByVal parValor As String) As String
        '------------------------------------------------------------------------------
        ' Função que tem como objetivo retornar a descrição do campo da regra
        ' A descrição de campo é obtida com a chamada da função do motor OnDescricaoCampo
        ' As descrições são importantes no caso de campos com tabelas de referência.
        '
        ' Parâmetros:
        '   parCampo -> Nome do campo (ou atributo)
        '   parValor -> Valor do campo
        '------------------------------------------------------------------------------
        Dim strDescricao As String = ""

        '----------------------------------------------------
        ' Caso não tenha valor definido não há o que mostrar
        ' como descrição
        '----------------------------------------------------
        If parValor = "" Then Return ""

        glfMotor.OnDescricaoCampo(parCampo, parValor, strDescricao)
        Return strDescricao

    End Function

    ''' <summary>
    ''' Fills glfHistorico from index 1 and sizes trgHistorico to match. The grid is cleared first,
    ''' so it is empty when the method returns False because the query fails or the rule has no
    ''' history.
    ''' </summary>
    Private Function zzzCarregaHistorico(ByVal parRegra As String) As Boolean
        '----------------------------------------------------------------------------
        ' Função que tem como objetivo carregar o histórico de modificações da regra.
        '----------------------------------------------------------------------------
        Dim m_objRecordset As VBLibrary.DAORecordset

        Try
            '-----------------------------------------------------------------------------------
            ' Carrega as versões da regra com base na consulta
            '-----------------------------------------------------------------------------------
            trgHistorico.Clear()
            ' There is no ORDER BY, so versions appear in the order the database returns them. The
            ' LEFT JOIN keeps versions whose user has no matching row.
            If Not supConsultaSQL("SELECT RH.nmRegra AS nmRegra, RH.nrVersao AS nrVersao, RH.dtGravacao AS dtGravacao, U.nmUsuario AS nmUsuario, RH.nmGrupo as nmGrupo" & " FROM RegraHistorico RH" & " LEFT JOIN Usuario U ON RH.cdUsuario = U.cdUsuario" & " WHERE RH.cdRegra = '" & Replace(parRegra, "'", "''") & "'", 512, glfBancoDados, m_objRecordset) Then
                Return False
            End If
            If m_objRecordset.EOF Then
                m_objRecordset.Close()
                Return False
            End If

            ReDim glfHistorico(0)
            While Not m_objRecordset.EOF
                ReDim Preserve glfHistorico(UBound6(glfHistorico, 1) + 1)
                glfHistorico(UBound6(glfHistorico, 1)).Nome = m_objRecordset.Fields("nmRegra").Value
                glfHistorico(UBound6(glfHistorico, 1)).Versao = m_objRecordset.Fields("nrVersao").Value
                glfHistorico(UBound6(glfHistorico, 1)).DataHora = m_objRecordset.Fields("dtGravacao").Value
                ' A version with no matching user gives a null nmUsuario, which appending "" turns
                ' into an empty name.
                glfHistorico(UBound6(glfHistorico, 1)).Usuario = (m_objRecordset.Fields("nmUsuario").Value & "")
                glfHistorico(UBound6(glfHistorico, 1)).Grupo = m_objRecordset.Fields("nmGrupo").Value
                m_objRecordset.MoveNext()
            End While
            m_objRecordset.Close()
            trgHistorico.Rows = UBound6(glfHistorico, 1)
            Return True
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Shows the call's names and maps vlMinimo and vlMaximo onto one of four limit options.
    ''' </summary>
    Private Function zzzCarregaInformacoesChamada(ByVal parChamada As String) As Boolean
        '-----------------------------------------------------------------------------------
        ' Função que tem como objetivo carregar as informações da chamada selecionada
        ' na arvore de regras.
        ' Parâmetros:
        '   parChamada -> Nome da chamada.
        ' Retorno:
        '   True para sucesso
        '   False indica existência de erro
        '-----------------------------------------------------------------------------------
        Dim objRecordset As VBLibrary.DAORecordset
        Dim intMinimo As Integer
        Dim intMaximo As Integer

        Try
            '-----------------------------------------------------------------------------------
            ' Busca as informações do comando
            '-----------------------------------------------------------------------------------
            If Not supConsultaSQL("SELECT nmChamada, nmGrupo, nmServico, nmComando, nrVersao, vlMinimo, vlMaximo" & " FROM Chamada" & " WHERE nmChamada = '" & Replace(parChamada, "'", "''") & "'", 512, glfBancoDados, objRecordset) Then Return False
            If objRecordset.EOF Then
                objRecordset.Close()
                Return False
            End If

            lblNomeChamada.Caption = objRecordset.Fields("nmChamada").Value & ""
            lblNomeGrupo.Caption = objRecordset.Fields("nmGrupo").Value & ""
            lblNomeServico.Caption = objRecordset.Fields("nmServico").Value & ""
            lblNomeComando.Caption = objRecordset.Fields("nmComando").Value & ""
            '-----------------------------------------------------------------------------------
            ' Faz a carga da trava de valores da regra
            '-----------------------------------------------------------------------------------
            zzzDefineValoresPadraoLimite()
            intMinimo = objRecordset.Fields("vlMinimo").Value
            intMaximo = glfMotor.ValidaValorMaximo(objRecordset.Fields("vlMaximo").Value)
            ' glfBloqueiaGravacao is True only while the option buttons and masks are being set.
            glfBloqueiaGravacao = True
            ' A maximum of 999999999 or more means no upper limit. In that case a minimum of 0
            ' selects "sem limite" and any other minimum selects "pelo menos" with that value.
            ' Otherwise 1 and 1 select "somente uma", and anything else selects "de/até"; for
            ' example, 2 and 5 fill the two masks with 2 and 5.
            If intMaximo >= 999999999 Then
                If intMinimo = 0 Then
                    optSemLimite.Value = True
                Else
                    optPeloMenos.Value = True
                    mskPeloMenos.Text = intMinimo
                End If
            Else
                If intMinimo = 1 And intMaximo = 1 Then
                    optSomenteUma.Value = True
                Else
                    optDeAte.Value = True
                    mskLimiteMinimo.Text = intMinimo
                    mskLimiteMaximo.Text = intMaximo
                End If
            End If
            glfBloqueiaGravacao = False
            objRecordset.Close()
            Return True
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
            Return False
        End Try
    End Function

    Private Function zzzCarregaRegras(ByVal parChamada As String, ByVal parNode As VBLibrary.VB6Node) As Boolean
        '----------------------------------------------------------------------------------
        ' Função que tem como objetivo carregar as regras associadas a chamada selecionada.
        ' Parâmetros:
        '   parChamada -> Nome da chamada associada as regras;
        '   parNode -> Objeto do nivel acima da chamada.
        ' Retorno:
        '   True para sucesso
        '   False para erro
        '----------------------------------------------------------------------------------
        Dim objRecordset As VBLibrary.DAORecordset
        Dim strGrupo As String = ""
        Dim objNodeGrupo As VBLibrary.VB6Node
        Dim strSQL As String = ""
        Dim strXML As String = ""

        '----------------------------------------------------
        ' Tenta carregar todos os grupos de regras para
        ' para uma chamada
        '----------------------------------------------------
        On Error GoTo Err_Tratamento

        '---------------------------------------------------------------------
        ' Monta o SQL e carrega as regras da chamada agrupadas e ordenadas
        '---------------------------------------------------------------------
        strSQL = "SELECT cdRegra, nmGrupo, nmRegra, tpRegra, inAtiva, dsXml"
        strSQL = strSQL & " FROM Regra"
        strSQL = strSQL & " WHERE nmChamada = '" & Replace(parChamada, "'", "''") & "'"
        ' Ordering by group, then tpRegra, then name fixes the order in which group and rule nodes
        ' are added to the tree.
        strSQL = strSQL & " ORDER BY nmGrupo, tpRegra, nmRegra"
        If Not supConsultaSQL(strSQL, 512, glfBancoDados, objRecordset) Then Return False
        Do While Not objRecordset.EOF
            ' Verifica se tem condicao de filtro
            If (chkFiltro.Value = vbChecked) Then
                strXML = objRecordset.Fields("dsXml").Value
                If Not zzzFiltraRegra(objRecordset.Fields("nmRegra").Value, modSUCRYPTO.supDescompactaString64(strXML), glfCondicoesFiltro) Then
                    GoTo continueBloco
                End If
            End If
            '---------------------------------------------------------------------
            ' Carrega grupo na árvore
            '---------------------------------------------------------------------
            strGrupo = UCase(parChamada & "." & objRecordset.Fields("nmGrupo").Value)
            ' This must be cleared before each lookup. A failed Item call under Resume Next
            ' assigns nothing, so without this reset the previous row's group node would be
            ' reused.
            objNodeGrupo = Nothing
            ' Nodes.Item raises an error when the key is absent. Resume Next lets that pass, and
            ' objNodeGrupo stays Nothing so the group gets added below.
            On Error Resume Next
            objNodeGrupo = tvwRegras.Nodes.Item(strGrupo)
            If objNodeGrupo Is Nothing Then
                objNodeGrupo = tvwRegras.Nodes.Add(parNode, VBLibrary.VBRUN.TreeRelationshipConstants.tvwChild, strGrupo _
                                                    , objRecordset.Fields("nmGrupo").Value, IMG_GRUPO_REGRA, 0)
            End If
            On Error GoTo Err_Tratamento
            ' When "somente ativas" is checked, only -1 counts as active. The group node above is
            ' created before this test, so a group holding only inactive rules still appears, with
            ' no children.
            If (chkSomenteAtivas.Value = vbChecked And objRecordset.Fields("inAtiva").Value = -1) Or chkSomenteAtivas.Value = vbUnchecked Then
                ' Rule nodes are keyed by cdRegra and placed under the group key built above.
                objNodeGrupo = tvwRegras.Nodes.Add(strGrupo, VBLibrary.VBRUN.TreeRelationshipConstants.tvwChild, objRecordset.Fields("cdRegra").Value _
                                                , objRecordset.Fields("nmRegra").Value, IMG_REGRA, 0)
                zzzDefineInativa(objNodeGrupo, objRecordset.Fields("inAtiva").Value, objRecordset.Fields("tpRegra").Value)
            End If

' Rules rejected by the filter jump here so that MoveNext still runs. Skipping it would keep the
' loop on the same row forever.
continueBloco:
            objRecordset.MoveNext()
        Loop
        objRecordset.Close()

        '----------------------------------------------------
        ' Retorna sucesso
        '----------------------------------------------------
        Return True

Err_Tratamento:
        If supTrataErro(Err, "") Then Stop
        On Error Resume Next
        If Not objRecordset Is Nothing Then objRecordset.Close()
        Return False

    End Function

    ''' <summary>
    ''' Copies parNode.Checked to every descendant, depth first, by walking Children nodes through
    ''' Child and Next. Returns False as soon as any level fails.
    ''' </summary>
    Private Function zzzCheckChildren(ByVal parNode As VBLibrary.VB6Node) As Boolean
        '-----------------------------------------------------------------------------------
        ' Função que espelha o check para todas os nós descididentes
        '-----------------------------------------------------------------------------------
        Dim intIndice As Short
        Dim objChildNode As VBLibrary.VB6Node

        Try
            If parNode.Children Then

                objChildNode = parNode.Child
                For intIndice = 1 To parNode.Children
                    objChildNode.Checked = parNode.Checked
                    If Not zzzCheckChildren(objChildNode) Then Return False
                    objChildNode = objChildNode.Next
                Next
            End If

            Return True

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
            Return False     '(an error has occured)
        End Try
    End Function

    Private Function zzzClicaChamada(ByVal parChamada As String, ByVal parGrupoAtivo As Boolean) As Boolean
        '-----------------------------------------------------------------------------------
        ' Função que tem como objetivo tratar o evento de seleção da chamada na árvore 
        ' de regras. Caso modo administrador esteja ativo então limpa os controles e
        ' ajusta as abas, caso seja o modo usuário então limpa a tela. Em ambos os casos
        ' carrega as informações da chamada.
        ' Parâmetros:
        '   parChamada -> Nome da chamada.
        ' Retorno:
        '   True para sucesso
        '   False indica existência de erro
        '-----------------------------------------------------------------------------------
        Dim intIndice As Short

        Try
            ' "Novo" is enabled only when the caller reports the group as active.
            sbbButtonBar.Buttons("Novo").Enabled = parGrupoAtivo
            sbbButtonBar.Buttons("Filtro").Enabled = True
            sbbButtonBar.Buttons("Valida").Enabled = True
            '----------------------------------------------------
            ' Verifica se a chamada é diferente da ultima filtrada
            '----------------------------------------------------
            If glfChamadaFiltro <> parChamada Then
                ' Count is read once when the loop starts, and removing item 1 that many times
                ' empties the 1-based collection. Filter conditions therefore survive only while
                ' the same call stays selected.
                For intIndice = 1 To glfCondicoesFiltro.Count
                    glfCondicoesFiltro.Remove(1)
                Next
            End If
            glfChamadaFiltro = parChamada
            If glfMotor.ModoAdministrador Then
                If Not zzzLimpaControles(False) Then Return False
                If Not zzzAjustaAbas(True) Then Return False
                ocxAbas.Enabled = True
            Else
                '-----------------------------------------------------------------------------------
                ' Limpa a tela e chama a mensagem se foi modificada
                '-----------------------------------------------------------------------------------
                If Not zzzLimpaTela(False, True) Then zzzMensagemLimpaTela()
            End If

            '-----------------------------------------------------------------------------------
            ' Carrega das informações da chamada na tela
            '-----------------------------------------------------------------------------------
            If Not zzzCarregaInformacoesChamada(parChamada) Then
                Call supSMsgBox("Não foi possível carregar as informações da chamada.", vbExclamation)
                Return False
            End If

            Return True

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns False for Nothing as well as for a different image.
    ''' </summary>
    Private Function zzzComparaImagemNode(ByVal parNode As VBLibrary.VB6Node, ByVal parImagem As String) As Boolean
        '-----------------------------------------------------------------------------------
        ' Função que tem como objetivo comparar a imagem de um nó.
        ' Parâmetros:
        '   parNode -> Nó para examinar seu conteúdo.
        '   parImagem -> Imagem que deve ser comparada.
        ' Retorno:
        '   True caso a imagem seja o parImagem
        '   False caso seja imagem diferente de parImagem
        '-----------------------------------------------------------------------------------
        If parNode Is Nothing Then
            Return False
        ElseIf parNode.Image <> parImagem Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Sets the glb query settings read by supConsultaTabela2. The list is restricted to arguments
    ''' linked to the call of the selected tree node.
    ''' </summary>
    Private Function zzzConsultaCampo(ByVal Col As Short) As Boolean
        '-----------------------------------------------------------------------------------
        ' Função que tem como objetivo tratar a consulta de campos válidos para serem
        ' usados nas condições das regras.
        ' Parâmetros:
        '   Col -> Coluna do componente GRID.
        '-----------------------------------------------------------------------------------
        Try
            glbConnect = glfBancoDados.Connect
            glbTituloConsulta = "Campos da Regra"
            glbNomeColunas = "[Campo] [Grupo]"
            glbCampo = "@[dsArgumento] [nmGrupo]"
            glbTamanhoColunas = "[40] [15]"
            glbRetorno = "nmArgumento"
            glbSQL = "SELECT A.nmArgumento AS nmArgumento, A.dsArgumento AS dsArgumento, A.nmGrupo AS nmGrupo"
            glbSQL = glbSQL & " FROM Argumento A"
            glbSQL = glbSQL & " INNER JOIN ChamadaArgumento CA ON CA.cdArgumento = A.cdArgumento"
            glbSQL = glbSQL & " INNER JOIN Chamada C ON C.cdChamada = CA.cdChamada"
            glbSQL = glbSQL & " WHERE C.nmChamada = '" & Replace(zzzNodeChamada(tvwRegras.SelectedItem).Text, "'", "''") & "'"
            glbSQL = glbSQL & " ORDER BY dsArgumento"
            Call supConsultaTabela2("SOMENTEPADRAO", glbSQL, 0, Nothing)
            ' An empty glbItemSelect means nothing was chosen, and the row is left as it was.
            If glbItemSelect <> "" Then
                ' Choosing a different field clears Valor and its description, since they belonged
                ' to the old field. Choosing the same field keeps them.
                If glfCondicoes(trgCondicoes.RowIndex).Campo <> glbItemSelect Then
                    glfCondicoes(trgCondicoes.RowIndex).Valor = ""
                    glfCondicoes(trgCondicoes.RowIndex).DescricaoValor = ""
                End If
                glfCondicoes(trgCondicoes.RowIndex).Campo = glbItemSelect
                glfCondicoes(trgCondicoes.RowIndex).Descricao = zzzRetornaCampoArgumento(glbItemSelect, "dsArgumento")
                trgCondicoes.ColumnText(Col) = glfCondicoes(trgCondicoes.RowIndex).Descricao
                zzzPermiteGravacao("CAMPO")
                ' This is reset so the next lookup does not see this selection.
                glbItemSelect = VB6VariantMethods.Null6
                trgCondicoes.RefreshRow = trgCondicoes.RowIndex
                Call supSendKeys("{TAB}", False)
            End If

            Return True

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
            Return False
        End Try
    End Function

    ''' <summary>
    ''' This has two modes. With parCampo, the description goes to parRetorno and the function
    ''' returns False even when the lookup works, so callers must read parRetorno. Without it, the
    ''' current condition row's field is looked up and a non-empty result is written to the grid
    ''' cell, followed by TAB.
    ''' </summary>
    Friend Function zzzConsultaTabela(Optional ByVal parCampo As String = "", Optional ByRef parRetorno As String = "") As Boolean
        '-----------------------------------------------------------------------------------
        ' Função que tem como objetivo consultar uma tabela.
        ' Parâmetros:
        '   parCampo -> Nome da tabela que deve ser apresentada.
        '   parRetorno -> Valor da estrutura apresentada (desconsiderando o numérico).
        '-----------------------------------------------------------------------------------
        Dim strValorCampo As String = ""

        Try

            '----------------------------------------------------------------------------
            ' Caso seja informado o nome da tabela (campo), então retorna apenas
            ' a descrição pela função original do motor
            '----------------------------------------------------------------------------
            If parCampo <> "" Then
                parRetorno = zzzRetornaValorTabela(parCampo)
                Return False
            End If

            strValorCampo = zzzRetornaValorTabela(glfCondicoes(trgCondicoes.RowIndex).Campo)
            If strValorCampo <> "" Then
                trgCondicoes.Text = strValorCampo
                Call supSendKeys("{TAB}", False)
            End If
            Return True
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes glfCondicoes and glfAtribuicoes from index 1, and the element names must match the
    ''' ones zzzCarrega reads. Only Inicio, Abre, Campo, Operador, Valor and Fecha are stored;
    ''' Descricao, Tipo and DescricaoValor are rebuilt on load. Every assignment is written,
    ''' including those with empty values.
    ''' </summary>
    Private Function zzzConverteRegrasParaXml() As clsXML
        '-----------------------------------------------------------------------------------------
        ' Função que tem como objetivo converter as informações das regras em um XML seguindo a
        ' estrutura usada pela tabela de regras.
        ' Retorno:
        '   clsXML -> XML das regras; Nothing em caso de erro.
        ' 
        ' Estrutura utilizada:
        '   <Regra>
        '       <Condicoes>
        '           <Condicao>
        '               <Inicio/>
        '               <Abre/>
        '               <Campo/>
        '               <Operador/>
        '               <Valor/>
        '               <Fecha/>
        '           </Condicao>
        '       </Condicoes>
        '       <Atribuicoes>
        '           <Atribuicao>
        '               <Campo/>
        '               <Valor/>
        '           </Atribuicao>
        '       </Atribuicoes>
        '   </Regra>
        '-----------------------------------------------------------------------------------------
        Dim objRegraXML As clsXML
        Dim objRoot As System.Xml.XmlElement
        Dim objCondicoes As System.Xml.XmlElement
        Dim objAtribuicoes As System.Xml.XmlElement
        Dim objNode As System.Xml.XmlElement
        Dim intIndice As Short

        Try
            objRegraXML = New clsXML()
            '----------------------------------------------------------------------
            ' Cria o documento XML
            '----------------------------------------------------------------------
            objRegraXML.CriaDocumento()

            '----------------------------------------------------------------------
            ' Cria o elemento raiz da Regra
            '----------------------------------------------------------------------
            objRoot = objRegraXML.CriaElemento("Regra", Nothing, Nothing)

            '----------------------------------------------------------------------
            ' Preenche todas as condições da regra
            '----------------------------------------------------------------------
            objCondicoes = objRegraXML.CriaElemento("Condicoes", Nothing, objRoot)
            For intIndice = 1 To UBound6(glfCondicoes, 1)
                objNode = objRegraXML.CriaElemento("Condicao", Nothing, objCondicoes)
                objRegraXML.CriaElemento("Inicio", glfCondicoes(intIndice).Condicao, objNode)
                objRegraXML.CriaElemento("Abre", glfCondicoes(intIndice).Abre, objNode)
                objRegraXML.CriaElemento("Campo", glfCondicoes(intIndice).Campo, objNode)
                objRegraXML.CriaElemento("Operador", glfCondicoes(intIndice).Operador, objNode)
                objRegraXML.CriaElemento("Valor", glfCondicoes(intIndice).Valor, objNode)
                objRegraXML.CriaElemento("Fecha", glfCondicoes(intIndice).Fecha, objNode)
                objNode = Nothing
            Next
            objCondicoes = Nothing
            '----------------------------------------------------------------------
            ' Preenche todas as atribuições da regra
            '----------------------------------------------------------------------
            objAtribuicoes = objRegraXML.CriaElemento("Atribuicoes", Nothing, objRoot)
            For intIndice = 1 To UBound6(glfAtribuicoes, 1)
                objNode = objRegraXML.CriaElemento("Atribuicao", Nothing, objAtribuicoes)
                objRegraXML.CriaElemento("Campo", glfAtribuicoes(intIndice).Campo, objNode)
                objRegraXML.CriaElemento("Valor", glfAtribuicoes(intIndice).Valor, objNode)
                objNode = Nothing
            Next
            objAtribuicoes = Nothing
            objRoot = Nothing

            '----------------------------------------------------------------------
            ' Retorna o XML de regras
            '----------------------------------------------------------------------
            Return objRegraXML

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

        ' This is reached only after an exception.
        Return Nothing
    End Function

    ''' <summary>
    ''' The match is case-insensitive. "LONG" maps to VariantType.Integer, and any name not listed
    ''' gives VariantType.Empty.
    ''' </summary>
    Private Function zzzConverteTipo(ByVal parTipo As String) As VariantType
        '-----------------------------------------------------------------------------------
        ' Função que tem como objetivo converter o nome do tipo de um campo (usado
        ' com beta armazenado na tabela ChamadoArgumento) para um que seja usado
        ' pela LogicaChamada.
        ' Parâmetros:
        '   parTipo -> Tipo do campo a ser convertido.
        ' Retorno:
        '   VariantType -> Tipo convertido para ser usado pela LogicaChamada.
        ' NOTA: Caso o retorno seja VariantType.Empty é indicativo de tipo desconhecido.
        '-----------------------------------------------------------------------------------
        Select Case UCase(parTipo)
            Case "ARRAY"
                Return VariantType.Array
            Case "DATETIME"
                Return VariantType.Date
            Case "LONG"
                Return VariantType.Integer
            Case "CURRENCY"
                Return VariantType.Currency
            Case "STRING"
                Return VariantType.String
            Case Else
                Return VariantType.Empty
        End Select
    End Function

End Class
