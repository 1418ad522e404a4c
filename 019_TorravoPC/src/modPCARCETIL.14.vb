' Loads tributo, UF and município reference records into the database and fills gaps in address
' data. The record structures hold fixed-length string fields. funTrataRegTributo and
' funTrataRegUF read the module-level locRegTributo and locRegUF, so the caller must fill those
' first, along with the raw line locLinha and the log file number locNumArqLog. Each of these
' functions validates its record and inserts it when its key is absent, or updates it when
' pSubstitui is nonzero. subVerificaSegmentos and funBuscaMunicipioPorNome create default rows
' where related data is missing. All queries are built in the shared glbSQL string and run through
' supCreateRecordset.
Option Strict Off
Option Explicit On

Imports VBLibrary
Imports LannoLia


Partial Module modPCARCETIL
	

	''' <summary>
	''' Holds one UF record: a 1-character record type, a 2-character sigla and a 50-character name,
	''' with widths matching the picture notes beside the fields.
	''' </summary>
	Friend Structure typRegUF
		Implements System.ICloneable
		Dim tpRegistro As VB6FixedString 	' A
		Dim sgUF As VB6FixedString 	' X(02)
		Dim nmUF As VB6FixedString 	' X(50)
		
		''' <summary>
		''' Structures cannot declare a parameterless Sub New, so this Boolean overload exists only
		''' to run InitializeUDT and ignores its argument; without it the fields stay Nothing until
		''' InitializeUDT is called.
		''' </summary>
		Public Sub New(ByVal dummyArg As Boolean)
			InitializeUDT()
		End Sub
		
		Public Sub InitializeUDT()
			tpRegistro = New VB6FixedString(1)
			sgUF = New VB6FixedString(2)
			nmUF = New VB6FixedString(50)
		End Sub
		
		''' <summary>
		''' Assigning Me copies the structure, then each fixed-string field is replaced by its own
		''' Clone() so the copy does not share those field objects with the original.
		''' </summary>
		Public Function Clone() As typRegUF
			Dim result As typRegUF = Me
			result.tpRegistro = tpRegistro.Clone()
			result.sgUF = sgUF.Clone()
			result.nmUF = nmUF.Clone()
			Return result
		End Function
		
		''' <summary>
		''' Gives ICloneable callers the same field-by-field copy, boxed as Object.
		''' </summary>
		Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
			Return Clone()
		End Function
	End Structure
	''' <summary>
	''' Município record: a 7-character code, a 50-character name and the 2-character UF it belongs
	''' to.
	''' </summary>
	Friend Structure typRegMunicipio
		Implements System.ICloneable
		Dim tpRegistro As VB6FixedString 	' A
		Dim cdMunicipio As VB6FixedString 	' X(07)
		Dim nmMunicipio As VB6FixedString 	' X(50)
		Dim sgUF As VB6FixedString 	' X(02)
		
		Public Sub New(ByVal dummyArg As Boolean)
			InitializeUDT()
		End Sub
		
		Public Sub InitializeUDT()
			tpRegistro = New VB6FixedString(1)
			cdMunicipio = New VB6FixedString(7)
			nmMunicipio = New VB6FixedString(50)
			sgUF = New VB6FixedString(2)
		End Sub
		
		''' <summary>
		''' Same copy pattern as typRegUF.Clone, with one Clone() per field.
		''' </summary>
		Public Function Clone() As typRegMunicipio
			Dim result As typRegMunicipio = Me
			result.tpRegistro = tpRegistro.Clone()
			result.cdMunicipio = cdMunicipio.Clone()
			result.nmMunicipio = nmMunicipio.Clone()
			result.sgUF = sgUF.Clone()
			Return result
		End Function
		
		Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
			Return Clone()
		End Function
	End Structure
	Partial Friend Structure typRegBairro
		Implements System.ICloneable
		''' <summary>
		''' Bairro record: code and name plus the code of its município; nmMunicipio carries no
		''' width note here.
		''' </summary>
		Dim tpRegistro As VB6FixedString 	' A
		Dim cdBairro As VB6FixedString 	' X(07)
		Dim nmBairro As VB6FixedString 	' X(50)
		Dim cdMunicipio As VB6FixedString 	' X(07)
		Dim nmMunicipio As VB6FixedString
		
		Public Sub New(ByVal dummyArg As Boolean)
			InitializeUDT()
		End Sub
	End Structure
	
	''' <summary>
	''' Validates locRegTributo, confirms that its tipo de cadastro and tipo de tributo exist in
	''' their lookup tables, then looks up the tributo by the pair (cdTipoCadastro, cdTributo).
	''' Returns True only on reaching the end: after an insert, after an update, or when an existing
	''' row is left alone. Each validation failure logs a message plus locLinha and returns False; a
	''' failed query returns False without logging here.
	''' </summary>
	Function funTrataRegTributo(pSubstitui As Short) As Boolean
		'
		' Descrição      : Checa se o tributo existe tomando como base o Tipo do
		'                  Cadastro e o Código do Tributo. Se nao existir, inclui.
		' Parâmetros     : Short - Substitui - se -1 substitui dados do Tributo
		' Retorno        : Boolean - True/False
		'
		
		Dim rsTipoCadastro As VBLibrary.DAORecordset
		Dim rsTipoTributo As VBLibrary.DAORecordset
		Dim rsTributo As VBLibrary.DAORecordset
		
		On Error GoTo Trata_Erro
		
		funTrataRegTributo = False
		
		' Val of a blank or non-numeric code yields 0, so "ABC" or "" is rejected just like an
		' explicit zero, while "0012" passes as 12; the four text fields must be non-blank after
		' Trim.
		If (Val(Trim(locRegTributo.cdTipoCadastro.Value)) = 0 Or Val(Trim(locRegTributo.cdTributo.Value)) = 0 Or Trim(locRegTributo.dsTributo.Value) = "" Or Trim(locRegTributo.daTributo.Value) = "" Or Trim(locRegTributo.sgTributo.Value) = "" Or Trim(locRegTributo.tpTributo.Value) = "") Then
			Call VB6FileMethods.FilePrintLine6(locNumArqLog, "ERRO - Registro de Tributo Inválido!")
			Call VB6FileMethods.FilePrintLine6(locNumArqLog, locLinha)
			
			Exit Function
		End If
		
		' The tipo must be one of these 16 single letters, and a letter that passes must also
		' exist in TipoTributo, which is checked below.
		If Trim(locRegTributo.tpTributo.Value) <> "I" And Trim(locRegTributo.tpTributo.Value) <> "T" And Trim(locRegTributo.tpTributo.Value) <> "M" And Trim(locRegTributo.tpTributo.Value) <> "S" And Trim(locRegTributo.tpTributo.Value) <> "V" And Trim(locRegTributo.tpTributo.Value) <> "A" And Trim(locRegTributo.tpTributo.Value) <> "D" And Trim(locRegTributo.tpTributo.Value) <> "H" And Trim(locRegTributo.tpTributo.Value) <> "U" And Trim(locRegTributo.tpTributo.Value) <> "C" And Trim(locRegTributo.tpTributo.Value) <> "E" And Trim(locRegTributo.tpTributo.Value) <> "F" And Trim(locRegTributo.tpTributo.Value) <> "G" And Trim(locRegTributo.tpTributo.Value) <> "J" And Trim(locRegTributo.tpTributo.Value) <> "K" And Trim(locRegTributo.tpTributo.Value) <> "L" Then
			
			Call VB6FileMethods.FilePrintLine6(locNumArqLog, "ERRO - Tipo de Tributo Inválido!")
			Call VB6FileMethods.FilePrintLine6(locNumArqLog, locLinha)
			
			Exit Function
		End If
		
		glbSQL = "SELECT cdTipoCadastro FROM TipoCadastro WHERE "
		' Numeric codes go into the SQL through Val, so padding and leading zeros are dropped and
		' no quoting is needed.
		glbSQL = glbSQL & " cdTipoCadastro = " & Val(Trim(locRegTributo.cdTipoCadastro.Value))
		If supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rsTipoCadastro) Then
		Else
			Exit Function
		End If
		
		If rsTipoCadastro.EOF Then
			Call VB6FileMethods.FilePrintLine6(locNumArqLog, "ERRO - Tipo de Cadastro " & Val(Trim(locRegTributo.cdTipoCadastro.Value)) & " inexistente na tabela de TipoCadastro!")
			Call VB6FileMethods.FilePrintLine6(locNumArqLog, locLinha)
			Call rsTipoCadastro.Close()
			
			Exit Function
		End If
		Call rsTipoCadastro.Close()
		
		glbSQL = "SELECT cdTipoTributo FROM TipoTributo WHERE "
		glbSQL = glbSQL & " cdTipoTributo = " & funSQLAjustaString(Trim(locRegTributo.tpTributo.Value))
		If supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rsTipoTributo) Then
		Else
			Exit Function
		End If
		
		If rsTipoTributo.EOF Then
			Call VB6FileMethods.FilePrintLine6(locNumArqLog, "ERRO - Tipo de Tributo " & Trim(locRegTributo.tpTributo.Value) & " inexistente na tabela de TipoTributo!")
			Call VB6FileMethods.FilePrintLine6(locNumArqLog, locLinha)
			Call rsTipoTributo.Close()
			
			
			Exit Function
		End If
		Call rsTipoTributo.Close()
		
		
		glbSQL = "SELECT cdTributo FROM Tributo WHERE "
		glbSQL = glbSQL & " cdTipoCadastro = " & Val(Trim(locRegTributo.cdTipoCadastro.Value))
		glbSQL = glbSQL & " AND cdTributo = " & Val(Trim(locRegTributo.cdTributo.Value))
		If supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rsTributo) Then
		Else
			Exit Function
		End If
		
		If (rsTributo.EOF = True) Then
			' The record's daTributo field is stored in the naTributo column, both here and in the
			' UPDATE below.
			glbSQL = "INSERT INTO Tributo (cdTipoCadastro, cdTributo, dsTributo, naTributo,"
			glbSQL = glbSQL & " sgTributo, cdTipoTributo)"
			glbSQL = glbSQL & " VALUES ("
			glbSQL = glbSQL & Val(Trim(locRegTributo.cdTipoCadastro.Value))
			glbSQL = glbSQL & ", " & Val(Trim(locRegTributo.cdTributo.Value))
			glbSQL = glbSQL & ", " & funSQLAjustaString(Trim(locRegTributo.dsTributo.Value))
			glbSQL = glbSQL & ", " & funSQLAjustaString(Trim(locRegTributo.daTributo.Value))
			glbSQL = glbSQL & ", " & funSQLAjustaString(Trim(locRegTributo.sgTributo.Value))
			glbSQL = glbSQL & ", " & funSQLAjustaString(Trim(locRegTributo.tpTributo.Value))
			glbSQL = glbSQL & ")"
			If supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
			Else
				Call rsTributo.Close()
				Exit Function
			End If
		Else
			' Under Option Strict Off any nonzero Short counts as True, so more than -1 triggers
			' the update; 0 keeps the existing row unchanged and still returns True.
			If pSubstitui Then
				glbSQL = "UPDATE Tributo SET dsTributo = " & funSQLAjustaString(Trim(locRegTributo.dsTributo.Value))
				glbSQL = glbSQL & ", naTributo = " & funSQLAjustaString(Trim(locRegTributo.daTributo.Value))
				glbSQL = glbSQL & ", sgTributo = " & funSQLAjustaString(Trim(locRegTributo.sgTributo.Value))
				glbSQL = glbSQL & ", cdTipoTributo = " & funSQLAjustaString(Trim(locRegTributo.tpTributo.Value))
				
				glbSQL = glbSQL & " WHERE cdTipoCadastro = " & Val(Trim(locRegTributo.cdTipoCadastro.Value))
				glbSQL = glbSQL & " AND cdTributo = " & Val(Trim(locRegTributo.cdTributo.Value))
				If supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
				Else
					Call rsTributo.Close()
					Exit Function
				End If
			End If
		End If
		' The lookup recordset stays open during the write and is closed on both the success and
		' the failed-write paths.
		Call rsTributo.Close()
		
		funTrataRegTributo = True
		
		Exit Function
		
