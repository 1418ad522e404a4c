' Imports a layout-versioned text file of auxiliary tables into the database as one transaction,
' writing problems to a log file beside the input. funImportaTabelasAcessoriasAR checks the system
' parameters and the default municipality, validates the header line and then reads the remaining
' lines. Each line is dispatched on its first character: a module-level record structure is filled
' and the matching funTrataReg handler is called. The handlers share module-level state with it:
' the current line, the log file number and the default municipality and UF. funTrataRegBairro is
' one such handler; any handler returning False makes the whole import roll back.
Imports VBLibrary
Imports LannoLia
Imports VisualBasic6_Support

Partial Module modPCARCETIL

    ''' <summary>
    ''' Returns -1 only after a commit; every other path leaves the result at False (0).
    ''' </summary>
    Public Function funImportaTabelasAcessoriasAR(parForm As VB6Form, parDatabaseODBC As DAODatabase, pnmArquivoImportacao As String) As Short

        ' Static recordsets keep their object variables between calls; each one is closed on the
        ' paths that opened it.
        Static rsDB As DAORecordset
        Static rsSC As DAORecordset

        Dim locAllowVersoesDiferentes As Boolean

        ' Every supCreateRecordset call here and in the handlers reads this global, so it must be
        ' set before any query runs.
        glbDataBaseODBC_xxJALBENIA = parDatabaseODBC

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
        funImportaTabelasAcessoriasAR = False

        glbSQL = "select * from ParametroSistema"
        ' Not of the returned value equals 0 only when the call returned -1, so this block runs
        ' only on success; any other return skips to the plain Exit Function below with the result
        ' still False.
        If (Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, 2, glbPlataforma, rsSC)) = 0 Then
            If rsSC.EOF = True Then
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Call supSMsgBox("O sistema não foi Parametrizado!", 48)
                Call rsSC.Close()
                Exit Function
            Else
                If IsNull(rsSC("cdMunicipioPadrao")) = True Then
                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                    Call supSMsgBox("É necessário informar o Município padrão na Customização do Sistema!", 48)
                    Call rsSC.Close()
                    Exit Function
                End If
                locMunicipioPadrao = rsSC("cdMunicipioPadrao").Value
                ' Only the exact value "S" enables replacement; the flag reaches each handler as
                ' pSubstitui, where True becomes -1 in the Short parameter.
                locAllowVersoesDiferentes = IIf(rsSC("inAtuRegTabAcessoria").Value = "S", True, False)
            End If

            Call rsSC.Close()

            ' The code is concatenated without quotes, so it must be numeric for this query to
            ' parse.
            glbSQL = "SELECT * FROM Municipio WHERE cdMunicipio = " & locMunicipioPadrao
            If (Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, 2, glbPlataforma, rsDB)) = 0 Then
                If rsDB.EOF Then
                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                    Call supSMsgBox("Município Padrão não Cadastrado!", 48)
                    Call rsDB.Close()
                    Exit Function
                Else
                    ' This UF is later used when a neighborhood names its municipality instead of
                    ' giving a code.
                    locUFPadrao.Value = rsDB("sgUF").Value
                    Call rsDB.Close()
                End If
            Else
                Exit Function
            End If

            locNumeroArquivo = VB6FileMethods.FreeFile6(0)
            VB6FileMethods.FileOpen6(locNumeroArquivo, pnmArquivoImportacao, OpenMode.Input, OpenAccess.Default, OpenShare.Default, -1)

            ' The first line is the header; it is consumed here and never dispatched by the loop.
            locLinha = VB6FileMethods.FileLineInput6(locNumeroArquivo)

            ' Reaching end of file right after the header means there are no data lines, so a
            ' header-only file is reported as empty.
            If VB6FileMethods.EOF6(locNumeroArquivo) = True Then
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Call supSMsgBox("Arquivo de Importação de Tabela Acessórias Vazio!", 48)
                VB6FileMethods.FileClose6(locNumeroArquivo)

                Exit Function
            End If

            ' Val of the first character must be 0 (a "0", but also a letter or space), and the
            ' four characters from position 2 must match VERSAO_IMPORTA_TABACCESS; a header
            ' starting with "1" is rejected as having no version.
            If Val(Left(locLinha, 1)) = 0 Then
                If VERSAO_IMPORTA_TABACCESS <> Mid(locLinha, 2, 4) Then
                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                    Call supSMsgBox("Versão do layout do aquivo (" & pnmArquivoImportacao & ") está incompatível com o layout atual (" & VERSAO_IMPORTA_TABACCESS & ") do Sistema de Procuradoria!", 48)
                    VB6FileMethods.FileClose6(locNumeroArquivo)
                    Exit Function
                End If
            Else
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Call supSMsgBox("Layout incompatível com o Sistema. Não existe versão no arquivo texto!", 48)
                VB6FileMethods.FileClose6(locNumeroArquivo)
                Exit Function
            End If

            locNumArqLog = VB6FileMethods.FreeFile6(0)

            ' Drops the last four characters and appends ".log", so "tabelas.txt" becomes
            ' "tabelas.log"; Output mode truncates any earlier log of that name.
            locnomeArqLOG = Mid(pnmArquivoImportacao, 1, VB6Methods.Len6(pnmArquivoImportacao) - 4) & ".log"

            VB6FileMethods.FileOpen6(locNumArqLog, locnomeArqLOG, OpenMode.Output, OpenAccess.Default, OpenShare.Default, -1)
            ' The transaction starts only after every check has passed, so the early exits above
            ' leave nothing to roll back.
            Call supBeginTrans()

            Do While Not VB6FileMethods.EOF6(locNumeroArquivo)
                locLinha = VB6FileMethods.FileLineInput6(locNumeroArquivo)
                ' Lines whose first character is not 1 to 9 match no case and are skipped
                ' silently.
                Select Case Left(locLinha, 1)

                    Case "1"
                        Call LimpaEstrutura(locRegUF)
                        Call PreencheEstrutura(locRegUF, locLinha)
                        If funTrataRegUF(locAllowVersoesDiferentes) = False Then GoTo Erro_Trata
                    Case "2"
                        Call LimpaEstrutura(locRegMunicipio)
                        Call PreencheEstrutura(locRegMunicipio, locLinha)
                        ' When the default code evaluates to zero, the first municipality record
                        ' read supplies the default code and UF for the records after it.
                        If Val(locMunicipioPadrao) = 0 Then
                            locMunicipioPadrao = locRegMunicipio.cdMunicipio.Value
                            locUFPadrao.Value = locRegMunicipio.sgUF.Value
                        End If

                        If funTrataRegMunicipio(locAllowVersoesDiferentes) = False Then GoTo Erro_Trata

                    Case "3"
                        Call LimpaEstrutura(locRegBairro)
                        Call PreencheEstrutura(locRegBairro, locLinha)

                        If funTrataRegBairro(locAllowVersoesDiferentes) = False Then GoTo Erro_Trata

                    Case "4"
                        Call LimpaEstrutura(locRegTipoLogradouro)
                        Call PreencheEstrutura(locRegTipoLogradouro, locLinha)
                        If funTrataRegTipoLogradouro(locAllowVersoesDiferentes) = False Then GoTo Erro_Trata

                    Case "5"
                        Call LimpaEstrutura(locRegLogradouro)
                        Call PreencheEstrutura(locRegLogradouro, locLinha)

                        If funTrataRegLogradouro(locAllowVersoesDiferentes) = False Then GoTo Erro_Trata

                    Case "6"
                        Call LimpaEstrutura(locRegPosicaoLogradouro)
                        Call PreencheEstrutura(locRegPosicaoLogradouro, locLinha)

                        If funTrataRegPosicaoLogradouro(locAllowVersoesDiferentes) = False Then GoTo Erro_Trata

                    Case "7"
                        Call LimpaEstrutura(locRegTipoCadastro)
                        Call PreencheEstrutura(locRegTipoCadastro, locLinha)

                        If funTrataRegTipoCadastro(locAllowVersoesDiferentes) = False Then GoTo Erro_Trata

                    Case "8"
                        Call LimpaEstrutura(locRegDivida)
                        Call PreencheEstrutura(locRegDivida, locLinha)

                        If funTrataRegDivida(locAllowVersoesDiferentes) = False Then GoTo Erro_Trata

                    Case "9"
                        Call LimpaEstrutura(locRegTributo)
                        Call PreencheEstrutura(locRegTributo, locLinha)

                        If funTrataRegTributo(locAllowVersoesDiferentes) = False Then GoTo Erro_Trata


                End Select
            Loop

            VB6FileMethods.FileClose6(locNumeroArquivo)

            Call subVerificaSegmentos()

            VB6FileMethods.FileClose6(locNumArqLog)

            ' Any text a handler wrote leaves the log non-empty; the user may open it with the
            ' associated application, and the commit still follows.
            If VB6FileMethods.FileLen6(locnomeArqLOG) > 0 Then
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                If supFMsgBox("ATENÇÃO! Houveram erros de Importação." & Chr(10) & "O arquivo " & locnomeArqLOG & " de LOG foi gerado." & Chr(10) & "Deseja abrir este arquivo agora?", vbQuestion + vbYesNo, 0) = vbYes Then
                    Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
                    Call funChamaAplicativoAssociado(parForm, locnomeArqLOG, 0)
                End If
            End If

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            ' The commit runs only after the log prompt has been answered.
            Call supCommitTrans()
            funImportaTabelasAcessoriasAR = -1
            Exit Function
        End If

        ' Reached when the ParametroSistema query fails; the result stays False.
        Exit Function

' Entered when any handler returns False: every row written so far is undone, both files are
' closed and the log path is shown if the log has content.
Erro_Trata:
        Call supRollback()
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        VB6FileMethods.FileClose6(locNumeroArquivo)
        Call subVerificaSegmentos()

        VB6FileMethods.FileClose6(locNumArqLog)

        If VB6FileMethods.FileLen6(locnomeArqLOG) > 0 Then
            Call supSMsgBox("Houveram erros de Importação verifique os detalhes no arquivo: " & locnomeArqLOG, 64)
        End If
    End Function

    ''' <summary>
    ''' Validates locRegBairro, which the caller has just filled, resolves its municipality and then
    ''' inserts the neighborhood, or updates its name when pSubstitui is nonzero. It returns True
    ''' after an insert, an update or a skipped existing row, and False after logging an invalid
    ''' record or a failed query.
    ''' </summary>
    Function funTrataRegBairro(pSubstitui As Short) As Boolean
        Static rsDB As DAORecordset
        Static rsSC As DAORecordset
        Dim locCodMunicipio As Long

        On Error GoTo Erro_Trata

        funTrataRegBairro = False

        ' Val yields 0 for a blank or non-numeric code, so both cases are rejected together with
        ' an empty name.
        If Val(Trim(locRegBairro.cdBairro.Value)) = 0 Or Trim(locRegBairro.nmBairro.Value) = "" Then
            VB6FileMethods.FilePrintLine6(locNumArqLog, "ERRO - Registro de Bairro Inválido!")
            VB6FileMethods.FilePrintLine6(locNumArqLog, locLinha)
            Exit Function
        End If

        ' Municipality resolution order: an explicit code must exist in Municipio; otherwise a
        ' non-blank name is resolved through funBuscaMunicipioPorNome within the default UF;
        ' otherwise the default municipality is used.
        If Val(Trim(locRegBairro.cdMunicipio.Value)) > 0 Then
            glbSQL = "SELECT cdMunicipio FROM Municipio WHERE cdMunicipio = " & Val(Trim(locRegBairro.cdMunicipio.Value))

            If (Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, 2, glbPlataforma, rsSC)) <> 0 Then
                Exit Function
            End If

            If rsSC.EOF Then
                VB6FileMethods.FilePrintLine6(locNumArqLog, "ERRO - O Município Associado ao Bairro é Inválido!")
                VB6FileMethods.FilePrintLine6(locNumArqLog, locLinha)

                Call rsSC.Close()

                Exit Function

            Else
                locCodMunicipio = rsSC("cdMunicipio").Value
                Call rsSC.Close()
            End If
        Else
            If Trim(locRegBairro.nmMunicipio.Value) <> "" Then
                If funBuscaMunicipioPorNome(locCodMunicipio, locRegBairro.nmMunicipio.Value, locUFPadrao.Value) = False Then
                    VB6FileMethods.FilePrintLine6(locNumArqLog, "ERRO - Não foi possível incluir Município associado ao Bairro!")
                    VB6FileMethods.FilePrintLine6(locNumArqLog, locLinha)

                    Exit Function
                End If
            Else
                locCodMunicipio = locMunicipioPadrao
            End If
        End If

        ' Neighborhoods are keyed by municipality and code together, so the same code may exist
        ' under different municipalities.
        glbSQL = "SELECT  cdBairro FROM Bairro WHERE cdMunicipio = " & locCodMunicipio

        glbSQL = glbSQL & " AND cdBairro = " & Val(Trim(locRegBairro.cdBairro.Value))

        If (Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, 2, glbPlataforma, rsDB)) <> 0 Then
            Exit Function
        End If

        If rsDB.EOF Then
            glbSQL = "INSERT INTO Bairro (cdMunicipio, cdBairro, nmBairro)"

            glbSQL = glbSQL & " VALUES (" & locCodMunicipio

            glbSQL = glbSQL & ", " & Val(Trim(locRegBairro.cdBairro.Value))

            ' The name is wrapped in Chr(34) double quotes after supDuplicaAspas has been applied
            ' to it.
            glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(Trim(locRegBairro.nmBairro.Value)) & Chr(34)

            glbSQL = glbSQL & ")"

            ' Mode 4 with no recordset argument runs the action statement; rsDB is still open from
            ' the lookup, so it is closed before leaving.
            If (Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, 4, glbPlataforma)) <> 0 Then
                Call rsDB.Close()
                Exit Function
            End If
        Else
            ' With pSubstitui zero, an existing row is left unchanged and the record still counts
            ' as handled.
            If pSubstitui Then
                glbSQL = "UPDATE Bairro SET nmBairro = " & Chr(34) & supDuplicaAspas(Trim(locRegBairro.nmBairro.Value)) & Chr(34)

                glbSQL = glbSQL & " WHERE cdMunicipio = " & locCodMunicipio

                glbSQL = glbSQL & " AND cdBairro = " & Val(Trim(locRegBairro.cdBairro.Value))

                If (Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, 4, glbPlataforma)) <> 0 Then
                    Call rsDB.Close()
                    Exit Function
                End If
            End If
        End If

        Call rsDB.Close()

        funTrataRegBairro = True

        Exit Function

Erro_Trata:
        ' supVerificaErro chooses the recovery: 1 retries the failing statement through Resume, 2
        ' clears forms and restores the pointer, and any other value returns False, which makes
        ' the caller roll back.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Nothing)
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        End Select
    End Function

End Module
