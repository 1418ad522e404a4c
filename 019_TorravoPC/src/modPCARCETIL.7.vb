' Imports one debit record (register 2) of a certificate. The record comes from locRegDebito, and
' the certificate key comes from module-level variables. The function first checks the required
' fields one by one. It then confirms the debt code exists for the registration type and that the
' same debit is not already linked to the certificate. Only then does it insert a row into
' DebitoCertidao and publish the debit's key parts in module variables. A validation or insert
' failure writes one fixed-layout line to the log file, sets locOcorreuERRO and returns False.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports LannoLia
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6FileMethods

Partial Module modPCARCETIL

    '-----------------------------------------------
    'Variáveis para guardar os dados da Certidão

    '-----------------------------------------------
    'Variáveis para guardar os dados do Débito

    '-----------------------------------------------
    'Registro de variáveis da Certdão

    'Registro de variáveis do Débito

    'Descrição da ocorrência

    'Log da Certidão

    '--------------------------------------------
    Public Function funTrataRegDebito() As Boolean

        'Trata Registro 2 - Débito da Certidão

        Dim RdoRec As VBLibrary.DAORecordset
        Dim rdoTmp3 As VBLibrary.DAORecordset

        On Error GoTo funTrataRegDebito_Error

        ' False is the default result, so every early Exit Function returns False. Only the Return
        ' True at the end reports success.
        funTrataRegDebito = False

        ' The debit key parts are cleared first, so they stay zero unless this call reaches a
        ' successful insert.
        LocdtAnoDebito = 0
        LoccdDivida = 0
        LoccdSubDivida = 0
        LocnrParcela = 0

        locDescOcorrencia = ""

        ' The log prefix is "number/year" padded with spaces to 32 columns. For example,
        ' certificate 123 and year 45 give "123/45" (6 characters) followed by 26 spaces.
        locLOGCertidao = CStr(locRegCertidao.nrCertidao.Value) & "/" & CStr(locRegCertidao.dtAnoCertidao.Value) & Space(32 - Len6(CStr(locRegCertidao.nrCertidao.Value) & "/" & CStr(locRegCertidao.dtAnoCertidao.Value)))

        '-----------------------------------------Validação dos Campos do Registro 2

        'Ano do Débito
        If Val(Trim(locRegDebito.dtAnoDebito.Value)) = 0 Then
            ' Val reads the leading number of the text, so blank or non-numeric text yields 0 and
            ' is rejected. Each message is padded to 60 columns before the outcome text, giving a
            ' log line laid out as 32 + 60 columns + outcome.
            locDescOcorrencia = locLOGCertidao & "Ano do Débito inválido! ()" & Space(60 - Len6("Ano do Débito inválido! ()")) & "Certidão não importada!"

            FilePrintLine6(locNumArqLog, locDescOcorrencia)
            locOcorreuERRO = True
            Exit Function
        End If

        'Código da Dívida
        If Val(Trim(locRegDebito.cdDivida.Value)) = 0 Then
            locDescOcorrencia = locLOGCertidao & "Código do Débito inválido! ()" & Space(60 - Len6("Código do Débito inválido! ()")) & "Certidão não importada!"

            FilePrintLine6(locNumArqLog, locDescOcorrencia)
            locOcorreuERRO = True
            Exit Function
        End If

        'Data de Vencimento do Débito
        If Trim(locRegDebito.dtVencimento.Value) = "" Then
            locDescOcorrencia = locLOGCertidao & "Data de Vencimento do Débito inválida! ()" & Space(60 - Len6("Data de Vencimento do Débito inválida! ()")) & "Certidão não importada!"

            FilePrintLine6(locNumArqLog, locDescOcorrencia)
            locOcorreuERRO = True
            Exit Function
        End If

        'Data da Inscrição do Débito
        If Trim(locRegDebito.dtInscricao.Value) = "" Then
            locDescOcorrencia = locLOGCertidao & "Data da Inscrição do Débito inválida! () " & Space(60 - Len6("Data da Inscrição do Débito inválida! () ")) & "Certidão não importada!"

            FilePrintLine6(locNumArqLog, locDescOcorrencia)
            locOcorreuERRO = True
            Exit Function
        End If

        'Número do Livro do Débito
        If Val(Trim(locRegDebito.nrLivro.Value)) = 0 Then
            locDescOcorrencia = locLOGCertidao & "Número do Livro do Débito inválido! ()" & Space(60 - Len6("Número do Livro do Débito inválido! ()")) & "Certidão não importada!"

            FilePrintLine6(locNumArqLog, locDescOcorrencia)
            locOcorreuERRO = True
            Exit Function
        End If

        'Número da Folha do Débito
        If Val(Trim(locRegDebito.nrFolha.Value)) = 0 Then
            locDescOcorrencia = locLOGCertidao & "Número da Folha do Débito inválido! ()" & Space(60 - Len6("Número da Folha do Débito inválida! ()")) & "Certidão não importada!"

            FilePrintLine6(locNumArqLog, locDescOcorrencia)
            locOcorreuERRO = True
            Exit Function
        End If

        'Número da Inscrição do Débito
        If Val(Trim(locRegDebito.nrInscricao.Value)) = 0 Then
            locDescOcorrencia = locLOGCertidao & "Número da Inscrição do Débito inválido! ()" & Space(60 - Len6("Número da Inscrição do Débito inválido! ()")) & "Certidão não importada!"

            FilePrintLine6(locNumArqLog, locDescOcorrencia)
            locOcorreuERRO = True
            Exit Function
        End If

        'Data do Envio do Débito
        If Trim(locRegDebito.dtEnvioProcuradoria.Value) = "" Then
            locDescOcorrencia = locLOGCertidao & "Data do Envio do Débito inválido! ()" & Space(60 - Len6("Data do Envio do Débito inválido! ()")) & "Certidão não importada!"

            FilePrintLine6(locNumArqLog, locDescOcorrencia)
            locOcorreuERRO = True
            Exit Function
        End If

        'Verifica se o cadastro está cadastrado para a dívida
        glbSQL = "SELECT cdDivida from Divida WHERE cdTipoCadastro = " & CStr(locCdTipoCadastro)
        glbSQL = glbSQL & " AND cdDivida = " & CStr(Val(Trim(locRegDebito.cdDivida.Value)))
        ' If the query itself cannot be created, the function returns False without writing a log
        ' line or setting locOcorreuERRO.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rdoTmp3) Then Exit Function

        If rdoTmp3.EOF Then
            rdoTmp3.Close()
            locDescOcorrencia = locLOGCertidao & "Dívida (" & CStr(Val(Trim(locRegDebito.cdDivida.Value))) & ") do Cadastro (" & CStr(locCdTipoCadastro) & ") não cadastrada!" & Space(60 - Len6("Dívida (" & CStr(Val(Trim(locRegDebito.cdDivida.Value))) & ") do Cadastro (" & CStr(locCdTipoCadastro) & ") não cadastrada!")) & "Certidão não importada!"

            FilePrintLine6(locNumArqLog, locDescOcorrencia)
            locOcorreuERRO = True
            Exit Function
        End If

        rdoTmp3.Close()

        'Verifica se o Débito já existe para a Certidão
        glbSQL = "SELECT nrCertidao From DebitoCertidao"
        glbSQL = glbSQL & " WHERE dtAnoCertidao = " & CStr(LocDtAnoCertidao)
        glbSQL = glbSQL & " AND nrCertidao = " & CStr(locNrCertidao)
        glbSQL = glbSQL & " AND cdTipoCadastro = " & CStr(locCdTipoCadastro)
        glbSQL = glbSQL & " AND nrCadastro = " & CStr(locNrCadastro)

        'Valida os Campos da primary key
        glbSQL = glbSQL & " AND dtAnoDebito = " & CStr(Val(Trim(locRegDebito.dtAnoDebito.Value)))
        glbSQL = glbSQL & " AND cdDivida = " & CStr(Val(Trim(locRegDebito.cdDivida.Value)))
        ' Sub-debt and installment are not validated above, so a blank value takes part in the key
        ' as 0.
        glbSQL = glbSQL & " AND cdSubDivida = " & CStr(Val(Trim(locRegDebito.cdSubDivida.Value)))
        glbSQL = glbSQL & " AND nrParcela = " & CStr(Val(Trim(locRegDebito.nrParcela.Value)))

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, RdoRec) Then Exit Function

        If Not RdoRec.EOF Then
            RdoRec.Close()
            locDescOcorrencia = locLOGCertidao & "Débito já cadastrado para esta Certidão!" & Space(60 - Len6("Débito já cadastrado para esta Certidão!")) & "Certidão não importada!"

            FilePrintLine6(locNumArqLog, locDescOcorrencia)
            locOcorreuERRO = True
            Exit Function
        End If

        RdoRec.Close()

        'Grava o Débito da Certidão

        'Monta a instrução SQL
        glbSQL = "INSERT INTO DebitoCertidao (dtAnoCertidao, nrCertidao, cdTipoCadastro,"
        glbSQL = glbSQL & " nrCadastro, dtAnoDebito, cdDivida, cdSubDivida,"
        glbSQL = glbSQL & " nrParcela, dtInscricao, nrLivro, nrFolha,"
        glbSQL = glbSQL & " nrInscricao, dtAjuizamento, qtParcelas, dtVencimento, dtLancamento, nrProcAdministrativo)"

        glbSQL = glbSQL & " VALUES (" & CStr(LocDtAnoCertidao)
        glbSQL = glbSQL & ", " & CStr(locNrCertidao)
        glbSQL = glbSQL & ", " & CStr(locCdTipoCadastro)
        glbSQL = glbSQL & ", " & CStr(locNrCadastro)

        'Valida os Campos remanescentes da primary key
        glbSQL = glbSQL & ", " & CStr(Val(Trim(locRegDebito.dtAnoDebito.Value)))
        glbSQL = glbSQL & ", " & CStr(Val(Trim(locRegDebito.cdDivida.Value)))
        glbSQL = glbSQL & ", " & CStr(Val(Trim(locRegDebito.cdSubDivida.Value)))
        glbSQL = glbSQL & ", " & CStr(Val(Trim(locRegDebito.nrParcela.Value)))

        ' Dates are written as hash-delimited month-first literals built with Format6.
        glbSQL = glbSQL & ", #" & Format6(locRegDebito.dtInscricao.Value, "MM/DD/YYYY") & "#"

        glbSQL = glbSQL & ", " & CStr(Val(Trim(locRegDebito.nrLivro.Value)))
        glbSQL = glbSQL & ", " & CStr(Val(Trim(locRegDebito.nrFolha.Value)))
        glbSQL = glbSQL & ", " & CStr(Val(Trim(locRegDebito.nrInscricao.Value)))

        'Data de Ajuizamento
        If Val(Trim(locRegDebito.dtEnvioProcuradoria.Value)) = 0 Then
            glbSQL = glbSQL & ", " & "Null"
        Else
            glbSQL = glbSQL & ", #" & Format6(locRegDebito.dtEnvioProcuradoria.Value, "MM/DD/YYYY") & "#"
        End If

        'Quantidade Parcelar
        glbSQL = glbSQL & ", " & CStr(If(Val(Trim(locRegDebito.qtParcelas.Value)) = 0, 1, Val(Trim(locRegDebito.qtParcelas.Value))))

        'Data de Vencimento
        glbSQL = glbSQL & ", #" & Format6(locRegDebito.dtVencimento.Value, "MM/DD/YYYY") & "#"

        'Data de Lançamento
        glbSQL = glbSQL & ", #" & Format6(locRegDebito.dtLancamento.Value, "MM/DD/YYYY") & "#"

        'Número do Processo Administrativo
        If Trim(locRegDebito.nrProcAdministrativo.Value) = String.Empty Then
            glbSQL = glbSQL & ", " & "Null"
        Else
            glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(Trim(locRegDebito.nrProcAdministrativo.Value)) & Chr(34)
        End If

        glbSQL = glbSQL & ")"

        ' The insert runs in execute mode, so no recordset is returned. A failure here is logged
        ' like the validation failures.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            locDescOcorrencia = locLOGCertidao & "Erro ao gravar Débito da Certidão! " & Space(60 - Len6("Erro ao gravar Débito da Certidão! ")) & "Certidão não importada!"
            FilePrintLine6(locNumArqLog, locDescOcorrencia)
            locOcorreuERRO = True
            Exit Function
        End If

        ' The key parts are published only after the insert succeeded. CShort requires each value
        ' to fit the Short range.
        LocdtAnoDebito = CShort(locRegDebito.dtAnoDebito.Value)
        LoccdDivida = CShort(locRegDebito.cdDivida.Value)
        LoccdSubDivida = CShort(Val(Trim(locRegDebito.cdSubDivida.Value)))
        LocnrParcela = CShort(Val(Trim(locRegDebito.nrParcela.Value)))

        Return True

funTrataRegDebito_Error:
        ' supVerificaErro chooses the recovery. Result 1 re-runs the failing statement with
        ' Resume. Result 2 clears the form and restores the default mouse pointer. In every case
        ' that reaches End Function, the result remains False.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Nothing)
                VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        End Select
    End Function

End Module