Trata_Erro: 
		' supVerificaErro decides the outcome: 1 re-executes the failing statement through Resume,
		' and 2 clears the form and restores the default pointer; any other result falls out with
		' the False set at the top.
		Select Case supVerificaErro(Err())
			Case 1
				Resume 
			Case 2
				supLimpaForm(Nothing)
				VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		End Select
		
		
	End Function
	
	''' <summary>
	''' Follows the same check-then-insert-or-update pattern as funTrataRegTributo, for
	''' UnidadeFederacao keyed by sgUf; both sigla and nome must be non-blank.
	''' </summary>
	Function funTrataRegUF(pSubstitui As Short) As Boolean
		'
		' Descrição      : Checa se a UF existe. Se nao, inclui-a.
		' Parâmetros     : Short - Substitui - se -1 substitui dados da UF
		' Retorno        : Boolean - True/False
		'
		
		Dim rsUF As VBLibrary.DAORecordset
		
		On Error GoTo Trata_Erro
		
		funTrataRegUF = False
		
		If Trim(locRegUF.sgUF.Value) = "" Or Trim(locRegUF.nmUF.Value) = "" Then
			Call VB6FileMethods.FilePrintLine6(locNumArqLog, "ERRO - Registro de UF Inválido!")
			Call VB6FileMethods.FilePrintLine6(locNumArqLog, locLinha)
			
			Exit Function
		End If
		
		' These literals are double-quoted with embedded double quotes doubled, unlike the single
		' quotes of funSQLAjustaString; for example, sigla SP gives WHERE sgUf = "SP".
		glbSQL = "SELECT sgUf FROM UnidadeFederacao WHERE sgUf = """ & Replace(Trim(locRegUF.sgUF.Value), """", """""") & """"
		If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rsUF) Then
		Else
			Exit Function
		End If
		
		If rsUF.EOF = True Then
			glbSQL = "INSERT INTO UnidadeFederacao(sgUf, nmUf)"
			glbSQL = glbSQL & " VALUES (""" & Replace(Trim(locRegUF.sgUF.Value), """", """""") & """"
			glbSQL = glbSQL & ", """ & Replace(Trim(locRegUF.nmUF.Value), """", """""") & """)"
			If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
			Else
				Call rsUF.Close()
				Exit Function
			End If
		Else
			' A nonzero pSubstitui overwrites only nmUf, because the sigla is the key.
			If pSubstitui Then
				glbSQL = "UPDATE UnidadeFederacao SET nmUf = """ & Replace(Trim(locRegUF.nmUF.Value), """", """""") & """"
				glbSQL = glbSQL & " WHERE sgUf = """ & Replace(Trim(locRegUF.sgUF.Value), """", """""") & """"
				If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
				Else
					Call rsUF.Close()
					Exit Function
				End If
			End If
		End If
		Call rsUF.Close()
		
		funTrataRegUF = True
		
		Exit Function
		
Trata_Erro: 
		Select Case supVerificaErro(Err())
			Case 1
				Resume 
			Case 2
				supLimpaForm(Nothing)
				VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		End Select
		
	End Function
	
	''' <summary>
	''' Finds each Logradouro with no PosicaoLogradouro row and gives it a default segment 1, using
	''' the first TipoLogradouro row and the first Bairro of the logradouro's município; each insert
	''' is written to the log.
	''' </summary>
	Sub subVerificaSegmentos()
		
		'    Procura nas tabelas PosicaoLogradouro e Logradouro registros que
		'    nao tem segmento associados.
		
		Dim rsLogradouro As VBLibrary.DAORecordset
		Dim rsTipoLogradouro As VBLibrary.DAORecordset
		Dim rsBairro As VBLibrary.DAORecordset
		
		
		Dim tCDMunicipio As Integer
		Dim tCDBairro As Integer
		Dim tCDTPLogradouro As Integer
		
		Dim tNMBairro As String
		Dim tNMTPLogradouro As String
		
		On Error GoTo Trata_Erro
		
		
		'*** SELECIONA TODOS LOGRADOUROS QUE NAO TEM SEGMENTOS ASSOCIADOS
		glbSQL = "SELECT Logradouro.cdMunicipio, Logradouro.cdLogradouro, Logradouro.naLogradouro,"
		glbSQL = glbSQL & " PosicaoLogradouro.nrSegmento"
		glbSQL = glbSQL & " FROM Logradouro LEFT JOIN PosicaoLogradouro"
		glbSQL = glbSQL & " ON (Logradouro.cdLogradouro = PosicaoLogradouro.cdLogradouro)"
		glbSQL = glbSQL & " AND (Logradouro.cdMunicipio = PosicaoLogradouro.cdMunicipio)"
		' The LEFT JOIN leaves nrSegmento Null only when no position row matches both cdLogradouro
		' and cdMunicipio, so this filter keeps just the logradouros without segments.
		glbSQL = glbSQL & " WHERE (((PosicaoLogradouro.nrSegmento) Is Null))"
		If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rsLogradouro) Then
		Else
			Exit Sub
		End If
		
		If rsLogradouro.EOF = True Then
			Call rsLogradouro.Close()
			Exit Sub
		End If
		
		'*** SELECIONA O TIPO DE LOGRADOURO
		glbSQL = "SELECT TOP 1 TipoLogradouro.cdTpLogradouro, TipoLogradouro.naTpLogradouro"
		glbSQL = glbSQL & " From TipoLogradouro"
		If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rsTipoLogradouro) Then
		Else
			Exit Sub
		End If
		
		If rsTipoLogradouro.EOF = True Then
			Call VB6FileMethods.FilePrintLine6(locNumArqLog, "ERRO - Não existem Tipos de Logradouros Cadastrados!")
			Call VB6FileMethods.FilePrintLine6(locNumArqLog, "****************************************************")
			Call rsLogradouro.Close()
			Call rsTipoLogradouro.Close()
			Exit Sub
		Else
			tCDTPLogradouro = rsTipoLogradouro("cdTpLogradouro").Value
			tNMTPLogradouro = rsTipoLogradouro("naTpLogradouro").Value
			
		End If
		
		Call rsTipoLogradouro.Close()
		
		' tCDMunicipio caches the município whose first bairro is loaded; starting at 0 makes the
		' first row trigger a lookup for any nonzero município code.
		tCDMunicipio = 0
		tCDBairro = 0
		
		Do While rsLogradouro.EOF = False
			
			'*** SE MUDOU O MUNICIPIO, PEGA PRIMEIRO BAIRRO CADASTRADO NESTE MUNICIPIO
			If rsLogradouro("cdMunicipio").Value <> tCDMunicipio Then
				
				glbSQL = "SELECT TOP 1 Bairro.cdMunicipio, Bairro.cdBairro, Bairro.nmBairro"
				glbSQL = glbSQL & " FROM Bairro WHERE cdMunicipio = " & rsLogradouro("cdMunicipio").Value
				If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rsBairro) Then
				Else
					Exit Sub
				End If
				
				If rsBairro.EOF Then
					Call VB6FileMethods.FilePrintLine6(locNumArqLog, "ERRO - Não existem Bairros Cadstrados para o Município " & rsLogradouro("cdMunicipio").Value)
					Call VB6FileMethods.FilePrintLine6(locNumArqLog, "*******************************************************")
					' Resetting the cache to 0 makes the next row of this same município query and
					' log again instead of reusing a missing bairro, and the GoTo skips the
					' insert.
					tCDMunicipio = 0
					tCDBairro = 0
					Call rsBairro.Close()
					GoTo ProximoLogradouro
				Else
					tCDMunicipio = rsBairro("cdMunicipio").Value
					tCDBairro = rsBairro("cdBairro").Value
					tNMBairro = rsBairro("nmBairro").Value
					
				End If
				Call rsBairro.Close()
			End If
			'*** INSERE REGISTRO NA TABELA PosicaoLogradouro
			
			
			glbSQL = "INSERT INTO PosicaoLogradouro ( cdMunicipio, cdLogradouro, nrSegmento,"
			glbSQL = glbSQL & " cdTpLogradouro, cdCep, dsSegmento, cdBairro )"
			glbSQL = glbSQL & " VALUES ( " & rsLogradouro("cdMunicipio").Value
			glbSQL = glbSQL & ", " & rsLogradouro("CdLogradouro").Value
			glbSQL = glbSQL & ", 1"
			glbSQL = glbSQL & ", " & tCDTPLogradouro
			glbSQL = glbSQL & ", 0"
			glbSQL = glbSQL & ", """ & "Incluído pelo Programa de Importaçao"""
			glbSQL = glbSQL & ", " & tCDBairro & ")"
			
			If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
			Else
				Call rsLogradouro.Close()
				Exit Sub
			End If
			' This line is logged with the ERRO prefix after a successful insert, so the log lists
			' each logradouro that received a default segment.
			Call VB6FileMethods.FilePrintLine6(locNumArqLog, "ERRO - Incluído um Segmento para o Logradouro " & rsLogradouro("cdMunicipio").Value & "/" & rsLogradouro("CdLogradouro").Value & "-" & rsLogradouro("naLogradouro").Value)
			Call VB6FileMethods.FilePrintLine6(locNumArqLog, "*********************************************")
ProximoLogradouro: 
			Call rsLogradouro.MoveNext()
		Loop 
		Call rsLogradouro.Close()
		
		Exit Sub
Trata_Erro: 
		Select Case supVerificaErro(Err())
			Case 1
				Resume 
			Case 2
				supLimpaForm(Nothing)
				VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		End Select
		Exit Sub
		
	End Sub
	
	''' <summary>
	''' Returns in ParcdMunicipio the code of the município whose name matches ParnmMunicipio
	''' ignoring case, creating one under ParUFPadrao when none matches. A blank ParUFPadrao returns
	''' False at once and leaves ParcdMunicipio untouched.
	''' </summary>
	Function funBuscaMunicipioPorNome(ByRef ParcdMunicipio As Integer, ParnmMunicipio As String, ParUFPadrao As String) As Boolean
		Dim rsMunicipio As VBLibrary.DAORecordset
		
		On Error GoTo Trata_Erro
		
		funBuscaMunicipioPorNome = False
		If Trim(ParUFPadrao) = "" Then Exit Function
		
		ParcdMunicipio = 0
		' Both sides are upper-cased, so "são paulo" matches a stored "SÃO PAULO", and only the
		' first matching row is used. ParcdMunicipio was zeroed just before, so a failed lookup
		' query returns False with 0.
		glbSQL = "SELECT cdMunicipio FROM Municipio WHERE UCASE(nmMunicipio) = """ & Replace(UCase(Trim(ParnmMunicipio)), """", """""") & """"
		If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rsMunicipio) Then
		Else
			Exit Function
		End If
		
		If rsMunicipio.EOF = False Then
			ParcdMunicipio = rsMunicipio("cdMunicipio").Value
			funBuscaMunicipioPorNome = True
			Call rsMunicipio.Close()
			Exit Function
		End If
		Call rsMunicipio.Close()
		
		glbSQL = "select MAX(cdMunicipio) as MaiorMunicipio from Municipio"
		If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rsMunicipio) Then
		Else
			Exit Function
		End If
		
		' The new code is the current maximum plus one; for example, 4205 becomes 4206.
		' ParcdMunicipio already holds this code if the INSERT below fails and False is returned.
		ParcdMunicipio = rsMunicipio("MaiorMunicipio").Value + 1
		
		Call rsMunicipio.Close()
		
		glbSQL = "INSERT INTO Municipio (cdMunicipio, nmMunicipio, sgUf, cdMunicipioTJ)"
		glbSQL = glbSQL & " VALUES (" & ParcdMunicipio
		glbSQL = glbSQL & ", """ & Replace(Trim(ParnmMunicipio), """", """""") & """"
		glbSQL = glbSQL & ", """ & Replace(Trim(ParUFPadrao), """", """""") & """"
		' cdMunicipioTJ is left null for municípios created here.
		glbSQL = glbSQL & ", null)"
		If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
		Else
			Exit Function
		End If
		
		funBuscaMunicipioPorNome = True
		Exit Function
		
Trata_Erro: 
		Select Case supVerificaErro(Err())
			Case 1
				Resume 
			Case 2
				supLimpaForm(Nothing)
				VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		End Select
		Exit Function
		
	End Function
	
	
	''' <summary>
	''' Returns the sgUf of the município set as cdMunicipioPadrao in ParametroSistema, or "" when
	''' the join finds no row or the query fails. This query uses glbDataBaseODBC, passes no
	''' recordset, and reads its result from glbSnapShot.
	''' </summary>
	Function ProcuraUFMunicipioPadrao() As String
		On Error GoTo Trata_Erro
		
		ProcuraUFMunicipioPadrao = ""
		
		glbSQL = "SELECT Municipio.sgUf "
		glbSQL = glbSQL & " FROM Municipio "
		glbSQL = glbSQL & " INNER JOIN ParametroSistema "
		glbSQL = glbSQL & " ON Municipio.cdMunicipio = ParametroSistema.cdMunicipioPadrao "
		If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) = False Then
			Exit Function
		End If
		
		If Not glbSnapShot.EOF Then
			ProcuraUFMunicipioPadrao = glbSnapShot("sgUF").Value
		End If
		glbSnapShot.Close()
		Exit Function

Trata_Erro:
		' The mouse pointer is reset before the check; only result 1 retries, and otherwise the
		' value assigned so far is returned.
		VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
		If supVerificaErro(Err()) = 1 Then
			Resume 
		End If
	End Function
	
	''' <summary>
	''' Quotes a value for SQL with single quotes and doubles embedded ones, so D'Ávila becomes
	''' 'D''Ávila'. An empty string, or Nothing, since it compares equal to "", becomes a single
	''' space, giving ' '.
	''' </summary>
	Function funSQLAjustaString(parValor As String) As String
		funSQLAjustaString = "'" & Replace(If(IsNull(parValor), " ", If(parValor = "", " ", parValor)), "'", "''") & "'"
	End Function
	
End Module
