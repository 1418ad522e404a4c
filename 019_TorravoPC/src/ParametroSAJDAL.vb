' Keeps the SAJ integration settings in the ParametroSAJ table, which this code treats as holding
' a single row. funExisteParametro reads that row into a ParametroSAJBLL object, and funAtualiza
' replaces the whole table with one row built from the object, so the two methods must agree on
' which property maps to which column. Yes/no flags are stored as the letters S and N. The one
' exception is the homologation flag, which is written as 1 or 0 and read back as a boolean. Both
' methods share the glfParametroSAJ container, which Dispose releases.
Option Strict Off
Option Explicit On

Imports LannoLia.modSUCollection

Friend Class ParametroSAJDAL
	Implements IDisposable
	
	Private glfParametroSAJ As New LannoLia.clsContainer
	
	''' <summary>
	''' '''''''''''''''''''''''''''''''''''''''''''''''''
	''' Carga de dados de ParametroSAJ
	''' '''''''''''''''''''''''''''''''''''''''''''''''''
	''' </summary>
	''' <param name="parobjParametroSAJ"></param>
	''' <param name="parOutErro"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Function funExisteParametro(ByVal parobjParametroSAJ As ParametroSAJBLL, ByRef parOutErro As Boolean) As Boolean
		
		' *************************
		' Declaraçao de variaveis
		' *************************
		Dim lstrSQL As String
		
		' The flag is cleared first, so False with the flag clear means the table is empty, while
		' a set flag means the query failed.
		parOutErro = False
		
		On Error GoTo err_funExisteParametro
		
		' *************************
		' Inicializaçao de variaveis
		' *************************
		funExisteParametro = False
		' There is no WHERE clause; the settings come from the first row returned, and funAtualiza
		' keeps that as the only row.
		lstrSQL = "SELECT * FROM ParametroSAJ"
		
		If glfParametroSAJ.LoadFromSQL(lstrSQL, LannoLia.modSUSQL.glbDataBaseODBC, 0, False) Then
			If glfParametroSAJ.EOF Then
				Exit Function
			End If
			
			With parobjParametroSAJ
				' Flag columns hold S or N. Only the value S gives True; N or an empty value gives
				' False.
				.inIntegracaoSAJ = glfParametroSAJ.FieldByName("inIntegracaoSAJ").AsString = "S"
				' This column is written as 1 or 0 by funAtualiza and is read as a boolean, unlike
				' the S/N flags.
				.inHomologacaoTJE = glfParametroSAJ.FieldByName("AMBIENTE_HOMOLOGACAO").AsBoolean
				.dsUrlSAJ = glfParametroSAJ.FieldByName("dsUrlSAJ").AsString
				.inIntegracaoAutomatica = glfParametroSAJ.FieldByName("inIntegracaoAutomatica").AsString = "S"
				.cdTipoDocPeticaoInicial = glfParametroSAJ.FieldByName("cdTipoDocPeticaoInicial").AsInteger
				.nrDocumentoPeticaoInicial = glfParametroSAJ.FieldByName("nrDocumentoPeticaoInicial").AsInteger
				.nrSequenciaPeticaoInicial = glfParametroSAJ.FieldByName("nrSequenciaPeticaoInicial").AsInteger
				.cdTipoDocDividaAtiva = glfParametroSAJ.FieldByName("cdTipoDocDividaAtiva").AsInteger
				.nrDocumentoDividaAtiva = glfParametroSAJ.FieldByName("nrDocumentoDividaAtiva").AsInteger
				.nrSequenciaDividaAtiva = glfParametroSAJ.FieldByName("nrSequenciaDividaAtiva").AsInteger
				.idMotivoGRERJAusente = glfParametroSAJ.FieldByName("idMotivoGRERJAusente").AsInteger
				' Property and column names differ for the phase codes:
				' cdFasePeticionamentoInicial maps to cdFasePeticaoInicial and
				' cdFasePeticionamentoIntermediario to cdFasePeticaoIntermediaria. funAtualiza
				' uses the same pairs, and inTamanhoAnexo likewise maps to Tamanho_Anexo.
				.cdFasePeticionamentoInicial = glfParametroSAJ.FieldByName("cdFasePeticaoInicial").AsInteger
				.cdFasePeticionamentoIntermediario = glfParametroSAJ.FieldByName("cdFasePeticaoIntermediaria").AsInteger
				.cdFaseIntimacao = glfParametroSAJ.FieldByName("cdFaseIntimacao").AsInteger
				.dsLocalArmazenamentoCertAutenticacao = glfParametroSAJ.FieldByName("dsLocalArmazenamentoCertAutenticacao").AsString
				.dsNomeArmazenamentoCertAutenticacao = glfParametroSAJ.FieldByName("dsNomeArmazenamentoCertAutenticacao").AsString
				.dsNomeAmigavelCertAutenticacao = glfParametroSAJ.FieldByName("dsNomeAmigavelCertAutenticacao").AsString
				.dsLocalArmazenamentoCertPeticao = glfParametroSAJ.FieldByName("dsLocalArmazenamentoCertPeticao").AsString
				.dsNomeArmazenamentoCertPeticao = glfParametroSAJ.FieldByName("dsNomeArmazenamentoCertPeticao").AsString
				.dsNomeAmigavelCertPeticao = glfParametroSAJ.FieldByName("dsNomeAmigavelCertPeticao").AsString
				.inSelecionarCertificadoPeticao = glfParametroSAJ.FieldByName("inSelecionarCertificadoPeticao").AsString = "S"
				.dsLocalArmazenamentoCertCDA = glfParametroSAJ.FieldByName("dsLocalArmazenamentoCertCDA").AsString
				.dsNomeArmazenamentoCertCDA = glfParametroSAJ.FieldByName("dsNomeArmazenamentoCertCDA").AsString
				.dsNomeAmigavelCertCDA = glfParametroSAJ.FieldByName("dsNomeAmigavelCertCDA").AsString
				.inSelecionarCertificadoCDA = glfParametroSAJ.FieldByName("inSelecionarCertificadoCDA").AsString = "S"
				.inTamanhoAnexo = glfParametroSAJ.FieldByName("Tamanho_Anexo").AsInteger
			End With
			
			funExisteParametro = True
			
		Else
err_funExisteParametro: 
			parOutErro = True
			Exit Function
		End If
		
	End Function
	
	''' <summary>
	''' ''''''''''''''''''''''''''''''''''''''''''''
	''' Metodo de atualizaçao de ParametroSAJ
	''' ''''''''''''''''''''''''''''''''''''''''''''
	''' </summary>
	''' <param name="parobjParametroSAJ"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Function funAtualiza(ByVal parobjParametroSAJ As ParametroSAJBLL) As Boolean
		
		' *************************
		' Declaraçao de variaveis
		' *************************
		Dim lstrSQL As String
		
		' *************************
		' Inicializaçao de variaveis
		' *************************
		funAtualiza = False
		
		' *************************
		' Inclusao
		' *************************
		lstrSQL = "TRUNCATE TABLE ParametroSAJ;"
		' The batch first empties the table and then inserts one row, so after it runs the table
		' holds only the row written here and no UPDATE branch is needed.
		lstrSQL = lstrSQL & "INSERT INTO ParametroSAJ "
		' The order of this column list must match the order of the values appended below, item by
		' item. That is why the phase codes come right after dsUrlSAJ both here and in VALUES,
		' although they are read in a different order.
		lstrSQL = lstrSQL & "(inIntegracaoSAJ"
		lstrSQL = lstrSQL & ", AMBIENTE_HOMOLOGACAO"
		lstrSQL = lstrSQL & ", dsUrlSAJ"
		lstrSQL = lstrSQL & ", cdFasePeticaoInicial"
		lstrSQL = lstrSQL & ", cdFasePeticaoIntermediaria"
		lstrSQL = lstrSQL & ", cdFaseIntimacao"
		lstrSQL = lstrSQL & ", inIntegracaoAutomatica"
		lstrSQL = lstrSQL & ", cdTipoDocPeticaoInicial"
		lstrSQL = lstrSQL & ", nrDocumentoPeticaoInicial"
		lstrSQL = lstrSQL & ", nrSequenciaPeticaoInicial"
		lstrSQL = lstrSQL & ", cdTipoDocDividaAtiva"
		lstrSQL = lstrSQL & ", nrDocumentoDividaAtiva"
		lstrSQL = lstrSQL & ", nrSequenciaDividaAtiva"
		lstrSQL = lstrSQL & ", dsLocalArmazenamentoCertAutenticacao"
		lstrSQL = lstrSQL & ", dsNomeArmazenamentoCertAutenticacao"
		lstrSQL = lstrSQL & ", dsNomeAmigavelCertAutenticacao"
		lstrSQL = lstrSQL & ", dsLocalArmazenamentoCertPeticao"
		lstrSQL = lstrSQL & ", dsNomeArmazenamentoCertPeticao"
		lstrSQL = lstrSQL & ", dsNomeAmigavelCertPeticao"
		lstrSQL = lstrSQL & ", inSelecionarCertificadoPeticao"
		lstrSQL = lstrSQL & ", dsLocalArmazenamentoCertCDA"
		lstrSQL = lstrSQL & ", dsNomeArmazenamentoCertCDA"
		lstrSQL = lstrSQL & ", dsNomeAmigavelCertCDA"
		lstrSQL = lstrSQL & ", inSelecionarCertificadoCDA"
		lstrSQL = lstrSQL & ", idMotivoGRERJAusente"
		lstrSQL = lstrSQL & ", Tamanho_Anexo)"
		lstrSQL = lstrSQL & " VALUES "
		With parobjParametroSAJ
			' Booleans become the quoted letters 'S' or 'N', matching the comparison with S used
			' when the row is read.
			lstrSQL = lstrSQL & "(" & If(.inIntegracaoSAJ, "'S'", "'N'")
			' The homologation flag is written as the bare numbers 1 or 0, without quotes.
			lstrSQL = lstrSQL & "," & If(.inHomologacaoTJE, "1", "0")
			' Text values are wrapped in quotes with inner single quotes doubled, so a'b is sent
			' as 'a''b'. Unlike OrgaoDAL, empty text is written as '' rather than NULL.
			lstrSQL = lstrSQL & ", '" & Replace(.dsUrlSAJ, "'", "''") & "'"
			' Numeric properties are appended in their string form, so a phase code of 12 adds ",
			' 12" to the statement.
			lstrSQL = lstrSQL & ", " & .cdFasePeticionamentoInicial
			lstrSQL = lstrSQL & ", " & .cdFasePeticionamentoIntermediario
			lstrSQL = lstrSQL & ", " & .cdFaseIntimacao
			lstrSQL = lstrSQL & ", " & If(.inIntegracaoAutomatica, "'S'", "'N'")
			lstrSQL = lstrSQL & ", " & .cdTipoDocPeticaoInicial
			lstrSQL = lstrSQL & ", " & .nrDocumentoPeticaoInicial
			lstrSQL = lstrSQL & ", " & .nrSequenciaPeticaoInicial
			lstrSQL = lstrSQL & ", " & .cdTipoDocDividaAtiva
			lstrSQL = lstrSQL & ", " & .nrDocumentoDividaAtiva
			lstrSQL = lstrSQL & ", " & .nrSequenciaDividaAtiva
			lstrSQL = lstrSQL & ", '" & Replace(.dsLocalArmazenamentoCertAutenticacao, "'", "''") & "'"
			lstrSQL = lstrSQL & ", '" & Replace(.dsNomeArmazenamentoCertAutenticacao, "'", "''") & "'"
			lstrSQL = lstrSQL & ", '" & Replace(.dsNomeAmigavelCertAutenticacao, "'", "''") & "'"
			lstrSQL = lstrSQL & ", '" & Replace(.dsLocalArmazenamentoCertPeticao, "'", "''") & "'"
			lstrSQL = lstrSQL & ", '" & Replace(.dsNomeArmazenamentoCertPeticao, "'", "''") & "'"
			lstrSQL = lstrSQL & ", '" & Replace(.dsNomeAmigavelCertPeticao, "'", "''") & "'"
			lstrSQL = lstrSQL & ", " & If(.inSelecionarCertificadoPeticao, "'S'", "'N'")
			lstrSQL = lstrSQL & ", '" & Replace(.dsLocalArmazenamentoCertCDA, "'", "''") & "'"
			lstrSQL = lstrSQL & ", '" & Replace(.dsNomeArmazenamentoCertCDA, "'", "''") & "'"
			lstrSQL = lstrSQL & ", '" & Replace(.dsNomeAmigavelCertCDA, "'", "''") & "'"
			lstrSQL = lstrSQL & ", " & If(.inSelecionarCertificadoCDA, "'S'", "'N'")
			lstrSQL = lstrSQL & ", " & .idMotivoGRERJAusente
			' The last value also closes the VALUES parenthesis, so any column added to the list
			' needs its value inserted before this line.
			lstrSQL = lstrSQL & ", " & .inTamanhoAnexo & ")"
		End With
		
		' Unlike the other writes in these classes, the batch is sent with RECORDSET_DYNASET;
		' success is still the -1 return.
		If LannoLia.modSUSQL.supCreateRecordset(lstrSQL, 512, LannoLia.modTALMERIA.glbDatabase, LannoLia.modSUSQL.glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_DYNASET, LannoLia.modSUSQL.glbPlataforma) = -1 Then
			funAtualiza = True
		End If
		
	End Function
	
	Private Sub Class_Initialize_VB6()
		
	End Sub
	Public Sub New()
		MyBase.New()
		Class_Initialize_VB6()
	End Sub
	
	Private Sub Class_Terminate_VB6()
		
		glfParametroSAJ = Nothing
		
	End Sub
	
	Public Overloads Sub Dispose() Implements IDisposable.Dispose
		Dispose(True)
		GC.SuppressFinalize(Me)
	End Sub
	
	Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
		' Releases the shared container on either Dispose path; the query methods depend on it
		' afterwards.
		Class_Terminate_VB6()
	End Sub
End Class
