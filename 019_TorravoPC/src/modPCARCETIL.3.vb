' Applies one fixed-width return record, read from locRegistro into locRegRetorno, to the debt
' database according to its operation code. Code 1 prints the rejection text on a report that is
' created on the first such record. Codes 3, 4 and 5 run UPDATE statements on
' CertidaoLevantamento, Inscricao and Debito, but only after funAlimentaDados finds at least one
' matching debt. All SQL is built in the shared glbSQL, and any failure sets
' glbRelatorioCancelado. funVerificaUnicoUsuario is a separate check that refuses to go on when
' more than one host or session is using the database.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Imports LannoLia
Imports TORRAVO.Utils
Imports DRAVIREL.Integracao.Proxies
Imports DRAVIREL.Integracao.Contracts

Partial Module modPCARCETIL

	'Controle de parâmetros e definição de variáveis

    Private Sub subGeraRegDetalhe()

        ' Opened only by the existence query below. The operation 1 path and a failed open both
        ' leave before the Close at the exit label, so that Close is reached only after the
        ' recordset was created.
        Dim rdmSQL As DAORecordset

        'Identifica os campos que serão ou não utilizados
        With locRegRetorno
            'Alimenta a variável locRegRetorno com o LayOut do arquivo de Retorno do PC
            .AnoCertidao = Mid(locRegistro.Value, 1, 4)
            ' Fixed positions: certificate year 1-4, certificate number 5-12, petition year 13-16,
            ' petition number 17-24, petition date 25-32 (DDMMYYYY), distribution 33-62, OAB
            ' 63-82, operation 83. Mid returns the raw text, so leading zeros and padding spaces
            ' are kept.
            .nrCertidao = Mid(locRegistro.Value, 5, 8)
            .AnoPeticao = Mid(locRegistro.Value, 13, 4)
            .nrPeticao = Mid(locRegistro.Value, 17, 8)
            .dtPeticao = Mid(locRegistro.Value, 25, 8)
            .Distribuicao = Mid(locRegistro.Value, 33, 30)
            .OABProcurador = Mid(locRegistro.Value, 63, 20)
            .Operacao = Mid(locRegistro.Value, 83, 1)
            ' The two layouts are told apart by whether positions 74-80 hold digits. Both branches
            ' end the rejection text at position 283: 116 + 168 - 1 = 283 and 84 + 200 - 1 = 283.
            If VB6Methods.IsNumeric6(Mid(locRegistro.Value, 74, 7)) Then
                .Rejeicao = Mid(locRegistro.Value, 116, 168)
            Else
                .Rejeicao = Mid(locRegistro.Value, 84, 200)
            End If
        End With

        ' Operation 1 touches no table. It only lists the record on the occurrences report, and
        ' Val turns a blank or non-digit code into 0, which matches no branch.
        If Val(locRegRetorno.Operacao) = 1 Then
            ' locinRelatorioCriado is set only when subCriaRelatorio succeeds, so the report is
            ' initialised once for the first rejected record and reused for the rest.
            If Not locinRelatorioCriado Then
                Call subCriaRelatorio()
                If glbRelatorioCancelado Then
                    Exit Sub
                End If
            End If

            ' Prints certificate number, a slash, the year, four spaces and the rejection text,
            ' for example "00001234/2023    " followed by the text. This lines up under the header
            ' set in subCriaRelatorio.
            supImprimeLinha(locRegRetorno.nrCertidao & "/" & locRegRetorno.AnoCertidao & "    " & locRegRetorno.Rejeicao, "")
            Exit Sub
        End If

        'Monta o SQL de Seleção
        glbSQL = funAlimentaDados(locRegRetorno.AnoCertidao, locRegRetorno.nrCertidao)

        'Cria o RecordSet
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rdmSQL) Then
            ' A failed existence query cancels the whole run, and nothing has been updated yet at
            ' this point.
            glbRelatorioCancelado = True
            Exit Sub
        End If

        'Teste para verificar a existéncia do Registro
        If rdmSQL.RecordCount > 0 Then

            'Emissão de Requisição
            If Val(locRegRetorno.Operacao) = 3 Then

                'Monta a consulta de atualização de CertidaoLevantamento
                glbSQL = "UPDATE "
                ' Operation 3 runs three updates in a fixed order: the certificate, then the
                ' inscriptions, then the debts from status 2 to 3. The Inscricao update selects
                ' debts still at stParcela = 2, so it must run before the Debito update changes
                ' them.
                glbSQL = glbSQL & "CertidaoLevantamento "
                ' Text fields go in double quotes with any embedded double quote doubled. Numeric
                ' fields go through CShort/CInt, which raise an exception on non-numeric text, and
                ' this routine has no handler for it.
                glbSQL = glbSQL & "SET nrOAB = " & Chr(34) & Replace(locRegRetorno.OABProcurador, Chr(34), Chr(34) & Chr(34)) & Chr(34)
                glbSQL = glbSQL & ", dtAnoPeticao = " & CShort(locRegRetorno.AnoPeticao)
                glbSQL = glbSQL & ", nrPeticao = " & CInt(locRegRetorno.nrPeticao)
                glbSQL = glbSQL & ", nrProcesso = " & Chr(34) & Replace(locRegRetorno.Distribuicao, Chr(34), Chr(34) & Chr(34)) & Chr(34)
                glbSQL = glbSQL & ", inEmissaoPeticao = 'S'"
                ' The certificate key is year, number and type 'A'. Type 'A' is the same type used
                ' in funAlimentaDados and in every update below.
                glbSQL = glbSQL & " WHERE CertidaoLevantamento.dtAnoCertidao = " & CShort(locRegRetorno.AnoCertidao)
                glbSQL = glbSQL & " AND CertidaoLevantamento.nrCertidao = " & CInt(locRegRetorno.nrCertidao)
                glbSQL = glbSQL & " AND CertidaoLevantamento.inTipoCertidao = " & Chr(39) & "A" & Chr(39)

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                    glbRelatorioCancelado = True
                    GoTo subGeraRegDetalheSaida
                End If

                glbSQL = "UPDATE Inscricao "
                glbSQL = glbSQL & "SET Inscricao.nrProcesso = " & Chr(34) & Replace(locRegRetorno.Distribuicao, Chr(34), Chr(34) & Chr(34)) & Chr(34)
                ' The date is masked from DDMMYYYY to DD/MM/YYYY and parsed by DateValue under the
                ' system date settings. It is then written as mm/dd/yyyy between # delimiters:
                ' "25122023" becomes "25/12/2023" and then #12/25/2023#.
                glbSQL = glbSQL & ", Inscricao.dtAjuizamento = #" & VB6Methods.Format6(DateValue(VB6Methods.Format6(locRegRetorno.dtPeticao, "##/##/####", 0, 0)), "mm/dd/yyyy", 0, 0) & "# "
                ' UPDATE ... FROM with a join limits the change to inscriptions whose matching
                ' debt, on all six key columns, has the status given in the WHERE clause.
                glbSQL = glbSQL & " FROM Inscricao INNER JOIN Debito ON"
                glbSQL = glbSQL & "      Inscricao.cdTipoCadastro = Debito.cdTipoCadastro"
                glbSQL = glbSQL & "  AND Inscricao.nrCadastro = Debito.nrCadastro"
                glbSQL = glbSQL & "  AND Inscricao.dtAnoDebito = Debito.dtAnoDebito"
                glbSQL = glbSQL & "  AND Inscricao.cdDivida = Debito.cdDivida"
                glbSQL = glbSQL & "  AND Inscricao.cdsubDivida = Debito.cdsubDivida"
                glbSQL = glbSQL & "  AND Inscricao.nrParcela = Debito.nrParcela"
                glbSQL = glbSQL & " WHERE Inscricao.nrCertidao = " & CInt(locRegRetorno.nrCertidao)
                glbSQL = glbSQL & " AND Inscricao.dtAnoDocumento = " & CShort(locRegRetorno.AnoCertidao)
                glbSQL = glbSQL & " AND Debito.stParcela = 2"

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                    glbRelatorioCancelado = True
                    GoTo subGeraRegDetalheSaida
                End If

                'Monta a consulta de atualização de Parcela
                glbSQL = "UPDATE "
                glbSQL = glbSQL & "Debito "
                ' Moves only the status-2 debts linked through DebitoCertidao to this type 'A'
                ' certificate. Other debts of the same registration are left alone.
                glbSQL = glbSQL & "SET Debito.stParcela=3 "
                glbSQL = glbSQL & "WHERE Debito.stParcela = 2 "
                glbSQL = glbSQL & "AND EXISTS (SELECT 1 FROM "
                glbSQL = glbSQL & "CertidaoLevantamento INNER JOIN DebitoCertidao "
                glbSQL = glbSQL & "ON CertidaoLevantamento.inTipoCertidao = DebitoCertidao.inTipoCertidao "
                glbSQL = glbSQL & "AND CertidaoLevantamento.nrCertidao = DebitoCertidao.nrCertidao "
                glbSQL = glbSQL & "AND CertidaoLevantamento.dtAnoCertidao = DebitoCertidao.dtAnoCertidao "
                glbSQL = glbSQL & "WHERE DebitoCertidao.nrParcela = Debito.nrParcela "
                glbSQL = glbSQL & "AND DebitoCertidao.cdSubDivida = Debito.cdSubDivida "
                glbSQL = glbSQL & "AND DebitoCertidao.cdDivida = Debito.cdDivida "
                glbSQL = glbSQL & "AND DebitoCertidao.dtAnoDebito = Debito.dtAnoDebito "
                glbSQL = glbSQL & "AND DebitoCertidao.nrCadastro = Debito.nrCadastro "
                glbSQL = glbSQL & "AND DebitoCertidao.cdTipoCadastro = Debito.cdTipoCadastro "
                glbSQL = glbSQL & " AND CertidaoLevantamento.dtAnoCertidao = " & CShort(locRegRetorno.AnoCertidao)
                glbSQL = glbSQL & " AND CertidaoLevantamento.nrCertidao = " & CInt(locRegRetorno.nrCertidao)
                glbSQL = glbSQL & " AND CertidaoLevantamento.inTipoCertidao = " & Chr(39) & "A" & Chr(39) & ")"

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                    glbRelatorioCancelado = True
                    GoTo subGeraRegDetalheSaida
                End If

            End If

            'Retirada da Emissão de Requisição - Liminar não concedida
            If Val(locRegRetorno.Operacao) = 4 Then

                'Monta a consulta de atualização de Certidão
                glbSQL = "UPDATE "
                glbSQL = glbSQL & "CertidaoLevantamento "
                ' Operation 4 blanks the OAB and process fields with a single space and zeroes the
                ' petition year and number. Unlike operation 5, it leaves inEmissaoPeticao and the
                ' Debito status unchanged.
                glbSQL = glbSQL & "SET nrOAB = " & Chr(39) & Space(1) & Chr(39)
                glbSQL = glbSQL & ", dtAnoPeticao = 0"
                glbSQL = glbSQL & ", nrPeticao = 0"
                glbSQL = glbSQL & ", nrProcesso = " & Chr(39) & Space(1) & Chr(39)
                glbSQL = glbSQL & " WHERE CertidaoLevantamento.dtAnoCertidao = " & CShort(locRegRetorno.AnoCertidao)
                glbSQL = glbSQL & " AND CertidaoLevantamento.nrCertidao = " & CInt(locRegRetorno.nrCertidao)
                glbSQL = glbSQL & " AND CertidaoLevantamento.inTipoCertidao = " & Chr(39) & "A" & Chr(39)
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                    glbRelatorioCancelado = True
                    GoTo subGeraRegDetalheSaida
                End If

                glbSQL = "UPDATE Inscricao "
                glbSQL = glbSQL & "SET Inscricao.nrProcesso = " & Chr(39) & Space(1) & Chr(39)
                ' Inscriptions lose their filing date. Only those whose debt is at status 3 are
                ' selected, which are the ones operation 3 moved.
                glbSQL = glbSQL & ", Inscricao.dtAjuizamento = NULL"
                glbSQL = glbSQL & " FROM Inscricao INNER JOIN Debito ON"
                glbSQL = glbSQL & "      Inscricao.cdTipoCadastro = Debito.cdTipoCadastro"
                glbSQL = glbSQL & "  AND Inscricao.nrCadastro = Debito.nrCadastro"
                glbSQL = glbSQL & "  AND Inscricao.dtAnoDebito = Debito.dtAnoDebito"
                glbSQL = glbSQL & "  AND Inscricao.cdDivida = Debito.cdDivida"
                glbSQL = glbSQL & "  AND Inscricao.cdsubDivida = Debito.cdsubDivida"
                glbSQL = glbSQL & "  AND Inscricao.nrParcela = Debito.nrParcela"
                glbSQL = glbSQL & " WHERE Inscricao.nrCertidao = " & CInt(locRegRetorno.nrCertidao)
                glbSQL = glbSQL & " AND Inscricao.dtAnoDocumento = " & CShort(locRegRetorno.AnoCertidao)
                glbSQL = glbSQL & " AND Debito.stParcela = 3"
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                    glbRelatorioCancelado = True
                    GoTo subGeraRegDetalheSaida
                End If

            End If

            'Cancelamento definitivo de Emissão de Requisição
            If Val(locRegRetorno.Operacao) = 5 Then
                'Característica retirada do campo Operação: qualquer retirada do arquivo com
                'qualquer motivo.

                'Monta a consulta de atualização de Certidão
                glbSQL = "UPDATE "
                glbSQL = glbSQL & "CertidaoLevantamento "
                glbSQL = glbSQL & "SET nrOAB = " & Chr(39) & Space(1) & Chr(39)
                glbSQL = glbSQL & ", dtAnoPeticao = 0"
                glbSQL = glbSQL & ", nrPeticao = 0"
                glbSQL = glbSQL & ", nrProcesso = " & Chr(39) & Space(1) & Chr(39)
                ' Operation 5 also resets inEmissaoPeticao to 'N'. It then clears the inscriptions
                ' and finally returns the debts from 3 to 2.
                glbSQL = glbSQL & ", inEmissaoPeticao = 'N'"
                glbSQL = glbSQL & " WHERE CertidaoLevantamento.dtAnoCertidao = " & CShort(locRegRetorno.AnoCertidao)
                glbSQL = glbSQL & " AND CertidaoLevantamento.nrCertidao = " & CInt(locRegRetorno.nrCertidao)
                glbSQL = glbSQL & " AND CertidaoLevantamento.inTipoCertidao = " & Chr(39) & "A" & Chr(39)
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                    glbRelatorioCancelado = True
                    GoTo subGeraRegDetalheSaida
                End If

                ' Must run before the Debito update below, because it selects inscriptions by
                ' Debito.stParcela = 3.
                glbSQL = "UPDATE Inscricao "
                glbSQL = glbSQL & "SET Inscricao.nrProcesso = " & Chr(39) & Space(1) & Chr(39)
                glbSQL = glbSQL & ", Inscricao.dtAjuizamento = NULL"
                glbSQL = glbSQL & " FROM Inscricao INNER JOIN Debito ON"
                glbSQL = glbSQL & "      Inscricao.cdTipoCadastro = Debito.cdTipoCadastro"
                glbSQL = glbSQL & "  AND Inscricao.nrCadastro = Debito.nrCadastro"
                glbSQL = glbSQL & "  AND Inscricao.dtAnoDebito = Debito.dtAnoDebito"
                glbSQL = glbSQL & "  AND Inscricao.cdDivida = Debito.cdDivida"
                glbSQL = glbSQL & "  AND Inscricao.cdsubDivida = Debito.cdsubDivida"
                glbSQL = glbSQL & "  AND Inscricao.nrParcela = Debito.nrParcela"
                glbSQL = glbSQL & " WHERE Inscricao.nrCertidao = " & CInt(locRegRetorno.nrCertidao)
                glbSQL = glbSQL & " AND Inscricao.dtAnoDocumento = " & CShort(locRegRetorno.AnoCertidao)
                glbSQL = glbSQL & " AND Debito.stParcela = 3"
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                    glbRelatorioCancelado = True
                    GoTo subGeraRegDetalheSaida
                End If

                'Monta a consulta de atualização de Parcela
                glbSQL = "UPDATE "
                glbSQL = glbSQL & "Debito "
                ' Reverse of operation 3: linked debts go from status 3 back to 2, so a later
                ' operation 3 record can select them again.
                glbSQL = glbSQL & "SET Debito.stParcela=2 "
                glbSQL = glbSQL & "WHERE Debito.stParcela = 3 "
                glbSQL = glbSQL & "AND EXISTS (SELECT 1 FROM "
                glbSQL = glbSQL & "CertidaoLevantamento INNER JOIN DebitoCertidao "
                glbSQL = glbSQL & "ON CertidaoLevantamento.inTipoCertidao = DebitoCertidao.inTipoCertidao "
                glbSQL = glbSQL & "AND CertidaoLevantamento.nrCertidao = DebitoCertidao.nrCertidao "
                glbSQL = glbSQL & "AND CertidaoLevantamento.dtAnoCertidao = DebitoCertidao.dtAnoCertidao "
                glbSQL = glbSQL & "WHERE DebitoCertidao.nrParcela = Debito.nrParcela "
                glbSQL = glbSQL & "AND DebitoCertidao.cdSubDivida = Debito.cdSubDivida "
                glbSQL = glbSQL & "AND DebitoCertidao.cdDivida = Debito.cdDivida "
                glbSQL = glbSQL & "AND DebitoCertidao.dtAnoDebito = Debito.dtAnoDebito "
                glbSQL = glbSQL & "AND DebitoCertidao.nrCadastro = Debito.nrCadastro "
                glbSQL = glbSQL & "AND DebitoCertidao.cdTipoCadastro = Debito.cdTipoCadastro "
                glbSQL = glbSQL & " AND CertidaoLevantamento.dtAnoCertidao = " & CShort(locRegRetorno.AnoCertidao)
                glbSQL = glbSQL & " AND CertidaoLevantamento.nrCertidao = " & CInt(locRegRetorno.nrCertidao)
                glbSQL = glbSQL & " AND CertidaoLevantamento.inTipoCertidao = " & Chr(39) & "A" & Chr(39) & ")"

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                    glbRelatorioCancelado = True
                    GoTo subGeraRegDetalheSaida
                End If

            End If
        End If

