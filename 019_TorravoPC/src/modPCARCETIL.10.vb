' Processes the records of a tax-enforcement text file for a certidão import. A dispatcher checks
' each line's leading record-type digit and fixed length, loads the line into the matching
' module-level structure and passes it to a per-type handler. A duplicate check writes to the log
' every Pessoa that shares the executado's CPF/CNPJ, a writer inserts an occurrence row into
' OcorrenciaCertidao, and a locker takes an exclusive table lock on SQL Server or Oracle. The
' dispatcher relies on the caller passing the same five flag variables for every line, so the
' order Executado, Certidão, Cadastro, Débito, Tributo is enforced across calls. Log lines use
' fixed columns: a 32-character certidão key, a message padded to 60 characters, then the status
' text.
Imports System.Globalization
Imports VBLibrary
Imports LannoLia

Partial Module modPCARCETIL

    ''' <summary>
    ''' Processes the single line held in locLinha. Returns True when the line was accepted or needs
    ''' no work, and False otherwise. The five ByRef flags persist between calls: a record is
    ''' accepted only when its parent's flag is nonzero, and each record type clears its own flag
    ''' before it is validated.
    ''' </summary>
    Private Function subTrataBlocoCertidao_TrataRegistros(ByRef parExecutadoOk As Short, ByRef parCertidaoOk As Short, ByRef parCadastroOk As Short, ByRef parDebitoOk As Short, ByRef parTributoOk As Short) As Boolean

        subTrataBlocoCertidao_TrataRegistros = False

        'Faz o tratamento da linha do arquivo texto de acordo com o tipo de registro

        Select Case Left(locLinha, 1)

            Case "1"    'Registro tipo A da Execução Fiscal (Executados)

                ' A new executado starts a fresh block, so all flags are cleared first. If this
                ' line is rejected, no record of types 2 to 5 is accepted until another valid
                ' type-1 line arrives.
                parExecutadoOk = 0
                parCertidaoOk = 0
                parCadastroOk = 0
                parDebitoOk = 0
                parTributoOk = 0

                ' Executado records must be exactly 728 characters. The log key is the certidão
                ' number and year read from this same line through the certidão layout, padded to
                ' 32 characters; for example "123/45" gets 26 trailing spaces.
                If VB6Methods.Len6(locLinha) <> 728 Then
                    'Limpando estrutura de uso geral
                    LimpaEstrutura(locRegCertidao)

                    'Preenchendo as variáveis com as posições do arquivo
                    PreencheEstrutura(locRegCertidao, locLinha)

                    'Estrutura de controle do log
                    locLOGCertidao = locRegCertidao.nrCertidao.Value & "/" & locRegCertidao.dtAnoCertidao.Value & Space(32 - VB6Methods.Len6(locRegCertidao.nrCertidao.Value & "/" & locRegCertidao.dtAnoCertidao.Value))

                    ' The message is padded to 60 columns, so the status text starts at column 93
                    ' of the log line (32 + 60 + 1).
                    locDescOcorrencia = locLOGCertidao & "O tamanho do registro de Executado é inválido!" & Space(60 - VB6Methods.Len6("O tamanho do registro de Executado é inválido!")) & "Certidão não importada!"
                    VB6FileMethods.FilePrintLine6(locNumArqLog, locDescOcorrencia)

                    Exit Function
                End If

                '------------------------------------------------------------------------
                'Limpando estrutura de uso geral
                LimpaEstrutura(locRegExecutado)

                'Preenchendo as variáveis com as posições do arquivo
                PreencheEstrutura(locRegExecutado, locLinha)

                If funTrataRegExecutado() = False Then
                    Exit Function
                End If

                ' Set only after the handler succeeds; type-2 lines test this flag.
                parExecutadoOk = 1
                '------------------------------------------------------------------------

            Case "2"    'Registro tipo C da Execução Fiscal (Certidões )

                parCertidaoOk = 0

                ' Certidão lines are accepted only after an accepted executado (flag 1 or 2).
                ' Otherwise the function returns False without writing anything to the log.
                If parExecutadoOk <> 0 Then

                    ' Certidão records must be 22 characters. Unlike the type-1 message, the key
                    ' column of this log line is left blank.
                    If VB6Methods.Len6(locLinha) <> 22 Then

                        locDescOcorrencia = Space(32) & "O tamanho do registro de Certidão é inválido" & Space(60 - VB6Methods.Len6("O tamanho do registro de Certidão é inválido")) & "Certidão não importada!"
                        VB6FileMethods.FilePrintLine6(locNumArqLog, locDescOcorrencia)

                        Exit Function
                    End If

                    '------------------------------------------------------------------------
                    'Limpando estrutura de uso geral
                    LimpaEstrutura(locRegCertidao)

                    'Preenchendo as variáveis com as posições do arquivo
                    PreencheEstrutura(locRegCertidao, locLinha)

                    If funTrataRegCertidao() = False Then
                        Exit Function
                    End If

                    ' The parent moves to 2 and the child to 1, recording how far the block got.
                    ' Every check only tests for nonzero, so both 1 and 2 let the next level
                    ' through.
                    parExecutadoOk = 2
                    parCertidaoOk = 1
                    '------------------------------------------------------------------------

                Else
                    Exit Function
                End If

            Case "3"    'Registro tipo B da Execução Fiscal (Cadastro de Divida - Inscrição)

                ' Clearing the débito and tributo flags here means a rejected cadastro also blocks
                ' the débito and tributo lines that follow it.
                parCadastroOk = 0
                parDebitoOk = 0
                parTributoOk = 0

                If parCertidaoOk <> 0 Then

                    If VB6Methods.Len6(locLinha) <> 341 Then

                        locDescOcorrencia = Space(32) & "O tamanho do registro de Cadastro é inválido" & Space(60 - VB6Methods.Len6("O tamanho do registro de Cadastro é inválido")) & "Certidão não importada!"
                        VB6FileMethods.FilePrintLine6(locNumArqLog, locDescOcorrencia)

                        Exit Function
                    End If

                    '------------------------------------------------------------------------
                    'Limpando estrutura de uso geral
                    LimpaEstrutura(locRegCadastro)

                    'Preenchendo as variáveis com as posições do arquivo
                    PreencheEstrutura(locRegCadastro, locLinha)

                    If funTrataRegCadastro() = False Then
                        Exit Function
                    End If

                    parCertidaoOk = 2
                    parCadastroOk = 1
                    '------------------------------------------------------------------------

                Else
                    Exit Function
                End If

            Case "4"    'Registro tipo D da Execução Fiscal (Assunto / Principal)

                ' Several débito lines may follow one cadastro, because parCadastroOk stays
                ' nonzero (2) after the first one is accepted.
                parDebitoOk = 0
                parTributoOk = 0

                If parCadastroOk <> 0 Then

                    If VB6Methods.Len6(locLinha) <> 88 Then

                        locDescOcorrencia = Space(32) & "O tamanho do registro de Débito é inválido" & Space(60 - VB6Methods.Len6("O tamanho do registro de Débito é inválido")) & "Certidão não importada!"
                        VB6FileMethods.FilePrintLine6(locNumArqLog, locDescOcorrencia)

                        Exit Function
                    End If

                    '------------------------------------------------------------------------
                    'Limpando estrutura de uso geral
                    LimpaEstrutura(locRegDebito)

                    'Preenchendo as variáveis com as posições do arquivo
                    PreencheEstrutura(locRegDebito, locLinha)

                    If funTrataRegDebito() = False Then
                        Exit Function
                    End If

                    parCadastroOk = 2
                    parDebitoOk = 1
                Else
                    Exit Function
                End If

            Case "5"    'Registro tipo E da Execução Fiscal (Tributos)

                ' Several tributo lines may follow one débito, because only parTributoOk is
                ' cleared and parDebitoOk stays 2 after each success.
                parTributoOk = 0

                If parDebitoOk <> 0 Then

                    If VB6Methods.Len6(locLinha) <> 95 Then

                        locDescOcorrencia = Space(32) & "O tamanho do registro de Tributo é inválido" & Space(60 - VB6Methods.Len6("O tamanho do registro de Tributo é inválido")) & "Certidão não importada!"
                        VB6FileMethods.FilePrintLine6(locNumArqLog, locDescOcorrencia)

                        Exit Function
                    End If

                    '------------------------------------------------------------------------
                    'Limpando estrutura de uso geral
                    LimpaEstrutura(locRegTributoDebito)

                    'Preenchendo as variáveis com as posições do arquivo
                    PreencheEstrutura(locRegTributoDebito, locLinha)

                    If funTrataRegTributoDebito() = False Then
                        Exit Function
                    End If

                    parDebitoOk = 2
                    parTributoOk = 2
                Else
                    Exit Function
                End If

            ' Types 6 and 7 reach the True result without touching the flags or the log.
            Case "6"    'Valor Principal - Nada deve ser feito

            Case "7"    'Valor Principal - Nada deve ser feito

            Case Else   'Tipo de registro desconhecido

                ' Unknown types are logged and recorded as occurrence code 1. The function returns
                ' False whether or not that insert succeeds.
                locDescOcorrencia = Space(32) & "Tipo de Registro desconhecido" & Space(60 - VB6Methods.Len6("Tipo de Registro desconhecido")) & "Certidão não importada!"
                VB6FileMethods.FilePrintLine6(locNumArqLog, locDescOcorrencia)

                ' Zero distribution year and process code and the empty strings are written as
                ' Null, while certidão year and number are written as 0.
                If funGravaOcorrenciaCertidao(funRetornaDataHoraServidor(), 0, 0, 0, 0, "", "", "", 1, locDescOcorrencia, "M", glbDataBaseODBC_xxJALBENIA) = False Then
                    Exit Function
                End If

                Exit Function

        End Select

        subTrataBlocoCertidao_TrataRegistros = True

    End Function

    'Foi necessário transformar esta função em sub para esperar que os processos de gravação
    'tinham sido concluídos, pois a rotina chamadora funGercao_Arquivo_JALBENIA limpa o arquivo
    'temporário (asstmp) após finalizar a importação.
    Private Sub subVerificaCPFDuplicados(ByVal parStrStatusCertidao As String)

        'Verifica se existe pessoa duplicada com estar inclusão
        Dim vtCPFDuplicado As DAORecordset
        Dim vtCodCertidao As String
        Dim vtNrCnpjCpf As Decimal

        ' These styles permit only surrounding whitespace (no sign, decimal point or separators),
        ' so the number appended to the SQL is a bare run of digits. A blank or non-numeric
        ' CPF/CNPJ skips the check without any log entry.
        If Not Decimal.TryParse(CStr(locRegExecutado.nrCnpjCpf.Value), NumberStyles.AllowLeadingWhite Or NumberStyles.AllowTrailingWhite, CultureInfo.InvariantCulture, vtNrCnpjCpf) Then
            Exit Sub
        End If

        glbSQL = ""
        glbSQL = "Select cdPessoa, nmPessoa, inNaturezaJuridica, "
        ' dbo.FUNFORMATACPFCNPJ is called with 2 for natural persons (F) and 1 otherwise; COALESCE
        ' turns a Null result into an empty string.
        glbSQL = glbSQL & " COALESCE((CASE WHEN Pessoa.InNaturezaJuridica = 'F' THEN dbo.FUNFORMATACPFCNPJ(nrCNPJCPF, 2)"
        glbSQL = glbSQL & " ELSE dbo.FUNFORMATACPFCNPJ(nrCNPJCPF, 1) END), '') AS nrCnpjCpfFormatado"
        glbSQL = glbSQL & " FROM Pessoa WHERE nrCNPJCPF = " & vtNrCnpjCpf.ToString(CultureInfo.InvariantCulture)

        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, vtCPFDuplicado) Then

            If Not vtCPFDuplicado.EOF Then

                'Verifica se existe um contribuinte de CPF ou CNPJ
                vtCPFDuplicado.MoveNext()

                ' Stepping forward once and testing EOF detects a second matching row. A single
                ' match is not a duplicate, and nothing is logged for it.
                If Not vtCPFDuplicado.EOF Then      'Contribuinte duplicado

                    ' Moves back to the first row so that its nature and formatted number head the
                    ' report.
                    vtCPFDuplicado.MovePrevious()

                    'Formatação do CPF duplicado
                    If vtCPFDuplicado("inNaturezaJuridica").Value = "F" Then
                        locDescOcorrencia = "CPF Duplicado: " & vtCPFDuplicado("nrCnpjCpfFormatado").Value
                    Else
                        locDescOcorrencia = "CNPJ Duplicado: " & vtCPFDuplicado("nrCnpjCpfFormatado").Value
                    End If
                    ' The header line is the 32-column certidão key, the message padded to 60
                    ' characters, then the status passed in by the caller.
                    locDescOcorrencia = locDescOcorrencia & Space(60 - VB6Methods.Len6(locDescOcorrencia)) & parStrStatusCertidao
                    vtCodCertidao = locRegCertidao.nrCertidao.Value & "/" & locRegCertidao.dtAnoCertidao.Value & Space(32 - VB6Methods.Len6(locRegCertidao.nrCertidao.Value & "/" & locRegCertidao.dtAnoCertidao.Value))
                    VB6FileMethods.FilePrintLine6(locNumArqLog, vtCodCertidao & locDescOcorrencia)

                    locDescOcorrencia = Space(32) & "Pessoa(s): " & vtCPFDuplicado("nmPessoa").Value
                    VB6FileMethods.FilePrintLine6(locNumArqLog, locDescOcorrencia)

                    'Deve imprimir todas as pessoas que possuem o mesmo CPF ou CNPJ
                    vtCPFDuplicado.MoveNext()
                    Do While Not vtCPFDuplicado.EOF

                        ' An indent of 43 is 32 plus the 11 characters of "Pessoa(s): ", so every
                        ' further name lines up under the first.
                        locDescOcorrencia = Space(43) & vtCPFDuplicado("nmPessoa").Value
                        VB6FileMethods.FilePrintLine6(locNumArqLog, locDescOcorrencia)

                        vtCPFDuplicado.MoveNext()
                    Loop

                End If

            End If

            ' The recordset is closed only when it was created.
            vtCPFDuplicado.Close()

        End If

    End Sub

    ''' <summary>
    ''' Inserts one row into OcorrenciaCertidao. Returns True on success, or when glbRetornoAR is
    ''' False, in which case nothing is written.
    ''' </summary>
    Public Function funGravaOcorrenciaCertidao(ByVal PARdtInclusao As Date, _
                                               ByVal PARdtAnoCertidao As Short, _
                                               ByVal ParNrCertidao As Integer, _
                                               ByVal PARanDistribuicao As Short, _
                                               ByVal parcdProcesso As Integer, _
                                               ByVal PARdtOcorrencia As String, _
                                               ByVal PARnrDistribuicao As String, _
                                               ByVal PARnrOAB As String, _
                                               ByVal PARcdOcorrencia As Short, _
                                               ByVal PARdsOcorrencia As String, _
                                               ByVal PARinMovimento As String, _
                                               ByVal parDatabaseODBC As DAODatabase) As Boolean

        'Envia a ocorrência na tabela de Acompanhamento para Auxílio ao
        'Retorno do antigo PCArca.
        On Error GoTo errotrata

        ' Overwrites the module-wide connection with the one passed in, so the insert below, and
        ' any later code using glbDataBaseODBC_xxJALBENIA, runs against it.
        glbDataBaseODBC_xxJALBENIA = parDatabaseODBC

        funGravaOcorrenciaCertidao = False

        If glbRetornoAR = False Then
            funGravaOcorrenciaCertidao = True
            Exit Function
        End If

        glbSQL = "INSERT INTO OcorrenciaCertidao ("
        glbSQL = glbSQL & "dtInclusao, "
        glbSQL = glbSQL & "dtAnoCertidao, "
        glbSQL = glbSQL & "nrCertidao, "
        glbSQL = glbSQL & "anDistribuicao, "
        glbSQL = glbSQL & "cdProcesso, "
        glbSQL = glbSQL & "dtOcorrencia, "
        glbSQL = glbSQL & "nrDistribuicao, "
        glbSQL = glbSQL & "nrOAB, "
        glbSQL = glbSQL & "cdOcorrencia, "
        glbSQL = glbSQL & "dsOcorrencia, "
        glbSQL = glbSQL & "inMovimento) "

        glbSQL = glbSQL & "VALUES ("
        ' Dates are sent between # delimiters in the MM/DD/YYYY HH:MM:SS pattern given to Format6.
        glbSQL = glbSQL & " #" & VB6Methods.Format6(PARdtInclusao, "MM/DD/YYYY HH:MM:SS", 0, 0) & "# "
        glbSQL = glbSQL & ", " & CStr(PARdtAnoCertidao)
        glbSQL = glbSQL & ", " & CStr(ParNrCertidao)
        ' A zero distribution year or process code, and an empty occurrence date, distribution
        ' number or OAB number, are each written as Null.
        glbSQL = glbSQL & ", " & If(PARanDistribuicao = 0, "Null", CStr(PARanDistribuicao))
        glbSQL = glbSQL & ", " & If(parcdProcesso = 0, "Null", CStr(parcdProcesso))
        glbSQL = glbSQL & ", " & If(PARdtOcorrencia = "", "Null", " #" & VB6Methods.Format6(PARdtOcorrencia, "MM/DD/YYYY HH:MM:SS", 0, 0) & "# ")
        ' Text values are passed through supDuplicaAspas and then wrapped in double quotes.
        glbSQL = glbSQL & ", " & If(PARnrDistribuicao = "", "Null", """" & supDuplicaAspas(PARnrDistribuicao) & """")
        glbSQL = glbSQL & ", " & If(PARnrOAB = "", "Null", """" & supDuplicaAspas(PARnrOAB) & """")
        glbSQL = glbSQL & ", " & CStr(PARcdOcorrencia)
        glbSQL = glbSQL & ", """ & supDuplicaAspas(PARdsOcorrencia) & """"
        glbSQL = glbSQL & ", ""M"""
        glbSQL = glbSQL & ")"

        ' Runs the INSERT as an execute-type call; a False result makes the function return False.
        If supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) = False Then

            Exit Function

        End If

        funGravaOcorrenciaCertidao = True
        Exit Function

errotrata:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        ' A result of 1 retries the failing statement with Resume, and 2 calls supLimpaForm and
        ' returns False. Any other value falls through to the end, which also returns False.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Nothing)
                Exit Function
        End Select

    End Function

    ''' <summary>
    ''' Returns a Short but is assigned Booleans, so callers get 0 for failure and -1 for success.
    ''' Platforms other than 2 and 3 take no lock and still return -1.
    ''' </summary>
    Public Function funBloqueiaQualquerBanco(ByVal parBanco As DAODatabase, _
                                             ByVal parTabela As String) As Short

        On Error GoTo errotrata

        funBloqueiaQualquerBanco = False

        ' The table name is required only on the platforms that build a lock statement from it; it
        ' is concatenated into the SQL text as given.
        If glbPlataforma = 2 Or glbPlataforma = 3 Then     'Banco de dados SQL Server ou Oracle
            If Trim(parTabela) = "" Then
                supSMsgBox("ERRO - Bloqueio não realizado, tabela inválida", 16)
                Exit Function
            End If
        End If

        If glbPlataforma = 2 Then     'Banco de dados SQL SERVER

            ' On SQL Server, the TABLOCKX hint on a one-row select requests an exclusive lock on
            ' the whole table.
            glbSQL = "Select Top 1 * from " & parTabela & " with (TABLOCKX)"

            If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_DYNASET, glbPlataforma) = False Then
                Exit Function
            End If

        ElseIf glbPlataforma = 3 Then     'Banco de dados ORACLE

            ' On Oracle, the lock is requested directly with LOCK TABLE in exclusive mode.
            glbSQL = "LOCK TABLE " & parTabela & " IN EXCLUSIVE MODE"

            If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_DYNASET, glbPlataforma) = False Then
                Exit Function
            End If

        End If

        funBloqueiaQualquerBanco = True
        Exit Function

errotrata:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        ' Same handling as in funGravaOcorrenciaCertidao: 1 retries, 2 clears the form, and every
        ' path out of the handler returns 0.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Nothing)
                Exit Function
        End Select

    End Function

End Module
