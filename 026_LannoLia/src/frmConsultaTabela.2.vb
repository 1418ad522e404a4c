Option Compare Text

Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6VariantMethods
Imports VisualBasic6_Support

Partial Public Class frmConsultaTabela
  Inherits PrilaLio.SUForm


#Region "Declarações"

#End Region


#Region "Eventos"

#Region "Eventos - Private"

#End Region

#End Region


#Region "Rotinas"

#Region "Rotinas - Private"

  ''' <summary>
  ''' Runs the search for the text in mskTexto. A query with "@" goes to the database and anything
  ''' else filters the loaded grid. If the text equals the last one searched, nothing happens.
  ''' </summary>
  Private Sub zzzPesquisaRegistros()

    Try

      'Evita que a pesquisa seja executada novamente quando um controle,
      'que não seja o Grid, estiver com o foco no momento em que o Timer
      'for disparado.
      If Not CObj(Screen6.ActiveControl).hWnd = trgLista.hWnd And Not timExecutaPesquisa.Enabled Then Exit Sub

      'Evita que a mesma pesquisa seja executada novamente.
      If glfPesquisaAnterior = mskTexto.Text Then Exit Sub

      supMouseHourglass()

      ' The "@" in glbSQL is where the search text goes. Its presence switches every search to a
      ' new database query instead of filtering rows already in the grid.
      If InStr(glbSQL, "@") > 0 Then
        'Pesquisa em tabela do banco de dados.
        If Not zzzPesquisaBanco(mskTexto.Text) Then
          supVoltaCampo(mskTexto)
        End If
      Else
        'Pesquisa em grid.
        zzzPesquisaGrid(mskTexto.Text)
      End If

      ' This is recorded even when zzzPesquisaBanco fails, so the same text is not tried again
      ' until it changes.
      glfPesquisaAnterior = mskTexto.Text

      zzzAjustaTopRow()

      supMouseDefault()

    Catch pobjErro As Exception
      If supTrataErro(Err, "") Then Stop
      ' glfPesquisaAnterior is not updated on an exception, so the same text is searched again on
      ' the next attempt.
      supMouseDefault()
    End Try

  End Sub

  ''' <summary>
  ''' Each step aborts the whole setup by returning False, and the order matters. Step 01 inserts
  ''' one row per field. Steps 02 and 03 write into those rows by position. Step 04 appends return
  ''' rows after them. Step 05 needs every row. Step 06 opens snfRegistros, which steps 07 and 08
  ''' read.
  ''' </summary>
  Private Function zzzPrepara(ByVal parSQL As String) As Boolean

    Dim objColunas As New clsContainer

    Try

      'Verifica se gera saída gráfica ou sai imediatamente.
      If glbModoGrafico Then
        Me.ShowInTaskbar = True
        Me.TopMost = True
      End If

      'Atribui Icone e Caption.
      supAtribuiIcone(Me)

      'Verifica se, para não gerar saída gráfica, a consulta é válida.
      If glbSQL = "" And glbNomeTabela = "" And glfTipoConsulta = enuTipoConsulta.eNormal Then
        ' With no SQL, no table and a normal query there is nothing to list. The form is unloaded
        ' and glbErro is left at -1.
        Unload6(Me)
        glbErro = -1
        zzzPrepara = False
        Exit Function
      End If

      'Verifica se a versão expirou.
      If supDataAtualExpirada() Then
        glbErro = -1
        zzzPrepara = False
        Exit Function
      End If

      Me.Caption = glbTituloConsulta

      'Posiciona a tela no canto inferior direito.
      Me.Top = 3240
      Me.Left = Screen6.Width - Me.Width

      'Limpa o texto de pesquisa.
      mskTexto.Text = ""

      'Limpa o bookmarks de seleção.
      ReDim glfBookmarks(0)

      'Zera o array de campos da clausula OrderBy.
      ReDim glfCamposOrderBy(0)

      'Se o SQL não foi montado ainda, monta ele.
      If glbSQL = "" Then
        ' Example: glbNomeTabela "Clientes" becomes "SELECT * FROM Clientes". glbSQL is global, so
        ' the built text stays there after this call.
        glbSQL = "SELECT * FROM " & glbNomeTabela
      End If

      glbErro = 0

      'Inicializa o item selecionado da coleção.
      glbItemSelect = Null6

      'Zera a quantidade de registros retornados.
      glfQuantidadeRetorno = 0


      'Adiciona colunas obrigatórias.
      objColunas.AddField(COL_CAMPO, enuContainerDataType.enuString)
      ' Each row of objColunas describes one grid column. Row N is grid column N, and every later
      ' step relies on that match.
      objColunas.AddField(COL_TITULO, enuContainerDataType.enuString)
      objColunas.AddField(COL_CALCULADA, enuContainerDataType.enuBoolean)
      objColunas.AddField(COL_VISIVEL, enuContainerDataType.enuBoolean)
      objColunas.AddField(COL_PESQUISA, enuContainerDataType.enuBoolean)
      objColunas.AddField(COL_TOOLTIP, enuContainerDataType.enuBoolean)
      objColunas.AddField(COL_LARGURA, enuContainerDataType.enuLong)
      objColunas.AddField(COL_FORMATO, enuContainerDataType.enuString)

      'Prepara os Campos.
      If Not zzzPrepara_01_Campos(objColunas, glbCampo) Then
        zzzPrepara = False
        Exit Function
      End If

      'Prepara os Títulos.
      If Not zzzPrepara_02_Titulos(objColunas, glbNomeColunas) Then
        zzzPrepara = False
        Exit Function
      End If

      'Prepara os Tamanhos.
      If Not zzzPrepara_03_Tamanhos(objColunas, glbTamanhoColunas) Then
        zzzPrepara = False
        Exit Function
      End If

      'Prepara os Retornos.
      If Not zzzPrepara_04_Retorno(objColunas, glbRetorno) Then
        zzzPrepara = False
        Exit Function
      End If

      'Monta o Grid.
      If Not zzzPrepara_05_MontaGrid(objColunas) Then
        zzzPrepara = False
        Exit Function
      End If

      'Conecta no DataBase.
      If Not zzzPrepara_06_Conexao(glbConnect, glbSQL) Then
        zzzPrepara = False
        Exit Function
      End If

      'Prepara os Tamanhos automaticamente se necessário.
      If Not zzzPrepara_07_TamanhosAuto(snfRegistros, glbTamanhoColunas) Then
        zzzPrepara = False
        Exit Function
      End If

      'Prepara a Formatação automaticamente se necessário.
      If Not zzzPrepara_08_Formatacao(objColunas) Then
        zzzPrepara = False
        Exit Function
      End If

      'Prepara a Pesquisa.
      If Not zzzPrepara_09_Pesquisa(glbSQL) Then
        zzzPrepara = False
        Exit Function
      End If

      'Prepara o Alinhamento.
      If Not zzzPrepara_10_Alinhamento() Then
        zzzPrepara = False
        Exit Function
      End If


      'Fecha o recordset, ele só é utilizado para fazer a pesquisa.
      If InStr(glbSQL, "@") > 0 Then
        ' In "@" mode the recordset holds no rows. It was opened only so steps 07 and 08 could
        ' read field names and types, and each search runs its own query.
        snfRegistros.Close()
      End If

      glfMenuCorrente = -1

      'Atualiza o grid.
      trgLista.Draw = True

      zzzPrepara = True

    Catch pobjErro As Exception
      If supTrataErro(Err, "") Then Stop
      zzzPrepara = False
    End Try

  End Function

  Private Function zzzPrepara_01_Campos(ByVal parColunas As clsContainer, ByVal parCampos As String) As Boolean

    Dim lfAchouAbreColchetes As Boolean
    Dim lfAtual As String
    Dim lfCalculado As Boolean
    Dim lfChar As String
    Dim lfContador As Short
    Dim lfI As Integer

    lfAtual = ""
    lfCalculado = False
    lfChar = ""
    lfContador = 0

    Try

      For lfI = 1 To Len6(parCampos)

        lfChar = Mid(parCampos, lfI, 1)

        lfAtual = lfAtual + lfChar

        'Verifica se está em um campo calculado.
        If lfChar = "{" Then
          lfCalculado = True
        ElseIf lfChar = "}" Then
          lfCalculado = False
        End If

        ' Inside "{...}" nothing ends a field, so spaces and brackets in an expression are kept.
        If Not lfCalculado Then

          'Verifica se abre colchetes.
          If lfChar = "[" Then
            lfAchouAbreColchetes = True
          End If

          'Verifica se um campo foi definido e identifica o retorno.
          If lfChar = "}" Or lfChar = "]" Or lfChar = " " And Trim(lfAtual) <> "" And Not lfAchouAbreColchetes _
          Or Len6(parCampos) = lfI Then

            'Soma um campo.
            lfContador = lfContador + 1

            'Remove espaço em branco.
            lfAtual = Trim(lfAtual)

            'Prepara campo da Pesquisa.
            Dim lfAddCampoPesquisa As Boolean
            ' "And" binds tighter than "Or" in the test above. A closing "}" or "]", or the last
            ' character, always ends a field. A space ends one only when the text so far is not
            ' blank and no "[" has been seen.
            lfAddCampoPesquisa = False

            Dim lfColunaPesquisa As Boolean
            lfColunaPesquisa = False

            Dim lfFormato As String
            lfFormato = ""

            ' The test covers the whole string. With no "@" anywhere, every field overwrites
            ' glfCampoPesquisa, so the last field becomes the search field.
            If InStr(parCampos, "@") = 0 Then

              'Não há campo de Pesquisa definido.
              glfCampoPesquisa = lfAtual
              glfColunaPesquisa = lfContador

            ElseIf Strings.Left(lfAtual, 1) = "@" Then

              'Campo de Pesquisa definido.
              lfColunaPesquisa = True
              ' "@@" marks a search field whose column is hidden, as set by COL_VISIVEL below.
              lfAddCampoPesquisa = (Strings.Left(lfAtual, 2) = "@@")
              ' Replace removes every "@" in the field, not only the prefix.
              lfAtual = Trim(Replace(lfAtual, "@", ""))
              glfCampoPesquisa = lfAtual
              glfColunaPesquisa = lfContador
            End If

            'Remove o colchetes se for campo calculado.
            If lfChar = "}" Then
              ' Drops the first and last characters: "{Preco*2}" becomes "Preco*2".
              lfAtual = Mid(lfAtual, 2, Len6(lfAtual) - 2)
            Else

              'Verifica se contem formatação.
              If InStr(lfAtual, ";") > 0 Then
                ' Brackets are removed first. The "Format" parameter is then read from the whole
                ' text, and only the part before the first ";" is kept as the field name.
                lfAtual = zzzRemoveColchetes(lfAtual)
                lfFormato = supRetornaParametro(lfAtual, "Format", "")
                lfAtual = Strings.Left(lfAtual, InStr(lfAtual, ";") - 1)
              End If

              'Adiciona o campo no Array se não for campo calculado.
              ReDim Preserve glfCamposOrderBy(lfContador)
              ' The array is indexed by field position, and index 0 is never filled. Positions of
              ' calculated fields stay empty. The name is stored before the table name is removed.
              glfCamposOrderBy(lfContador) = lfAtual

              'Retira o Prefixo e Sufixo da Tabela.
              lfAtual = zzzRemoveNomeTabela(lfAtual)

              ' Container fields are matched by their bare names in step 08, so brackets are
              ' removed here.
              If glfTipoConsulta = enuTipoConsulta.eContainer Then lfAtual = zzzRemoveColchetes(lfAtual)
            End If

            'Adiciona o campo calculado e os atributos.

            parColunas.Insert()
            parColunas.Fields(COL_CAMPO).AsString = Trim(lfAtual)
            parColunas.Fields(COL_CALCULADA).AsBoolean = (lfChar = "}")
            parColunas.Fields(COL_VISIVEL).AsBoolean = Not lfAddCampoPesquisa
            parColunas.Fields(COL_PESQUISA).AsBoolean = lfColunaPesquisa
            parColunas.Fields(COL_FORMATO).AsString = lfFormato

            'Zera o campo atual para montar o próximo.
            lfAtual = ""
            lfAchouAbreColchetes = False
          End If
        End If
      Next lfI

      glfCampoPesquisa = zzzRemoveNomeTabela(glfCampoPesquisa)

      zzzPrepara_01_Campos = True

    Catch pobjErro As Exception
      If supTrataErro(Err, "") Then Stop
      zzzPrepara_01_Campos = False
    End Try

  End Function

  ''' <summary>
  ''' Assigns titles to columns 1, 2, … in order. A title is taken only when it is followed by a
  ''' space or closed by "]". A title with spaces must be bracketed, as in "Código [Nome do cliente]
  ''' ".
  ''' </summary>
  Private Function zzzPrepara_02_Titulos(ByVal parColunas As clsContainer, ByVal parNomes As String) As Boolean

    Dim lfAchouAbreColchetes As Boolean
    Dim lfI As Integer
    Dim lfCampoAux As String
    Dim lfCharAux As String
    Dim lfQtdeColunas As Short

    lfCampoAux = ""
    lfCharAux = ""
    lfQtdeColunas = 0

    Try

      With trgLista

        'Torna o cabeçalho visível ou invisível.
        .HeaderVisible = (parColunas.Count > 0)

        If Not .HeaderVisible Then
          zzzPrepara_02_Titulos = True
          Exit Function
        End If

        'Preenche os nomes das colunas com o campo
        'da tabela, caso não esteja definido.

        For lfI = 1 To Len6(parNomes)

          lfCharAux = Mid(parNomes, lfI, 1)

          lfCampoAux = lfCampoAux & lfCharAux

          If lfCharAux = "[" Then
            lfAchouAbreColchetes = True
          End If

          If lfCharAux = "]" Or (lfCharAux = " " And Trim(lfCampoAux) <> "" And Not lfAchouAbreColchetes) Then

            lfCampoAux = Trim(lfCampoAux)

            'Verifica se contém os colchetes de separação.
            If Strings.Left(lfCampoAux, 1) = "[" Then
              lfCampoAux = Strings.Right(lfCampoAux, Len6(lfCampoAux) - 1)
            End If
            If Strings.Right(lfCampoAux, 1) = "]" Then
              lfCampoAux = Strings.Left(lfCampoAux, Len6(lfCampoAux) - 1)
            End If

            'Adiciona o título da Coluna.
            lfQtdeColunas = lfQtdeColunas + 1
            parColunas.Index = lfQtdeColunas

            parColunas.Fields(COL_TITULO).AsString = Trim(lfCampoAux)

            lfCampoAux = ""
            lfAchouAbreColchetes = False
          End If
        Next lfI
      End With

      zzzPrepara_02_Titulos = True

    Catch pobjErro As Exception
      If supTrataErro(Err, "") Then Stop
      zzzPrepara_02_Titulos = False
    End Try

  End Function

  Private Function zzzPrepara_03_Tamanhos(ByVal parColunas As clsContainer, ByVal parTamanhos As String) As Boolean

    Dim lfI As Integer
    Dim lfCampoAux As String
    Dim lfQtdeColunas As Short

    lfCampoAux = ""
    lfQtdeColunas = 0

    Try

      'Preenche o tamanho de cada coluna.
      parTamanhos = Trim(parTamanhos)

      If parTamanhos <> "" Then
        Do

          lfI = InStr(parTamanhos, " ")

          If lfI > 0 Then
            lfCampoAux = Strings.Left(parTamanhos, lfI - 1)
            parTamanhos = Trim(Mid(parTamanhos, lfI + 1))
          Else
            lfCampoAux = parTamanhos
          End If

          Dim lfTooltip As Boolean
          ' InStr returns the position of the "@". Any position above zero converts to True.
          lfTooltip = InStr(lfCampoAux, "@")

          If lfTooltip Then
            lfCampoAux = Replace(lfCampoAux, "@", "")
          End If

          'Adiciona o Tamanho da Coluna.
          lfQtdeColunas = lfQtdeColunas + 1
          parColunas.Index = lfQtdeColunas

          ' Text that is not a number fails the conversion. Step 03 then returns False and setup
          ' stops.
          parColunas.Fields(COL_LARGURA).AsInteger = zzzRemoveColchetes(lfCampoAux)
          parColunas.Fields(COL_TOOLTIP).AsBoolean = lfTooltip

        Loop While lfI > 0

      End If

      zzzPrepara_03_Tamanhos = True

    Catch pobjErro As Exception
      If supTrataErro(Err, "") Then Stop
      zzzPrepara_03_Tamanhos = False
    End Try

  End Function

  ''' <summary>
  ''' Each return field becomes a hidden column appended after the display columns.
  ''' </summary>
  Private Function zzzPrepara_04_Retorno(ByVal parColunas As clsContainer, ByVal parRetorno As String) As Boolean

    Dim lfAchouAbreColchetes As Boolean
    Dim lfI As Integer
    Dim lfCampoAux As String
    Dim lfCharAux As String

    lfCampoAux = ""
    lfCharAux = ""

    Try

      For lfI = 1 To Len6(parRetorno)

        lfCharAux = Mid(parRetorno, lfI, 1)

        lfCampoAux = lfCampoAux & lfCharAux

        If lfCharAux = "[" Then
          lfAchouAbreColchetes = True
        End If

        ' Unlike the titles, the last character also ends a field, so a final name needs no
        ' trailing space.
        If lfCharAux = "]" Or (lfCharAux = " " And Trim(lfCampoAux) <> "" And Not lfAchouAbreColchetes) Or Len6(parRetorno) = lfI Then

          'Cria uma nova linha no Container.
          parColunas.Insert()
          parColunas.Fields(COL_CAMPO).AsString = Trim(zzzRemoveColchetes(lfCampoAux))
          parColunas.Fields(COL_VISIVEL).AsBoolean = False

          'Define a primeira coluna de retorno para a gravação quando o
          'item for selecionado.
          glfColunaRetorno = parColunas.Count
          glfQuantidadeRetorno += 1

          lfCampoAux = ""
          lfAchouAbreColchetes = False
        End If
      Next lfI

      zzzPrepara_04_Retorno = True

    Catch pobjErro As Exception
      If supTrataErro(Err, "") Then Stop
      zzzPrepara_04_Retorno = False
    End Try

  End Function

  Private Function zzzPrepara_05_MontaGrid(ByVal parColunas As clsContainer) As Boolean

    Dim lfI As Short

    Try

      'Prepara o grid.
      trgLista.UserLayout = True
      ' A normal query fills rows from the recordset. XML and container queries use DataSource
      ' mode, where step 06 sets the row count.
      trgLista.DataMode = If(glfTipoConsulta = enuTipoConsulta.eNormal, PrilaLio.SUGridDataMode.AutoPopulate, PrilaLio.SUGridDataMode.DataSource)

      ' Redrawing stays off while columns are built. zzzPrepara turns it back on only after every
      ' step succeeds.
      trgLista.Draw = False
      trgLista.Columns = parColunas.Count

      For lfI = 1 To parColunas.Count
        parColunas.Index = lfI

        With trgLista

          'Define o tipo de coluna (calculada ou campo normal).
          If parColunas.Fields(COL_CALCULADA).AsBoolean Then
            .ColumnType(lfI) = PrilaLio.SUGridColumnType.SUGridCalculatedColumn
            .ColumnExpression(lfI) = parColunas.Fields(COL_CAMPO).AsString
          Else
            .ColumnField(lfI) = parColunas.Fields(COL_CAMPO).AsString
            .ColumnType(lfI) = PrilaLio.SUGridColumnType.SUGridTextColumn
          End If

          'Torna as colunas visíveis ou invisíveis.
          .ColumnVisible(lfI) = parColunas.Fields(COL_VISIVEL).AsBoolean

          'Torna as colunas de pesquisa em negrito.
          If parColunas.Fields(COL_PESQUISA).AsBoolean Then .ColumnHeaderFontStyle(lfI) = PrilaLio.SUGridFontStyle.SUGridFontStyleBold

          .ColumnName(lfI) = parColunas.Fields(COL_TITULO).AsString

          'Define o ToolTip para colunas com formato truncado.
          If parColunas.Fields(COL_TOOLTIP).AsBoolean Then
            .ColumnToolTipType(lfI) = PrilaLio.SUGridToolTipType.SUGridToolTipAlways
          End If

          'Atribui a largura de cada coluna, se houver definição.
          If parColunas.Fields(COL_LARGURA).AsInteger > 0 Then
            .ColumnWidth(lfI) = parColunas.Fields(COL_LARGURA).AsInteger
          End If

        End With
      Next lfI

      zzzPrepara_05_MontaGrid = True

    Catch pobjErro As Exception
      If supTrataErro(Err, "") Then Stop
      Return False
    End Try

  End Function

  ''' <summary>
  ''' glfDatabase is set only for normal queries. glfFechaDatabase becomes True only when a separate
  ''' database was opened here, rather than reusing the shared glbDataBaseODBC.
  ''' </summary>
  Private Function zzzPrepara_06_Conexao(ByVal parConnect As String, ByVal parSQL As String) As Boolean

    Try

      'Conecta o back-end.
      glfFechaDatabase = False

      If glfTipoConsulta = enuTipoConsulta.eNormal Then
        If parConnect = glbDataBaseODBC.Connect Then
          'Pega o banco de dados padrão, conexão única, com o proprietário dos acessos.

          glfDatabase = glbDataBaseODBC
        Else
          'Conecta em um banco de dados diferente do padrão.

          glfDatabase = glbWorkSpace.OpenDatabase(Nothing, DAOEnums.DriverPromptEnum.NoPrompt, False, parConnect)
          ' In DAO, a QueryTimeout of 0 means queries never time out.
          glfDatabase.QueryTimeout = 0

          glfFechaDatabase = True
        End If
      End If

      ' Only the first "@" is replaced, with LIKE "", so the query returns no rows but exposes the
      ' fields. Example: "SELECT * FROM Clientes WHERE Nome @" becomes "... WHERE Nome  LIKE """.
      ' Inserting TOP 1 assumes the query begins with exactly "SELECT ": "SELECT * FROM" becomes
      ' "SELECT TOP 1 * FROM".
      If InStr(parSQL, "@") = 0 Then
        'Pesquisa a consulta com todos os registros.

        If glfTipoConsulta = enuTipoConsulta.eNormal Then
          'Pega os registros da consulta.

          If Not supConsultaSQL(parSQL, 128, glfDatabase, snfRegistros) Then
            ' The raised error is handled by the Catch below, which returns False.
            Err.Raise(vbObjectError, , glbMensagemErroODBC)
          End If

          If parConnect <> "" Then
            'Todos os registros.

            glfSQL = parSQL
            trgLista.DataSource = snfRegistros
            trgLista.Draw = False
          Else
            'Somente registros selecionados.

            trgLista.Recordset = snfRegistros
          End If

          'Verifica se há dados para consultar.
          If snfRegistros.EOF Then
            ' A custom glbMensagemConsulta is shown once and then cleared, so the next empty
            ' result gets the default text unless it is set again.
            snfRegistros.Close()

            If glbMensagemConsulta = "" Then
              glbMensagemConsulta = "Não há dados a serem consultados."
            End If

            supSMsgBox(glbMensagemConsulta, 48)
            glbMensagemConsulta = ""

            glbErro = -1
            zzzPrepara_06_Conexao = False
            Exit Function
          End If

        ElseIf glfTipoConsulta = enuTipoConsulta.eXML Then

          'Ajusta a quantidade de registros para exibir.
          trgLista.Rows = glfRecordsetXml.Total

        ElseIf glfTipoConsulta = enuTipoConsulta.eContainer Then

          'Ajusta a quantidade de registros para exibir.
          trgLista.Rows = glfContainer.Count
        End If
      Else
        'Pesquisa a consulta com somente registros pedidos.

        'Define a consulta com LIKE '' para que não liste nenhum registro.
        glfSQL = _
          Strings.Left(parSQL, InStr(parSQL, "@") - 1) & _
          " LIKE """"" & _
          Strings.Right(parSQL, Len6(parSQL) - InStr(parSQL, "@"))

        'Coloca TOP 1 para que o ODBC tenha menos trabalho na busca.
        If parConnect <> "" Then glfSQL = Strings.Left(glfSQL, 7) & "TOP 1" & Mid(glfSQL, 7)

        'Consulta ODBC.
        If Not supConsultaSQL(glfSQL, 128, glfDatabase, snfRegistros) Then
          Err.Raise(vbObjectError, , glbMensagemErroODBC)
        End If
      End If

      zzzPrepara_06_Conexao = True

    Catch pobjErro As Exception
      If supTrataErro(Err, "") Then Stop
      Return False
    End Try

  End Function

  ''' <summary>
  ''' Runs only for normal queries with no widths given. The last two grid columns are never sized
  ''' here. Each width is the larger of a value chosen by field type and the title length plus one.
  ''' Example: a type 3 field titled "Código" gets max(6, 7) = 7.
  ''' </summary>
  Private Function zzzPrepara_07_TamanhosAuto(ByVal parRecordset As DAORecordset, ByVal parTamanhos As String) As Boolean

    Dim lfNomeCampoSQL As String
    Dim lfContadorColuna As Short
    Dim lfContadorCampo As Short
    Dim lfLargura As Integer
    Dim lfLarguraNome As Integer
    Dim lfNomeColuna As String

    Try

      lfNomeCampoSQL = ""

      If parTamanhos <> "" Or glfTipoConsulta <> enuTipoConsulta.eNormal Or trgLista.Columns = 2 Then
        Return True
      End If

      'Verifica a largura de cada coluna automaticamente.
      For lfContadorColuna = 1 To trgLista.Columns - 2

        If trgLista.ColumnType(lfContadorColuna) <> PrilaLio.SUGridColumnType.SUGridCalculatedColumn Then

          lfNomeCampoSQL = zzzRemoveColchetes(trgLista.ColumnField(lfContadorColuna))

          lfNomeColuna = trgLista.ColumnName(lfContadorColuna)

          'Verifica se o campo existe no banco de dados.
          For lfContadorCampo = 0 To parRecordset.Fields.Count - 1
            If StrComp(parRecordset.Fields(lfContadorCampo).Name, lfNomeCampoSQL, CompareMethod.Text) = 0 Then
              Exit For
            End If
          Next lfContadorCampo

          ' The search loop ran to the end without Exit For, so no recordset field has this name.
          ' A message is shown and the width is left unchanged.
          If lfContadorCampo = parRecordset.Fields.Count Then
            supSMsgBox("O campo " & lfNomeColuna & " não existe na definição da tabela.", 48)
          Else
            Select Case parRecordset.Fields(lfContadorCampo).Type
              Case 2
                lfLargura = 1
              Case 3
                lfLargura = 6
              Case 4
                lfLargura = 11
              Case 5
                lfLargura = 20
              Case 6
                lfLargura = 11
              Case 7
                lfLargura = 20
              Case 8
                lfLargura = 12
              Case 10
                ' For this type the width is the field's declared size.
                lfLargura = parRecordset.Fields(lfContadorCampo).Size
              Case 12
                lfLargura = 100
              Case Else
                lfLargura = 0
            End Select

            lfLarguraNome = Len6(lfNomeColuna) + 1

            If lfLargura < lfLarguraNome Then
              lfLargura = lfLarguraNome
            End If

            trgLista.ColumnWidth(lfContadorColuna) = lfLargura
          End If
        End If
      Next lfContadorColuna

      zzzPrepara_07_TamanhosAuto = True

    Catch pobjErro As Exception
      If supTrataErro(Err, "") Then Stop
      Return False
    End Try

  End Function

  ''' <summary>
  ''' An explicit format from the field list takes priority. Otherwise the mask follows the field
  ''' type: codes 5 and 20 (or container currency) get "#,##0.00", and code 8 (or container date)
  ''' gets "DD/MM/YYYY". XML queries get no automatic mask.
  ''' </summary>
  Private Function zzzPrepara_08_Formatacao(ByVal parColunas As clsContainer) As Boolean

    Dim lfNomeCampo As String

    Dim lfContadorColuna As Short
    Dim lfContadorCampo As Short
    Dim lfTipo As Short
    Dim lfNomeColuna As String

    Try

      lfNomeCampo = ""

      'Formata as colunas conforme o seu tipo.
      For lfContadorColuna = 1 To trgLista.Columns

        ' This works only because grid columns were created from the objColunas rows one for one
        ' in step 05.
        parColunas.Index = lfContadorColuna

        Dim lfFormato As String
        lfFormato = parColunas.Fields(COL_FORMATO).AsString

        If lfFormato <> "" Then
          trgLista.ColumnMask(lfContadorColuna) = lfFormato
        Else

          If trgLista.ColumnType(lfContadorColuna) <> PrilaLio.SUGridColumnType.SUGridCalculatedColumn Then

            lfNomeCampo = zzzRemoveColchetes(trgLista.ColumnField(lfContadorColuna))

            lfTipo = 0

            If glfTipoConsulta = enuTipoConsulta.eNormal Then

              'Verifica se o campo existe no banco de dados.
              For lfContadorCampo = 0 To snfRegistros.Fields.Count - 1
                If StrComp(snfRegistros.Fields(lfContadorCampo).Name, lfNomeCampo, CompareMethod.Text) = 0 Then
                  Exit For
                End If
              Next lfContadorCampo

              If lfContadorCampo = snfRegistros.Fields.Count Then
                lfTipo = 99
              Else
                Select Case snfRegistros.Fields(lfContadorCampo).Type
                  Case 5, 20
                    lfTipo = 1
                  Case 8
                    lfTipo = 2
                End Select
              End If
            ElseIf glfTipoConsulta = enuTipoConsulta.eContainer Then

              'Verifica se o campo existe no container.
              For lfContadorCampo = 1 To glfContainer.FieldCount
                If StrComp(glfContainer(lfContadorCampo).Name, lfNomeCampo, CompareMethod.Text) = 0 Then
                  Exit For
                End If
              Next lfContadorCampo

              ' Container fields are numbered from 1. A counter past FieldCount means the loop
              ' found no field with this name.
              If lfContadorCampo > glfContainer.FieldCount Then
                lfTipo = 99
              Else
                Select Case glfContainer(lfContadorCampo).DataType
                  Case enuContainerDataType.enuCurrency
                    lfTipo = 1
                  Case enuContainerDataType.enuDate
                    lfTipo = 2
                End Select
              End If
            End If

            Select Case lfTipo
              Case 1
                trgLista.ColumnMask(lfContadorColuna) = "#,##0.00"
              Case 2
                trgLista.ColumnMask(lfContadorColuna) = "DD/MM/YYYY"
              Case 99
                lfNomeColuna = trgLista.ColumnName(lfContadorColuna)
                supSMsgBox("O campo " & lfNomeColuna & " não existe na definição da tabela.", 48)
            End Select
          End If
        End If

        ' This check runs for every column, including those that received an explicit format
        ' above.
        If trgLista.ColumnMask(lfContadorColuna) = "&&&&&" Then
          If trgLista.ColumnToolTipType(lfContadorColuna) = PrilaLio.SUGridToolTipType.SUGridToolTipAlways Then
            trgLista.ColumnMask(lfContadorColuna) = ""
          End If
        End If

      Next lfContadorColuna

      zzzPrepara_08_Formatacao = True

    Catch pobjErro As Exception
      If supTrataErro(Err, "") Then Stop
      Return False
    End Try

  End Function
#End Region

#End Region

End Class