' Reached after a normal pass or by GoTo after a failed update. Updates that already ran for this
' record are not undone here.
subGeraRegDetalheSaida:
'*--------------------------------------------------------------------------------------------------*
'* FECHA TODOS OS RECORDSETS CRIADOS
'*--------------------------------------------------------------------------------------------------*
        rdmSQL.Close()

    End Sub
	''' <summary>
	''' Builds the existence query for subGeraRegDetalhe. The query returns one row when at least
	''' one debt of the certificate has a DebitoCertidao link and an Inscricao row. The result is
	''' also left in glbSQL, which the caller then overwrites with each update.
	''' </summary>
	Private Function funAlimentaDados(PANOCERTIDAO As String, pnrCertidao As String) As String

		' TOP 1 1 returns at most one row, so the caller's RecordCount > 0 test only asks whether
		' any match exists.
		glbSQL = "SELECT TOP 1 1 FROM Debito "
		glbSQL = glbSQL & "INNER JOIN DebitoCertidao "
		glbSQL = glbSQL & "ON Debito.cdTipoCadastro=DebitoCertidao.cdTipoCadastro "
		glbSQL = glbSQL & "AND Debito.nrCadastro=DebitoCertidao.nrCadastro "
		glbSQL = glbSQL & "AND Debito.dtAnoDebito=DebitoCertidao.dtAnoDebito "
		glbSQL = glbSQL & "AND Debito.cdDivida=DebitoCertidao.cdDivida "
		glbSQL = glbSQL & "AND Debito.cdSubdivida=DebitoCertidao.cdSubdivida "
		glbSQL = glbSQL & "AND Debito.nrParcela=DebitoCertidao.nrParcela "
		glbSQL = glbSQL & "INNER JOIN Inscricao "
		glbSQL = glbSQL & "ON DebitoCertidao.cdTipoCadastro=Inscricao.cdTipoCadastro "
		glbSQL = glbSQL & "AND DebitoCertidao.nrCadastro=Inscricao.nrCadastro "
		glbSQL = glbSQL & "AND DebitoCertidao.dtAnoDebito=Inscricao.dtAnoDebito "
		glbSQL = glbSQL & "AND DebitoCertidao.cdDivida=Inscricao.cdDivida "
		glbSQL = glbSQL & "AND DebitoCertidao.cdSubdivida=Inscricao.cdSubdivida "
		glbSQL = glbSQL & "AND DebitoCertidao.nrParcela=Inscricao.nrParcela "

		' The status filter follows the update that will run: 3 needs debts at 2, while 4 and 5
		' need debts at 3. Any other code adds no filter and then matches no update branch, so the
		' record only opens and closes the recordset.
		If Val(locRegRetorno.Operacao) = 3 Then
			glbSQL = glbSQL & " AND Debito.stParcela = 2 "
		ElseIf (Val(locRegRetorno.Operacao) = 4 Or Val(locRegRetorno.Operacao) = 5) Then
			glbSQL = glbSQL & " AND Debito.stParcela = 3 "
		End If

		' Val tolerates padding: "2023" gives 2023 and "00001234" gives 1234. Non-numeric text
		' gives 0, which matches no certificate instead of raising an error.
		glbSQL = glbSQL & "AND DebitoCertidao.dtAnoCertidao = " & Val(PANOCERTIDAO) & " "
		glbSQL = glbSQL & "AND DebitoCertidao.nrCertidao = " & Val(pnrCertidao) & " "
		glbSQL = glbSQL & "AND DebitoCertidao.inTipoCertidao = " & Chr(39) & "A" & Chr(39)

		funAlimentaDados = glbSQL

	End Function
	''' <summary>
	''' Fills glbNovoParametrosRelatorio, reads the city name for the title and initialises the
	''' occurrences report. On failure it sets glbRelatorioCancelado, which makes subGeraRegDetalhe
	''' stop.
	''' </summary>
	Private Sub subCriaRelatorio()

		'*--------------------------------------------------------------------------------------------------*
		'* Definição de Variáveis
		'*--------------------------------------------------------------------------------------------------*
		Dim locDescricaoTitulo As String = ""

		'*--------------------------------------------------------------------------------------------------*
		'* Redimensiona o Array de Colunas
		'*--------------------------------------------------------------------------------------------------*
		ReDimGlbColunas(0) ' Redimensiona as Colunas

		'*--------------------------------------------------------------------------------------------------*
		'* Configuração dos Parametros do Relatorio
		'*--------------------------------------------------------------------------------------------------*
		With glbNovoParametrosRelatorio
			.cdRelatorio = 0
			' Column header for the lines written by supImprimeLinha: certificate first, then the
			' rejection text.
			.dsCabecalhoLinha1 = "CERTIDÃO         DESCRIÇÃO"
			.dsCabecalhoLinha2 = ""
			.dsCaminhoFigura = ""
			.dsFonteCabecalhoLinha1 = "Roman 12cpi"
			.dsFonteCabecalhoLinha2 = "Roman 12cpi"
			.dsFonteDados = "Roman 12cpi"
			.dsFonteDoTitulo = "Roman 12cpi"
			.dsNomeArquivo = "ARRETJUR.REL"
			.dsTextoFinal = ""
			.dsTitulo = "<@ nmPrefeitura                          @>     OCORRÊNCIAS NO GOVBR PC    Data: " & Chr(14) & "DDMMYYYY>     Página: " & Chr(14) & "PPPP"
			.inAlinhaCabecalhoLinha1 = 0 'Alinhado a Esquerda
			.inAlinhaCabecalhoLinha2 = 0
			.inAlinhaTitulo = 0
			.inGrade = "N"
			.inImprimeAcentuacao = 0
			.inImprimePanoFundo = True
			.inImprimeRodape = True
			.inOrientacao = 0
			.inSaidaCriptografada = 0
			.inSaidaRelatorio = 2
			.inTrueGrid = "N"
			.inUtilizaAssinatura = 0
			.nmRelatorio = "Ocorrências de importação no GOVBR PC"
			.nrColunasLinha = 0
			.nrCopias = 1
			' Sixty lines per page and eighty characters per line. Rejection text longer than the
			' line space left after the certificate is up to the report routines.
			.nrLinasPorPagina = 60
			.nrLinhaAposTitulo = 2
			.nrLinhasAposCabecalhoLinha1 = 1
			.nrLinhasAposCabecalhoLinha2 = 0
			.nrTamanhoFonteCabecalhoLinha1 = 10
			.nrTamanhoFonteCabecalhoLinha2 = 10
			.nrTamanhoFonteDados = 10
			.nrTamanhoFonteTitulo = 10
			.nrTamanhoLinha = 80
			.vlAlturaFigura = 0
			.vlComprimentoFigura = 0
			.vlCoordenadaXFigura = 0
			.vlCoordenadaYFigura = 0
			.vlMargemEsquerda = 0
			.vlMargemSuperior = 0
		End With

		'*--------------------------------------------------------------------------------------------------*
		'* Faz seleção do Titulo de acordo com Prefeitura
		'*--------------------------------------------------------------------------------------------------*
		glbSQL = "SELECT NMPREFEITURA FROM PARAMETROS"
		' Uses the shared glbSnapShot rather than a local recordset. If PARAMETROS has no row, the
		' title text stays an empty string.
		If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then
			If Not (glbSnapShot.EOF) Then
				' The city name is uppercased and wrapped in the same <@ @> markers that appear in
				' dsTitulo.
				locDescricaoTitulo = "<@" & UCase(glbSnapShot("NmPrefeitura").Value) & "@>"
			End If
			glbSnapShot.Close()
		End If

		'*--------------------------------------------------------------------------------------------------*
		'* Inicializa Relatório
		'*--------------------------------------------------------------------------------------------------*
		If Not supInicializaRelatorio(0, locDescricaoTitulo, Nothing) Then
			glbRelatorioCancelado = True
			Exit Sub
		End If

		' Set only after a successful initialisation, so a failed attempt is never taken as an
		' existing report.
		locinRelatorioCriado = True

	End Sub
	''' <summary>
	''' Returns True when at most one host (platform 2) or session (platform 3) is counted on the
	''' database. Other platform values leave the count at 0 and also return True.
	''' </summary>
	Public Function funVerificaUnicoUsuario() As Boolean

		' With Resume Next, a runtime error inside a branch does not stop the function. The count
		' keeps its last value, 0 if nothing was read.
		On Error Resume Next
		Dim vrlContUsuario As Short
		funVerificaUnicoUsuario = False
		vrlContUsuario = 0

		'Checar se não há mais alguém usando o sistema.
		If glbPlataforma = 2 Then
			' Counts distinct non-blank host names connected to the same database as the current
			' connection. The current machine is among them, so 1 means no one else is connected.
			glbSQL = "SELECT distinct(hostname) FROM master.dbo.sysprocesses WHERE hostname <> '' AND dbid = (select dbid from master.dbo.sysprocesses where spid = @@spid)"
			' Queries through glbDataBaseODBC, not the glbDataBaseODBC_xxJALBENIA connection used
			' by the update routines.
			If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then
				funVerificaUnicoUsuario = False
				Exit Function
			Else
				vrlContUsuario = CShort(glbSnapShot.RecordCount)
				glbSnapShot.Close()
			End If
		ElseIf glbPlataforma = 3 Then
			' Counts sessions with a non-blank user, status INACTIVE and a schema equal to the
			' connection's name. Rows are counted, not distinct hosts.
			glbSQL = "SELECT * FROM V$SESSION WHERE USERNAME <> ' ' AND UPPER(STATUS) = 'INACTIVE' AND UPPER(SCHEMANAME) = '" & glbDataBaseODBC.Name & "'"
			If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then
				funVerificaUnicoUsuario = False
				Exit Function
			Else
				vrlContUsuario = CShort(glbSnapShot.RecordCount)
				glbSnapShot.Close()
			End If
		End If

		' For example, three hosts give a count of 3: the message reports 3 users and the function
		' returns False, so the caller must not start the import.
		If vrlContUsuario > 1 Then
			supSMsgBox(
				"Não é possível a Geração dos Movimentos das Certidões Importadas. " &
				"Esse procedimento exige a exclusividade de acesso ao Sistema. " &
				"Há " & VB6Methods.Str6(vrlContUsuario) & " usuários acessando o sistema neste momento. " &
				"Operação cancelada!", 64)
		Else
			funVerificaUnicoUsuario = True
		End If

	End Function

End Module
