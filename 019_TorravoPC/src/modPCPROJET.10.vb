' Connects the program to a second database through an ODBC data source built from settings in
' PCCETIL.INI, which sits in the application folder. It also reads one flag from ParametroSistema
' and applies two schema upgrade steps. Both connection functions read the database name, server,
' UID and PWD keys with GetPrivateProfileString, register a DSN with DBEngine6.RegisterDatabase
' and target glbDatabaseODBCAR, keeping the server name in glbNmServidorSQL_AR. The upgrade
' functions build each statement in the shared glbSQL and run it through supCreateRecordset
' according to glbPlataforma, returning False at the first failure. funAlteraBase5030400 adds and
' fills the inRetornoAR column that funVerificaRetornoAR reads into glbRetornoAR, so the upgrade
' must run before that read can work.
Imports LannoLia
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VisualBasic6_Support

Partial Module modPCPROJET

    ''' <summary>
    ''' Returns True only when the required INI keys are present and supAbreBancoDadosODBC succeeds.
    ''' A missing database or server name shows a warning and returns False. Any runtime error shows
    ''' the translated message and ends the whole process, so callers never get False from an
    ''' exception.
    ''' </summary>
    Public Function funConectaBancoARcetil() As Boolean

        Dim strINIArq As String = ""
        Dim strDataBaseAR As String = ""
        Dim intRetorno As Short
        Dim strPasta As String = ""
        Dim strSenha As String = ""
        Dim strUsuR As String = ""
        Dim strCNNDescricao As String = ""

        On Error GoTo TrataErro

        ' Starts as False so that every early Exit Function reports failure.
        funConectaBancoARcetil = False

        ' Adds a backslash only when the folder path lacks one, so a folder path already ending in
        ' \ does not get a doubled separator before the file name.
        strPasta = App6.Path & If(Right(App6.Path, 1) = "\", "", "\") & "PCCETIL.INI"

        ' carrega nome do banco de Acesso ou Oracle que o ARcetil utiliza
        strINIArq = Space(128)
        ' GetPrivateProfileString writes into the 128-character buffer and returns the number of
        ' characters copied, so Left with that count drops the padding. A missing key yields the
        ' empty default and a return of 0, which leaves strDataBaseAR empty.
        intRetorno = GetPrivateProfileString("DATABASE", "DataBaseAR", "", strINIArq, _
                                             128, strPasta)
        If intRetorno > 0 Then
            strDataBaseAR = Left(strINIArq, intRetorno)
        End If

        ' Trim makes a value made only of spaces count as missing too.
        If Trim(strDataBaseAR) = "" Then
            MsgBox6("ATENÇÃO: O nome do banco de dados do GARMETIX AR não foi informado " & _
                    "corretamente no arquivo de inicialização (PCCETIL.INI). " & Chr(10) & _
                    Chr(10) & "Comunique o Administrador do Sistema!", MsgBoxStyle.Exclamation, Nothing)
            Exit Function
        End If

        ' carrega Nome do Servidor de banco de dados (SQL Server ou Oracle) utilizado pelo PC (Código de Pessoas Físicas) através 
        ' da Integração com o sistema ARcetil
        glbNmServidorSQL_AR = ""
        ' A fresh 128-character buffer is assigned before each call so every read has the same
        ' room.
        strINIArq = Space(128)
        intRetorno = GetPrivateProfileString("DATABASE", "servidorAR", "", _
                     strINIArq, 128, strPasta)
        ' When the return is 0, Left yields an empty string, so the global stays empty and the
        ' check below stops the connection.
        If Left(strINIArq, intRetorno) <> "" Then
            glbNmServidorSQL_AR = Left(strINIArq, intRetorno)
        End If

        If Trim(glbNmServidorSQL_AR) = "" Then
            MsgBox6("ATENÇÃO: O nome do Servidor do banco de dados do GARMETIX AR não foi corretamente " & _
                    "informado no arquivo de inicialização PCCETIL.INI! " & Chr(10) & Chr(10) & _
                    "Comunique o Administrador do Sistema!", MsgBoxStyle.Exclamation, Nothing)
            Exit Function
        End If

        ' UID and PWD are not validated; if either key is absent, its empty value goes into the
        ' connect string as is.
        strSenha = ""
        strUsuR = ""

        ' carrega nome do UID para o Database
        strINIArq = Space(128)
        intRetorno = GetPrivateProfileString("ODBC", "UID", "", strINIArq, 128, strPasta)
        If intRetorno > 0 Then
            strUsuR = Left(strINIArq, intRetorno)
        End If

        ' carrega senha do usuário para o Database
        strINIArq = Space(128)
        intRetorno = GetPrivateProfileString("ODBC", "PWD", "", strINIArq, 128, strPasta)
        If intRetorno > 0 Then
            strSenha = Left(strINIArq, intRetorno)
        End If

        ' The DSN attributes are separated by carriage returns, as RegisterDatabase expects, and
        ' carry the server and database read above.
        strCNNDescricao = "Description=Integração PCcetil x ARcetil" & Chr(13)
        strCNNDescricao = strCNNDescricao & " Server=" & glbNmServidorSQL_AR & Chr(13)
        strCNNDescricao = strCNNDescricao & " Database=" & strDataBaseAR & Chr(13)


        ' Registers the PCARcetil data source for the SQL Server driver without showing a dialog,
        ' so the open below can refer to it by DSN name.
        DBEngine6.RegisterDatabase("PCARcetil", "SQL Server", True, strCNNDescricao)

        ' Example: with database X, UID u and PWD p the connect string is
        ' ODBC;DSN=PCARCETIL;DATABASE =X;PWD=p;UID=u; and a failed open returns False without
        ' ending the program.
        If Not supAbreBancoDadosODBC("ODBC;DSN=PCARCETIL;" & _
                                         "DATABASE =" & strDataBaseAR & ";" & _
                                         "PWD=" & strSenha & ";" & _
                                         "UID=" & strUsuR & ";", "ODBC32", glbDatabaseODBCAR) Then
            Exit Function
        End If


        funConectaBancoARcetil = True

        Exit Function
' Every unexpected error lands here; after the message the program is shut down, so no False
' return or cleanup follows.
TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), 16)
        ApplicationExit6()
        End
    End Function

    ''' <summary>
    ''' Older routine with the same INI keys. The stored password is passed through
    ''' supDescriptografaXOR together with the UID, and the driver and open call are chosen by
    ''' glbPlataforma.
    ''' </summary>
    Public Function funConectaBancoARcetilAntigo() As Boolean

        Dim strINIArq As String = Space(128)
        Dim strDataBaseAR As String = ""
        Dim intRetorno As Short
        Dim strPasta As String = ""
        Dim strCnn As String = ""
        Dim strSenha As String = ""
        Dim strUsuR As String = ""
        Dim strPwdR As String = ""
        Dim strCNNDescricao As String = ""
        Dim strDsErro1 As String = ""
        Dim lngErro As Integer

        On Error GoTo TrataErro

        funConectaBancoARcetilAntigo = False

        strPasta = App6.Path & If(Right(App6.Path, 1) = "\", "", "\") & "PCCETIL.INI"

        ' carrega nome do banco de Acesso ou Oracle que o ARcetil utiliza
        intRetorno = GetPrivateProfileString("DATABASE", "DataBaseAR", "", strINIArq, _
                                             128, strPasta)
        If intRetorno > 0 Then
            strDataBaseAR = Left(strINIArq, intRetorno)
        End If

        ' carrega Nome do Servidor de banco de dados (SQL Server ou Oracle) utilizado pelo PC (Código de Pessoas Físicas) através 
        ' da Integração com o sistema ARcetil
        glbNmServidorSQL_AR = ""
        strINIArq = Space(128)
        intRetorno = GetPrivateProfileString("DATABASE", "servidorAR", "", _
                     strINIArq, 128, strPasta)
        If Left(strINIArq, intRetorno) <> "" Then
            glbNmServidorSQL_AR = Left(strINIArq, intRetorno)
        End If

        ' The database name is checked only after the server name has been read. The server name
        ' is checked only after both credentials, so an INI missing both names still reports the
        ' database name first.
        If Trim(strDataBaseAR) = "" Then
            MsgBox6("ATENÇÃO: O nome do banco de dados do GARMETIX AR não foi informado " & _
                    "corretamente no arquivo de inicialização (PCCETIL.INI). " & Chr(10) & _
                    Chr(10) & "Comunique o Administrador do Sistema!", MsgBoxStyle.Exclamation, Nothing)
            Exit Function
        End If

        strSenha = ""
        strUsuR = ""
        strPwdR = ""

        ' carrega nome do UID para o Database observando a criptografia
        strINIArq = Space(128)
        intRetorno = GetPrivateProfileString("ODBC", "UID", "", strINIArq, 128, strPasta)
        If intRetorno > 0 Then
            strUsuR = Left(strINIArq, intRetorno)
        End If

        ' carrega senha do usuário para o Database
        strINIArq = Space(128)
        intRetorno = GetPrivateProfileString("ODBC", "PWD", "", strINIArq, 128, strPasta)
        If intRetorno > 0 Then
            strSenha = Left(strINIArq, intRetorno)
        End If
        ' The PWD text and the UID go to supDescriptografaXOR, and its result, not the raw INI
        ' text, is placed in the connect string.
        strPwdR = supDescriptografaXOR(Left(strSenha, intRetorno), strUsuR)

        If Trim(glbNmServidorSQL_AR) = "" Then
            MsgBox6("ATENÇÃO: O nome do Servidor do banco de dados do GARMETIX AR não foi corretamente " & _
                    "informado no arquivo de inicialização PCCETIL.INI! " & Chr(10) & Chr(10) & _
                    "Comunique o Administrador do Sistema!", MsgBoxStyle.Exclamation, Nothing)
            Exit Function
        End If

        ' Platform 2 registers the DSN against the SQL Server driver, while platform 3 uses the
        ' Oracle driver named in its branch.
        If glbPlataforma = 2 Then

            strCNNDescricao = "Description=Integração PCcetil x ARcetil" & Chr(13)
            strCNNDescricao = strCNNDescricao & " Server=" & glbNmServidorSQL_AR & Chr(13)
            strCNNDescricao = strCNNDescricao & " Database=" & strDataBaseAR & Chr(13)


            DBEngine6.RegisterDatabase("PCARcetil", "SQL Server", True, strCNNDescricao)

            strCnn = "ODBC;DSN=PCARCETIL;" & _
                     "DATABASE =" & strDataBaseAR & ";"

            strCnn = strCnn & "PWD=" & strPwdR & ";"
            strCnn = strCnn & "UID=" & strUsuR & ";"

            ' Errors are suppressed only around the open. The code then reads Err.Number and the
            ' DAO error collection itself and shows one combined message instead of jumping to
            ' TrataErro.
            On Error Resume Next

            ' dbDriverNoPrompt keeps the driver from showing a login dialog, so missing or wrong
            ' credentials surface as an error number instead.
            glbDatabaseODBCAR = glbWorkSpace.OpenDatabase("", DAOEnums.DriverPromptEnum.dbDriverNoPrompt, False, strCnn)

            lngErro = Err.Number

            ' Takes the first entry's description from DBEngine6.Errors to append as the driver's
            ' own message.
            If DBEngine6.Errors.Count > 1 Then
                strDsErro1 = Trim(DBEngine6.Errors(0).Description)
            End If

            ' A positive error number shows message M0089 with the translated error and returns
            ' False without ending the program.
            If lngErro > 0 Then
                supSMsgBox("M0089 - Não foi possível abrir o banco de dados através de uma conexão ODBC." & _
                            Chr(13) & Chr(13) & supRetornaErroTraduzido(lngErro, True) & _
                            If(strDsErro1 = "", "", Chr(13) & Chr(13) & _
                            "Mensagem original obtida do driver:" & Chr(13) & strDsErro1), 16)
                Exit Function
            End If

            ' Restores the normal handler, so later errors again end the program.
            On Error GoTo TrataErro

        ElseIf glbPlataforma = 3 Then

            ' The attribute order differs from the SQL Server branch, but the entries carry the
            ' same server, description and database.
            strCNNDescricao = "Server=" & glbNmServidorSQL_AR & Chr(13)
            strCNNDescricao = strCNNDescricao & "Description=Integração PCcetil x ARcetil" & Chr(13)
            strCNNDescricao += " Database=" & strDataBaseAR & Chr(13)

            DBEngine6.RegisterDatabase("PCARcetil", "Oracle em OraHome92", True, strCNNDescricao)

            ' This open has no local error trap, so a failure goes to TrataErro and ends the
            ' program rather than returning False.
            glbDatabaseODBCAR = DBEngine6.OpenDatabase("", False, False, _
                "ODBC;DSN=PCARCETIL;" & _
                "DATABASE=" & strDataBaseAR & ";" & _
                "UID=" & strDataBaseAR & ";" & _
                "PWD=" & strPwdR & ";")

        End If

        funConectaBancoARcetilAntigo = True

        Exit Function
TrataErro:
        supSMsgBox(supRetornaErroTraduzido(Err, True), 16)
        ApplicationExit6()
        End
    End Function

    ''' <summary>
    ''' Copies the inRetornoAR flag from the first ParametroSistema row into glbRetornoAR. Exactly S
    ''' gives True and any other value gives False. An empty table leaves the global unchanged while
    ''' the function still returns True.
    ''' </summary>
    Public Function funVerificaRetornoAR() As Boolean

        Dim dbAux As DAORecordset

        On Error GoTo TrataErro

        funVerificaRetornoAR = False

        ' A snapshot is enough because the row is only read. If the recordset cannot be created,
        ' the function returns False and glbRetornoAR is not touched.
        If Not supCreateRecordset("ParametroSistema", 0, glbDatabase, _
                               glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, _
                               dbAux) Then
            Exit Function
        End If

        ' Only the first row is examined; further rows do not affect the flag.
        If Not dbAux.EOF Then
            If dbAux("inRetornoAR").Value = "S" Then
                glbRetornoAR = True
            Else
                glbRetornoAR = False
            End If
        End If
        dbAux.Close()

        funVerificaRetornoAR = True

        Exit Function

