' Validates one cadastro record carried by an imported certidão and then writes it to the Cadastro
' table, together with its estabelecimento and imobiliario rows. It reads the module-level records
' locRegCertidao and locRegCadastro, checks them against the TipoCadastro, PosicaoLogradouro,
' Municipio, Logradouro and Bairro tables, and then inserts the record or updates an existing one.
' Each rejection builds a fixed-width line in locDescOcorrencia and jumps to TrataErro, which
' writes that line to the log file numbered locNumArqLog and sets locOcorreuERRO. On success the
' function returns True and leaves the cadastro key in locCdTipoCadastro and locNrCadastro. The
' bairro may be derived from the logradouro, and the municipality is taken from locMunicipioPadrao
' for every record.
Imports LannoLia
Imports VBLibrary
Imports VisualBasic6_Support

Partial Module modPCARCETIL

    ''' <summary>
    ''' Returns True when the record is inserted, updated, or already exists while
    ''' locinAtuRegCadastro is off. It returns False in three cases: a rejected record, which is
    ''' logged and flagged; a query that supCreateRecordset could not run, which exits with no log
    ''' line or flag; or a runtime error routed to ErroExecucao.
    ''' </summary>
    Public Function funTrataRegCadastro() As Boolean

        ' Any runtime error below jumps to the handler at the end of the function, and recordsets
        ' still open at that moment are not closed there.
        On Error GoTo ErroExecucao
        Dim objRecDivida As DAORecordset
        Dim objRecordset As DAORecordset
        Dim objRecMunicipio As DAORecordset
        Dim objRecLogradouro As DAORecordset
        Dim objRecordsetCadastroMotivo As DAORecordset
        Dim objRecCadastro As DAORecordset
        Dim objRecEstabelecimento As DAORecordset
        Dim objRecImobiliario As DAORecordset
        Dim intMunicipio As Integer

        ' The result defaults to False, so each early Exit Function and both error labels report
        ' failure without setting it again.
        funTrataRegCadastro = False

        '-- Inicializando o Tipo de Quebra de Cadastro
        locCdTipoCadastro = 0
        ' These key fields are set again only just before the success return, so a rejected record
        ' leaves them at zero instead of keeping the previous record's key.
        locNrCadastro = 0
        LocdtAnoDebito = 0
        LoccdDivida = 0
        LoccdSubDivida = 0
        LocnrParcela = 0
        locDescOcorrencia = ""

        '-- Verificando a Consistencia dos Registros Para Importacao
        locLOGCertidao = locRegCertidao.nrCertidao.Value & "/" & locRegCertidao.dtAnoCertidao.Value & Space(32 - VB6Methods.Len6(locRegCertidao.nrCertidao.Value & "/" & locRegCertidao.dtAnoCertidao.Value))

        '-- Tipo de Cadastro
        If Val(Trim(locRegCadastro.cdTipoCadastro.Value)) = 0 Then
            ' Each rejection message has the same layout: locLOGCertidao pads "number/year" to 32
            ' characters, and Space(60 - length) pads the message so "Certidão não importada!"
            ' starts in a fixed column. For example, "123/2020" is 8 characters and gets 24
            ' spaces. Val(Trim(...)) = 0 rejects a blank field, a non-numeric field and a literal
            ' zero alike.
            locDescOcorrencia = locLOGCertidao & "Tipo de cadastro inválido! ()" & Space(60 - VB6Methods.Len6("Tipo de cadastro inválido! ()")) & "Certidão não importada!"
            GoTo TrataErro
        End If

        '-- Pesquisando o Tipo de Cadastro
        glbSQL = "SELECT cdTipoCadastro FROM TipoCadastro WHERE cdTipoCadastro = " & CDbl(Val(Trim(locRegCadastro.cdTipoCadastro.Value)))
        ' A failure to open the lookup leaves the function with False but without a log line, so
        ' the caller sees no message for this record.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, objRecDivida) Then Exit Function
        ' An empty snapshot means the numeric type code has no row in TipoCadastro.
        If objRecDivida.EOF() Then
            locDescOcorrencia = locLOGCertidao & "Tipo de cadastro inexistente! ()" & Space(60 - VB6Methods.Len6("Tipo de cadastro inexistente! ()")) & "Certidão não importada!"
            GoTo TrataErro
        Else
            objRecDivida.Close()
        End If

        '-- Numero do Cadastro
        If Val(Trim(locRegCadastro.nrCadastro.Value)) = 0 Then
            ' The cadastro number must parse to a nonzero number. Together with the type code it
            ' forms the key used by every later SELECT, UPDATE and WHERE clause.
            locDescOcorrencia = locLOGCertidao & "Número do Cadastro inválido do Tipo " & locRegCadastro.cdTipoCadastro.Value & "! ()" & Space(60 - VB6Methods.Len6("Número do Cadastro inválido do Tipo " & locRegCadastro.cdTipoCadastro.Value & "! ()")) & "Certidão não importada!"
            GoTo TrataErro
        End If

        '-- Municipio Padrao
        intMunicipio = locMunicipioPadrao

        '-- Codigo do Logradouro
        If Val(Trim(locRegCadastro.CdLogradouro.Value)) = 0 And (Val(Trim(locRegCadastro.cdTipoCadastro.Value)) = 1 Or Val(Trim(locRegCadastro.cdTipoCadastro.Value)) = 2) Then
            ' The logradouro is mandatory only for types 1 and 2. Other types may carry zero, and
            ' for them the Logradouro lookup below is skipped.
            locDescOcorrencia = locLOGCertidao & "Logradouro do Cadastro " & CType(Val(locRegCadastro.cdTipoCadastro.Value), String) & "/" & CType(Val(locRegCadastro.nrCadastro.Value), String) & " inválido! ()" & Space(60 - VB6Methods.Len6("Logradouro do Cadastro " & CType(Val(locRegCadastro.cdTipoCadastro.Value), String) & "/" & CType(Val(locRegCadastro.nrCadastro.Value), String) & " inválido! ()")) & "Certidão não importada!"
            GoTo TrataErro
        End If

        '-- Codigo do Bairro
        Dim intBairro As Integer

        intBairro = 0
        ' For types 1 and 2 with a blank or zero bairro, the bairro is taken from segment 1 of the
        ' record's logradouro in PosicaoLogradouro. Other types, or a bairro that was supplied, go
        ' to the Else branch.
        If Val(Trim(locRegCadastro.cdBairro.Value)) = 0 And (Val(Trim(locRegCadastro.cdTipoCadastro.Value)) = 1 Or Val(Trim(locRegCadastro.cdTipoCadastro.Value)) = 2) Then
            glbSQL = "SELECT  cdBairro FROM PosicaoLogradouro WHERE cdMunicipio = " & intMunicipio
            glbSQL = glbSQL & " AND cdLogradouro = " & CType(Val(Trim(locRegCadastro.CdLogradouro.Value)), String)
            glbSQL = glbSQL & " AND nrSegmento = " & CType(1, String)
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, objRecordset) Then Exit Function
            If Not objRecordset.EOF Then
                ' Worked example: cdLogradouro " 45" gives 45, and if segment 1 of logradouro 45
                ' has cdBairro 7, then intBairro becomes 7 and the record continues.
                intBairro = objRecordset("cdBairro").Value
                ' This line is only informational, written straight to the log with 60 blank
                ' message columns. The record is still processed, and locOcorreuERRO is not set.
                VB6FileMethods.FilePrintLine6(locNumArqLog, locLOGCertidao & Space(60) & "Foi atribuído ao Bairro o código " & intBairro & " para o Município " & intMunicipio & ", logradouro " & Val(Trim(locRegCadastro.CdLogradouro.Value)))
            Else
                ' With no segment-1 row, the record is rejected with the same text that the
                ' Logradouro existence check produces further down.
                locDescOcorrencia = locLOGCertidao & "Lograd. (" & Val(Trim(locRegCadastro.CdLogradouro.Value)) & ") inexistente para o Municipio (" & intMunicipio & ")" & Space(60 - VB6Methods.Len6("Lograd. (" & Val(Trim(locRegCadastro.CdLogradouro.Value)) & ") inexistente para o Municipio (" & intMunicipio & ")")) & "Certidão não importada!"
                objRecordset.Close()
                GoTo TrataErro
            End If
            objRecordset.Close()
        Else
            ' For types other than 1 and 2, a blank bairro becomes 0. A zero bairro skips the
            ' Bairro existence check and is stored as 0 in Cadastro.
            intBairro = Val(Trim(locRegCadastro.cdBairro.Value))
        End If

        '-- Nome do Proprietário
        If Trim(locRegCadastro.nmProprietRazao.Value) = "" Then

            ' The owner name is required for every type, and a value made only of spaces counts as
            ' blank.
            locDescOcorrencia = locLOGCertidao & "Nome do Proprietário do Cadastro " & CType(Val(locRegCadastro.cdTipoCadastro.Value), String) & "/" & CType(Val(locRegCadastro.nrCadastro.Value), String) & "inválido! ()" & Space(60 - VB6Methods.Len6("Nome do Proprietário do Cadastro " & CType(Val(locRegCadastro.cdTipoCadastro.Value), String) & "/" & CType(Val(locRegCadastro.nrCadastro.Value), String) & "inválido! ()")) & "Certidão não importada!"
            GoTo TrataErro
        End If

        '-- Tipo de Cadastro
        If InStr("123456789", locRegCadastro.cdTipoCadastro.Value) = 0 Then
            ' This test uses the raw, untrimmed text as a substring of "123456789". So "3" passes,
            ' and "23" also passes because it occurs in the string. "0", "21" and " 3" with a
            ' leading space fail, even though the earlier Val(Trim(...)) checks accepted them.
            locDescOcorrencia = locLOGCertidao & "Tipo de Cadastro inválido (" & locRegCadastro.cdTipoCadastro.Value & ")" & Space(60 - VB6Methods.Len6("Tipo de Cadastro inválido (" & locRegCadastro.cdTipoCadastro.Value & ")")) & "Certidão não importada!"
            GoTo TrataErro
        End If

        '-- Município
        glbSQL = "SELECT cdMunicipio FROM Municipio WHERE cdMunicipio = " & intMunicipio
        ' The municipality check uses locMunicipioPadrao, so a missing municipality rejects every
        ' record of the run in the same way.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, objRecMunicipio) Then Exit Function
        If objRecMunicipio.EOF() Then
            objRecMunicipio.Close()
            locDescOcorrencia = locLOGCertidao & "Município inexistente no Sistema! (" & intMunicipio & ")" & Space(60 - VB6Methods.Len6("Município inexistente no Sistema! (" & intMunicipio & ")")) & "Certidão não importada!"
            GoTo TrataErro
        Else
            objRecMunicipio.Close()
        End If

        '-- Logradouro
        If Val(Trim(locRegCadastro.CdLogradouro.Value)) > 0 Then
            glbSQL = "SELECT  cdLogradouro FROM Logradouro WHERE cdMunicipio = " & intMunicipio
            glbSQL = glbSQL & " AND cdLogradouro = " & Val(Trim(locRegCadastro.CdLogradouro.Value))
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, objRecLogradouro) Then Exit Function
            If objRecLogradouro.EOF() Then
                objRecLogradouro.Close()
                locDescOcorrencia = locLOGCertidao & "Lograd. (" & Val(Trim(locRegCadastro.CdLogradouro.Value)) & ") inexistente para o Municipio (" & intMunicipio & ")" & Space(60 - VB6Methods.Len6("Lograd. (" & Val(Trim(locRegCadastro.CdLogradouro.Value)) & ") inexistente para o Municipio (" & intMunicipio & ")")) & "Certidão não importada!"
                GoTo TrataErro
            Else
                objRecLogradouro.Close()
            End If
        End If

        '-- Bairro
        If intBairro > 0 Then

            ' Bairro codes are scoped by municipality, so the same code can be valid in one
            ' municipality and rejected in another.
            glbSQL = "SELECT  cdBairro FROM Bairro WHERE cdMunicipio = " & intMunicipio
            glbSQL = glbSQL & " AND cdBairro = " & intBairro
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, objRecordsetCadastroMotivo) Then Exit Function
            If objRecordsetCadastroMotivo.EOF() Then
                objRecordsetCadastroMotivo.Close()
                locDescOcorrencia = locLOGCertidao & "Bairro (" & intBairro & ") inexistente para o Município (" & intMunicipio & ")" & Space(60 - VB6Methods.Len6("Bairro (" & intBairro & ") inexistente para o Município (" & intMunicipio & ")")) & "Certidão não importada!"
                GoTo TrataErro
            Else
                objRecordsetCadastroMotivo.Close()
            End If
        End If

        '-- Verificando se Cadastro já esta sendo aberto esta valendo na certidao.

        glbSQL = "SELECT nrCadastro FROM Cadastro"
        ' (cdTipoCadastro, nrCadastro) identifies a cadastro. An empty result leads to the INSERT
        ' branch, and a found row leads to the optional UPDATE branch.
        glbSQL = glbSQL & " WHERE cdTipoCadastro = " & CType(Val(Trim(locRegCadastro.cdTipoCadastro.Value)), String)
        glbSQL = glbSQL & " AND nrCadastro = " & CType(Val(Trim(locRegCadastro.nrCadastro.Value)), String)
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, objRecCadastro) Then Exit Function
        If objRecCadastro.EOF() Then

            '--Fechar o recordset objRecCadastro da linha acima
            objRecCadastro.Close()

            ' Text values are wrapped in double quotes (Chr(34)) after supDuplicaAspas, dates are
            ' written as #MM/DD/YYYY# literals, and blank optional fields are written as Null.
            glbSQL = "INSERT INTO Cadastro (cdTipoCadastro, nrCadastro, nrDigitoCadastro, cdMunicipio,"
            glbSQL = glbSQL & " cdLogradouro, cdBairro, nmProprietRazao, dsComplNome,"
            glbSQL = glbSQL & " nrCnpjCpf, nrImovel, inSituacao, dsComplEndereco,"
            glbSQL = glbSQL & " dtUltimaAtualiz, inOrigemDados)"
            glbSQL = glbSQL & " VALUES (" & CType(Val(Trim(locRegCadastro.cdTipoCadastro.Value)), String)
            glbSQL = glbSQL & ", " & CType(Val(Trim(locRegCadastro.nrCadastro.Value)), String)
            ' nrDigitoCadastro is written as a number. A blank check digit therefore becomes 0,
            ' not Null.
            glbSQL = glbSQL & ", " & CType(Val(locRegCadastro.nrDigitoCadastro.Value), String)
            glbSQL = glbSQL & ", " & intMunicipio
            glbSQL = glbSQL & ", " & CType(Val(Trim(locRegCadastro.CdLogradouro.Value)), String)
            glbSQL = glbSQL & ", " & intBairro
            glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(Trim(locRegCadastro.nmProprietRazao.Value)) & Chr(34)
            glbSQL = glbSQL & ", " & If(Trim(locRegCadastro.dsComplNome.Value) = "", "Null", Chr(34) & supDuplicaAspas(Trim(locRegCadastro.dsComplNome.Value)) & Chr(34))
            ' A CNPJ/CPF that parses to 0 (blank or non-numeric) is stored as Null. Any other
            ' value is concatenated as a number, so leading zeros in the source text are dropped.
            glbSQL = glbSQL & ", " & If(Val(locRegCadastro.nrCnpjCpf.Value) = 0, "Null", Val(locRegCadastro.nrCnpjCpf.Value))
            glbSQL = glbSQL & ", " & If(Trim(locRegCadastro.nrImovel.Value) = "", "Null", Chr(34) & supDuplicaAspas(Trim(locRegCadastro.nrImovel.Value)) & Chr(34))
            ' inSituacao is written untrimmed and with no blank check, so a blank situation is
            ' stored as quoted spaces or an empty string, not Null.
            glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(locRegCadastro.inSituacao.Value) & Chr(34)
            glbSQL = glbSQL & ", " & If(Trim(locRegCadastro.dsComplEndereco.Value) = "", "Null", Chr(34) & supDuplicaAspas(Trim(locRegCadastro.dsComplEndereco.Value)) & Chr(34))
            ' The last-update date comes from funRetornaDataServidor and is put in month-first
            ' order to fit the # date literal.
            glbSQL = glbSQL & ",#" & VB6Methods.Format6(funRetornaDataServidor(), "MM/DD/YYYY", 0, 0) & "# "
            ' Every row written by this import is marked with origin "I", both here and in the
            ' UPDATE branch.
            glbSQL = glbSQL & ", " & Chr(34) & "I" & Chr(34)
            glbSQL = glbSQL & ")"

            ' EXECUTE mode runs the statement without returning a recordset, so no output argument
            ' is passed and only the Boolean result is checked.
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                locDescOcorrencia = locLOGCertidao & "Erro ao gravar o Cadastro " & CType(Val(locRegCadastro.cdTipoCadastro.Value), String) & "/" & CType(Val(locRegCadastro.nrCadastro.Value), String) & Space(60 - VB6Methods.Len6("Erro ao gravar o Cadastro " & CType(Val(locRegCadastro.cdTipoCadastro.Value), String) & "/" & CType(Val(locRegCadastro.nrCadastro.Value), String))) & "Certidão não importada!"
                GoTo TrataErro
            Else
                '-- Inserindo Estabelecimento do Cadastro
                If Trim(locRegCadastro.dtEncerramento.Value) <> "" Or Trim(locRegCadastro.dtAbertura.Value) <> "" Or Trim(locRegCadastro.nrInscricaoEstad.Value) <> "" Or Trim(locRegCadastro.nrCrc.Value) <> "" Or Trim(locRegCadastro.inMicroEmpresa.Value) <> "" Then
                    ' An estabelecimento row is created when any of the five business fields is
                    ' filled. Unlike the update branch, a dtEncerramento of "00/00/0000" counts as
                    ' filled here. If the helper fails, TrataErro logs the current
                    ' locDescOcorrencia, which is still empty unless the helper set it.
                    If Not funTrataRegCadastro_InsereEstabelecimento() Then GoTo TrataErro
                End If

                '-- Inserindo Imobiliario
                If Val(Trim(locRegCadastro.nrZona.Value)) <> 0 Or Val(Trim(locRegCadastro.nrQuadrante.Value)) <> 0 Or Val(Trim(locRegCadastro.nrSetor.Value)) <> 0 Or Val(Trim(locRegCadastro.nrUnidade.Value)) <> 0 Or Trim(locRegCadastro.nrQuadra.Value) <> "" Or Trim(locRegCadastro.nrLote.Value) <> "" Then
                    ' The insert test treats zona, quadrante, setor and unidade as numbers and
                    ' quadra and lote as text. So a zona of "0" alone does not create an
                    ' imobiliario row, although the same value would trigger the update branch
                    ' below.
                    If Not funTrataRegCadastro_InsereImobiliario() Then GoTo TrataErro
                End If
            End If
            '--Caso o cadastro já exista, atualizar os dados
        Else

            '--Fechar o recordset objRecCadastro da linha acima
            objRecCadastro.Close()


            '--Se for atualizacao do Cadastro
            If locinAtuRegCadastro Then
                '-- Atualizando registros já existentes.
                glbSQL = "UPDATE Cadastro SET"
                ' This branch runs only when locinAtuRegCadastro is set. Otherwise an existing
                ' cadastro is left untouched and the function still succeeds. Every non-key column
                ' is rewritten, so a blank optional field in the import clears the stored value to
                ' Null.
                glbSQL = glbSQL & " cdMunicipio = " & intMunicipio
                glbSQL = glbSQL & ", cdLogradouro = " & CType(Val(Trim(locRegCadastro.CdLogradouro.Value)), String)
                glbSQL = glbSQL & ", cdBairro = " & intBairro
                glbSQL = glbSQL & ", nmProprietRazao = " & Chr(34) & supDuplicaAspas(Trim(locRegCadastro.nmProprietRazao.Value)) & Chr(34)
                glbSQL = glbSQL & ", dsComplNome = " & If(Trim(locRegCadastro.dsComplNome.Value) = "", "Null", Chr(34) & supDuplicaAspas(Trim(locRegCadastro.dsComplNome.Value)) & Chr(34))
                glbSQL = glbSQL & ", nrCnpjCpf = " & If(Val(locRegCadastro.nrCnpjCpf.Value) = 0, "Null", Val(locRegCadastro.nrCnpjCpf.Value))
                glbSQL = glbSQL & ", nrImovel = " & If(Trim(locRegCadastro.nrImovel.Value) = "", "Null", Chr(34) & supDuplicaAspas(Trim(locRegCadastro.nrImovel.Value)) & Chr(34))
                glbSQL = glbSQL & ", inSituacao = " & Chr(34) & supDuplicaAspas(locRegCadastro.inSituacao.Value) & Chr(34)
                glbSQL = glbSQL & ", dsComplEndereco = " & If(Trim(locRegCadastro.dsComplEndereco.Value) = "", "Null", Chr(34) & supDuplicaAspas(Trim(locRegCadastro.dsComplEndereco.Value)) & Chr(34))
                glbSQL = glbSQL & ", dtUltimaAtualiz = #" & VB6Methods.Format6(funRetornaDataServidor(), "MM/DD/YYYY", 0, 0) & "# "
                glbSQL = glbSQL & ", inOrigemDados = " & Chr(34) & "I" & Chr(34)
                glbSQL = glbSQL & ", nrDigitoCadastro = " & CType(Val(locRegCadastro.nrDigitoCadastro.Value), String)
                ' The key is converted the same way as in the existence SELECT, so the UPDATE
                ' targets the row that query found.
                glbSQL = glbSQL & " WHERE cdTipoCadastro = " & CType(Val(Trim(locRegCadastro.cdTipoCadastro.Value)), String)
                glbSQL = glbSQL & " AND nrCadastro = " & CType(Val(Trim(locRegCadastro.nrCadastro.Value)), String)

                ' If the Cadastro update fails, the estabelecimento and imobiliario steps are
                ' skipped and the record is reported as not imported.
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                    locDescOcorrencia = locLOGCertidao & "Erro ao atualizar o Cadastro " & CType(Val(locRegCadastro.cdTipoCadastro.Value), String) & "/" & CType(Val(locRegCadastro.nrCadastro.Value), String) & Space(60 - VB6Methods.Len6("Erro ao atualizar o Cadastro " & CType(Val(locRegCadastro.cdTipoCadastro.Value), String) & "/" & CType(Val(locRegCadastro.nrCadastro.Value), String))) & "Certidão não importada!"
                    GoTo TrataErro
                Else
                    '-- Atualizando Estabelecimento do Cadastro
                    If (Trim(locRegCadastro.dtEncerramento.Value) <> "" And locRegCadastro.dtEncerramento.Value <> "00/00/0000") Or Trim(locRegCadastro.dtAbertura.Value) <> "" Or Trim(locRegCadastro.nrInscricaoEstad.Value) <> "" Or Trim(locRegCadastro.nrCrc.Value) <> "" Or Trim(locRegCadastro.inMicroEmpresa.Value) <> "" Then

                        ' Here a dtEncerramento of "00/00/0000" alone does not trigger
                        ' estabelecimento handling. When triggered, a missing row is created by
                        ' the same helper as in the insert path, and an existing row is updated in
                        ' place.
                        glbSQL = "SELECT nrCadastro FROM estabelecimento"
                        glbSQL = glbSQL & " WHERE cdTipoCadastro = " & CType(Val(Trim(locRegCadastro.cdTipoCadastro.Value)), String)
                        glbSQL = glbSQL & " AND nrCadastro = " & CType(Val(Trim(locRegCadastro.nrCadastro.Value)), String)
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, objRecEstabelecimento) Then Exit Function
                        If objRecEstabelecimento.EOF() Then
                            objRecEstabelecimento.Close()
                            If Not funTrataRegCadastro_InsereEstabelecimento() Then GoTo TrataErro
                        Else
                            objRecEstabelecimento.Close()

                            glbSQL = "UPDATE  estabelecimento SET"
                            ' Blank or all-zero dates become Null. Any other date text is
                            ' reformatted month-first for the # literal.
                            If Trim(locRegCadastro.dtEncerramento.Value) = "" Or locRegCadastro.dtEncerramento.Value = "00/00/0000" Then
                                glbSQL = glbSQL & " dtEncerramento = Null"
                            Else
                                glbSQL = glbSQL & " dtEncerramento = #" & VB6Methods.Format6(locRegCadastro.dtEncerramento.Value, "MM/DD/YYYY", 0, 0) & "# "
                            End If
                            ' dtAbertura follows the same Null-or-reformat rule as dtEncerramento.
                            glbSQL = glbSQL & ", dtAbertura = " & If(Trim(locRegCadastro.dtAbertura.Value) = "" Or locRegCadastro.dtAbertura.Value = "00/00/0000", "Null", "#" & VB6Methods.Format6(locRegCadastro.dtAbertura.Value, "MM/DD/YYYY", 0, 0) & "# ")
                            glbSQL = glbSQL & ", nrInscricaoEstad = " & If(Trim(locRegCadastro.nrInscricaoEstad.Value) = "", "Null", Chr(34) & supDuplicaAspas(Trim(locRegCadastro.nrInscricaoEstad.Value)) & Chr(34))
                            glbSQL = glbSQL & ", nrCrc = " & If(Trim(locRegCadastro.nrCrc.Value) = "", "Null", Chr(34) & supDuplicaAspas(Trim(locRegCadastro.nrCrc.Value)) & Chr(34))
                            ' A blank micro-company flag is stored as a single quoted space, not
                            ' Null. A non-blank flag is stored untrimmed.
                            glbSQL = glbSQL & ", inMicroEmpresa = " & If(Trim(locRegCadastro.inMicroEmpresa.Value) = "", Chr(34) & " " & Chr(34), Chr(34) & supDuplicaAspas(locRegCadastro.inMicroEmpresa.Value) & Chr(34))
                            glbSQL = glbSQL & " WHERE cdTipoCadastro = " & CType(Val(Trim(locRegCadastro.cdTipoCadastro.Value)), String)
                            glbSQL = glbSQL & " AND nrCadastro = " & CType(Val(Trim(locRegCadastro.nrCadastro.Value)), String)

                            ' This failure only rejects the record. The Cadastro UPDATE that
                            ' already ran is not undone by anything in this function.
                            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                                locDescOcorrencia = locLOGCertidao & "Erro ao atualizar o Estabelecimento do Cadastro " & CType(Val(locRegCadastro.cdTipoCadastro.Value), String) & "/" & CType(Val(locRegCadastro.nrCadastro.Value), String) & Space(60 - VB6Methods.Len6("Erro ao atualizar o Estabelecimento do Cadastro " & CType(Val(locRegCadastro.cdTipoCadastro.Value), String) & "/" & CType(Val(locRegCadastro.nrCadastro.Value), String))) & "Certidão não importada!"
                                GoTo TrataErro
                            End If
                        End If
                    End If

                    '-- Atualizando Imobiliario do Cadastro
                    If Trim(locRegCadastro.nrZona.Value) <> "" Or Trim(locRegCadastro.nrQuadrante.Value) <> "" Or Trim(locRegCadastro.nrSetor.Value) <> "" Or Trim(locRegCadastro.nrUnidade.Value) <> "" Or Trim(locRegCadastro.nrQuadra.Value) <> "" Or Trim(locRegCadastro.nrLote.Value) <> "" Then

                        ' The update branch is entered when any of the six fields is non-blank
                        ' text, so "0" counts. A missing Imobiliario row is inserted by the
                        ' helper, and an existing one is overwritten with all six fields.
                        glbSQL = "SELECT nrCadastro FROM Imobiliario"
                        glbSQL = glbSQL & " WHERE cdTipoCadastro = " & CType(Val(Trim(locRegCadastro.cdTipoCadastro.Value)), String)
                        glbSQL = glbSQL & " AND nrCadastro = " & CType(Val(Trim(locRegCadastro.nrCadastro.Value)), String)
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, objRecImobiliario) Then Exit Function
                        If objRecImobiliario.EOF() Then
                            objRecImobiliario.Close()
                            If Not funTrataRegCadastro_InsereImobiliario() Then GoTo TrataErro
                        Else
                            objRecImobiliario.Close()

                            glbSQL = "UPDATE Imobiliario SET"
                            ' In the update, all six imobiliario fields are stored as trimmed,
                            ' quoted text, with Null for blanks. That differs from the numeric
                            ' test used to decide an insert.
                            glbSQL = glbSQL & " nrZona = " & If(Trim(locRegCadastro.nrZona.Value) = "", "Null", Chr(34) & supDuplicaAspas(Trim(locRegCadastro.nrZona.Value)) & Chr(34))
                            glbSQL = glbSQL & ", nrQuadrante = " & If(Trim(locRegCadastro.nrQuadrante.Value) = "", "Null", Chr(34) & supDuplicaAspas(Trim(locRegCadastro.nrQuadrante.Value)) & Chr(34))
                            glbSQL = glbSQL & ", nrSetor = " & If(Trim(locRegCadastro.nrSetor.Value) = "", "Null", Chr(34) & supDuplicaAspas(Trim(locRegCadastro.nrSetor.Value)) & Chr(34))
                            glbSQL = glbSQL & ", nrUnidade = " & If(Trim(locRegCadastro.nrUnidade.Value) = "", "Null", Chr(34) & supDuplicaAspas(Trim(locRegCadastro.nrUnidade.Value)) & Chr(34))
                            glbSQL = glbSQL & ", nrQuadra = " & If(Trim(locRegCadastro.nrQuadra.Value) = "", "Null", Chr(34) & supDuplicaAspas(Trim(locRegCadastro.nrQuadra.Value)) & Chr(34))
                            glbSQL = glbSQL & ", nrLote = " & If(Trim(locRegCadastro.nrLote.Value) = "", "Null", Chr(34) & supDuplicaAspas(Trim(locRegCadastro.nrLote.Value)) & Chr(34))
                            glbSQL = glbSQL & " WHERE cdTipoCadastro = " & CType(Val(Trim(locRegCadastro.cdTipoCadastro.Value)), String)
                            glbSQL = glbSQL & " AND nrCadastro = " & CType(Val(Trim(locRegCadastro.nrCadastro.Value)), String)

                            ' As with the estabelecimento update, the Cadastro changes already
                            ' made stay in place when this statement fails.
                            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                                locDescOcorrencia = locLOGCertidao & "Erro ao atualizar o Imobiliário do Cadastro " & CType(Val(locRegCadastro.cdTipoCadastro.Value), String) & "/" & CType(Val(locRegCadastro.nrCadastro.Value), String) & Space(60 - VB6Methods.Len6("Erro ao atualizar o Imobiliário do Cadastro " & CType(Val(locRegCadastro.cdTipoCadastro.Value), String) & "/" & CType(Val(locRegCadastro.nrCadastro.Value), String))) & "Certidão não importada!"
                                GoTo TrataErro
                            End If
                        End If
                    End If
                End If
            End If
        End If

        '-- Guardando dados para Importar Aquisição
        locCdTipoCadastro = locRegCadastro.cdTipoCadastro.Value
        ' The raw field text, not the Val result, is assigned. This point is reached from the
        ' insert path, the update path, and the existing-record path with updates turned off.
        locNrCadastro = locRegCadastro.nrCadastro.Value

        ' Only this assignment makes the function return True.
        funTrataRegCadastro = True

        ' Leaving here keeps the success path from falling through into the TrataErro block.
        Exit Function

TrataErro:

        ' This writes the single rejection line built by the failing check. Recordsets are not
        ' reopened or checked here.
        VB6FileMethods.FilePrintLine6(locNumArqLog, locDescOcorrencia)

        ' The flag is set but never cleared in this function, so it stays set for the caller after
        ' any rejected record.
        locOcorreuERRO = True

        ' The result is still False from the assignment at the top.
        Exit Function

ErroExecucao:

        ' The return code of supVerificaErro chooses the recovery. Code 1 retries the failing
        ' statement with Resume. Code 2 calls supLimpaForm and restores the default mouse pointer.
        ' Any other code just leaves the function.
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : supLimpaForm(Nothing)
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        End Select

        ' After runtime-error handling the function returns False, and locOcorreuERRO is not set
        ' on this path.
        Exit Function

        '-- Fim do Bloco de Tratamento de Erro
    End Function

End Module
