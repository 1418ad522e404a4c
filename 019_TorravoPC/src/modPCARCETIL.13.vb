' Validates address records held in the module's record fields and writes them into the
' TipoLogradouro and PosicaoLogradouro tables. Each function checks the record's required fields,
' looks up existing rows by key, and inserts a missing row or, when pSubstitui is nonzero, updates
' an existing one. Rejected records are written to the log file locNumArqLog along with the raw
' line locLinha, and the function still returns True so the caller can move on. A False result
' means a database call failed or the error handler ran. A position record is accepted only if its
' street type is already in TipoLogradouro, so type records must be stored before the positions
' that reference them.
Option Strict Off
Option Explicit On

Imports VBRUN
Imports VBLibrary
Imports LannoLia
Imports SharedVB6
Imports Torravo.Utils.Dao
Imports Torravo.PC.Dominio
Imports Torravo.Utils.VBRun

Partial Module modPCARCETIL
    ''' <summary>
    ''' Database handle passed with glbDatabase and glbPlataforma to every supCreateRecordset call
    ''' in this file.
    ''' </summary>
    Public glbDataBaseODBC_xxJALBENIA As VBLibrary.DAODatabase
	
	''' <summary>
	''' Log file number used by every FilePrintLine6 call; the file must be open before either
	''' function runs.
	''' </summary>
	Private locNumArqLog As Short
	''' <summary>
	''' Municipio code used when a position record gives neither a municipio code nor a municipio
	''' name.
	''' </summary>
	Private locMunicipioPadrao As Integer

	''' <summary>
	''' Returns True when the record is stored, skipped or rejected with a log entry. Returns False
	''' when supCreateRecordset fails or the error handler exits.
	''' </summary>
	Public Function funTrataRegPosicaoLogradouro(pSubstitui As Short) As Boolean
		Dim rstMunicipio As VBLibrary.DAORecordset
		Dim rstBairro As VBLibrary.DAORecordset
		Dim rstTipoLogradouro As VBLibrary.DAORecordset
		Dim rstLogradouro As VBLibrary.DAORecordset
		Dim rstPosicaoLogradouro As VBLibrary.DAORecordset

		On Error GoTo errGeral

		funTrataRegPosicaoLogradouro = False

		' Val returns 0 for blank or non-numeric text, so any missing street, segment, type or
		' bairro code rejects the record; for example, a cdBairro of "abc" becomes 0.
		If Val(Trim(locRegPosicaoLogradouro.CdLogradouro.Value)) = 0 Or Val(Trim(locRegPosicaoLogradouro.sqSegmento.Value)) = 0 Or Val(Trim(locRegPosicaoLogradouro.CdTipoLogradouro.Value)) = 0 Or Val(Trim(locRegPosicaoLogradouro.cdBairro.Value)) = 0 Then
			VB6FileMethods.FilePrintLine6(locNumArqLog, "ERRO - Registro de Posição do Logradouro Inválido!")
			VB6FileMethods.FilePrintLine6(locNumArqLog, locLinha)
		Else
			Dim vCdMun As Integer
			' The municipio comes from an explicit code, which must exist in Municipio; otherwise
			' from a name passed with locUFPadrao; otherwise from locMunicipioPadrao.
			If Val(Trim(locRegPosicaoLogradouro.cdMunicipio.Value)) > 0 Then
				glbSQL = "SELECT cdMunicipio FROM Municipio " & "WHERE " & "cdMunicipio = " & Val(Trim(locRegPosicaoLogradouro.cdMunicipio.Value))

				If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT, _
					glbPlataforma, rstMunicipio) Then
					Exit Function
				End If

				If rstMunicipio.EOF Then
					VB6FileMethods.FilePrintLine6(locNumArqLog, "ERRO - O Município Associado a Posição do Logradouro é Inválido!")
					VB6FileMethods.FilePrintLine6(locNumArqLog, locLinha)
					rstMunicipio.Close()
					' Jumping to proxRegistro returns True, so an invalid reference skips only
					' this record.
					GoTo proxRegistro
				End If

				vCdMun = Val(Trim(locRegPosicaoLogradouro.cdMunicipio.Value))
				rstMunicipio.Close()
			Else
				If Trim(locRegPosicaoLogradouro.nmMunicipio.Value) <> "" Then
					' vCdMun is passed as the first argument and is used as the municipio code for
					' every later query.
					If Not funBuscaMunicipioPorNome(vCdMun, locRegPosicaoLogradouro.nmMunicipio.Value, locUFPadrao.Value) Then
						VB6FileMethods.FilePrintLine6(locNumArqLog, "ERRO - Não foi possível incluir Município associado a Posição Logradouro!")
						VB6FileMethods.FilePrintLine6(locNumArqLog, locLinha)
						GoTo proxRegistro
					End If
				Else
					vCdMun = locMunicipioPadrao
				End If
			End If

			'Resultset de Bairro
			glbSQL = "SELECT  " & "cdBairro " & "FROM Bairro " & "WHERE " & "cdMunicipio = " & vCdMun
			' The bairro is looked up by both municipio and bairro code, so a bairro code that
			' exists only under another municipio is rejected.
			glbSQL = glbSQL & " AND " & "cdBairro = " & Val(Trim(locRegPosicaoLogradouro.cdBairro.Value))

			If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT, _
				glbPlataforma, rstBairro) Then
				Exit Function
			End If

			If rstBairro.EOF Then
				VB6FileMethods.FilePrintLine6(locNumArqLog, "ERRO - O Bairro Associado a Posição do Logradouro é Inválido!")
				VB6FileMethods.FilePrintLine6(locNumArqLog, locLinha)
				rstBairro.Close()
				GoTo proxRegistro
			End If

			rstBairro.Close()

			'Resultset de TipoLogradouro
			glbSQL = "SELECT cdTpLogradouro FROM TipoLogradouro WHERE cdTpLogradouro = " & Val(Trim(locRegPosicaoLogradouro.CdTipoLogradouro.Value))

			If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT, _
				glbPlataforma, rstTipoLogradouro) Then
				Exit Function
			End If

			' A missing type is logged but does not jump to proxRegistro; the function still falls
			' through to the same True result.
			If rstTipoLogradouro.EOF Then
				VB6FileMethods.FilePrintLine6(locNumArqLog, "ERRO - O Tipo de Logradouro Associado a Posição do Logradouro é Inválido!")
				VB6FileMethods.FilePrintLine6(locNumArqLog, locLinha)
				rstTipoLogradouro.Close()
			Else
				rstTipoLogradouro.Close()

				'Resultset de Logradouro
				glbSQL = "SELECT  " & "cdLogradouro " & "FROM Logradouro " & "WHERE " & "cdMunicipio = " & vCdMun
				glbSQL = glbSQL & " AND " & "cdLogradouro = " & Val(Trim(locRegPosicaoLogradouro.CdLogradouro.Value))

				If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT, _
					glbPlataforma, rstLogradouro) Then
					Exit Function
				End If

				If rstLogradouro.EOF Then
					VB6FileMethods.FilePrintLine6(locNumArqLog, "ERRO - O Logradouro Associado a Posição do Logradouro é Inválido!")
					VB6FileMethods.FilePrintLine6(locNumArqLog, locLinha)
					rstLogradouro.Close()
				Else
					rstLogradouro.Close()

					'Resultset de PosicaoLogradouro
					glbSQL = "SELECT nrSegmento FROM PosicaoLogradouro"
					glbSQL = glbSQL & " " & "WHERE " & "cdMunicipio = " & vCdMun
					glbSQL = glbSQL & " AND " & "cdLogradouro = " & Val(Trim(locRegPosicaoLogradouro.CdLogradouro.Value))
					glbSQL = glbSQL & " AND " & "nrSegmento = " & Val(Trim(locRegPosicaoLogradouro.sqSegmento.Value))

					If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT, _
						glbPlataforma, rstPosicaoLogradouro) Then
						Exit Function
					End If

					If rstPosicaoLogradouro.EOF Then
						glbSQL = "INSERT INTO PosicaoLogradouro (cdMunicipio, cdLogradouro, nrSegmento,"
						glbSQL = glbSQL & " cdTpLogradouro, cdCep, dsSegmento, cdBairro)"

						glbSQL = glbSQL & " VALUES (" & vCdMun
						glbSQL = glbSQL & ", " & Val(Trim(locRegPosicaoLogradouro.CdLogradouro.Value))
						glbSQL = glbSQL & ", " & Val(Trim(locRegPosicaoLogradouro.sqSegmento.Value))
						glbSQL = glbSQL & ", " & Val(Trim(locRegPosicaoLogradouro.CdTipoLogradouro.Value))
						' The CEP passes through Val, which stops at the first non-digit; for
						' example, "01310-100" becomes 1310.
						glbSQL = glbSQL & ", " & Val(Trim(locRegPosicaoLogradouro.CEP.Value))
						' The description is trimmed, passed through supDuplicaAspas and then
						' wrapped in double quotes as a string literal.
						glbSQL = glbSQL & ", """ & supDuplicaAspas(Trim(locRegPosicaoLogradouro.DsSegmento.Value)) & """"
						glbSQL = glbSQL & ", " & Val(Trim(locRegPosicaoLogradouro.cdBairro.Value))
						glbSQL = glbSQL & ")"

						If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_EXECUTE, _
							glbPlataforma) Then
							' Closes the open snapshot before returning False so it is not left
							' open.
							rstPosicaoLogradouro.Close()
							Exit Function
						End If
					Else
						' pSubstitui is a Short used as a flag: any nonzero value updates the
						' existing row, and 0 leaves it unchanged while still returning True.
						If pSubstitui Then
							' Only the type, CEP, description and bairro columns change; the key
							' columns in the WHERE clause stay as they are.
							glbSQL = "UPDATE PosicaoLogradouro SET cdTpLogradouro = " & Val(Trim(locRegPosicaoLogradouro.CdTipoLogradouro.Value)) & ", cdCep = " & Val(Trim(locRegPosicaoLogradouro.CEP.Value)) & ", dsSegmento = " & funSQLAjustaString(Trim(locRegPosicaoLogradouro.DsSegmento.Value)) & ", cdBairro = " & Val(Trim(locRegPosicaoLogradouro.cdBairro.Value))
							glbSQL = glbSQL & " WHERE cdMunicipio = " & vCdMun & " AND CdLogradouro = " & Val(Trim(locRegPosicaoLogradouro.CdLogradouro.Value)) & " AND NrSegmento = " & Val(Trim(locRegPosicaoLogradouro.sqSegmento.Value))

							If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_EXECUTE, _
								glbPlataforma) Then
								rstPosicaoLogradouro.Close()
								Exit Function
							End If
						End If
					End If

					rstPosicaoLogradouro.Close()
				End If
			End If
		End If

' Reached both by records that were stored and by records that were rejected, so both cases report
' True.
proxRegistro: 
		funTrataRegPosicaoLogradouro = True
		Exit Function

' A result of 1 from supVerificaErro resumes at the failing statement. A result of 2 clears the
' form and restores the default cursor. Any path out of this handler returns False, because True
' is set only just before the normal exit.
errGeral: 
		Select Case supVerificaErro(Err)
			Case 1
				Resume
			Case 2
				supLimpaForm(Nothing)
				VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
		End Select
		Exit Function
	End Function

	''' <summary>
	''' Stores one street-type record, following the same validate, look up, then insert or update
	''' steps as the position handler.
	''' </summary>
	Public Function funTrataRegTipoLogradouro(pSubstitui As Short) As Boolean
		Dim rstTipoLogradouro As VBLibrary.DAORecordset

		On Error GoTo errGeral

		funTrataRegTipoLogradouro = False

		' The code must be nonzero, and both the full name and the abbreviation must be nonblank
		' after trimming.
		If Val(Trim(locRegTipoLogradouro.CdTipoLogradouro.Value)) = 0 Or Trim(locRegTipoLogradouro.nmTipoLogradouro.Value) = "" Or Trim(locRegTipoLogradouro.nmAbreviado.Value) = "" Then
			VB6FileMethods.FilePrintLine6(locNumArqLog, "ERRO - Registro de Tipo de Logradouro Inválido!")
			VB6FileMethods.FilePrintLine6(locNumArqLog, locLinha)
		Else
            glbSQL = "SELECT cdTpLogradouro FROM TipoLogradouro WHERE cdTpLogradouro = " & Val(Trim(locRegTipoLogradouro.CdTipoLogradouro.Value))

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT, _
                glbPlataforma, rstTipoLogradouro) Then
                Exit Function
            End If

            If rstTipoLogradouro.EOF Then
                ' nmAbreviado goes into naTpLogradouro, and cdTpLogradouroTJ is written as null on
                ' insert.
                glbSQL = "INSERT INTO TipoLogradouro (cdTpLogradouro, nmTpLogradouro,"
                glbSQL = glbSQL & " naTpLogradouro, cdTpLogradouroTJ)"

                glbSQL = glbSQL & " VALUES (" & Val(Trim(locRegTipoLogradouro.CdTipoLogradouro.Value))
                glbSQL = glbSQL & ", """ & supDuplicaAspas(Trim(locRegTipoLogradouro.nmTipoLogradouro.Value)) & """"
                glbSQL = glbSQL & ", """ & supDuplicaAspas(Trim(locRegTipoLogradouro.nmAbreviado.Value)) & """"
                glbSQL = glbSQL & ", null)"

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_EXECUTE, _
                    glbPlataforma) Then
                    rstTipoLogradouro.Close()
                    Exit Function
                End If
            Else
                If pSubstitui Then
                    ' The update rewrites only the name and abbreviation, so cdTpLogradouroTJ
                    ' keeps whatever value it already has.
                    glbSQL = "UPDATE TipoLogradouro SET nmTpLogradouro = """ & supDuplicaAspas(Trim(locRegTipoLogradouro.nmTipoLogradouro.Value)) & """"
                    glbSQL = glbSQL & ", naTpLogradouro = """ & supDuplicaAspas(Trim(locRegTipoLogradouro.nmAbreviado.Value)) & """"
                    glbSQL = glbSQL & " WHERE cdTpLogradouro = " & Val(Trim(locRegTipoLogradouro.CdTipoLogradouro.Value))

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_EXECUTE, _
                        glbPlataforma) Then
                        rstTipoLogradouro.Close()
                        Exit Function
                    End If
                End If
            End If

            ' Reached after an insert, an update, or an existing row left unchanged when
            ' pSubstitui is 0.
            rstTipoLogradouro.Close()
		End If

		funTrataRegTipoLogradouro = True
		Exit Function

' Same handling as in funTrataRegPosicaoLogradouro: 1 retries the statement, 2 resets the form and
' cursor, and the function returns False.
errGeral: 
		Select Case supVerificaErro(Err)
			Case 1
				Resume
			Case 2
				supLimpaForm(Nothing)
				VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
		End Select
		Exit Function
	End Function
End Module
