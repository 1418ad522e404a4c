' Imports certificate records into the database: funTrataRegCertidao checks the year, number and
' issue date held in locRegCertidao, rejects duplicates and inserts the row, while two helpers
' insert the establishment or real-estate rows of a registration held in locRegCadastro. All
' statements are built in the shared glbSQL string and run through supCreateRecordset. Failures
' are described in locDescOcorrencia as fixed-width log text that starts with locLOGCertidao,
' which funTrataRegCertidao fills. The helpers only set that message and return False, while
' funTrataRegCertidao writes it to the log file itself.
Imports VBLibrary
Imports LannoLia

Partial Module modPCARCETIL

'DIM's PARA AS CERTIDÕES

Private Function funTrataRegCadastro_InsereEstabelecimento() As Boolean
    Dim fOK As Boolean

    fOK = False
    
    'Inserir registro na tabela do ESTABELECIMENTO...
    glbSQL = "INSERT INTO estabelecimento (cdTipoCadastro, nrCadastro, dtEncerramento,"
    glbSQL = glbSQL & " dtAbertura, nrInscricaoEstad, nrCrc, inMicroEmpresa)"
    ' Val of blank or non-numeric text gives 0, so the key columns always receive a number and
    ' never a quoted string.
    glbSQL = glbSQL & " VALUES (" & Val(Trim(locRegCadastro.cdTipoCadastro.Value))
    glbSQL = glbSQL & ", " & Val(Trim(locRegCadastro.nrCadastro.Value))
    ' A blank value or the all-zero placeholder date is stored as Null, not as a date.
    If Trim(locRegCadastro.dtEncerramento.Value) = "" Or locRegCadastro.dtEncerramento.Value = "00/00/0000" Then
        glbSQL = glbSQL & ", Null"
    Else
        ' The date is rewritten month-first inside # delimiters, so the literal does not depend on
        ' how the input text was ordered.
        glbSQL = glbSQL & ", #" & VB6Methods.Format6(locRegCadastro.dtEncerramento.Value, "MM/DD/YYYY", 0, 0) & "# "
    End If
    glbSQL = glbSQL & ", " & If(Trim(locRegCadastro.dtAbertura.Value) = "" Or locRegCadastro.dtAbertura.Value = "00/00/0000", "Null", "#" & VB6Methods.Format6(locRegCadastro.dtAbertura.Value, "MM/DD/YYYY", 0, 0) & "# ")
    ' Text columns are quoted, and supDuplicaAspas doubles embedded quotes so they cannot end the
    ' literal early; blank text becomes Null.
    glbSQL = glbSQL & ", " & If(Trim(locRegCadastro.nrInscricaoEstad.Value) = "", "Null", """" & supDuplicaAspas(Trim(locRegCadastro.nrInscricaoEstad.Value)) & """")
    glbSQL = glbSQL & ", " & If(Trim(locRegCadastro.nrCrc.Value) = "", "Null", """" & supDuplicaAspas(Trim(locRegCadastro.nrCrc.Value)) & """")
    ' Unlike the other text columns, a blank flag is stored as a single space rather than Null,
    ' and a non-blank flag is not trimmed.
    glbSQL = glbSQL & ", " & If(Trim(locRegCadastro.inMicroEmpresa.Value) = "", """ """, """" & supDuplicaAspas(locRegCadastro.inMicroEmpresa.Value) & """")
    glbSQL = glbSQL & ")"

    ' RECORDSET_EXECUTE runs the INSERT without opening rows to read.
    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
        ' The message is padded to 60 columns before the fixed suffix: "Erro ao gravar o
        ' Estabelecimento do Cadastro " is 45 characters, so with "1/123" it reaches 50 and gets
        ' 10 spaces.
        locDescOcorrencia = locLOGCertidao & "Erro ao gravar o Estabelecimento do Cadastro " & Val(locRegCadastro.cdTipoCadastro.Value) & "/" & Val(locRegCadastro.nrCadastro.Value) & Space(60 - VB6Methods.Len6("Erro ao gravar o Estabelecimento do Cadastro " & Val(locRegCadastro.cdTipoCadastro.Value) & "/" & Val(locRegCadastro.nrCadastro.Value))) & "Certidão não importada!"
        ' Leaving here keeps the function's default result of False.
        Exit Function
    End If
    
    fOK = True

    funTrataRegCadastro_InsereEstabelecimento = fOK
    
End Function

''' <summary>
''' Same pattern as the establishment insert, but every location part is stored as quoted text and
''' no date columns are involved.
''' </summary>
Private Function funTrataRegCadastro_InsereImobiliario() As Boolean
    Dim fOK As Boolean

    fOK = False
    
    'Inserir registro na tabela do IMOBILIARIO...
    glbSQL = "INSERT INTO Imobiliario (cdTipoCadastro, nrCadastro, nrZona,"
    glbSQL = glbSQL & " nrQuadrante, nrSetor, nrUnidade, nrQuadra, nrLote)"
    glbSQL = glbSQL & " VALUES (" & Val(Trim(locRegCadastro.cdTipoCadastro.Value))
    glbSQL = glbSQL & ", " & Val(Trim(locRegCadastro.nrCadastro.Value))
    glbSQL = glbSQL & ", " & If(Trim(locRegCadastro.nrZona.Value) = "", "Null", """" & supDuplicaAspas(Trim(locRegCadastro.nrZona.Value)) & """")
    glbSQL = glbSQL & ", " & If(Trim(locRegCadastro.nrQuadrante.Value) = "", "Null", """" & supDuplicaAspas(Trim(locRegCadastro.nrQuadrante.Value)) & """")
    glbSQL = glbSQL & ", " & If(Trim(locRegCadastro.nrSetor.Value) = "", "Null", """" & supDuplicaAspas(Trim(locRegCadastro.nrSetor.Value)) & """")
    glbSQL = glbSQL & ", " & If(Trim(locRegCadastro.nrUnidade.Value) = "", "Null", """" & supDuplicaAspas(Trim(locRegCadastro.nrUnidade.Value)) & """")
    glbSQL = glbSQL & ", " & If(Trim(locRegCadastro.nrQuadra.Value) = "", "Null", """" & supDuplicaAspas(Trim(locRegCadastro.nrQuadra.Value)) & """")
    glbSQL = glbSQL & ", " & If(Trim(locRegCadastro.nrLote.Value) = "", "Null", """" & supDuplicaAspas(Trim(locRegCadastro.nrLote.Value)) & """")
    glbSQL = glbSQL & ")"

    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
        locDescOcorrencia = locLOGCertidao & "Erro ao gravar o Imobiliário do Cadastro " & Val(locRegCadastro.cdTipoCadastro.Value) & "/" & Val(locRegCadastro.nrCadastro.Value) & Space(60 - VB6Methods.Len6("Erro ao gravar o Imobiliário do Cadastro " & Val(locRegCadastro.cdTipoCadastro.Value) & "/" & Val(locRegCadastro.nrCadastro.Value))) & "Certidão não importada!"
        Exit Function
    End If
    
    fOK = True

    funTrataRegCadastro_InsereImobiliario = fOK
    
End Function
 
    
''' <summary>
''' Returns True only after a new certificate row is inserted, and it writes nothing to the log in
''' that case. Each rejection or insert failure writes one log line and sets locOcorreuERRO.
''' </summary>
Function funTrataRegCertidao() As Boolean
    Dim rsCertidao As DAORecordset
    
    On Error GoTo ProcError

    funTrataRegCertidao = False
    
    'Verifica se o Num/Ano Certidao é Válido!
    LocDtAnoCertidao = 0
    ' Keys from the previous record are cleared so a rejected record never leaves stale values
    ' behind.
    locNrCertidao = 0
    locCdTipoCadastro = 0
    locNrCadastro = 0
    LocdtAnoDebito = 0
    LoccdDivida = 0
    LoccdSubDivida = 0
    LocnrParcela = 0
    
    locDescOcorrencia = ""
    ' Log prefix "number/year" padded to 32 columns, e.g. "15/2020" is 7 characters and gets 25
    ' spaces.
    locLOGCertidao = locRegCertidao.nrCertidao.Value & "/" & locRegCertidao.dtAnoCertidao.Value & Space(32 - VB6Methods.Len6(locRegCertidao.nrCertidao.Value & "/" & locRegCertidao.dtAnoCertidao.Value))
    
    ' Because Val gives 0 for blank or non-numeric text, such a year is treated as invalid here.
    If Val(Trim(locRegCertidao.dtAnoCertidao.Value)) = 0 Then
        If Val(Trim(locRegCertidao.nrCertidao.Value)) <> 0 Then
            locDescOcorrencia = "Num. Certidão: " & Val(Trim(locRegCertidao.nrCertidao.Value)) & Space(32 - VB6Methods.Len6("Num. Certidão: " & Val(Trim(locRegCertidao.nrCertidao.Value)))) & "Ano da Certidão inválido! ()" & Space(60 - VB6Methods.Len6("Ano da Certidão inválido! ()")) & "Certidão não importada!"
        Else
            locDescOcorrencia = Space(32) & "Ano e Número da Certidão inválida! ()" & Space(60 - VB6Methods.Len6("Ano e Número da Certidão inválida! ()")) & "Certidão não importada!"
        End If
    ElseIf Val(Trim(locRegCertidao.nrCertidao.Value)) = 0 Then
        locDescOcorrencia = "Ano Cert.: " & Val(Trim(locRegCertidao.dtAnoCertidao.Value)) & Space(32 - VB6Methods.Len6("Ano Cert.: " & Val(Trim(locRegCertidao.dtAnoCertidao.Value)))) & "Número da Certidão inválida! ()" & Space(60 - VB6Methods.Len6("Número da Certidão inválida! ()")) & "Certidão não importada!"
    ElseIf Not IsDate(locRegCertidao.dtEmissao.Value) Then
        locDescOcorrencia = locLOGCertidao & "Data de Emissão da Certidão inválida! ()" & Space(60 - VB6Methods.Len6("Data de Emissão da Certidão inválida! ()")) & "Certidão não importada!"
    Else
        'Verifica se a Cert. existe...
        glbSQL = "SELECT nrCertidao FROM Certidao"
        glbSQL = glbSQL & " WHERE dtAnoCertidao = " & Val(Trim(locRegCertidao.dtAnoCertidao.Value))
        glbSQL = glbSQL & " AND nrCertidao = " & Val(Trim(locRegCertidao.nrCertidao.Value))
        
        ' If the lookup itself fails, the function returns False without writing a log line.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rsCertidao) Then Exit Function
        
        ' Any returned row means this year and number already exist.
        If Not rsCertidao.EOF Then
            rsCertidao.Close()
            locDescOcorrencia = locLOGCertidao & "Certidão já cadastrada!" & Space(60 - VB6Methods.Len6("Certidão já cadastrada!")) & "Certidão não importada!"
        Else
            rsCertidao.Close()
            'Inserir registro na tabela da CERTIDAO...
            glbSQL = "INSERT INTO Certidao (dtAnoCertidao, nrCertidao, cdPessoa, dtEmissao, inOrigemDados, cdProcesso, nmArqImportacao)"
            glbSQL = glbSQL & " VALUES (" & Val(Trim(locRegCertidao.dtAnoCertidao.Value))
            glbSQL = glbSQL & ", " & Val(Trim(locRegCertidao.nrCertidao.Value))
            ' The person code is taken from locCdExecutado as it stands, without quoting.
            glbSQL = glbSQL & ", " & locCdExecutado
            glbSQL = glbSQL & ", #" & VB6Methods.Format6(locRegCertidao.dtEmissao.Value, "MM/DD/YYYY", 0, 0) & "#"
            ' The origin flag is always the literal "I", and the process code is always Null.
            glbSQL = glbSQL & ", ""I"""
            glbSQL = glbSQL & ", Null"
            ' The import file name is recorded, with any quotes in it doubled.
            glbSQL = glbSQL & ", """ & supDuplicaAspas(locNmArquivo) & """"
            glbSQL = glbSQL & ")"

             If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                'Escreva no log: Erro ao gravar na tabela de certidoes
                 locDescOcorrencia = locLOGCertidao & "Erro na gravação da Certidão! " & Space(60 - VB6Methods.Len6("Erro na gravação da Certidão! ")) & "Certidão não importada!"
            Else
                ' The keys are stored only after the insert succeeds.
                LocDtAnoCertidao = locRegCertidao.dtAnoCertidao.Value
                locNrCertidao = locRegCertidao.nrCertidao.Value
                funTrataRegCertidao = True
                
                ' Returning here skips the log write below.
                Exit Function
            End If
        End If
    End If

    ' Every rejection branch above ends here with its message in locDescOcorrencia.
    VB6FileMethods.FilePrintLine6(locNumArqLog, locDescOcorrencia)
    locOcorreuERRO = True
    
    Exit Function
    '----------------------------------------------------------------------------------------------------
ProcError:

    ' supVerificaErro picks the action: 1 retries the failing statement, and 2 clears the form and
    ' restores the pointer. Either result 2 or any other value leaves the function returning
    ' False.
    Select Case supVerificaErro(Err)
    Case 1
        Resume
    Case 2
        supLimpaForm(Nothing)
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Function
    End Select

End Function


End Module
