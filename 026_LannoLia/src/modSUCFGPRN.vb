Imports LannoLia.modTALMERIA
Imports VBLibrary

Public Module modSUCFGPRN

	'String - Driver de impressão
	'String - Porta de impressão
	'Boolean - .T./.F.
	'Objetivo: Com base no nome da Impressora recebido como parâmetro, o
	'método deve verificar se esta já foi cadastrada na tabela local de
	'impressoras. Se foi, deve retornar o driver utilizado por esta impressora,
	'bem como a porta de impressão recuperada da tabela.
	Public Function supCarregaDrivePortaImpressora(ByVal parNomeImpressora As String, ByRef parNomeDriver As String, ByRef parPortaImpressao As String) As Boolean
		Dim inCount As Short

		Try
			'Tratamento para o caso da impressora PDF
			If supEhImpressoraPDF() Then
				' When the PDF printer is in use, the name passed in is not looked up and any name
				' succeeds.
				parNomeDriver = "clsImpressoraPDF.DRV"
				'No caso da impressora PDF a porta de impressão será 0 - Será tratada como caso especial
				'nos programas de impressão e rotinas de teste. Indica que o arquivo deve ser gerado como
				'documento PDF
				parPortaImpressao = "0"
				supCarregaDrivePortaImpressora = True
			Else
				For inCount = 0 To Printers6.Count - 1
					' Names are compared without regard to case, and the first match wins.
					If UCase(Printers6.Item(inCount).DeviceName) = UCase(parNomeImpressora) Then
						Try
							parNomeDriver = Printers6.Item(inCount).DriverName & ".DRV"
							parPortaImpressao = Printers6.Item(inCount).Port
							supCarregaDrivePortaImpressora = True
							' Leaving here skips the "not defined" message shown after the loop.
							Exit Function
						Catch
							supCarregaDrivePortaImpressora = False
							Exit Function
						End Try
					End If
				Next inCount

				'Não encontrou o nome da impressora recebido como parâmetro
				Call supSMsgBox("A impressora <" & parNomeImpressora & "> não está definida.", vbExclamation)
				supCarregaDrivePortaImpressora = False
			End If
		Catch
			If supTrataErro(Err, "") Then Stop
			supCarregaDrivePortaImpressora = False
		End Try
	End Function '=========================================================================

	'Parametro de Retorno - Valor de retorno da função que verifica se o nome da Impressora está cadastrado na Lib
	'Boolean - .T./.F.
	'Objetivo: O método deve carregar a tabela local de impressoras com Nome da
	'impressora que está disponível na rede, Nome da impressora que está atribuída
	'como padrão do Windows, Driver utilizado pela impressora e porta de
	'impressão, com o intuito de que estes dados sejam utilizados para localizar
	'as impressoras disponíveis, e solicitarmos as permissões de acesso se
	'necessário.
	Public Function supCarregaImpressorasCadastradas(ByRef parMatrizImpressora() As typImpressoras) As Boolean
		Dim inCount As Short
		Dim chImpressoraPadraoSistema As String

		chImpressoraPadraoSistema = ""

		Try
			'Varre todas as impressoras instaladas identificando o Drive, Nome,
			'Tipo e o Modelo das mesmas com comprimento personalizado, enquanto não
			'encontrar todos os dados serão acumulados.
			If Printers6.Count > 0 Then
				' The array is sized one past the printer count so that slots 1 to Count are
				' filled and slot 0 stays unused. With 3 printers the bounds are 0 to 3, and
				' Printers6 items 0, 1 and 2 land in slots 1, 2 and 3.
				ReDim parMatrizImpressora(Printers6.Count)
				chImpressoraPadraoSistema = Impressora.DeviceName
				For inCount = 1 To Printers6.Count
					' Each printer has its own Try, so a printer whose properties fail to read
					' keeps whatever its slot already holds and the loop goes on to the next one.
					Try
						parMatrizImpressora(inCount).nmImpressora = Printers6.Item(inCount - 1).DeviceName
						' CShort of a Boolean yields -1 for True and 0 for False, so the default
						' printer is flagged with -1 rather than 1.
						parMatrizImpressora(inCount).inImpressoraPadrao = CShort(chImpressoraPadraoSistema = parMatrizImpressora(inCount).nmImpressora)
						parMatrizImpressora(inCount).nmDriver = Printers6.Item(inCount - 1).DriverName & ".DRV"
						parMatrizImpressora(inCount).nmPortaImpressao = Printers6.Item(inCount - 1).Port
					Catch
					End Try
				Next inCount
				supCarregaImpressorasCadastradas = True
			Else
				Call supSMsgBox("Nenhuma impressora foi cadastrada no sistema.", vbExclamation)
				supCarregaImpressorasCadastradas = False
			End If
		Catch
			If supTrataErro(Err, "") Then Stop
			supCarregaImpressorasCadastradas = False
		End Try
	End Function '=========================================================================

	'Parametro de Retorno - Valor de retorno da função que verifica se o Atributo foi
	'gravado
	'Boolean - .T./.F.
	'Objetivo: O método deverá gravar os atributos da impressora, um por vez, de
	'acordo com os parâmetros recebidos.
	Public Function supGravaUnicoAtributoImpressora(ByVal parnmImpressora As String, ByVal parAtributo As Short, ByVal parConteudo As Short) As Boolean
		Dim chNomeDriver As String
		Dim chNomePorta As String

		chNomeDriver = ""
		chNomePorta = ""

		Try
			' Outside the desktop environment the printer name is not validated before the
			' attribute is written.
			If supAmbienteDesktop() Then
				If Not supCarregaDrivePortaImpressora(parnmImpressora, chNomeDriver, chNomePorta) Then
					supGravaUnicoAtributoImpressora = False
					Exit Function
				End If
			End If

			Select Case parAtributo
				Case DM_ORIENTATION
					Impressora.Orientation = parConteudo
					' The clear only runs while glbDefinicaoAtributosImpressoraAtiva is False, so
					' the first write after a reset empties every field. Later writes keep the
					' fields gathered so far. It must come before the field assignment, or the new
					' value would be wiped.
					Call zzzLimpaDefinicao()
					glbDefinicaoAtributosImpressora.nrOrientacao = parConteudo
				Case DM_PAPERSIZE
					' 256 is DMPAPER_USER. A custom size is not applied, and the method returns
					' True without setting the active flag.
					If parConteudo = 256 Then
						supGravaUnicoAtributoImpressora = True
						Exit Function
					Else
						Impressora.PaperSize = parConteudo
						Call zzzLimpaDefinicao()
						glbDefinicaoAtributosImpressora.nrTipoPapel = parConteudo
					End If
				Case DM_PAPERLENGTH
					' In the desktop environment paper length and width are never stored, but the
					' call still reports success.
					If supAmbienteDesktop() Then
						supGravaUnicoAtributoImpressora = True
						Exit Function
					Else
						Call zzzLimpaDefinicao()
						glbDefinicaoAtributosImpressora.nrAlturaPapel = parConteudo
					End If
				Case DM_PAPERWIDTH
					If supAmbienteDesktop() Then
						supGravaUnicoAtributoImpressora = True
						Exit Function
					Else
						Call zzzLimpaDefinicao()
						glbDefinicaoAtributosImpressora.nrComprimentoPapel = parConteudo
					End If
				Case DM_COPIES
					Impressora.Copies = parConteudo
					Call zzzLimpaDefinicao()
					glbDefinicaoAtributosImpressora.nrCopias = parConteudo
				Case DM_DEFAULTSOURCE
					' 256 is DMBIN_USER. That bin is not applied, yet the active flag and True are
					' still set below.
					If Not parConteudo = 256 Then
						Impressora.PaperBin = parConteudo
						Call zzzLimpaDefinicao()
						glbDefinicaoAtributosImpressora.nrOrigemPapel = parConteudo
					End If
				Case DM_COLOR
					Impressora.ColorMode = parConteudo
					Call zzzLimpaDefinicao()
					glbDefinicaoAtributosImpressora.nrCores = parConteudo
			End Select
			' This also runs when parAtributo matches none of the cases above.
			glbDefinicaoAtributosImpressoraAtiva = True
			supGravaUnicoAtributoImpressora = True
		Catch
			If supTrataErro(Err, "") Then Stop
			supGravaUnicoAtributoImpressora = False
		End Try
	End Function '=========================================================================

	'Parametro de Retorno de Flag que indica se todos os atributos foram lidos com sucesso
	'Boolean - .T./.F.
	'Objetivo: Este método deverá executar a leitura de todos os atributos da
	'impressora e armazenará em um array os valores correspondentes
	Public Function supLeTodosAtributosImpressora(ByVal parnmImpressora As String, ByRef parDEVMODE() As typDEVMODE) As Boolean
		Dim chNomeDriver As String
		Dim chNomePorta As String

		chNomeDriver = ""
		chNomePorta = ""

		Try
			If Not supCarregaDrivePortaImpressora(parnmImpressora, chNomeDriver, chNomePorta) Then
				supLeTodosAtributosImpressora = False
				Exit Function
			End If

			' This discards any previous content. Only index 1 is filled, and callers read index
			' 1.
			ReDim parDEVMODE(1)

			With parDEVMODE(1)
				' Values above 32767 overflow CShort, and the Catch then turns that into a False
				' result.
				.nrAlturaPapel = CShort(Impressora.Height)
				.nrComprimentoPapel = CShort(Impressora.Width)
				.nrCopias = Impressora.Copies
				.nrCores = Impressora.ColorMode
				.nrOrientacao = Impressora.Orientation
				.nrOrigemPapel = Impressora.PaperBin
				.nrTipoPapel = Impressora.PaperSize
			End With
			supLeTodosAtributosImpressora = True
		Catch
			If supTrataErro(Err, "") Then Stop
			supLeTodosAtributosImpressora = False
		End Try
	End Function '=========================================================================

	'Parametro de Retorno de Flag que indica se o Atributo foi lido com êxito
	'Boolean - .T./.F.
	'Objetivo: Este método deverá executar a leitura de um atributo por vez da
	'impressora e armazenará em um array os valores correspondentes
	Public Function supLeUnicoAtributoImpressora(ByVal parnmImpressora As String, ByVal parAtributo As Short, ByRef parCampoRetorno As Short) As Boolean
		Dim chNomeDriver As String
		Dim chNomePorta As String

		chNomeDriver = ""
		chNomePorta = ""

		Try
			If Not supCarregaDrivePortaImpressora(parnmImpressora, chNomeDriver, chNomePorta) Then
				supLeUnicoAtributoImpressora = False
				Exit Function
			End If

			Select Case parAtributo
				Case DM_ORIENTATION
					parCampoRetorno = Impressora.Orientation
				Case DM_PAPERSIZE
					parCampoRetorno = Impressora.PaperSize
				Case DM_PAPERLENGTH
					parCampoRetorno = CShort(Impressora.Height)
				Case DM_PAPERWIDTH
					parCampoRetorno = CShort(Impressora.Width)
				Case DM_COPIES
					parCampoRetorno = Impressora.Copies
				Case DM_DEFAULTSOURCE
					parCampoRetorno = Impressora.PaperBin
				Case DM_COLOR
					parCampoRetorno = Impressora.ColorMode
			End Select
			supLeUnicoAtributoImpressora = True
		Catch
			If supTrataErro(Err, "") Then Stop
			supLeUnicoAtributoImpressora = False
		End Try
	End Function '=========================================================================

	'Parametro de Retorno - Valor de retorno da função que verifica nome da Impressora está
	'cadastrada na Lib
	'Boolean - .T./.F.
	'Objetivo: Confirmar o nome da impressora padrão do Windows, que será
	'utilizada como parâmetro para chamar as demais funções que utilizarão o
	'nome de uma impressora.
	Public Function supNomeImpressoraPadrao(ByRef parImpressoraDefault As String) As Boolean
		Try
			' With no printers installed the name comes back empty, yet the result is still True.
			' Callers must check for an empty string.
			If Printers6.Count = 0 Then
				parImpressoraDefault = ""
			Else
				parImpressoraDefault = Impressora.DeviceName
			End If
			If parImpressoraDefault = "" Then
				Call supSMsgBox("A impressora padrão não foi definida.", vbExclamation)
			End If
			supNomeImpressoraPadrao = True
		Catch
			If supTrataErro(Err, "") Then Stop
			supNomeImpressoraPadrao = False
		End Try
	End Function '=========================================================================

	'Parametro de Retorno de Flag que indica se parâmetros foram restaurados
	'com êxito
	'Boolean - .T./.F.
	'Objetivo: O método deve atualizar os atributos da impressora padrão com
	'conteúdo fornecido de atributos em 1 array.
	Public Function supRestauraParametrosImpressora(ByVal parnmImpressora As String, ByRef parDEVMODE() As typDEVMODE) As Boolean
		' The printer is made the default first so that Impressora refers to it before the saved
		' values are applied.
		If Not supTornaImpressoraPadrao(parnmImpressora) Then
			supRestauraParametrosImpressora = False
			Exit Function
		End If

		' Each assignment is attempted on its own. A value the printer rejects is skipped, and the
		' method still returns True.
		On Error Resume Next
		With parDEVMODE(1)
			Impressora.Height = .nrAlturaPapel
			Impressora.Width = .nrComprimentoPapel
			Impressora.Copies = .nrCopias
			Impressora.ColorMode = .nrCores
			Impressora.PaperBin = .nrOrigemPapel
			Impressora.PaperSize = .nrTipoPapel
			Impressora.Orientation = .nrOrientacao
		End With
		On Error GoTo 0
		supRestauraParametrosImpressora = True
	End Function '=========================================================================

	'Parametro de Retorno de Flag que indica se parâmetros foram salvos com êxito
	'Boolean - .T./.F.
	'Objetivo: Este método deve salvar os parâmetros da impressora, gravando-
	'os em array.
	Public Function supSalvaParametrosImpressora(ByVal parnmImpressora As String, ByRef parDEVMODE() As typDEVMODE) As Boolean
		' This resets the array before the read. supLeTodosAtributosImpressora resizes it again
		' and fills index 1.
		ReDim parDEVMODE(1)
		supSalvaParametrosImpressora = supLeTodosAtributosImpressora(parnmImpressora, parDEVMODE)
	End Function '=========================================================================

	'Parametro de Retorno que indica que a impressora foi definida como padrão
	'Boolean - .T./.F.
	'Objetivo: Definir como padrão a impressora que está cadastrada na Lib, para
	'que possamos gerar as configurações que serão armazenadas e utilizadas
	'para imprimir.
	Public Function supTornaImpressoraPadrao(ByVal parnmImpressora As String) As Boolean
		Dim chNomeDriver As String
		Dim chNomePorta As String

		chNomeDriver = ""
		chNomePorta = ""

		Try
			If Not supCarregaDrivePortaImpressora(parnmImpressora, chNomeDriver, chNomePorta) Then
				supTornaImpressoraPadrao = False
				Exit Function
			End If

			' If no installed printer matches, the default is left unchanged and True is still
			' returned. This can happen when the PDF branch accepted the name.
			For Each voImpressora As VB6Printer In Printers6
				If UCase(voImpressora.DeviceName) = UCase(parnmImpressora) Then
					Impressora.DefaultPrinter = voImpressora
					Exit For
				End If
			Next
			supTornaImpressoraPadrao = True
		Catch
			If supTrataErro(Err, "") Then Stop
			supTornaImpressoraPadrao = False
		End Try
	End Function '=========================================================================

	'Parametro de Retorno de Flag que indica se é válido para utilização
	'Boolean - .T./.F.
	'Objetivo: O método verificará a compatibilidade de parâmetros de
	'impressoras, como utilizado em papel formulário e alguns modelos de HP
	'que necessitam a seleção da bandeja ou origem de papel para impressão
	Public Function supVerificaCompatibilidadeImpressora(ByVal parParametro As String) As Boolean
		Dim chNomeDriver As String
		Dim chNomePorta As String
		Dim chNomeImpressora As String

		chNomeDriver = ""
		chNomePorta = ""
		chNomeImpressora = ""

		Try
			' An empty default name passes this check. The lookup below then rejects it, unless
			' the PDF printer is in use.
			If Not supNomeImpressoraPadrao(chNomeImpressora) Then
				supVerificaCompatibilidadeImpressora = False
				Exit Function
			End If

			If Not supCarregaDrivePortaImpressora(chNomeImpressora, chNomeDriver, chNomePorta) Then
				supVerificaCompatibilidadeImpressora = False
				Exit Function
			End If

			' Only "PAPEL PERSONALIZADO" is checked, and any other parameter is reported as
			' compatible.
			Select Case UCase(parParametro)
				Case "PAPEL PERSONALIZADO"
					' These driver names carry the ".DRV" suffix that
					' supCarregaDrivePortaImpressora appends, and they are compared in upper case.
					If UCase(chNomeDriver) = "HPPCL5MS.DRV" Or UCase(chNomeDriver) = "HPBF3120.DRV" Or UCase(chNomeDriver) = "HPBF3110.DRV" Then
						supVerificaCompatibilidadeImpressora = False
						Exit Function
					ElseIf UCase(chNomeDriver) = "HPBF3620.DRV" Then
						supVerificaCompatibilidadeImpressora = False
						Exit Function
					End If
			End Select
			supVerificaCompatibilidadeImpressora = True
		Catch
			If supTrataErro(Err, "") Then Stop
			supVerificaCompatibilidadeImpressora = False
		End Try
	End Function '=========================================================================

	''' <summary>
	''' These values match the Windows DEVMODE dmFields bits. Here they only select which single
	''' attribute is read or written.
	''' </summary>
	Public Const DM_ORIENTATION As Short = &H1
	Public Const DM_PAPERSIZE As Short = &H2
	Public Const DM_PAPERLENGTH As Short = &H4
	Public Const DM_PAPERWIDTH As Short = &H8
	Public Const DM_COPIES As Short = &H100
	Public Const DM_DEFAULTSOURCE As Short = &H200
	Public Const DM_COLOR As Short = &H800

	'Orientação da impressão
	Public Const DMORIENT_PORTRAIT As Short = 1
	Public Const DMORIENT_LANDSCAPE As Short = 2

	'Tipo de papel
	Public Const DMPAPER_LETTER As Short = 1
	Public Const DMPAPER_LETTERSMALL As Short = 2
	Public Const DMPAPER_LEDGER As Short = 4
	Public Const DMPAPER_LEGAL As Short = 5
	Public Const DMPAPER_EXECUTIVE As Short = 7
	Public Const DMPAPER_A3 As Short = 8
	Public Const DMPAPER_A4 As Short = 9
	Public Const DMPAPER_A5 As Short = 11
	Public Const DMPAPER_ENV_DL As Short = 27
	Public Const DMPAPER_ENV_MONARCH As Short = 37
	Public Const DMPAPER_USER As Short = 256

	'Origem do papel - Para feeders múltiplos
	Public Const DMBIN_USER As Short = 256
	''' <summary>
	''' This holds the attributes last written through supGravaUnicoAtributoImpressora. While the
	''' flag below is True, new writes add to it instead of clearing it.
	''' </summary>
	Public glbDefinicaoAtributosImpressora As typDEVMODEVariant
	Public glbDefinicaoAtributosImpressoraAtiva As Boolean '=========================================================================

	Private Sub zzzLimpaDefinicao()

		If glbDefinicaoAtributosImpressoraAtiva = False Then

			With glbDefinicaoAtributosImpressora
				.nrAlturaPapel = VB6VariantMethods.Empty6
				.nrComprimentoPapel = VB6VariantMethods.Empty6
				.nrCopias = VB6VariantMethods.Empty6
				.nrCores = VB6VariantMethods.Empty6
				.nrOrientacao = VB6VariantMethods.Empty6
				.nrOrigemPapel = VB6VariantMethods.Empty6
				.nrTipoPapel = VB6VariantMethods.Empty6
			End With

		End If

	End Sub '=========================================================================

End Module
