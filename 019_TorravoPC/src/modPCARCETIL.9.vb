' Imports one certificate block from a sequential input file into the database inside a single
' transaction. subTrataBlocoCertidao begins the transaction, locks the Pessoa table and passes
' five per-record-type counters to subTrataBlocoCertidao_TrataRegistros for each line. The block
' commits only when all five counters reach 2 and at least one tribute amount was non-zero.
' funTrataRegTributoDebito validates and inserts one tribute row and clears the shared all-zero
' flag, and funTrataRegExecutado_InsereEndereco inserts an address for the executed party. All of
' them work through module state (glbSQL, locDescOcorrencia, locOcorreuERRO, the log file number
' and the current parsed records), and failures are written to the log and recorded as certificate
' occurrences.
Imports VBLibrary
Imports LannoLia
Imports VisualBasic6_Support

Partial Module modPCARCETIL


    ''' <summary>
    ''' Inserts the executed party's address row for locCdExecutado, with address type 1 and the
    ''' given municipality code. Returns True only when the insert ran; on failure it leaves a
    ''' padded message in locDescOcorrencia for the caller and returns the default False.
    ''' </summary>
    Private Function funTrataRegExecutado_InsereEndereco(ByVal parMunicipioExecutado As Integer) As Boolean

        'MONTA SQL DE INSERÇÃO
        glbSQL = "INSERT INTO Endereco ("
        glbSQL = glbSQL & "cdPessoa, "
        glbSQL = glbSQL & "inTipoEndereco, "
        glbSQL = glbSQL & "cdMunicipio, "
        glbSQL = glbSQL & "inLocalExtra, "
        glbSQL = glbSQL & "dsComplemento, "
        glbSQL = glbSQL & "nrImovel, "
        glbSQL = glbSQL & "nrTelefoneResidencial, "
        glbSQL = glbSQL & "nrTelefoneCelular, "
        glbSQL = glbSQL & "nrTelefoneComercial, "
        glbSQL = glbSQL & "nrFax, "
        glbSQL = glbSQL & "dsEmail, "
        glbSQL = glbSQL & "dsBairro, "
        glbSQL = glbSQL & "dsLogradouro, "
        glbSQL = glbSQL & "cdCep, "
        glbSQL = glbSQL & "cdLogradouro, "
        glbSQL = glbSQL & "nrSegmento) "
        glbSQL = glbSQL & "VALUES ("

        ' The VALUES list must match the column list above one for one; cdPessoa, inTipoEndereco
        ' and cdMunicipio are numeric and are written unquoted.
        glbSQL = glbSQL & CStr(locCdExecutado)
        glbSQL = glbSQL & ", " & CStr(1)
        glbSQL = glbSQL & ", " & CStr(parMunicipioExecutado)
        ' Text values are trimmed, passed through supDuplicaAspas and wrapped in double quotes.
        ' inLocalExtra is always written as text, even when blank, whereas the optional fields
        ' below become SQL Null when their trimmed value is empty.
        glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(Trim(locRegExecutado.inLocalExtra.Value)) & Chr(34)
        glbSQL = glbSQL & ", " & IIf(Trim(locRegExecutado.complementoEnder.Value) = "", "Null", Chr(34) & supDuplicaAspas(Trim(locRegExecutado.complementoEnder.Value)) & Chr(34))
        glbSQL = glbSQL & ", " & IIf(Trim(locRegExecutado.nrEnder.Value) = "", "Null", Chr(34) & supDuplicaAspas(Trim(locRegExecutado.nrEnder.Value)) & Chr(34))
        glbSQL = glbSQL & ", " & IIf(Trim(locRegExecutado.nrFoneResidencial.Value) = "", "Null", Chr(34) & supDuplicaAspas(Trim(locRegExecutado.nrFoneResidencial.Value)) & Chr(34))
        glbSQL = glbSQL & ", " & IIf(Trim(locRegExecutado.nrFoneCelular.Value) = "", "Null", Chr(34) & supDuplicaAspas(Trim(locRegExecutado.nrFoneCelular.Value)) & Chr(34))
        glbSQL = glbSQL & ", " & IIf(Trim(locRegExecutado.nrFoneComercial.Value) = "", "Null", Chr(34) & supDuplicaAspas(Trim(locRegExecutado.nrFoneComercial.Value)) & Chr(34))
        glbSQL = glbSQL & ", " & IIf(Trim(locRegExecutado.nrFoneFax.Value) = "", "Null", Chr(34) & supDuplicaAspas(Trim(locRegExecutado.nrFoneFax.Value)) & Chr(34))
        glbSQL = glbSQL & ", " & IIf(Trim(locRegExecutado.eMail.Value) = "", "Null", Chr(34) & supDuplicaAspas(Trim(locRegExecutado.eMail.Value)) & Chr(34))
        ' inLocalExtra "N" stores a coded address: bairro, logradouro and CEP are Null, and only
        ' the numeric cdLogradouro and nrSegmento are kept, with Val turning non-numeric text into
        ' 0. Any other value stores the free-text address and leaves those two codes Null.
        If Trim(locRegExecutado.inLocalExtra.Value) = "N" Then
            glbSQL = glbSQL & ", Null"
            glbSQL = glbSQL & ", Null"
            glbSQL = glbSQL & ", Null"
            glbSQL = glbSQL & ", " & CStr(Val(Trim(locRegExecutado.CdLogradouro.Value)))
            glbSQL = glbSQL & ", " & CStr(Val(Trim(locRegExecutado.nrSegmento.Value)))
        Else
            glbSQL = glbSQL & ", " & IIf(Trim(locRegExecutado.dsBairro.Value) = "", "Null", Chr(34) & supDuplicaAspas(Trim(locRegExecutado.dsBairro.Value)) & Chr(34))

            If Trim(locRegExecutado.dsLogradouro.Value) <> "" Then
                glbSQL = glbSQL & ", " & IIf(Trim(locRegExecutado.dsLogradouro.Value) = "", _
                                    "Null", Chr(34) & supDuplicaAspas(Trim(locRegExecutado.dsLogradouro.Value)) & Chr(34))
            Else
                ' In this branch a blank street name is written as a fixed text rather than Null.
                glbSQL = glbSQL & ", " & Chr(34) & "Não informado" & Chr(34)
            End If
            ' CEP is stored as a number, so leading zeros are dropped (for example "01234" becomes
            ' 1234); a blank or non-numeric CEP gives Val 0 and becomes Null.
            glbSQL = glbSQL & ", " & IIf(Val(Trim(locRegExecutado.CEP.Value)) = 0, "Null", Val(Trim(locRegExecutado.CEP.Value)))
            glbSQL = glbSQL & ", Null"
            glbSQL = glbSQL & ", Null"
        End If
        glbSQL = glbSQL & ")"

        ' The INSERT runs through supCreateRecordset with no recordset argument, and only its
        ' Boolean result is used.
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, _
                              TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then
        Else
            ' The message is padded with Space(60 minus its Len6 length) so the trailing text
            ' starts at a fixed column in the log. Every message in this module uses the same
            ' layout.
            locDescOcorrencia = "Erro Gravando Endereço do Executado!" & Space(60 - VB6Methods.Len6("Erro Gravando Endereço do Executado!")) & "Certidão não importada!"
            Exit Function
        End If

        funTrataRegExecutado_InsereEndereco = True


    End Function
    ''' <summary>
    ''' Validates one tribute record of the current debt and inserts it into TributoDebito,
    ''' returning True only after a successful insert. Validation failures go through the
    ''' BuscaMSGErro label, which logs them and sets locOcorreuERRO; a failed query returns False
    ''' without either.
    ''' </summary>
    Function funTrataRegTributoDebito() As Boolean

        Dim rst As DAORecordset

        On Error GoTo funTrataRegTributoDebito_ERRO

        'VERIFICA SE O TRIBUTO INFORMADO PERTENCE A TABELA TRIBUTO


        locDescOcorrencia = ""

        ' Builds the log prefix: certificate number, a slash and the year, padded to 32 columns.
        ' Later messages are appended after it, so their text lines up with the 32-space prefix
        ' used when no certificate is known yet.
        locLOGCertidao = locRegCertidao.nrCertidao.Value & "/" & locRegCertidao.dtAnoCertidao.Value & Space(32 - VB6Methods.Len6(locRegCertidao.nrCertidao.Value & "/" & locRegCertidao.dtAnoCertidao.Value))

        funTrataRegTributoDebito = False

        'VERIFICA TRIBUTO
        If Val(Trim(locRegTributoDebito.cdTributo.Value)) = 0 Then
            locDescOcorrencia = locLOGCertidao & "Tributo inválido! ()" & Space(60 - VB6Methods.Len6("Tributo inválido! ()")) & "Certidão não importada!"
            GoTo funTrataRegTributoDebito_BuscaMSGErro
        End If


        ' Together, the two amount checks require vlTributo and vlTributoOriginal to be either
        ' both zero or both non-zero. For example, 500 with 0 is rejected, while 0 with 0 passes.
        If Val(Trim(locRegTributoDebito.vlTributo.Value)) = 0 And _
           Val(Trim(locRegTributoDebito.vlTributoOriginal.Value)) <> 0 Then
            locDescOcorrencia = locLOGCertidao & "Valor dos Tributos inconsistentes! ()" & Space(60 - VB6Methods.Len6("Valor dos Tributos inconsistentes! ()")) & "Certidão não importada!"
            GoTo funTrataRegTributoDebito_BuscaMSGErro
        End If

        If Val(Trim(locRegTributoDebito.vlTributo.Value)) <> 0 And _
           Val(Trim(locRegTributoDebito.vlTributoOriginal.Value)) = 0 Then
            locDescOcorrencia = locLOGCertidao & "Valor dos Tributos inconsistentes! ()" & Space(60 - VB6Methods.Len6("Valor dos Tributos inconsistentes! ()")) & "Certidão não importada!"
            GoTo funTrataRegTributoDebito_BuscaMSGErro
        End If

        ' Tribute codes are looked up within cdTipoCadastro, so a code that exists only under
        ' another register type is still rejected here.
        glbSQL = "SELECT cdTributo FROM Tributo WHERE "
        glbSQL = glbSQL & " cdTipoCadastro = " & CStr(locCdTipoCadastro)
        glbSQL = glbSQL & " AND cdTributo = " & CStr(Val(Trim(locRegTributoDebito.cdTributo.Value)))
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, _
                              TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rst) Then
        Else
            Exit Function
        End If

        If rst.EOF Then
            rst.Close()

            locDescOcorrencia = locLOGCertidao & "Tributo (" & CStr(locCdTipoCadastro) & " - " & locRegTributoDebito.cdTributo.Value & ") não cadastrado!" & Space(60 - VB6Methods.Len6("Tributo (" & CStr(locCdTipoCadastro) & " - " & locRegTributoDebito.cdTributo.Value & ") não cadastrado!")) & "Certidão não importada!"
            GoTo funTrataRegTributoDebito_BuscaMSGErro
        End If

        rst.Close()

        'VERIFICA SE O TRIBUTO JÁ NÃO FOI CADASTRADO PARA UM DOS DÉBITOS DA CERTIDÃO


        glbSQL = "SELECT cdTributo From TributoDebito"
        ' The key is the full debt identity held in module variables plus the tribute code. A
        ' tribute may therefore appear under different installments, but only once per installment
        ' of this certificate.
        glbSQL = glbSQL & " WHERE dtAnoCertidao = " & CStr(LocDtAnoCertidao)
        glbSQL = glbSQL & " AND nrCertidao = " & CStr(locNrCertidao)
        glbSQL = glbSQL & " AND cdTipoCadastro = " & CStr(locCdTipoCadastro)
        glbSQL = glbSQL & " AND nrCadastro = " & CStr(locNrCadastro)
        glbSQL = glbSQL & " AND dtAnoDebito = " & CStr(LocdtAnoDebito)
        glbSQL = glbSQL & " AND cdDivida = " & CStr(LoccdDivida)
        glbSQL = glbSQL & " AND cdSubDivida = " & CStr(LoccdSubDivida)
        glbSQL = glbSQL & " AND nrParcela = " & CStr(LocnrParcela)
        glbSQL = glbSQL & " AND cdTributo = " & CStr(Val(Trim(locRegTributoDebito.cdTributo.Value)))

        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, _
                              TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rst) Then
        Else
            Exit Function
        End If

        If Not rst.EOF Then
            rst.Close()

            locDescOcorrencia = locLOGCertidao & "Tributo (" & CStr(locCdTipoCadastro) & " - " & locRegTributoDebito.cdTributo.Value & ") já cadastrado para um dos Débitos da Certidão!" & Space(65 - VB6Methods.Len6("Tributo (" & CStr(locCdTipoCadastro) & " - " & locRegTributoDebito.cdTributo.Value & ") já cadastrado para um dos Débitos da Certidão!")) & "Certidão não importada!"
            GoTo funTrataRegTributoDebito_BuscaMSGErro
        End If

        rst.Close()

        'FAZ A INSERÇÃO
        glbSQL = "INSERT INTO TributoDebito (dtAnoCertidao, nrCertidao, cdTipoCadastro,"
        glbSQL = glbSQL & " nrCadastro, dtAnoDebito, cdDivida, cdSubDivida, nrParcela,"
        glbSQL = glbSQL & " cdTributo, vlTributo, vlTributoOriginal,"
        glbSQL = glbSQL & " vlJuro, vlCorrecao, vlMulta, vlUFIR)"

        glbSQL = glbSQL & " VALUES ("
        glbSQL = glbSQL & CStr(LocDtAnoCertidao)
        glbSQL = glbSQL & ", " & CStr(locNrCertidao)
        glbSQL = glbSQL & ", " & CStr(locCdTipoCadastro)
        glbSQL = glbSQL & ", " & CStr(locNrCadastro)
        glbSQL = glbSQL & ", " & CStr(LocdtAnoDebito)
        glbSQL = glbSQL & ", " & CStr(LoccdDivida)
        glbSQL = glbSQL & ", " & CStr(LoccdSubDivida)
        glbSQL = glbSQL & ", " & CStr(LocnrParcela)
        glbSQL = glbSQL & ", " & CStr(Val(Trim(locRegTributoDebito.cdTributo.Value)))
        ' Amounts arrive as integers with two implied decimal places and are divided by 100. For
        ' example, "0012345" gives 123.45, which supConverteNumeroFormatoAmericano then formats
        ' for the SQL text.
        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Val(Trim(locRegTributoDebito.vlTributo.Value)) / 100)
        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Val(Trim(locRegTributoDebito.vlTributoOriginal.Value)) / 100)
        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Val(Trim(locRegTributoDebito.vlJuro.Value)) / 100)
        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Val(Trim(locRegTributoDebito.vlCorrecao.Value)) / 100)
        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Val(Trim(locRegTributoDebito.vlMulta.Value)) / 100)
        glbSQL = glbSQL & ", " & supConverteNumeroFormatoAmericano(Val(Trim(locRegTributoDebito.vlUFIR.Value)) / 100)

        glbSQL = glbSQL & ")"

        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, _
                              TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then
        Else
            ' An insert failure writes its own message straight to the log and returns False,
            ' without setting locDescOcorrencia or locOcorreuERRO.
            VB6FileMethods.FilePrintLine6(locNumArqLog, locLOGCertidao & "Erro ao gravar o TributoDebito (" & CStr(locCdTipoCadastro) & " - " & locRegTributoDebito.cdTributo.Value & ")" & Space(60 - VB6Methods.Len6("Erro ao gravar o TributoDebito (" & CStr(locCdTipoCadastro) & " - " & locRegTributoDebito.cdTributo.Value & ")")) & "Certidão não importada!")
            Exit Function
        End If

        ' The flag starts True for each certificate and is cleared by the first tribute with
        ' non-zero amounts. Given the consistency checks above, that means any inserted tribute
        ' whose vlTributo is non-zero. Rejected tributes never reach this point, so they never
        ' clear it.
        If locTODOSTributosZerados = True Then
            If Val(Trim(locRegTributoDebito.vlTributo.Value)) <> 0 And _
               Val(Trim(locRegTributoDebito.vlTributoOriginal.Value)) <> 0 Then
                locTODOSTributosZerados = False
            End If
        End If

        funTrataRegTributoDebito = True

        Exit Function

' Common exit for validation failures: the prepared message goes to the log and the module-wide
' error flag is raised, while the function result stays False.
funTrataRegTributoDebito_BuscaMSGErro:
        VB6FileMethods.FilePrintLine6(locNumArqLog, locDescOcorrencia)

        'Atribui Ocorrencia encontrada.......
        locOcorreuERRO = True

        Exit Function

funTrataRegTributoDebito_ERRO:

        ' supVerificaErro chooses the recovery. A result of 1 retries the failing statement with
        ' Resume; 2 clears the form and restores the default mouse pointer; any other result ends
        ' the function with False.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Nothing)
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        End Select

    End Function
    ''' <summary>
    ''' Processes one certificate block from the open input file inside a transaction. It commits
    ''' only when every counted record type is complete and not all tributes were zero, and records
    ''' every outcome as a certificate occurrence.
    ''' </summary>
    Sub subTrataBlocoCertidao()

        ' These counters are passed to subTrataBlocoCertidao_TrataRegistros for every line. Only
        ' that call can change them here, and the commit test requires each of them to equal 2.
        Dim locRegInicio As Short
        Dim locRegExecutado_mun As Short
        Dim locRegCertidao_RegistrosTributoDebito As Short
        Dim locRegCertidao_UFIR As Short
        Dim locRegCertidao_TributoDebito As Short

        On Error GoTo subTrataBlocoCertidao_Erro

        locDescOcorrencia = ""

        'INICIA UMA TRANSACAO
        supBeginTrans()

        'BLOQUEIA TABELA "PESSOA"
        If Not supBloqueiaTabela(glbDataBaseODBC_xxJALBENIA, "Pessoa", glbPlataforma) Then
            ' No certificate has been read yet, so 32 spaces fill the certificate column of the
            ' log line, and the occurrence is recorded with zero year and number.
            locDescOcorrencia = Space(32) & "Tabela Pessoa não pôde ser bloqueada!" & Space(60 - VB6Methods.Len6("Tabela Pessoa não pôde ser bloqueada!")) & "Certidão não importada!"
            'ABORTA TRANSACAO
            Call supRollback()
            VB6FileMethods.FilePrintLine6(locNumArqLog, locDescOcorrencia)
            'GRAVA OCORRENCIA
            If Not funGravaOcorrenciaCertidao(funRetornaDataHoraServidor(), _
                                              0, _
                                              0, _
                                              0, _
                                              0, _
                                              "", _
                                              "", _
                                              "", _
                                              1, _
                                              locDescOcorrencia, _
                                              "M", glbDataBaseODBC_xxJALBENIA) Then
                Exit Sub
            End If

            'Atribui Ocorrencia encontrada.......
            locOcorreuERRO = True

            Exit Sub
        End If

        locRegCertidao_UFIR = 0
        locRegCertidao_RegistrosTributoDebito = 0
        locRegExecutado_mun = 0
        locRegCertidao_TributoDebito = 0
        locRegInicio = 0

        'LOOP NAS LINHAS DO BLOCO CERTIDÃO
        Do Until VB6FileMethods.EOF6(locNumeroArquivo)

            If Not subTrataBlocoCertidao_TrataRegistros(locRegInicio, _
                                                        locRegExecutado_mun, _
                                                        locRegCertidao_RegistrosTributoDebito, _
                                                        locRegCertidao_UFIR, _
                                                        locRegCertidao_TributoDebito) Then
                GoTo subTrataBlocoCertidao_RollBackTransaction
            End If

            locLinha = VB6FileMethods.FileLineInput6(locNumeroArquivo)
            ' Reaching end of file right after a read means this was the last line. A non-blank
            ' last line is handled here, and Continue Do then ends the loop on the EOF test; a
            ' blank last line is skipped.
            If VB6FileMethods.EOF6(locNumeroArquivo) Then
                If Trim(locLinha) <> "" Then
                    If Not subTrataBlocoCertidao_TrataRegistros(locRegInicio, _
                                                                locRegExecutado_mun, _
                                                                locRegCertidao_RegistrosTributoDebito, _
                                                                locRegCertidao_UFIR, _
                                                                locRegCertidao_TributoDebito) Then
                        GoTo subTrataBlocoCertidao_RollBackTransaction
                    End If
                    Continue Do
                Else
                    Exit Do
                End If
            End If
            ' A line starting with 1 ends this block. The loop stops with that line still in
            ' locLinha, so it is left for the next block rather than handled here.
            If CDbl(Left(locLinha, 1)) = 1 Then
                Exit Do
            End If
        Loop

        ' This check runs before the required-records test, so an all-zero certificate is rejected
        ' even when every record was present.
        If locTODOSTributosZerados = True Then
            locDescOcorrencia = locLOGCertidao & "Todos os valores de Tributos zerados! ()" & Space(60 - VB6Methods.Len6("Todos os valores de Tributos zerados! ()")) & "Certidão não importada!"
            VB6FileMethods.FilePrintLine6(locNumArqLog, locDescOcorrencia)
            supRollback()
            'TRAZ CERTIDÕES COM ERRO DE DATA E NÚMERO DE CERTIDÃO, CASO OCORRA
            If Not funGravaOcorrenciaCertidao(funRetornaDataHoraServidor(), _
                                              CShort(locRegCertidao.dtAnoCertidao.Value), _
                                              CInt(locRegCertidao.nrCertidao.Value), 0, 0, _
                                              "", _
                                              "", _
                                              "", _
                                              1, _
                                              locDescOcorrencia, "M", glbDataBaseODBC_xxJALBENIA) Then
                Exit Sub
            End If

            'Atribui Ocorrencia encontrada.......
            locOcorreuERRO = True

            Exit Sub
        End If

        'VERIFICA SE CARREGOU TODOS REGISTROS OBRIGATÓRIOS P/ ESTA CERTIDÃO
        locTODOSTributosZerados = True
        ' Any counter with a value other than 2 rolls back the whole certificate, through the else
        ' branch.
        If locRegInicio = 2 And _
           locRegExecutado_mun = 2 And _
           locRegCertidao_RegistrosTributoDebito = 2 And _
           locRegCertidao_UFIR = 2 And _
           locRegCertidao_TributoDebito = 2 Then
            'FECHA TRANSACAO
            supCommitTrans()
            ' The commit happens before the confirmation occurrence is written, so a failure
            ' writing it does not undo the import; it only skips subVerificaCPFDuplicados. Success
            ' passes occurrence code 0 and the receipt date and time, while failure paths pass 1
            ' and an empty receipt field.
            locDescOcorrencia = "Confirmado recebimento da Certidão"
            'MARCA CONFIRMAÇÃO DE RECEBIMENTO DA CERTIDÃO
            If Not funGravaOcorrenciaCertidao(funRetornaDataHoraServidor(), _
                                              CShort(locRegCertidao.dtAnoCertidao.Value), _
                                              CInt(locRegCertidao.nrCertidao.Value), 0, 0, _
                                              CStr(funRetornaDataHoraServidor()), _
                                              "", _
                                              "", _
                                              0, _
                                              locDescOcorrencia, "M", glbDataBaseODBC_xxJALBENIA) Then
                Exit Sub
            End If
            Call subVerificaCPFDuplicados("Certidão Importada!")
            Exit Sub
        Else
            'ABORTA TRANSACAO
            supRollback()
            locDescOcorrencia = locLOGCertidao & "Faltaram registros para importação da Certidão!" & Space(60 - VB6Methods.Len6("Faltaram registros para importação da Certidão!")) & "Certidão não importada!"
            VB6FileMethods.FilePrintLine6(locNumArqLog, locDescOcorrencia)
            'TRAZ CERTIDÕES COM ERRO DE DATA E NÚMERO DE CERTIDÃO, CASO OCORRA
            If Not funGravaOcorrenciaCertidao(funRetornaDataHoraServidor(), _
                                              CShort(locRegCertidao.dtAnoCertidao.Value), _
                                              CInt(locRegCertidao.nrCertidao.Value), _
                                              0, _
                                              0, _
                                              "", _
                                              "", _
                                              "", _
                                              1, _
                                              locDescOcorrencia, _
                                              "M", glbDataBaseODBC_xxJALBENIA) Then
                Exit Sub
            End If

            'Atribui Ocorrencia encontrada.......
            locOcorreuERRO = True
            Exit Sub

        End If

