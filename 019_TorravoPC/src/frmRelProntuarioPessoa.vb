Option Explicit On

Imports System.Math
Imports TORRAVO.Utils.MyMath
Imports vb = Microsoft.VisualBasic
Imports PrilaLio
Imports LannoLia.modTALMERIA
Imports LannoLia.modSUSQL
Imports LannoLia.modSUEXCEL
Imports VBLibrary
Imports VisualBasic6_Support
Imports IXRORA.Dominio
Imports IXRORA.Negocio

''' <summary>
''' This report form validates the filters and builds one WHERE clause. That clause is shared by the
''' person query and by each person's process query. Each person's block goes to an Excel workbook
''' through the supXLS routines. locLinha is the main row cursor; locLinhaEnder and loclinhaProc are
''' short-lived cursors for the right-hand columns.
''' </summary>
Friend Class frmRelProntuarioPessoa
    Inherits PrilaLio.SUForm

    Dim snpPessoa As DAORecordset
    Dim snpEndereco As DAORecordset
    Dim snpProcesso As DAORecordset
    Dim snpEnderecoExtra As DAORecordset
    Dim snpPessoaProcesso As DAORecordset
    Dim snpTipoPessoa As DAORecordset
    Dim snppessoaProcessoAutorReu As DAORecordset
    Dim loccdPessoa As Integer
    Dim locLinha As Integer
    Dim locLinhaEnder As Integer
    Dim loclinhaProc As Integer
    Dim locParametro As String
    Dim locContador As Short
    Dim locWHERE As String
    Dim locSelecionado As String
    Dim locSelecionouTodos As Short
    Dim locSeparaSelecionado() As String

    ''' <summary>
    ''' Validates the person code range and builds locWHERE from the range, area, tipo de ação and
    ''' assunto. On a bad range it focuses the offending field and returns False.
    ''' </summary>
    Function funFiltrosProcesso() As Boolean
        Try

            ' The filter text starts empty here, and funFiltrosTipoPessoa appends to it
            ' afterwards, so this must run first. The clauses name both Processo and
            ' PessoaProcesso columns, so any query that appends locWHERE must join both tables.
            locWHERE = ""

            '----------------------------------------------------------------------------------------
            'se campo inicial esta vazio e codigo pessoa final foi digitado 
            '----------------------------------------------------------------------------------------
            If mskcdPessoaInicial.Text = "" And mskcdPessoaFinal.Text <> "" Then
                supSMsgBox("Informe o código da pessoa inicial!", vbExclamation)
                supVoltaCampo(mskcdPessoaInicial)
                Return False
            End If

            '----------------------------------------------------------------------------------------
            'se campo inicial final vazio e codigo pessoa inicial foi digitado 
            '----------------------------------------------------------------------------------------
            If mskcdPessoaFinal.Text = "" And mskcdPessoaInicial.Text <> "" Then
                supSMsgBox("Informe o código da pessoa final!", vbExclamation)
                supVoltaCampo(mskcdPessoaFinal)
                Return False
            End If

            '----------------------------------------------------------------------------------------
            'se campo inicial maior que final
            '----------------------------------------------------------------------------------------
            If Val(mskcdPessoaInicial.Text) > Val(mskcdPessoaFinal.Text) Then
                supSMsgBox("Pessoa inicial não pode ser maior que pessoa final!", vbExclamation)
                supVoltaCampo(mskcdPessoaInicial)
                Return False
            End If

            '----------------------------------------------------------------------------------------
            'se é digitado os dois codigos
            '----------------------------------------------------------------------------------------
            If mskcdPessoaInicial.Text <> "" And mskcdPessoaFinal.Text <> "" Then
                If locWHERE = "" Then
                    locWHERE = locWHERE & " where PessoaProcesso.cdPessoa BETWEEN " & mskcdPessoaInicial.Text & " AND " & mskcdPessoaFinal.Text
                Else
                    locWHERE = locWHERE & " and PessoaProcesso.cdPessoa BETWEEN " & mskcdPessoaInicial.Text & " AND " & mskcdPessoaFinal.Text
                End If
            End If

            '-----------------------------------------------------------------------------------
            'preenchimento campo codigo da área
            '-----------------------------------------------------------------------------------
            If mskCdArea.Text <> "" Then
                If locWHERE = "" Then
                    locWHERE = locWHERE & " where Processo.cdarea = " & mskCdArea.Text
                Else
                    locWHERE = locWHERE & " and Processo.cdarea = " & mskCdArea.Text
                End If
            End If

            '-----------------------------------------------------------------------------------
            'preenchimento campo codigo do tipo de acao
            '-----------------------------------------------------------------------------------
            If mskCdTipoAcao.Text <> "" Then
                If locWHERE = "" Then
                    locWHERE = locWHERE & " where Processo.cdTipoAcao = " & mskCdTipoAcao.Text
                Else
                    locWHERE = locWHERE & " and Processo.cdTipoAcao = " & mskCdTipoAcao.Text
                End If
            End If

            '-----------------------------------------------------------------------------------
            'preenchimento campo codigo do assunto
            '-----------------------------------------------------------------------------------
            If mskcdAssunto.Text = "" Then
            Else
                If locWHERE = "" Then
                    locWHERE = locWHERE & " where Processo.cdAssunto = " & mskcdAssunto.Text
                Else
                    locWHERE = locWHERE & " and Processo.cdAssunto = " & mskcdAssunto.Text
                End If
            End If

            Return True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Appends the selected person types to locWHERE as one OR group. Returns False when no type is
    ''' selected.
    ''' </summary>
    Function funFiltrosTipoPessoa() As Boolean
        Try

            '----------------------------------------------------------------------------------------------
            'verifica se tudo foi selecionado
            '----------------------------------------------------------------------------------------------
            For locContador = 0 To lstTipoPessoa.ListCount - 1
                ' While chTodos is checked, every item is reselected here. Items the user cleared
                ' after checking it are still included.
                If chTodos.Value = VBRUN.CheckBoxConstants.vbChecked Then
                    lstTipoPessoa.Selected(locContador) = True
                End If

                If lstTipoPessoa.Selected(locContador) = True Then
                    ' Each selected code is prefixed with "#", so the string starts with "#" and
                    ' Split yields an empty element 0. Example: types 1, 14 and 2 give "#1#14#2"
                    ' and the clause "(PessoaProcesso.inTipoPessoa = 1 OR ... = 14 OR ... = 2)".
                    locSelecionado = locSelecionado & "#" & lstTipoPessoa.ItemData(locContador)
                Else
                    locSelecionouTodos = 0
                End If
            Next locContador

            '----------------------------------------------------------------------------------------
            'verifica se selecionou algum tipo de pessoa
            '----------------------------------------------------------------------------------------
            If locSelecionado = "" Then
                supSMsgBox("Nenhum Tipo de Pessoa foi selecionado!", vbExclamation)
                supVoltaCampo(lstTipoPessoa)
                Return False
            Else
                ' The text is non-empty here, so it holds at least "#" and one code, and element 1
                ' always exists.
                locSeparaSelecionado = Split(locSelecionado, "#")
            End If

            '----------------------------------------------------------------------------------------
            'monta o where com os tipos de pessoa selecionado
            '----------------------------------------------------------------------------------------
            If locWHERE = "" Then
                ' The parentheses keep the OR list as one condition. It then combines with the
                ' earlier AND filters instead of loosening them.
                locWHERE = locWHERE & " where (PessoaProcesso.inTipoPessoa = " & locSeparaSelecionado(1)
            Else
                locWHERE = locWHERE & " and (PessoaProcesso.inTipoPessoa = " & locSeparaSelecionado(1)
            End If

            For locContador = 2 To UBound(locSeparaSelecionado)
                locWHERE = locWHERE & " OR PessoaProcesso.inTipoPessoa = " & locSeparaSelecionado(locContador)
            Next locContador
            locWHERE = locWHERE & ")"

            Return True

        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
            Return False
        End Try
    End Function

    Sub ImprimeCabecalho()
        Try
            'imprime titulo do relatorio
            Call supXLSImprimeCelula("Prontuário da Pessoa", locLinha, 1, "C", 11, XL_ESTILO.XL_NEGRITO)
            Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 10)
            Call supXLSPulaLinha(4, locLinha)
        Catch ex As Exception
            supSMsgBox(supRetornaErroTraduzido(Err), vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the filters and locSelecionado, which funFiltrosTipoPessoa only ever appends to, then
    ''' reloads the person-type list.
    ''' </summary>
    Sub Limpa_Form()
        mskcdPessoaInicial.Text = ""
        mskcdPessoaFinal.Text = ""
        locSelecionado = ""
        mskCdArea.Text = ""
        mskCdTipoAcao.Text = ""
        mskcdAssunto.Text = ""
        lblArea.Caption = ""
        lblTipoAcao.Caption = ""
        lblAssunto.Caption = ""
        mskcdPessoaInicial.Text = ""
        mskcdPessoaFinal.Text = ""
        lblnaPessoaInicial.Caption = ""
        lblnaPessoaFinal.Caption = ""
        chTodos.Value = VBRUN.CheckBoxConstants.vbUnchecked
        chImprimeObservacao.Value = VBRUN.CheckBoxConstants.vbUnchecked
        ' The list is cleared before reloading, so repeated clears do not duplicate the items.
        Call lstTipoPessoa.Clear()
        Call MontaListBoxTipoPessoa()
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
    End Sub

    Sub MontaListBoxTipoPessoa()
        Dim snpTipoPessoa As DAORecordset

        '------------------------------------------------------------------------------------
        'carrega todos os tipos de pessoa
        '------------------------------------------------------------------------------------
        glbSQL = "SELECT * FROM TipoPessoa ORDER BY dsTipoPessoa"
        ' On failure the list stays empty.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpTipoPessoa) Then
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If

        Do Until snpTipoPessoa.EOF
            lstTipoPessoa.AddItem(snpTipoPessoa("dsTipoPessoa").Value)
            ' The list is sorted, so AddItem may insert before the end. NewIndex gives where the
            ' item went, which keeps ItemData paired with its text. ItemData holds the
            ' inTipoPessoa code used in the filter.
            lstTipoPessoa.ItemData(lstTipoPessoa.NewIndex) = snpTipoPessoa("inTipoPessoa").Value
            snpTipoPessoa.MoveNext()
        Loop
    End Sub

    ''' <summary>
    ''' Prints section 1 for the current snpPessoa and then its address. The number of rows here is
    ''' part of the phone offset in subImprimeEnderecoPessoa.
    ''' </summary>
    Sub subImprimeCabecalhoPessoa()

        On Error GoTo Trata_Erro
  
        '------------------------------------------------------------------------------------
        'importa todos os dados da pessoa
        '------------------------------------------------------------------------------------

        'imprime o titulo do 1º bloco de dados, no caso sobre dados da pessoa
        Call supXLSImprimeCelula("1 - Dados da Pessoa", locLinha, 1, "E", 10, XL_ESTILO.XL_NEGRITO)
        Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 9)
        Call supXLSPintaCelulas(locLinha, 1, locLinha, 9, enuIndiceCores.CINZA_25)
        Call supXLSPulaLinha(2, locLinha)

        'imprime nome da pessoa
        Call supXLSImprimeCelula("Nome: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO)
        Call supXLSImprimeCelula(snpPessoa("cdPessoa").Value & " - " & ProcuraPessoa(snpPessoa("cdPessoa").Value), locLinha, 2, "E", 10)
        Call supXLSPulaLinha(1, locLinha)

        'imprime data de nascimento da pessoa
        Call supXLSImprimeCelula("Nascto./Abertura: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO)
        Call supXLSImprimeCelula(snpPessoa("dtNascimento"), locLinha, 2, "E", 10, 0, "", 0, 0, "", XL_FORMATO.XL_DATA2)
        Call supXLSPulaLinha(1, locLinha)

        'imprime cpf/cnpj da pessoa
        Call supXLSImprimeCelula("CPF/CNPJ: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO)
        ' Only "F" takes the 11-digit CPF mask, and every other value takes the 14-digit CNPJ
        ' mask. Example: 12345678901 becomes 123.456.789-01, and 12345678000195 becomes
        ' 12.345.678/0001-95.
        If snpPessoa!inNaturezaJuridica.Value = "F" Then
            Call supXLSImprimeCelula(VB6Methods.Format6(snpPessoa("nrCnpjCpf").Value, "@@@.@@@.@@@\-@@"), locLinha, 2, "E", 10, 0)
        Else
            Call supXLSImprimeCelula(VB6Methods.Format6(snpPessoa("nrCnpjCpf").Value, "@@.@@@.@@@/@@@@-@@"), locLinha, 2, "E", 10, 0)
        End If

        Call supXLSPulaLinha(1, locLinha)

        'imprime contribuinte global
        Call supXLSImprimeCelula("Contribuinte Global: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO)
        Call supXLSImprimeCelula(snpPessoa("nrContribuinteGlobal"), locLinha, 2, "E", 10)
        Call supXLSPulaLinha(1, locLinha)

        'imprime identidade
        Call supXLSImprimeCelula("Identidade: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO)
        Call supXLSImprimeCelula(snpPessoa("nrIdentidade").Value & "   " & snpPessoa("nmOrgaoIdentidade").Value & " " & snpPessoa("sgEstadoIdentidade").Value, locLinha, 2, "E", 10)
        Call supXLSPulaLinha(1, locLinha)

        'imprime titulo eleitoral
        Call supXLSImprimeCelula("Título Eleitoral: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO)
        Call supXLSImprimeCelula(snpPessoa("nrTituloEleitoral"), locLinha, 2, "E", 10)
        Call supXLSImprimeCelula(" Zona: ", locLinha, 3, "D", 10, XL_ESTILO.XL_NEGRITO)
        Call supXLSImprimeCelula(snpPessoa("nrZonaEleitoral"), locLinha, 4, "E", 10)
        Call supXLSImprimeCelula(" Seção: ", locLinha, 5, "D", 10, XL_ESTILO.XL_NEGRITO)
        Call supXLSImprimeCelula(snpPessoa("nrSecaoEleitoral"), locLinha, 6, "E", 10)
        Call supXLSPulaLinha(1, locLinha)

        '-----------------------------------------------------------------------------------------
        'importa os dados de endereco da pessoa 
        '-----------------------------------------------------------------------------------------
        Call subImprimeEnderecoPessoa()


        Exit Sub

Trata_Erro:
        'no caso de erro pode dar a opcao de voltar ao form e corrigir o possível problema
        'ou da opcao de cancelar a importacao 
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                ' Resume runs the statement that raised the error again. A result other than 1 or
                ' 2 falls through and leaves the sub, and nothing more is printed from it.
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Prints e-mail, street, complement and city in the left column and the three phones in
    ''' columns 7 and 8. Nothing is printed when the person has no type-1 address.
    ''' </summary>
    Sub subImprimeEnderecoPessoa()
        '-----------------------------------------------------------------------------------------
        'monta SQL do endereco da pessoa 
        '-----------------------------------------------------------------------------------------

        On Error GoTo Trata_Erro

        glbSQL = "SELECT Endereco.*, sgUF, nmMunicipio "
        glbSQL = glbSQL & " FROM Endereco "
        glbSQL = glbSQL & " INNER JOIN Municipio "
        glbSQL = glbSQL & " ON Endereco.cdMunicipio = Municipio.cdMunicipio "

        glbSQL = glbSQL & " where cdPessoa = " & snpPessoa("cdPessoa").Value
        ' Only addresses with inTipoEndereco "1", compared as text, are read, and the first row
        ' found is printed. A person without one gets no address rows and no phones.
        glbSQL = glbSQL & " AND " & "inTipoEndereco = " & Chr(34) & "1" & Chr(34)

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpEndereco) Then
            Exit Sub
        End If

        '--------------------------------------------------------------------------------------------------------
        'verifica se encontrou registro 
        '--------------------------------------------------------------------------------------------------------
        If Not snpEndereco.EOF Then

            'se for localizacao especial imprime nome da localizacao no endereco
            If snpEndereco!inLocalExtra.Value = "N" Then

                ' With inLocalExtra "N", the street name is looked up through the segment in
                ' PosicaoLogradouro; any other value prints the stored dsLogradouro. The inner
                ' joins return a name only when the segment has matching TipoLogradouro and Bairro
                ' rows. Both branches print exactly two rows, which the phone offset below relies
                ' on.
                glbSQL = "SELECT Logradouro.nmLogradouro "
                glbSQL = glbSQL & " FROM ((PosicaoLogradouro "
                glbSQL = glbSQL & " INNER JOIN TipoLogradouro "
                glbSQL = glbSQL & " ON PosicaoLogradouro.cdTpLogradouro = TipoLogradouro.cdTpLogradouro) "
                glbSQL = glbSQL & " INNER JOIN Logradouro "
                glbSQL = glbSQL & " ON (PosicaoLogradouro.cdMunicipio = Logradouro.cdMunicipio) "
                glbSQL = glbSQL & " AND (PosicaoLogradouro.cdLogradouro = Logradouro.cdLogradouro)) "
                glbSQL = glbSQL & " INNER JOIN Bairro "
                glbSQL = glbSQL & " ON (PosicaoLogradouro.cdBairro = Bairro.cdBairro) "
                glbSQL = glbSQL & " AND (PosicaoLogradouro.cdMunicipio = Bairro.cdMunicipio) "
                glbSQL = glbSQL & " WHERE PosicaoLogradouro.cdMunicipio = " & snpEndereco("cdMunicipio").Value
                glbSQL = glbSQL & " AND PosicaoLogradouro.cdlogradouro = " & snpEndereco("CdLogradouro").Value
                glbSQL = glbSQL & " AND PosicaoLogradouro.nrsegmento = " & snpEndereco("nrSegmento").Value

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpEnderecoExtra) Then
                    Exit Sub
                End If

                Call supXLSImprimeCelula("E-mail: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO)
                Call supXLSImprimeCelula(snpEndereco("dsEmail"), locLinha, 2, "E", 10)
                Call supXLSPulaLinha(1, locLinha)

                Call supXLSImprimeCelula("Logradouro: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO)
                Call supXLSImprimeCelula(snpEnderecoExtra("nmLogradouro").Value & "   " & snpEndereco("nrImovel").Value, locLinha, 2, "E", 10)

                Call supXLSPulaLinha(1, locLinha)

                snpEnderecoExtra.Close()

            Else
                Call supXLSImprimeCelula("E-mail: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO)
                Call supXLSImprimeCelula(snpEndereco("dsEmail"), locLinha, 2, "E", 10)
                Call supXLSPulaLinha(1, locLinha)

                Call supXLSImprimeCelula("Logradouro: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO)
                Call supXLSImprimeCelula(snpEndereco("dsLogradouro"), locLinha, 2, "E", 10)
                Call supXLSPulaLinha(1, locLinha)
            End If

            'imprime complemento da pessoa
            Call supXLSImprimeCelula("Complemento: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO)
            Call supXLSImprimeCelula(snpEndereco("dsComplemento"), locLinha, 2, "E", 10)
            Call supXLSPulaLinha(1, locLinha)

            'imprime cidade uf
            Call supXLSImprimeCelula("Cidade/UF: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO)
            Call supXLSImprimeCelula(snpEndereco("nmMunicipio").Value & "/" & snpEndereco("sgUF").Value, locLinha, 2, "E", 10)
            Call supXLSPulaLinha(1, locLinha)

            '-----------------------------------------------------------------------------------------
            'guarda linha atual para nao atrapalhar a inclusao de telefones
            '-----------------------------------------------------------------------------------------
            locLinhaEnder = locLinha - 9

            'inclui telefone residencial da pessoa
            Call supXLSImprimeCelula("Telefone residencial: ", locLinhaEnder, 7, "D", 10, XL_ESTILO.XL_NEGRITO)
            Call supXLSImprimeCelula(snpEndereco("nrTelefoneResidencial"), locLinhaEnder, 8, "E", 10)
            Call supXLSPulaLinha(1, locLinhaEnder)

            'inclui telefone comercial da pessoa
            Call supXLSImprimeCelula("Telefone comercial: ", locLinhaEnder, 7, "D", 10, XL_ESTILO.XL_NEGRITO)
            Call supXLSImprimeCelula(snpEndereco("nrTelefoneComercial"), locLinhaEnder, 8, "E", 10)
            Call supXLSPulaLinha(1, locLinhaEnder)

            'inclui telefone celular da pessoa
            Call supXLSImprimeCelula("Telefone celular: ", locLinhaEnder, 7, "D", 10, XL_ESTILO.XL_NEGRITO)
            Call supXLSImprimeCelula(snpEndereco("nrTelefoneCelular"), locLinhaEnder, 8, "E", 10)
            ' Only the main row counter takes the two-row gap. locLinhaEnder is dropped after the
            ' phones, so the phone column never pushes later rows down.
            Call supXLSPulaLinha(2, locLinha)

        End If

        snpEndereco.Close()



        Exit Sub

Trata_Erro:
        'no caso de erro pode dar a opcao de voltar ao form e corrigir o possível problema
        'ou da opcao de cancelar a importacao 
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Prints one process for the current person: fixed rows on the left, values and dates from
    ''' column 7, and optionally the observation. It is called once per process row, in cdprocesso
    ''' order.
    ''' </summary>
    Sub subImprimeProcesso()

        Dim snpCusta As DAORecordset
        Dim locObservacao As String
        Dim locNumeroIndice As String
        Dim locValorCusta As Double

        On Error GoTo Trata_Erro

        '-----------------------------------------------------------------------------------------
        'guarda numeros que poderao ser impressos no texto da observacao 
        '-----------------------------------------------------------------------------------------
        locNumeroIndice = ""
        locObservacao = ""

        '-----------------------------------------------------------------------------------------
        'se pessoa atual for diferente da pessoa que estava sendo lida imprime o bloco a seguir 
        '-----------------------------------------------------------------------------------------
        If loccdPessoa <> snpPessoa("cdPessoa").Value Then

            'imprime o titulo do segundo bloco de dados, no caso sobre dados do processo
            Call supXLSImprimeCelula("2 - Dados do(s) Processo(s)", locLinha, 1, "E", 10, XL_ESTILO.XL_NEGRITO)
            Call supXLSAgrupaCelulas(locLinha, 1, locLinha, 9)
            Call supXLSPintaCelulas(locLinha, 1, locLinha, 9, enuIndiceCores.CINZA_25)
            Call supXLSPulaLinha(2, locLinha)

        End If

        'Imprime código do processo
        Call supXLSImprimeCelula("Código do Processo: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO)
        Call supXLSImprimeCelula(snpProcesso("cdProcesso"), locLinha, 2, "E", 10)
        Call supXLSPulaLinha(1, locLinha)

        'imprime nome da area a quais os dados se referem 
        Call supXLSImprimeCelula("Área: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO)
        ' The label row is written even when cdarea is null. This keeps the left column at a fixed
        ' row count, which the offset taken before the right-hand column relies on.
        If IsNull(snpProcesso("cdarea")) = False Then
            Call supXLSImprimeCelula(ProcuraArea(snpProcesso("cdarea").Value), locLinha, 2, "E", 10, 0)
        End If
        Call supXLSPulaLinha(1, locLinha)

        'imprime nome da tipo de acao a quais os dados se referem 
        Call supXLSImprimeCelula("Tipo de Ação: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO)
        If IsNull(snpProcesso("cdarea")) = False And IsNull(snpProcesso("cdtipoacao")) = False Then
            Call supXLSImprimeCelula(ProcuraTipoAcao(snpProcesso("cdarea").Value, snpProcesso("cdtipoacao").Value), locLinha, 2, "E", 10)
        End If
        Call supXLSPulaLinha(1, locLinha)


        'DESCRICAO DO ASSUNTO
        Call supXLSImprimeCelula("Assunto: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO)
        If IsNull(snpProcesso("cdarea")) = False And IsNull(snpProcesso("cdtipoacao")) = False And IsNull(snpProcesso("cdassunto")) = False Then
            Call supXLSImprimeCelula(ProcuraAssunto(snpProcesso("cdarea").Value, snpProcesso("cdtipoacao").Value, snpProcesso("cdassunto").Value), locLinha, 2, "E", 10, 0)
        End If
        Call supXLSPulaLinha(1, locLinha)

        'DESCRICAO DO ORGAO
        Call supXLSImprimeCelula("Órgão: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO)
        If IsNull(snpProcesso("cdOrgao")) = False Then
            Call supXLSImprimeCelula(ProcuraOrgao(snpProcesso("cdOrgao").Value), locLinha, 2, "E", 10, 0)
        End If
        Call supXLSPulaLinha(1, locLinha)

        'DESCRICAO DA VARA
        Call supXLSImprimeCelula("Vara: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO)
        If IsNull(snpProcesso("cdOrgao")) = False And IsNull(snpProcesso("cdVara")) = False Then
            Call supXLSImprimeCelula(ProcuraVara(snpProcesso("cdOrgao").Value, snpProcesso("cdVara").Value), locLinha, 2, "E", 10, 0)
        End If
        Call supXLSPulaLinha(1, locLinha)

        'NATUREZA
        Call supXLSImprimeCelula("Natureza: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO)
        ' Values other than "A" and "J" leave the cell empty but still use the row.
        If snpProcesso!inNatureza.Value = "A" Then
            Call supXLSImprimeCelula("Administrativo", locLinha, 2, "E", 10)
        ElseIf snpProcesso!inNatureza.Value = "J" Then
            Call supXLSImprimeCelula("Judicial", locLinha, 2, "E", 10)
        End If
        Call supXLSPulaLinha(1, locLinha)

        'PROCEDIMENTO
        Call supXLSImprimeCelula("Procedimento: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO)
        ' The code is compared as text, and values outside "1" to "4" leave the cell empty.
        If snpProcesso!intipoprocedimento.Value = "1" Then
            Call supXLSImprimeCelula("Cautelar", locLinha, 2, "E", 10, 0)
        ElseIf snpProcesso!intipoprocedimento.Value = "2" Then
            Call supXLSImprimeCelula("Especial", locLinha, 2, "E", 10, 0)
        ElseIf snpProcesso!intipoprocedimento.Value = "3" Then
            Call supXLSImprimeCelula("Ordinário", locLinha, 2, "E", 10, 0)
        ElseIf snpProcesso!intipoprocedimento.Value = "4" Then
            Call supXLSImprimeCelula("Rito Sumário", locLinha, 2, "E", 10, 0)
        End If
        Call supXLSPulaLinha(1, locLinha)

        'SITUACAO
        Call supXLSImprimeCelula("Situação: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO)
        ' Any value other than "A", including an empty string, prints "Baixado".
        If snpProcesso!inSituacaoProcesso.Value = "A" Then
            Call supXLSImprimeCelula("Ativo", locLinha, 2, "E", 10, 0)
        Else
            Call supXLSImprimeCelula("Baixado", locLinha, 2, "E", 10, 0)
        End If
        Call supXLSPulaLinha(1, locLinha)

        'AUTOR/APELANTE/RECLAMANTE
        glbSQL = "SELECT cdpessoa, inTipopessoa FROM PessoaProcesso "
        glbSQL = glbSQL & " where cdprocesso = " & snpProcesso("cdProcesso").Value
        glbSQL = glbSQL & " and inPrincipalPessoa = " & Chr(34) & "S" & Chr(34)
        glbSQL = glbSQL & " ORDER BY inTipoPessoa "

        ' Only principal parties are read, ordered by type code, so type 1 prints before 2, with
        ' 14 and 15 after them. Types other than 1, 2, 14 and 15 print nothing and add no row.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snppessoaProcessoAutorReu) Then
            Exit Sub
        End If

        '--------------------------------------------------------------------------------------------------------
        'passa nos registros retornados
        '--------------------------------------------------------------------------------------------------------
        Do Until snppessoaProcessoAutorReu.EOF

            '--------------------------------------------------------------------------------------------------------
            'autor/apelante
            '--------------------------------------------------------------------------------------------------------
            If snppessoaProcessoAutorReu!inTipoPessoa.Value = 1 Or snppessoaProcessoAutorReu!inTipoPessoa.Value = 14 Then

                Call supXLSImprimeCelula("Autor/Apelante Principal: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO)
                ' The "(C) " mark depends on the process flag incliente, not on the person, and
                ' only the autor line carries it.
                If snpProcesso!incliente.Value = "S" Then
                    Call supXLSImprimeCelula("(C) " & ProcuraPessoa(snppessoaProcessoAutorReu("cdPessoa").Value), locLinha, 2, "E", 10)
                Else
                    Call supXLSImprimeCelula(ProcuraPessoa(snppessoaProcessoAutorReu("cdPessoa").Value), locLinha, 2, "E", 10)
                End If

                Call supXLSPulaLinha(1, locLinha)

                '--------------------------------------------------------------------------------------------------------
                'reu/apelado
                '--------------------------------------------------------------------------------------------------------
            ElseIf snppessoaProcessoAutorReu!inTipoPessoa.Value = 2 Or snppessoaProcessoAutorReu!inTipoPessoa.Value = 15 Then
                Call supXLSImprimeCelula("Réu/Apelado Principal: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO)
                Call supXLSImprimeCelula(ProcuraPessoa(snppessoaProcessoAutorReu("cdPessoa").Value), locLinha, 2, "E", 10)
                Call supXLSPulaLinha(1, locLinha)
            End If

            snppessoaProcessoAutorReu.MoveNext()
        Loop


        ' The 11 is the nine fixed rows from "Código do Processo" to "Situação", plus one autor
        ' row and one réu row. That puts the right-hand column beside "Código do Processo". Each
        ' principal line more or fewer moves its start one row down or up. Example: Código on row
        ' 30 and two principal lines leave locLinha at 41, so loclinhaProc is 30.
        loclinhaProc = locLinha - 11

        'NUMERO DA DISTRIBUICAO
        Call supXLSImprimeCelula("Número Distribuição: ", loclinhaProc, 7, "D", 10, XL_ESTILO.XL_NEGRITO)
        Call supXLSImprimeCelula(snpProcesso("nrDistribuicao"), loclinhaProc, 8, "E", 10)
        Call supXLSPulaLinha(1, loclinhaProc)

        'DATA DE DISTRIBUICAO
        Call supXLSImprimeCelula("Data de Distribuição: ", loclinhaProc, 7, "D", 10, XL_ESTILO.XL_NEGRITO)
        Call supXLSImprimeCelula(snpProcesso("dtDistribuicao"), loclinhaProc, 8, "E", 10, 0, "", 0, 0, "", XL_FORMATO.XL_DATA2)
        Call supXLSPulaLinha(1, loclinhaProc)

        'DATA DE INCLUSAO
        Call supXLSImprimeCelula("Data de Inclusão: ", loclinhaProc, 7, "D", 10, XL_ESTILO.XL_NEGRITO)
        Call supXLSImprimeCelula(snpProcesso("dtInclusao"), loclinhaProc, 8, "E", 10, 0, "", 0, 0, "", XL_FORMATO.XL_DATA2)
        Call supXLSPulaLinha(1, loclinhaProc)

        'NUMERO DA PASTA
        Call supXLSImprimeCelula("Número da Pasta: ", loclinhaProc, 7, "D", 10, XL_ESTILO.XL_NEGRITO)
        Call supXLSImprimeCelula(snpProcesso("nrPasta"), loclinhaProc, 8, "E", 10)
        Call supXLSPulaLinha(1, loclinhaProc)

        '------------------------------------------------------------------------------------------------------------
        'imprime a situacao do processo no TJ
        '------------------------------------------------------------------------------------------------------------
        Call supXLSImprimeCelula("Situação no TJ: ", loclinhaProc, 7, "D", 10, XL_ESTILO.XL_NEGRITO)

        ' Values other than "S" and "N" leave the cell empty but still use the row.
        If snpProcesso!inRejeitadoTJ.Value = "S" Then
            Call supXLSImprimeCelula("Rejeitado", loclinhaProc, 8, "E", 10, 0)
        ElseIf snpProcesso!inRejeitadoTJ.Value = "N" Then
            Call supXLSImprimeCelula("Aceito", loclinhaProc, 8, "E", 10, 0)
        End If
        Call supXLSPulaLinha(1, loclinhaProc)

        'TIPO DE PESSOA
        glbSQL = "SELECT dsTipoPessoa FROM PessoaProcesso "
        glbSQL = glbSQL & " INNER JOIN TipoPessoa ON PessoaProcesso.inTipoPessoa = TipoPessoa.inTipoPessoa "
        glbSQL = glbSQL & " WHERE cdprocesso = " & snpProcesso("cdProcesso").Value
        glbSQL = glbSQL & " AND cdpessoa = " & snpPessoa("cdPessoa").Value

        ' When the person holds more than one role in this process, only the first row is printed.
        ' This fills the class-level snpTipoPessoa, not the local one in MontaListBoxTipoPessoa.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpTipoPessoa) Then
            Exit Sub
        End If

        Call supXLSImprimeCelula("Tipo de Pessoa: ", loclinhaProc, 7, "D", 10, XL_ESTILO.XL_NEGRITO)
        Call supXLSImprimeCelula(snpTipoPessoa("dsTipoPessoa"), loclinhaProc, 8, "E", 10)
        Call supXLSPulaLinha(1, loclinhaProc)

        'VALOR DA CAUSA
        Call supXLSImprimeCelula("Valor da Causa: ", loclinhaProc, 7, "D", 10, XL_ESTILO.XL_NEGRITO)
        Call supXLSImprimeCelula(FormatCurrency(snpProcesso("vlCausa").Value), loclinhaProc, 8, "E", 10)
        Call supXLSPulaLinha(1, loclinhaProc)


        'VALOR DA CUSTA
        Call supXLSImprimeCelula("Valor das Custas: ", loclinhaProc, 7, "D", 10, XL_ESTILO.XL_NEGRITO)

        'SQL PEGANDO CADA CUSTA
        glbSQL = "SELECT * FROM Custas "
        glbSQL = glbSQL & "WHERE cdProcesso = " & snpProcesso("cdProcesso").Value

        'CRIA SNAPSHOT REFERENTE A SQL ACIMA
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpCusta) Then
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If

        'caso encontrou custas, passa nelas
        If Not snpCusta.EOF Then
            ' With no rows the total keeps the 0 it got at declaration, so a zero amount is
            ' printed rather than a blank cell.
            locValorCusta = 0
            Do Until snpCusta.EOF
                ' Example: rows of 100.50 and 49.50 give 150, which FormatCurrency prints in the
                ' machine's regional currency format.
                locValorCusta = locValorCusta + snpCusta("vldasCustas").Value
                snpCusta.MoveNext()
            Loop
        End If

        'fecha o snapshot
        snpCusta.Close()

        'imprime o resultado da soma  
        Call supXLSImprimeCelula(FormatCurrency(locValorCusta), loclinhaProc, 8, "E", 10)
        Call supXLSPulaLinha(1, loclinhaProc)

        'IMPRIME O VALOR DA SUCUMBENCIA CALCULADA E RECEBIDA
        Call supXLSImprimeCelula("Sucumb. Calculada: ", loclinhaProc, 7, "D", 10, XL_ESTILO.XL_NEGRITO)
        Call supXLSImprimeCelula(FormatCurrency(snpProcesso("vlSucumbenciaCalculado").Value), loclinhaProc, 8, "E", 10)
        Call supXLSPulaLinha(1, loclinhaProc)

        Call supXLSImprimeCelula("Sucumb. Recebida: ", loclinhaProc, 7, "D", 10, XL_ESTILO.XL_NEGRITO)
        Call supXLSImprimeCelula(FormatCurrency(snpProcesso("vlSucumbenciaRecebido").Value), loclinhaProc, 8, "E", 10)
        Call supXLSPulaLinha(1, loclinhaProc)


        '--------------------------------------------------------------------------------------------------------
        'imprime a observacao se estiver marcado ok
        '--------------------------------------------------------------------------------------------------------
        If chImprimeObservacao.Value = VBRUN.CheckBoxConstants.vbChecked Then
            Call supXLSImprimeCelula("Observação: ", locLinha, 1, "D", 10, XL_ESTILO.XL_NEGRITO, "", 0, 0, "S")
            '--------------------------------------------------------------------------------------------------------
            'separa o campo da tabela em varios subistrings para poder ser impresso em varias celulas
            '--------------------------------------------------------------------------------------------------------
            locObservacao = snpProcesso("dsobservacao").Value
            Dim locQuebraTexto As Short
            Dim locIncrementaQuebra As Short = 1000
            Dim locTentaQuebrarBrCase As Short = 1
            locNumeroIndice = 0

            'laco executado 5 vezes para pegar até 5000 caracteres 
            For locQuebraTexto = 1 To 5

                If Len(locObservacao) > 1000 Then 'localiza a ultima quebra de linha que a string teve antes da posicao 1000
                    locObservacao = Mid(locObservacao, 1, 1000)
                    locNumeroIndice = InStrRev(locObservacao, " ")
                    locIncrementaQuebra = locIncrementaQuebra + 1000
                ElseIf Len(locObservacao) > 0 Then
                    ' InStrRev with an empty search string returns the start position, which
                    ' defaults to the string length. So a remainder of 1000 characters or fewer is
                    ' taken whole.
                    locNumeroIndice = InStrRev(locObservacao, "")
                End If

                If Len(locObservacao) > 0 Then
                    ' The leading apostrophe keeps Excel from reading the text as a number or
                    ' formula. Carriage returns are removed, leaving line feeds as the in-cell
                    ' line breaks.
                    Call supXLSImprimeCelula("'" & Replace(Mid(locObservacao, 1, locNumeroIndice), Chr(13), ""), locLinha, 2, "J", 10, 0, "", 0, 0, "S", , , True)

                    ' Column 2 is set to 95 before the row height is fitted. The final column
                    ' setup in sbbButtonBar_Imprime later sets it back to 15.
                    Call supXLSAjustaColuna(2, 95)
                    Call supXLSAjustaLinha(locLinha)

                    Call supXLSAgrupaCelulas(locLinha, 2, locLinha, 9)
                    Call supXLSPulaLinha(1, locLinha)
                    locTentaQuebrarBrCase = locTentaQuebrarBrCase + locNumeroIndice
                    ' The next piece is cut from the full field, not from the trimmed copy. So the
                    ' running start position must grow by exactly the characters just printed.
                    locObservacao = Mid(snpProcesso("dsobservacao").Value, locTentaQuebrarBrCase)
                End If
            Next locQuebraTexto

        End If

        Call supXLSPulaLinha(1, locLinha)

        '-----------------------------------------------------------------------------------
        'fechando o snapshot de PessoaProcesso_AutoReu e TipoPessoa
        '-----------------------------------------------------------------------------------
        snppessoaProcessoAutorReu.Close()
        snpTipoPessoa.Close()

        Exit Sub

Trata_Erro:
        'no caso de erro pode dar a opcao de voltar ao form e corrigir o possível problema
        'ou da opcao de cancelar a importacao
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                ' This sub handles its own errors, so a failure returns normally to the loop in
                ' sbbButtonBar_Imprime, which goes on with the next process.
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Runs the filters, then writes one block per person and one sub-block per process. After that
    ''' it sets the column widths and finalises the workbook.
    ''' </summary>
    Private Sub sbbButtonBar_Imprime() Handles sbbButtonBar.Imprime

        On Error GoTo Trata_Erro

        ' This query only yields distinct person codes. Each person's data and processes are read
        ' again inside the loop with the same locWHERE, so both queries see the same filters.
        ' There is no ORDER BY, so people appear in the order the database returns them.
        glbSQL = "SELECT DISTINCT PessoaProcesso.cdPessoa "
        glbSQL = glbSQL & " FROM (PessoaProcesso "
        glbSQL = glbSQL & " INNER JOIN Processo "
        glbSQL = glbSQL & " ON PessoaProcesso.cdProcesso = Processo.cdProcesso) "
        glbSQL = glbSQL & " INNER JOIN Pessoa "
        glbSQL = glbSQL & " ON PessoaProcesso.cdPessoa = Pessoa.cdPessoa "


        '----------------------------------------------------------------------------------------
        'preenchimento do sql com os filtros
        '----------------------------------------------------------------------------------------
        If funFiltrosProcesso() = False Then Exit Sub

        '----------------------------------------------------------------------------------------
        'preenchimento do sql com os filtros
        '----------------------------------------------------------------------------------------
        If funFiltrosTipoPessoa() = False Then Exit Sub

        'coloca no sql os filtros
        glbSQL = glbSQL & locWHERE

        'Cria Snapshot
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpPessoaProcesso) Then
            Exit Sub
        End If

        'se não encotrou registro informa o usuario e sai
        If snpPessoaProcesso.EOF Then
            supSMsgBox("Não há informações com os filtros selecionados!", vbExclamation)
            supLimpaForm(Me)
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            snpPessoaProcesso.Close()
            Exit Sub
        End If

        ' The hourglass is set only after the empty-result check, which restores the default
        ' pointer itself.
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass


        '------------------------------------------------------------------------------------
        'Inicio da impressao
        '------------------------------------------------------------------------------------
        locLinha = 2 'inicializa nova linha

        '------------------------------------------------------------------------------------
        'passa todos os parametros para a funcao que inicializa o relatório no EXCEL
        '<@> é splitado
        'orientacao da página
        '1- Retrato 
        '2- Paisagem 
        '3- Paisagem (Compatibilidade Windows 3.11) 
        '------------------------------------------------------------------------------------
        'inclui codigo de versao
        '------------------------------------------------------------------------------------
        locParametro = "<@" & VB6Methods.Format6(VERSAO_ATUAL, "@@@.@@.@@") & "@>" & _
                       "<@" & UCase(glbNmPrefeitura.Value) & "@>" & _
                       "<@" & VB6Methods.Format6(glbCdUsuario, "000") & ".XLS@>" & _
                       "<@" & VB6Methods.Format6(Now, "hh:mm") & "@>" & _
                       "<ME:01,00><MD:01,00><MS:02,00><MI:05,00><CS:01,00><CI:00,00><ORIENT:1><REPETE:03>"

        ' The fields between "<@" and "@>" above are passed as text. Example: for user code 7 the
        ' third field is "007.XLS".
        If glbIdImprimeLogoRelatorios = True Then
            locParametro = locParametro & "<LOGO>" 'usuario optou por imprimir o logo
        End If

        '------------------------------------------------------------------------------------
        'Funcao que inicializa o relatório excel
        '------------------------------------------------------------------------------------
        If (Not supXLSInicializaRelatorio(9, locParametro)) = 0 Then

            ' Reaching here requires Not of the initialiser's result to equal 0, which a True
            ' result gives.
            glbCabecLinIni = Nothing 'inicilaiza com nada, pois nao existe cabecalho
            glbCabecColIni = Nothing 'inicilaiza com nada, pois nao existe cabecalho, indica a coluna inicial
            glbCabecColFim = Nothing 'inicilaiza com nada, pois nao existe cabecalho, indica a coluna final

            '------------------------------------------------------------------------------------
            'gera cabecalho do relatório
            '------------------------------------------------------------------------------------
            ImprimeCabecalho()

            glbCabecLinFim = Nothing 'inicilaiza com nada, pois nao existe cabecalho

            '-----------------------------------------------------------------------------------
            'inicializando locPessoa, controla quebra de pagina, se a pessoa for diferente ele 
            'quebra pagina
            '-----------------------------------------------------------------------------------
            loccdPessoa = 0


            ' This suppresses the page break before the first person only. It turns False after
            ' every pass of the outer loop, including a pass that printed no process.
            Dim locPrimeiraVez As Boolean = True
            '-----------------------------------------------------------------------------------
            'inicio do laco que ira passar por todos os registros selecionados para a importacao
            '-----------------------------------------------------------------------------------
            Do Until snpPessoaProcesso.EOF

                '-----------------------------------------------------------------------------------
                'seleciona todos os dados da pessoa
                '-----------------------------------------------------------------------------------
                glbSQL = "SELECT * FROM Pessoa "
                glbSQL = glbSQL & " WHERE cdpessoa = " & snpPessoaProcesso("cdPessoa").Value

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpPessoa) Then
                    Exit Sub
                End If

                ' An empty result here ends the export for every remaining person, and the
                ' workbook is not finalised.
                If snpPessoa.EOF Then
                    supSMsgBox("Não há Pessoas cadastradas com os filtros selecionados!", vbExclamation)
                    supLimpaForm(Me)
                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                    snpPessoa.Close()
                    Exit Sub
                End If

                'seleciona os processos
                glbSQL = "SELECT * FROM Processo "
                glbSQL = glbSQL & " INNER JOIN PessoaProcesso "
                glbSQL = glbSQL & " ON PessoaProcesso.cdprocesso = Processo.cdprocesso "

                'filtros tela
                glbSQL = glbSQL & locWHERE

                If locWHERE = "" Then
                    glbSQL = glbSQL & " where PessoaProcesso.cdpessoa = " & snpPessoaProcesso("cdPessoa").Value
                Else
                    glbSQL = glbSQL & " and PessoaProcesso.cdpessoa = " & snpPessoaProcesso("cdPessoa").Value
                End If

                glbSQL = glbSQL & " ORDER BY Processo.cdprocesso "

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcesso) Then
                    Exit Sub
                End If

                '-----------------------------------------------------------------------------------
                'passa nos processos da pessoa selecionada
                '-----------------------------------------------------------------------------------
                If Not snpProcesso.EOF Then

                    Do Until snpProcesso.EOF

                        '-----------------------------------------------------------------------------------
                        'se a o código da pessoa for diferente cria nova pagina e manda 
                        'imprimir os dados da pessoa 
                        '-----------------------------------------------------------------------------------
                        If loccdPessoa <> snpPessoa("cdPessoa").Value Then
                            ' A new page starts only between people, never between processes of
                            ' the same person.
                            If locPrimeiraVez = False Then
                                Call supXLSNovaPagina(locLinha)
                            End If
                            subImprimeCabecalhoPessoa()
                        End If

                        '-----------------------------------------------------------------------------------
                        'manda importar os dados do processo 
                        '-----------------------------------------------------------------------------------
                        subImprimeProcesso()

                        ' loccdPessoa is updated only after subImprimeProcesso has run. That sub
                        ' prints the process section title while loccdPessoa still differs from
                        ' the current person, so moving the update earlier would drop the title.
                        snpProcesso.MoveNext()

                        '----------------------------------------------------------------------------------
                        ' atualiza o código da pessoa impressa 
                        '----------------------------------------------------------------------------------
                        loccdPessoa = snpPessoa("cdPessoa").Value

                    Loop

                End If

                snpPessoaProcesso.MoveNext()
                locPrimeiraVez = False

            Loop

            '----------------------------------------------------------------------------------
            ' fechado o Snapshots depois que sai do laco 
            '----------------------------------------------------------------------------------
            snpProcesso.Close()
            snpPessoa.Close()

            'ajusta a pagina
            Call supXLSAjustaColuna(1, 20.0#)
            ' Widths are set once, after every row is written.
            Call supXLSAjustaColuna(2, 15.0#)
            Call supXLSAjustaColuna(3, 5.0#)
            Call supXLSAjustaColuna(4, 5.0#)
            Call supXLSAjustaColuna(5, 6.0#)
            Call supXLSAjustaColuna(6, 5.0#)
            Call supXLSAjustaColuna(7, 22.0#)
            Call supXLSAjustaColuna(8, 15.0#)

            Call supXLSAjustaPagina(glbnrMargemEsquerda, glbnrMargemDireita, glbnrMargemSuperior, glbnrMargemInferior, glbnrMargemCabecSuperior, glbnrMargemCabecInferior, glbnrOrientacao)

            '-----------------------------------------------------------------------------------
            'finaliza ralatorio
            '-----------------------------------------------------------------------------------
            Call supXLSFinalizaRelatorio(glbQuebraPagina, "Prontuário da Pessoa", glbNmPrefeitura.Value)

        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        supLimpaForm(Me)

        Exit Sub
Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        'no caso de erro pode dar a opcao de voltar ao form e corrigir o possível problema
        'ou da opcao de cancelar a importacao 
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        On Error GoTo Trata_Erro
        Call Limpa_Form()
        Call supVoltaCampo(mskcdPessoaInicial)

        Exit Sub

Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    Private Sub Form_Load()

        On Error GoTo Trata_Erro

        Call subPoeHelpContexIdObjetos(Me)

        Call supTornaLabelTransparente(Me)

        'desab/hab botoes de acordo com as interacoes do usuario
        Call supAtribuiPermissaoBotoes(Me)

        'centraliza o form na vertical
        Me.Top = mdiPrincipal.ScaleHeight / 2 - Me.Height / 2

        'centraliza o form na horizontal
        Me.Left = mdiPrincipal.ScaleWidth / 2 - Me.Width / 2

        ' Limpa_Form also loads the person-type list, so the form opens with it filled.
        Call Limpa_Form()

        Exit Sub

Trata_Erro:
        'no caso de erro pode dar a opcao de voltar ao form e corrigir o possível problema
        'ou da opcao de cancelar a importacao 
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short)

    End Sub

    Private Sub mskCdArea_ClickButton() Handles mskCdArea.ButtonClick
        On Error GoTo Trata_Erro
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        '-------------------------------------------------------------------------
        'rotina de consulta 
        '-------------------------------------------------------------------------
        Call funConsultaTabela("Area")

        '------------------------------------------------------------------------------
        'retorno da tabela chamada
        '------------------------------------------------------------------------------
        If String.IsNullOrEmpty(glbItemSelect) = False Then
            mskCdArea.Text = glbItemSelect
        Else
            supVoltaCampo(mskCdArea)
            Exit Sub
        End If

        '------------------------------------------------------------------------------
        'ativando o leave
        '------------------------------------------------------------------------------
        If mskCdArea.Text <> "" Then
            ' Focus is returned to the field before TAB is sent, so the TAB leaves this field and
            ' its Leave event fills lblArea.
            Call supVoltaCampo(mskCdArea)
            Call SendKeys("{TAB}")
        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub

Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        'no caso de erro pode dar a opcao de voltar ao form e corrigir o possível problema
        'ou da opcao de cancelar a importacao 
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    Private Sub mskCdArea_Leave() Handles mskCdArea.Leave
        On Error GoTo Trata_Erro

        If Not supValidaCampo(mskCdArea) Then Exit Sub

        'se o codigo foi digitado preenche campo com a descricao 
        If mskCdArea.Text <> "" Then
            ' An empty caption from ProcuraArea is taken to mean the area is not registered.
            lblArea.Caption = ProcuraArea(mskCdArea.Text)

            'se não achou na matriz e foi informado algum caracter
            If lblArea.Caption = "" Then
                supSMsgBox("Área não cadastrada!", vbExclamation)
                supVoltaCampo(mskCdArea)
            End If

            '@ 03/07/2009 limpa a tela 
        Else
            lblArea.Caption = ""
        End If

        Exit Sub
Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        'no caso de erro pode dar a opcao de voltar ao form e corrigir o possível problema
        'ou da opcao de cancelar a importacao 
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    Private Sub mskcdAssunto_ClickButton() Handles mskcdAssunto.ButtonClick

        On Error GoTo Trata_Erro

        'verifica se codigo da area digitado no campo da area
        If Not supCampoPreenchido(mskCdArea) Then Exit Sub

        'verifica se codigo do tipo de acao foi digitado
        If Not supCampoPreenchido(mskCdTipoAcao) Then Exit Sub

        ' The area and tipo de ação codes reach the Assunto lookup through glbItemSelect, joined
        ' by "@".
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        'seleciona somente as areas que existem na tabela assunto
        glbItemSelect = mskCdArea.Text & "@" & mskCdTipoAcao.Text

        'chama a tela de tipos de acoes
        Call funConsultaTabela("Assunto")

        'retorno do tipo de acao
        If glbItemSelect <> VB6VariantMethods.Null6 Or glbItemSelect <> "" Then
            mskcdAssunto.Text = glbItemSelect
        Else
            supVoltaCampo(mskcdAssunto)
            Exit Sub
        End If

        '@ 18/02/2013 mudanca da descricao do assunto para ativar a Leave do assunto
        supVoltaCampo(mskcdAssunto)

        'caso tenha digitado codigo de uma tipo de acao o Sendkey ativa a Leave
        If mskcdAssunto.Text <> "" Then Call SendKeys("{TAB}")

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault


        Exit Sub

Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        'no caso de erro pode dar a opcao de voltar ao form e corrigir o possível problema
        'ou da opcao de cancelar a importacao 
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    Private Sub mskcdAssunto_Leave() Handles mskcdAssunto.Leave

        On Error GoTo Trata_Erro


        '----------------------------------------------------------------------------------------
        'chamado rotina que valida o campo
        '----------------------------------------------------------------------------------------
        If Not supValidaCampo(mskCdArea) Then Exit Sub

        If Not supValidaCampo(mskCdTipoAcao) Then Exit Sub

        If Not supValidaCampo(mskcdAssunto) Then Exit Sub


        '----------------------------------------------------------------------------------------
        'se existe código no campo
        '----------------------------------------------------------------------------------------
        If mskcdAssunto.Text <> "" Then
            'se não foi digitado codigo da area
            If mskCdArea.Text = "" Then
                ' An assunto is only valid under an area and a tipo de ação, so it is cleared when
                ' either one is missing.
                mskcdAssunto.Text = ""
                If Not supCampoPreenchido(mskCdArea) Then
                    Exit Sub
                End If
            End If

            '----------------------------------------------------------------------------------------
            'se não foi digitado codigo do tipo de acao
            '----------------------------------------------------------------------------------------
            If mskCdTipoAcao.Text = "" Then
                mskcdAssunto.Text = ""
                If Not supCampoPreenchido(mskCdTipoAcao) Then
                    Exit Sub
                End If
            End If


            '----------------------------------------------------------------------------------------
            'se não existe assunto limpa a descricao
            '----------------------------------------------------------------------------------------
        Else
            lblAssunto.Caption = ""
        End If


        '----------------------------------------------------------------------------------------
        'se  existe codigo no assunto
        '----------------------------------------------------------------------------------------
        If mskcdAssunto.Text <> "" Then
            lblAssunto.Caption = ProcuraAssunto(mskCdArea.Text, mskCdTipoAcao.Text, mskcdAssunto.Text)

            'se não achou na matriz e foi informado algum caracter
            If lblAssunto.Caption = "" Then
                supSMsgBox("Assunto não cadastrado!", vbExclamation)
                supVoltaCampo(mskcdAssunto)
            End If
        End If

        Exit Sub
Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        'no caso de erro pode dar a opcao de voltar ao form e corrigir o possível problema
        'ou da opcao de cancelar a importacao
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    Private Sub mskCdPessoaFinal_ClickButton() Handles mskcdPessoaFinal.ButtonClick
        On Error GoTo Trata_Erro


        Call funConsultaTabela("Pessoa")

        If String.IsNullOrEmpty(glbItemSelect) = False Then
            mskcdPessoaFinal.Text = glbItemSelect
            'ativando o leave
            SendKeys("{Tab}")
        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub

Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        'no caso de erro pode dar a opcao de voltar ao form e corrigir o possível problema
        'ou da opcao de cancelar a importacao 
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    Private Sub mskcdPessoaFinal_Leave() Handles mskcdPessoaFinal.Leave

        Dim rsConsulta As DAORecordset

        On Error GoTo Trata_Erro

        If supValidaCampo(mskcdPessoaFinal) = False Then
            Exit Sub
        End If

        lblnaPessoaFinal.Caption = ""

        'busca nome da pessoa 
        If mskcdPessoaFinal.Text <> "" Then

            ' This is the same lookup as in mskcdPessoaInicial_Leave, but the result is not copied
            ' to the other field.
            If Len(mskcdPessoaFinal.Text) > 7 Then
                glbSQL = "SELECT cdPessoa FROM Pessoa WHERE nrCnpjCpf = " & mskcdPessoaFinal.Text

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rsConsulta) Then
                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                    Exit Sub
                End If

                If rsConsulta.EOF = False Then
                    If rsConsulta.RecordCount > 1 Then
                        rsConsulta.Close()

                        glbItemSelect = mskcdPessoaFinal.Text

                        Call funConsultaTabela("Pessoa_CPFCNPJ")

                        If String.IsNullOrEmpty(glbItemSelect) = False Then
                            mskcdPessoaFinal.Text = glbItemSelect
                        End If

                    Else
                        mskcdPessoaFinal.Text = rsConsulta("cdPessoa").Value
                        rsConsulta.Close()
                    End If
                Else
                    rsConsulta.Close()
                    supSMsgBox("CPF/CNPJ não encontrado!", vbExclamation)
                    supVoltaCampo(mskcdPessoaFinal)
                    Exit Sub
                End If
            End If

            lblnaPessoaFinal.Caption = ProcuraPessoa(mskcdPessoaFinal.Text)

            'alerta se nao encontrou pessoa 
            If lblnaPessoaFinal.Caption = "" And mskcdPessoaFinal.Text <> "" Then
                supSMsgBox("Pessoa não cadastrada!", vbExclamation)
                Call supVoltaCampo(mskcdPessoaFinal)
            End If

        Else
            lblnaPessoaFinal.Caption = ""
        End If


        Exit Sub

Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        'no caso de erro pode dar a opcao de voltar ao form e corrigir o possível problema
        'ou da opcao de cancelar a importacao 
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    Private Sub mskcdPessoaInicial_ClickButton() Handles mskcdPessoaInicial.ButtonClick
        On Error GoTo Trata_Erro

        Call funConsultaTabela("Pessoa")

        If String.IsNullOrEmpty(glbItemSelect) = False Then
            mskcdPessoaInicial.Text = glbItemSelect
            'ativando o leave
            SendKeys("{Tab}")
        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub

Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        'no caso de erro pode dar a opcao de voltar ao form e corrigir o possível problema
        'ou da opcao de cancelar a importacao 
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Unchecking clears every item as well, which discards any manual selection.
    ''' </summary>
    Private Sub chTodos_Click() Handles chTodos.Click
        For locContador = 0 To lstTipoPessoa.ListCount - 1
            If chTodos.Value = VBRUN.CheckBoxConstants.vbChecked Then
                lstTipoPessoa.Selected(locContador) = True
            Else
                lstTipoPessoa.Selected(locContador) = False
            End If
        Next locContador
    End Sub

    Private Sub mskcdPessoaInicial_Leave() Handles mskcdPessoaInicial.Leave

        Dim rsConsulta As DAORecordset

        On Error GoTo Trata_Erro

        If supValidaCampo(mskcdPessoaInicial) = False Then
            Exit Sub
        End If

        lblnaPessoaInicial.Caption = ""

        'busca nome da pessoa 
        If mskcdPessoaInicial.Text <> "" Then

            ' Entries longer than seven characters are first looked up in Pessoa. Several matches
            ' open the Pessoa_CPFCNPJ picker with the typed value, one match replaces the text
            ' with its cdPessoa, and none stops with a message. Shorter entries go straight to
            ' ProcuraPessoa.
            If Len(mskcdPessoaInicial.Text) > 7 Then
                glbSQL = "SELECT cdPessoa FROM Pessoa WHERE nrCnpjCpf = " & mskcdPessoaInicial.Text

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rsConsulta) Then
                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                    Exit Sub
                End If

                If rsConsulta.EOF = False Then
                    If rsConsulta.RecordCount > 1 Then
                        rsConsulta.Close()

                        glbItemSelect = mskcdPessoaInicial.Text

                        Call funConsultaTabela("Pessoa_CPFCNPJ")

                        If String.IsNullOrEmpty(glbItemSelect) = False Then
                            mskcdPessoaInicial.Text = glbItemSelect
                        End If

                    Else
                        mskcdPessoaInicial.Text = rsConsulta("cdPessoa").Value
                        rsConsulta.Close()
                    End If
                Else
                    rsConsulta.Close()
                    supSMsgBox("CPF/CNPJ não encontrado!", vbExclamation)
                    supVoltaCampo(mskcdPessoaInicial)
                    Exit Sub
                End If
            End If


            lblnaPessoaInicial.Caption = ProcuraPessoa(mskcdPessoaInicial.Text)

            'alerta se nao encontrou pessoa 
            If lblnaPessoaInicial.Caption = "" And mskcdPessoaInicial.Text <> "" Then
                supSMsgBox("Pessoa não cadastrada!", vbExclamation)
                Call supVoltaCampo(mskcdPessoaInicial)
                Exit Sub
            End If

        Else
            lblnaPessoaInicial.Caption = ""
        End If

        ' This is reached only after a valid or empty entry, so the range defaults to this single
        ' person. Clearing Pessoa Inicial also clears Pessoa Final.
        mskcdPessoaFinal.Text = mskcdPessoaInicial.Text

        Exit Sub
Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        'no caso de erro pode dar a opcao de voltar ao form e corrigir o possível problema
        'ou da opcao de cancelar a importacao 
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    Private Sub mskCdTipoAcao_ClickButton() Handles mskCdTipoAcao.ButtonClick
        On Error GoTo Trata_Erro

        'verifica se codigo da area digitado no campo da area
        If Not supCampoPreenchido(mskCdArea) Then Exit Sub

        'passa a area para a consulta de tipos de acao
        glbItemSelect = mskCdArea.Text

        'chama a tela de tipos de acoes
        Call funConsultaTabela("TipoAcao")

        'retorno do tipo de acao
        If String.IsNullOrEmpty(glbItemSelect) = False Then
            ' glbItemSelect carries the area into funConsultaTabela and the chosen code back out.
            ' The TAB then moves focus off the field, so mskCdTipoAcao_Leave validates the code
            ' and fills lblTipoAcao.
            mskCdTipoAcao.Text = glbItemSelect
            Call SendKeys("{TAB}")
        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub

Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        'no caso de erro pode dar a opcao de voltar ao form e corrigir o possível problema
        'ou da opcao de cancelar a importacao 
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    Private Sub mskCdTipoAcao_Leave() Handles mskCdTipoAcao.Leave

        On Error GoTo Trata_Erro

        'verifica se a area foi digitada
        If Not supValidaCampo(mskCdArea) Then Exit Sub

        '--------------------------------------------------------------------------------------
        'chamando funcao que valida o Leave do campo
        '--------------------------------------------------------------------------------------
        If Not supValidaCampo(mskCdTipoAcao) Then Exit Sub

        'se o codigo foi digitado preenche campo com a descricao 
        If mskCdTipoAcao.Text <> "" Then
            If Not supCampoPreenchido(mskCdArea) Then
                ' A tipo de ação without an area is cleared, since ProcuraTipoAcao needs both
                ' codes.
                mskCdTipoAcao.Text = ""
                Exit Sub
            End If
        Else
            lblTipoAcao.Caption = ""
        End If

        If mskCdTipoAcao.Text <> "" Then
            lblTipoAcao.Caption = ProcuraTipoAcao(mskCdArea.Text, mskCdTipoAcao.Text)

            'se não achou na matriz e foi informado algum caracter
            If lblTipoAcao.Caption = "" Then
                supSMsgBox("Tipo de Ação não cadastrado!", vbExclamation)
                supVoltaCampo(mskCdTipoAcao)
            End If
        End If

        Exit Sub
Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        'no caso de erro pode dar a opcao de voltar ao form e corrigir o possível problema
        'ou da opcao de cancelar a importacao 
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub
End Class