TrataErro:
        ' Resets the mouse pointer before any message, so a busy cursor does not stay on during
        ' error handling.
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        ' supVerificaErro picks the outcome. A result of 1 retries the failing statement with
        ' Resume. A result of 2 closes the recordset if it was created, calls
        ' supLimpaForm(Nothing) and returns False. Any other result falls through and also returns
        ' False.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                If Not dbAux Is Nothing Then dbAux.Close()
                supLimpaForm(Nothing)
                Exit Function
        End Select

    End Function

    ''' <summary>
    ''' Adds the parameter row for report 11, creates two occurrence tables and adds the mandatory
    ''' inRetornoAR flag. Each statement runs on its own, and the first one that fails makes the
    ''' function return False without running the rest.
    ''' </summary>
    Public Function funAlteraBase5030400() As Boolean

        On Error GoTo TrataErro

        funAlteraBase5030400 = False

        ' Inicialização de parâmetros para relatório de Agenda de Compromissos

        glbSQL = "INSERT INTO ParametrosRelatorio ("
        glbSQL = glbSQL & "cdRelatorio, "
        glbSQL = glbSQL & "nmRelatorio, "
        glbSQL = glbSQL & "tmLinha, "
        glbSQL = glbSQL & "nrLinhasPagina, "
        glbSQL = glbSQL & "nrColunas, "
        glbSQL = glbSQL & "inImpressaoGrade, "
        glbSQL = glbSQL & "inUsaTrueGrid, "
        glbSQL = glbSQL & "dsTituloPrincipal, "
        glbSQL = glbSQL & "nmFonteTitulo, "
        glbSQL = glbSQL & "tmFonteTitulo, "
        glbSQL = glbSQL & "inAlinhamentoTitulo, "
        glbSQL = glbSQL & "nrLinhasAposTitulo, "
        glbSQL = glbSQL & "dsCabecalho1, "
        glbSQL = glbSQL & "nmFonteCabecalho1, "
        glbSQL = glbSQL & "tmFonteCabecalho1, "
        glbSQL = glbSQL & "inAlinhamentoCabecalho1, "
        glbSQL = glbSQL & "nrLinhasAposCabecalho1, "
        glbSQL = glbSQL & "dsCabecalho2, "
        glbSQL = glbSQL & "nmFonteCabecalho2, "
        glbSQL = glbSQL & "tmFonteCabecalho2, "
        glbSQL = glbSQL & "inAlinhamentoCabecalho2, "
        glbSQL = glbSQL & "nrLinhasAposCabecalho2, "
        glbSQL = glbSQL & "nmFonteDados, "
        glbSQL = glbSQL & "tmFonteDados, "
        glbSQL = glbSQL & "inSaidaPadrao, "
        glbSQL = glbSQL & "dsNomeArquivo, "
        glbSQL = glbSQL & "inAcentuacao, "
        glbSQL = glbSQL & "inVisualizacao, "
        glbSQL = glbSQL & "inSaidaCriptografada, "
        glbSQL = glbSQL & "inImprimeRodape, "
        ' The column list closes here, and the values below must keep the same order and count as
        ' these 31 columns.
        glbSQL = glbSQL & "DSTEXTOFINAL)"
        glbSQL = glbSQL & "VALUES ("
        ' Numbers joined with & become their text, and doubled quotes inside the literals emit
        ' double-quoted SQL strings. The values therefore begin 11, "Agenda de Compromissos", 0,
        ' 0, 0, "N", "N".
        glbSQL = glbSQL & 11                            ' Cód.
        glbSQL = glbSQL & ", ""Agenda de Compromissos"""   ' Nm 
        glbSQL = glbSQL & ", " & 0                         ' Tm Linha
        glbSQL = glbSQL & ", " & 0                         ' Nr Linhas por Página
        glbSQL = glbSQL & ", " & 0                         ' Nr Colunas
        glbSQL = glbSQL & ", ""N"""                         ' In Grade
        glbSQL = glbSQL & ", ""N"""                         ' In True Grid
        glbSQL = glbSQL & ", ""Agenda de Compromissos"""   ' Ds Título Principal
        glbSQL = glbSQL & ", ""Courier New"""              ' Nm Fonte Título
        glbSQL = glbSQL & ", " & 8                         ' Tm Fonte Título
        glbSQL = glbSQL & ", " & 0                         ' In Alinhamento Título
        glbSQL = glbSQL & ", " & 0                         ' Nr Linhas Após Título
        ' The header text and header font columns receive a string of one space. The accent,
        ' preview and final text columns further down receive an empty quoted string instead.
        glbSQL = glbSQL & ", "" """                         ' Ds Cabeçalho1
        glbSQL = glbSQL & ", "" """                         ' Nm Fonte Cabeçalho1
        glbSQL = glbSQL & ", " & 0                         ' Tm Fonte Cabeçalho1
        glbSQL = glbSQL & ", " & 0                         ' In Alinhamento Cabeçalho1
        glbSQL = glbSQL & ", " & 0                         ' Nr Linhas Após Cabeçalho1
        glbSQL = glbSQL & ", "" """                         ' Ds Cabeçalho2
        glbSQL = glbSQL & ", "" """                         ' Nm Fonte Cabeçalho2
        glbSQL = glbSQL & ", " & 0                         ' Tm Fonte Cabeçalho2
        glbSQL = glbSQL & ", " & 0                         ' In Alinhamento Cabeçalho2
        glbSQL = glbSQL & ", " & 0                         ' Nr Linhas Após Cabeçalho2
        glbSQL = glbSQL & ", ""Courier New"""              ' Nm Fonte Dados
        glbSQL = glbSQL & ", " & 8                         ' Tm Fonte Dados
        glbSQL = glbSQL & ", " & 2                         ' In Saída Padrão
        glbSQL = glbSQL & ", ""Rel0011.xls"""              ' Ds Nome Arquivo
        glbSQL = glbSQL & ", """""                         ' In Acentuação
        glbSQL = glbSQL & ", """""                         ' In Visualização
        glbSQL = glbSQL & ", " & 0                         ' In Saída Criptografada
        ' The sign is kept, so the statement contains , -1 for the footer flag.
        glbSQL = glbSQL & ", " & -1                        ' In imprime rodapé
        glbSQL = glbSQL & ", """""                         ' Ds Texto final
        glbSQL = glbSQL & ")"

        '** Chamado CR0233 **
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, _
                              TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If

        ' Criação da tabela de ocorrências de certidão
        glbSQL = "CREATE TABLE OcorrenciaCertidao( "
        ' The primary key spans dtInclusao, dtAnoCertidao and nrCertidao, so a second row with the
        ' same three values is rejected by the database.
        glbSQL = glbSQL & " dtInclusao DATE NOT NULL, "
        glbSQL = glbSQL & " dtAnoCertidao SMALLINT NOT NULL, "
        glbSQL = glbSQL & " nrCertidao INTEGER NOT NULL, "
        glbSQL = glbSQL & " anDistribuicao SMALLINT NULL, "
        glbSQL = glbSQL & " cdProcesso INTEGER NULL, "
        glbSQL = glbSQL & " dtOcorrencia DATE NULL, "
        glbSQL = glbSQL & " nrDistribuicao VARCHAR(25) NULL, "
        glbSQL = glbSQL & " nrOAB VARCHAR(20) NULL, "
        glbSQL = glbSQL & " cdOcorrencia SMALLINT NOT NULL, "
        glbSQL = glbSQL & " dsOcorrencia VARCHAR(200) NOT NULL, "
        glbSQL = glbSQL & " inMovimento VARCHAR(1) NOT NULL, "
        glbSQL = glbSQL & " Constraint I_OcorrenciaCertidao_PK "
        glbSQL = glbSQL & " PRIMARY KEY (dtInclusao, dtAnoCertidao, nrCertidao) "
        glbSQL = glbSQL & " )"

        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, _
                              TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If

        ' Criação da tabela de atualização de ocorrências de certidão
        glbSQL = "CREATE TABLE OcorrenciaCertidaoAtualizacao( "
        ' nrArquivo alone is the key, so each file number can be stored once; dtAtualizacaoAR is
        ' the only optional column.
        glbSQL = glbSQL & " nrArquivo SMALLINT NOT NULL, "
        glbSQL = glbSQL & " dtGeracao DATE NOT NULL, "
        glbSQL = glbSQL & " qtOcorrencias INTEGER NOT NULL, "
        glbSQL = glbSQL & " dtAtualizacaoAR DATE NULL, "
        glbSQL = glbSQL & " Constraint I_OcorrCertAtualizacao_PK "
        glbSQL = glbSQL & " PRIMARY KEY (nrArquivo) "
        glbSQL = glbSQL & " )"

        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, _
                              TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If


        'CR 191
        glbSQL = "ALTER TABLE ParametroSistema ADD inRetornoAR CHAR(1) NULL"

        ' The column is added as nullable first because existing ParametroSistema rows would have
        ' no value for it. The UPDATE below fills them with S, and only then is NOT NULL applied.
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, _
                              TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If

        glbSQL = "UPDATE ParametroSistema SET inRetornoAR = ""S"""

        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, _
                              TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If

        ' Platform 3, whose DSN uses the Oracle driver, takes the MODIFY form. Other platforms use
        ' ALTER COLUMN with the full type, so the constraint change needs one statement per
        ' dialect.
        If glbPlataforma = 3 Then
            glbSQL = "ALTER TABLE ParametroSistema MODIFY inRetornoAR NOT NULL"
        Else
            glbSQL = "ALTER TABLE ParametroSistema ALTER COLUMN inRetornoAR CHAR(1) NOT NULL"
        End If

        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, _
                              TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If


        funAlteraBase5030400 = True
        Exit Function

TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Nothing)
                Exit Function
        End Select
    End Function

    ''' <summary>
    ''' Adds a nullable digit column to Cadastro and an inDigitoCadastro flag set to N in
    ''' ParametroSistema. It then inserts ten field-format rows into FD_FormataCampoQuery, returning
    ''' False at the first statement that fails.
    ''' </summary>
    Public Function funAlteraBase5030500() As Boolean

        Dim intI As Short
        Dim intCdFormulario As Short
        Dim intNrCampo As Short
        Dim strNmCampo As String = ""
        Dim strDsCampo As String = ""
        Dim intTpCampo As Short

        On Error GoTo TrataErro

        funAlteraBase5030500 = False

        ' criação do campo nrDigitoCadastro na tabela Cadastro
        glbSQL = "ALTER TABLE Cadastro ADD nrDigitoCadastro smallint NULL"

        ' nrDigitoCadastro gets no fill, so existing Cadastro rows keep NULL there.
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, _
                              TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If

        ' criação do campo inDigitoCadastro na tabela ParametroSistema
        glbSQL = "ALTER TABLE ParametroSistema ADD inDigitoCadastro char(1) NULL"

        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, _
                              TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If

        ' Every existing ParametroSistema row receives N for the new flag.
        glbSQL = "UPDATE ParametroSistema SET inDigitoCadastro = ""N"""

        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, _
                              TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If

        ' Each pass sets one row's values in the Select Case and inserts it, giving ten rows.
        ' Cases 7 to 10 add nrOAB and sgUF twice, once for form 10 and once for form 11, with
        ' different field numbers.
        For intI = 1 To 10

            Select Case intI
                Case 1
                    intCdFormulario = 1 ' Cadastro de Objeto
                    intNrCampo = 14

                    strNmCampo = "cdArea"
                    strDsCampo = "Área - Código"
                    intTpCampo = 3 ' MAIÚSCULO

                Case 2
                    intCdFormulario = 1 ' Cadastro de Objeto
                    intNrCampo = 15

                    strNmCampo = "dsArea"
                    strDsCampo = "Área - Descrição"
                    intTpCampo = 10 ' MAIÚSCULO E MINÚSCULO

                Case 3
                    intCdFormulario = 1 ' Cadastro de Objeto
                    intNrCampo = 16

                    strNmCampo = "cdTipoAcao"
                    strDsCampo = "Tipo de Ação - Código"
                    intTpCampo = 3 ' MAIÚSCULO

                Case 4
                    intCdFormulario = 1 ' Cadastro de Objeto
                    intNrCampo = 17

                    strNmCampo = "dsTipoAcao"
                    strDsCampo = "Tipo de Ação - Descrição"
                    intTpCampo = 10 ' MAIÚSCULO E MINÚSCULO

                Case 5
                    intCdFormulario = 1 ' Cadastro de Objeto
                    intNrCampo = 18

                    strNmCampo = "cdAssunto"
                    strDsCampo = "Assunto - Código"
                    intTpCampo = 3 ' MAIÚSCULO

                Case 6
                    intCdFormulario = 1 ' Cadastro de Objeto
                    intNrCampo = 19

                    strNmCampo = "dsAssunto"
                    strDsCampo = "Assunto - Descrição"
                    intTpCampo = 10 ' MAIÚSCULO E MINÚSCULO

                Case 7
                    intCdFormulario = 10 ' Cadastro Geral
                    intNrCampo = 7

                    strNmCampo = "nrOAB"
                    strDsCampo = "Número da OAB"
                    intTpCampo = 10 ' MAIÚSCULO E MINÚSCULO

                Case 8
                    intCdFormulario = 10 ' Cadastro Geral
                    intNrCampo = 8

                    strNmCampo = "sgUF"
                    strDsCampo = "Sigla da UF da OAB"
                    intTpCampo = 10 ' MAIÚSCULO E MINÚSCULO

                Case 9
                    intCdFormulario = 11 ' Cadastro - Dados Cadastrais
                    intNrCampo = 26

                    strNmCampo = "nrOAB"
                    strDsCampo = "Número da OAB"
                    intTpCampo = 10 ' MAIÚSCULO E MINÚSCULO

                Case 10
                    intCdFormulario = 11 ' Cadastro - Dados Cadastrais
                    intNrCampo = 27

                    strNmCampo = "sgUF"
                    strDsCampo = "Sigla da UF da OAB"
                    intTpCampo = 10 ' MAIÚSCULO E MINÚSCULO

            End Select

            ' Example: for intI = 7 the statement ends VALUES (10, 7, "nrOAB", "Número da OAB",
            ' 10). intCdFormulario fills nrQuery and intTpCampo fills tpCampo.
            glbSQL = "INSERT INTO FD_FormataCampoQuery (nrQuery, nrCampo, nmCampo, dsCampoUsuario, "
            glbSQL = glbSQL & "tpCampo) "
            glbSQL = glbSQL & " VALUES ("
            glbSQL = glbSQL & CStr(intCdFormulario)
            glbSQL = glbSQL & ", " & CStr(intNrCampo)
            glbSQL = glbSQL & ", """ & strNmCampo & """"
            glbSQL = glbSQL & ", """ & strDsCampo & """"
            glbSQL = glbSQL & ", " & CStr(intTpCampo)
            glbSQL = glbSQL & ")"

            ' A failed insert stops the loop and returns False; rows inserted in earlier passes
            ' are not removed here.
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, _
                TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                Exit Function
            End If

        Next intI

        funAlteraBase5030500 = True

        Exit Function

' Same handling as the other upgrade step: 1 retries the failing statement, and 2 calls
' supLimpaForm(Nothing) and returns False.
TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Nothing)
                Exit Function
        End Select
    End Function

End Module