' Reached when the record handler returns False; the occurrence uses whatever text
' locDescOcorrencia holds at that point.
subTrataBlocoCertidao_RollBackTransaction:
        'ABORTA TRANSACAO

        Call supRollback()
        locTODOSTributosZerados = True
        'GRAVA OCORRENCIA

        If Not funGravaOcorrenciaCertidao(funRetornaDataHoraServidor(), _
                                          CShort(locRegCertidao.dtAnoCertidao.Value), _
                                          CInt(locRegCertidao.nrCertidao.Value), _
                                          0, 0, "", "", "", _
                                          1, locDescOcorrencia, _
                                          "M", glbDataBaseODBC_xxJALBENIA) Then
            ' If writing the occurrence fails, the sub exits without raising locOcorreuERRO or
            ' checking duplicate CPFs.
            Exit Sub
        End If

        'Atribui Ocorrencia encontrada.......
        locOcorreuERRO = True
        Call subVerificaCPFDuplicados("Certidão não Importada!")

        ' One more line is read after a failure, moving the file position on before the next
        ' certificate is processed.
        If Not VB6FileMethods.EOF6(locNumeroArquivo) Then
            locLinha = VB6FileMethods.FileLineInput6(locNumeroArquivo) 'AVANÇA PARA PRÓXIMA CERTIDÃO
        End If

        Exit Sub

subTrataBlocoCertidao_Erro:
        ' Uses the same recovery codes as funTrataRegTributoDebito, and afterwards resets the
        ' all-zero flag so the next certificate starts with it True.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Nothing)
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        End Select
        locTODOSTributosZerados = True
    End Sub
End Module
