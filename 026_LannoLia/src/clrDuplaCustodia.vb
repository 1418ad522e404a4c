' Drives a modal grid dialog where, for each action, the operator chooses whether a second person
' must authorize it, and if so which user or user group does the authorizing.
' ConfiguraDuplaCustodia copies the caller's string matrix into glfDuplaCustodia and opens the
' form modally. While the form is open, the grid's Fetch, FetchPicture and FetchAttributes
' callbacks read that array, and the click and validate handlers change it and enable Grava. Grava
' checks the rows, sets glfDadosAlterados and closes the form, and only then does
' ConfiguraDuplaCustodia write the edited columns back. CodigoUsuario, TipoUsuario and
' IdentificacaoMenu must be set before the call, because the candidate queries are built from
' them.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Public Class clrDuplaCustodia
    Inherits SUControlador
	
	'--------------------------------------------------------------------------------------------------------------------------------
	'Tipo: Classe Região de Tela
	'Projeto: Biblioteca de Software Compartilhado do Banco de Dados Universitário - LANNOLIA
	'--------------------------------------------------------------------------------------------------------------------------------
	
    '--------------------------------------------------------------------------------------------------------------------------------
    'Informação sobre Variáveis e Procedures
    '--------------------------------------------------------------------------------------------------------------------------------

    'Variáveis, Constantes e Procedures Locais
    '-----------------------------------------

    Private Const TIPO_USUARIO As Short = 1
    Private Const TIPO_GRUPO As Short = 2

    ''' <summary>
    ''' Code of the user being configured. It is left out of the candidate authorizer lists when
    ''' glfTipoUsuario is 1.
    ''' </summary>
    Private glfCodigoUsuario As Short
	''' <summary>
	''' Cleared at the start of ConfiguraDuplaCustodia and set True only by a successful Grava. It
	''' alone decides whether edits reach the caller.
	''' </summary>
	Private glfDadosAlterados As Boolean
	''' <summary>
	''' Indexed 1 to the last action. Element 0 is allocated by ReDim but never filled, and grid row
	''' numbers are used directly as indices.
	''' </summary>
	Private glfDuplaCustodia() As tyfDuplaCustodia
	''' <summary>
	''' Inserted as chOpcao in every permission filter of the candidate queries.
	''' </summary>
	Private glfIdentificacaoMenu As String
	Private glfItemSelecionado As Object
	''' <summary>
	''' Passed as the permission type to the candidate queries. The value 1 also triggers the
	''' exclusion of glfCodigoUsuario.
	''' </summary>
	Private glfTipoUsuario As Short
	
	''' <summary>
	''' One grid row per action: column 1 shows nmAcao, column 2 inAutorizacao, column 3
	''' tpAutorizador and column 4 nmAutorizador.
	''' </summary>
	Friend Structure tyfDuplaCustodia
        Dim cdAutorizador As Short
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim inAutorizacao As Boolean
        ''' <summary>
        ''' Input only. When False, clicks on the row are ignored and its text is drawn with a
        ''' different foreground colour.
        ''' </summary>
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.VariantBool)> Dim inHabilitada As Boolean
        Dim nmAcao As String
		''' <summary>
		''' Rebuilt from cdAutorizador on every Fetch of column 4, so clearing it here only shows
		''' after a refresh.
		''' </summary>
		Dim nmAutorizador As String
		Dim tpAutorizador As Short
	End Structure
	
	'Parâmetros da Classe
	'--------------------
	
	Public WriteOnly Property CodigoUsuario() As Short
		Set(ByVal Value As Short)
			glfCodigoUsuario = Value
		End Set
	End Property
	'
	Public WriteOnly Property IdentificacaoMenu() As String
		Set(ByVal Value As String)
			glfIdentificacaoMenu = Value
		End Set
	End Property
	'
	Public WriteOnly Property ItemSelecionado() As Object
		Set(ByVal Value As Object)
			glfItemSelecionado = Value
		End Set
	End Property
	'
	Public WriteOnly Property TipoUsuario() As Short
		Set(ByVal Value As Short)
			glfTipoUsuario = Value
		End Set
	End Property
	'
	Public WriteOnly Property TituloMenu() As String
		Set(ByVal Value As String)
			' Writes straight to the label; there is no backing field.
			lblTituloMenu.Caption = Value
		End Set
	End Property
	
	''' <summary>
	''' Returns True only when the form was closed through Grava. For example, if UBound(parAcoes,
	''' 2) is 3, rows 1..3 are loaded, edited, and their columns 3-5 are overwritten. Any failure
	''' returns False.
	''' </summary>
	Public Function ConfiguraDuplaCustodia(ByVal parAcoes(,) As String) As Boolean
		'Recebe na'parAcoes parâmetro as ações do usuario ou grupo de usuarios configuradas para o campo de Permissao
		'parAcoes(1, x) - Nome da Ação
		'parAcoes(2, x) - Habilitada ou nao
		'parAcoes(3, x) - Falso, Verdadeiro
		'parAcoes(4, x) - TipoUsuario 1 - Usuario 2 - GrupoUsuario
		'parAcoes(5, x) - Código do Usuário Autorizador ou Grupo de Usuários Autorizador
		
		Dim incAcao As Short
		Dim lnuUltimaAcao As Short
		
		Try
			
			' Reset so that a True left over from an earlier call cannot report unsaved edits as
			' saved.
			glfDadosAlterados = False
			
			'Parametriza a Dupla Custodia
			lnuUltimaAcao = CShort(VBLibrary.VB6ArrayMethods.UBound6(parAcoes, 2))
			ReDim glfDuplaCustodia(lnuUltimaAcao)
			
			For incAcao = 1 To lnuUltimaAcao
				With glfDuplaCustodia(incAcao)
                    .nmAcao = parAcoes(1, incAcao)
					' The strings must be parseable by CBool, such as "True" or "False". Otherwise
					' the error goes to the handler and the function returns False.
					.inHabilitada = CBool(parAcoes(2, incAcao))
					.inAutorizacao = CBool(parAcoes(3, incAcao))
					.tpAutorizador = CShort(parAcoes(4, incAcao))
					.cdAutorizador = CShort(parAcoes(5, incAcao))
				End With
			Next 
			
			' Blocks until the form closes. Form_Load runs inside this call and sizes the grid
			' from the array filled above.
			Call supAbreFormModal(Me, "", True)
			
			'Repassa as modificações caso o botão Grava tenha sido pressionado
			If glfDadosAlterados Then
				' Only the authorization flag, type and code go back. Action names and enable
				' flags are treated as input only. CStr of a Boolean gives "True" or "False",
				' which CBool reads back on the next call.
				For incAcao = 1 To lnuUltimaAcao
					With glfDuplaCustodia(incAcao)
						parAcoes(3, incAcao) = CStr(.inAutorizacao)
						parAcoes(4, incAcao) = CStr(.tpAutorizador)
						parAcoes(5, incAcao) = CStr(.cdAutorizador)
					End With
				Next 
				ConfiguraDuplaCustodia = True
			Else
				ConfiguraDuplaCustodia = False
			End If
			
		Catch  ex As Exception
            ' supTrataErro reports the error, and execution stops only when it returns True.
            If supTrataErro(Err, "") Then Stop
			ConfiguraDuplaCustodia = False
		End Try
	End Function
	
	''' <summary>
	''' Runs while the modal form opens, after ConfiguraDuplaCustodia has filled the array.
	''' </summary>
	Public Sub Form_Load()
		
		Dim objseg As New clsSeguranca
		
		Try
			
			'Seta o tamanho do grid de dupla custodia
			trgDuplaCustodia.Rows = VBLibrary.VB6ArrayMethods.UBound6(glfDuplaCustodia, 1)
			
			Call trgDuplaCustodia.Refresh(0)
			
			'Apresenta os botões permitidos para o usuário
			CObj(sbbButtonBar.Buttons("Grava")).PermissionDenied = Not objseg.VerificaPermissao("GruposUsuarios", suTipoPermissao.suPermissaoGravacao)
			
			objseg = Nothing
			
			Call supCentralizaForm(Form)
			
			Call supAtribuiIcone(Form)
			
		Catch  ex As Exception
            If supTrataErro(Err, "") Then Stop
		End Try
	End Sub
	
	''' <summary>
	''' Saves by closing the form. Before that, it rejects any row that requires a group authorizer
	''' but has no group chosen.
	''' </summary>
	Public Sub sbbButtonBar_Grava()
		
		Dim incAcao As Short
		Try
            
			For incAcao = 1 To CShort(VBLibrary.VB6ArrayMethods.UBound6(glfDuplaCustodia, 1))
				' Example: a row with inAutorizacao True, tpAutorizador 2 and cdAutorizador 0
				' stops the save. The same row with tpAutorizador 1 passes, so a user authorizer
				' may be left at 0.
				If (glfDuplaCustodia(incAcao).inAutorizacao And (glfDuplaCustodia(incAcao).tpAutorizador = TIPO_GRUPO) And (glfDuplaCustodia(incAcao).cdAutorizador = 0)) Then
					glbGenericas.EmiteMensagem("Não é possível ser autorizado por um grupo de usuários sem que ele seja informado.", VB.MsgBoxStyle.Exclamation)
					' Moves the cursor to the first offending row's authorizer column before
					' leaving, so the operator lands on the missing value.
					trgDuplaCustodia.RowIndex = incAcao
					trgDuplaCustodia.ColumnIndex = 4
					If supAmbienteDesktop() Then CObj(trgDuplaCustodia).SetFocus()
					Exit Sub
				End If
			Next 
			
			'Chama a seguraça antes de limpar as informações do form
			If Not supVerificaAutorizacao(mnuGrupoUsuarios, "Grava") Then Exit Sub
			
			' This is the only place the flag becomes True, which is what makes
			' ConfiguraDuplaCustodia copy the edits back.
			glfDadosAlterados = True
			
			sbbButtonBar.Buttons("Grava").Enabled = False
			
			Call supFechaForm(Form)
			
		Catch  ex As Exception
            If supTrataErro(Err, "") Then Stop
		End Try
	End Sub
	
	''' <summary>
	''' Resets every row, including rows with inHabilitada False, to no authorization, user type and
	''' no code. Grava is then enabled so the cleared state can be saved.
	''' </summary>
	Public Sub sbbButtonBar_Limpa()
		
		Dim incAcao As Short
		Try
			'Limpa os campos
			For incAcao = 1 To CShort(VBLibrary.VB6ArrayMethods.UBound6(glfDuplaCustodia, 1))
				glfDuplaCustodia(incAcao).inAutorizacao = False
				glfDuplaCustodia(incAcao).tpAutorizador = TIPO_USUARIO
				glfDuplaCustodia(incAcao).cdAutorizador = 0
				glfDuplaCustodia(incAcao).nmAutorizador = ""
			Next 
			
			trgDuplaCustodia.Refresh(0)
			
			sbbButtonBar.Buttons("Grava").Enabled = True
			
		Catch  ex As Exception
            If supTrataErro(Err, "") Then Stop
		End Try
	End Sub
	
	''' <summary>
	''' Opens the lookup for the current row's authorizer. It lists users when tpAutorizador is 1
	''' and groups otherwise, and stores the picked code.
	''' </summary>
	Public Sub trgDuplaCustodia_ButtonClick()
		
		Dim lchAcao As String = ""
		Dim clsIns As New clsConsultaBancoDados
		Dim lclSQL As String
		Try
			
			'Carrega o código da ação
			Select Case glfDuplaCustodia(trgDuplaCustodia.RowIndex).nmAcao
				Case "Gravação"
					lchAcao = "Gravacao"
				Case "Exclusão"
					lchAcao = "Exclusao"
			End Select
			
			'Muda a Consulta para pegar apenas os usuários que tem permissão de fazer a operação negociada
			glbConnect = glbDataBaseODBC.Connect
			
			' These globals configure supConsultaTabela2. glbRetorno names the column whose value
			' comes back in glbItemSelect.
			glbNomeDatabase = ""
			glbNomeTabela = ""
			glbCodigoConsulta = 1
			If glfDuplaCustodia(trgDuplaCustodia.RowIndex).tpAutorizador = 1 Then
				glbTituloConsulta = "Usuários com permissão para esta opção"
				glbCampo = "[cdUsuario] [nmUsuario] [nmCompletoUsuario]"
				glbRetorno = "[cdUsuario]"
				glbNomeColunas = "[Código] [Nome Abreviado] [Nome Completo]"
				lclSQL = xxxSQL_Usuario_Autorizador(glfTipoUsuario, glfCodigoUsuario, glfIdentificacaoMenu, lchAcao)
			Else
				glbTituloConsulta = "Selecione o grupo de usuários autorizador"
				glbCampo = "[cdGrupoUsuarios] [nmGrupoUsuarios]"
				glbRetorno = "[cdGrupoUsuarios]"
				glbNomeColunas = "[Código] [Nome]"
				lclSQL = xxxSQL_GrupoUsuarios_Autorizador(glfTipoUsuario, glfCodigoUsuario, glfIdentificacaoMenu, lchAcao)
			End If
			
			Call supConsultaTabela2("", lclSQL, 0, Nothing)
			
			'Verifica se o usuário selecionou alguns item
			If glbItemSelect <> "" Then
				
				' Only the code is stored here. The name is filled in by Fetch during the refresh
				' below.
				glfDuplaCustodia(trgDuplaCustodia.RowIndex).cdAutorizador = CShort(glbItemSelect)
				
				' Cleared so that the next lookup cannot reuse this selection.
				glbItemSelect = VBLibrary.VB6VariantMethods.Null6
				
				'Habilita a botão Grava, pois existe alterações adicionadas para poder ser salvas
				sbbButtonBar.Buttons("Grava").Enabled = True
				
			End If
			
			trgDuplaCustodia.Refresh(trgDuplaCustodia.RowIndex)
			
		Catch  ex As Exception
            If supTrataErro(Err, "") Then Stop
		End Try
	End Sub
	
	''' <summary>
	''' Handles typed edits in column 3. Changing the type clears the code and name, because the old
	''' code belongs to the other kind of authorizer.
	''' </summary>
	Public Sub trgDuplaCustodia_CellValidate(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String, ByRef Cancel As Boolean)
		
		Try
			
			Select Case Col
				Case 3
					glfDuplaCustodia(Row).tpAutorizador = CShort(Value)
					glfDuplaCustodia(Row).cdAutorizador = 0
					glfDuplaCustodia(Row).nmAutorizador = ""
					sbbButtonBar.Buttons("Grava").Enabled = True
					trgDuplaCustodia.Refresh(Row)
			End Select
			
		Catch  ex As Exception
            If supTrataErro(Err, "") Then Stop
		End Try
	End Sub
	
	''' <summary>
	''' Handles mouse clicks. Column 2 switches the authorization requirement and column 3 switches
	''' between user (1) and group (2). Both reset the authorizer and enable Grava.
	''' </summary>
	Public Sub trgDuplaCustodia_ClickExt(ByVal Row As Integer, ByVal Col As Short, ByVal Botao As Short)
		
		Dim lchAcao As String = ""
		Try
			If Not glfDuplaCustodia(Row).inHabilitada Then Exit Sub
			Select Case Col
				Case 2
					If glfDuplaCustodia(Row).inAutorizacao Then
						glfDuplaCustodia(Row).inAutorizacao = False
						trgDuplaCustodia.Column(4).HelpButton = False
					Else
						Select Case glfDuplaCustodia(Row).nmAcao
							Case "Gravação"
								lchAcao = "Gravacao"
							Case "Exclusão"
								lchAcao = "Exclusao"
						End Select
						
						' The requirement is only turned on when at least one user without
						' permission 1 denied for this menu and action exists. Otherwise the row
						' stays unchanged.
						If Not xxxExiste_Usuario(glfTipoUsuario, 1, glfCodigoUsuario, glfIdentificacaoMenu, lchAcao) Then
							trgDuplaCustodia.Enabled = False
							trgDuplaCustodia.RowIndex = Row
							glbGenericas.EmiteMensagem("Atualmente não há usuários que possam autorizar a execução desta ação.", VB.MsgBoxStyle.Exclamation)
							trgDuplaCustodia.Enabled = True
							Exit Sub
						End If
						
						glfDuplaCustodia(Row).inAutorizacao = True
						' The lookup button in column 4 appears only while authorization is
						' required, matching what RowChange sets.
						trgDuplaCustodia.Column(4).HelpButton = True
					End If
					' Whichever way column 2 changes, the row restarts as a user authorizer with
					' no code.
					glfDuplaCustodia(Row).tpAutorizador = 1
					glfDuplaCustodia(Row).cdAutorizador = 0
					glfDuplaCustodia(Row).nmAutorizador = ""
					sbbButtonBar.Buttons("Grava").Enabled = True
					trgDuplaCustodia.Refresh(Row)
				Case 3
					' The toggle works even when authorization is off, but Fetch and FetchPicture
					' leave column 3 empty in that case.
					If glfDuplaCustodia(Row).tpAutorizador = 1 Then
						glfDuplaCustodia(Row).tpAutorizador = 2
					Else
						glfDuplaCustodia(Row).tpAutorizador = 1
					End If
					glfDuplaCustodia(Row).cdAutorizador = 0
					glfDuplaCustodia(Row).nmAutorizador = ""
					sbbButtonBar.Buttons("Grava").Enabled = True
					trgDuplaCustodia.Refresh(Row)
			End Select
		Catch  ex As Exception
            If supTrataErro(Err, "") Then Stop
		End Try
	End Sub
	
	''' <summary>
	''' Forwards to ClickExt with the mouse button as Botao. Cancel is left untouched.
	''' </summary>
	Public Sub trgDuplaCustodia_ClickOnPoint(ByVal Row As Integer, ByVal Col As Short, ByVal Button As Short, ByRef Cancel As Boolean)
		'Executa a rotina trgDuplaCustodia_ClickExt
		Call trgDuplaCustodia_ClickExt(Row, Col, Button)
	End Sub
	
	''' <summary>
	''' Supplies cell text on demand from the array. Because column 4 is looked up in the database
	''' each time, every refresh of a row with a nonzero code runs one query.
	''' </summary>
	Public Sub trgDuplaCustodia_Fetch(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String) Handles trgDuplaCustodia.Fetch
		
		Try
			
			Select Case Col
				Case 1
					Value = glfDuplaCustodia(Row).nmAcao
				Case 2
					Value = CStr(glfDuplaCustodia(Row).inAutorizacao)
				Case 3
					If glfDuplaCustodia(Row).inAutorizacao Then
						Value = CStr(glfDuplaCustodia(Row).tpAutorizador)
					Else
						' Leaves column 3 blank for rows that need no authorization.
						Value = Nothing
					End If
				Case 4
					glfDuplaCustodia(Row).nmAutorizador = ""
					If glfDuplaCustodia(Row).cdAutorizador <> 0 Then
						If glfDuplaCustodia(Row).tpAutorizador = 1 Then
							glfDuplaCustodia(Row).nmAutorizador = xxxRetorna_Usuario_nmCompletoUsuario(glfDuplaCustodia(Row).cdAutorizador)
						Else
							glfDuplaCustodia(Row).nmAutorizador = xxxRetorna_GrupoUsuarios_nmGrupoUsuarios(glfDuplaCustodia(Row).cdAutorizador)
						End If
					End If
					Value = glfDuplaCustodia(Row).nmAutorizador
			End Select
		Catch  ex As Exception
            If supTrataErro(Err, "") Then Stop
		End Try
	End Sub
	
	''' <summary>
	''' Only disabled rows get a fixed foreground colour; every other cell keeps the grid's
	''' defaults.
	''' </summary>
	Public Sub trgDuplaCustodia_FetchAttributes(ByVal Status As PrilaLio.SUGridCellStatusFlags, ByVal Split As Short, ByVal Row As Integer, ByVal Col As Short, ByRef FgColor As Integer, ByRef BgColor As Integer, ByRef FontStyle As PrilaLio.SUGridFontStyle)
        
		Try
			If Not glfDuplaCustodia(Row).inHabilitada Then
				FgColor = &H80000011
			End If
		Catch  ex As Exception
            If supTrataErro(Err, "") Then Stop
		End Try
	End Sub
	
	''' <summary>
	''' Column 2 shows image 1 or 2 for the flag. Column 3 shows icon 4 for a user authorizer, icon
	''' 3 for a group, and nothing when authorization is off.
	''' </summary>
	Public Sub trgDuplaCustodia_FetchPicture(ByVal Row As Integer, ByVal Col As Short, ByRef wPicture As System.Drawing.Image)
		
		Try
			
			Select Case Col
				Case 2
					If glfDuplaCustodia(Row).inAutorizacao Then
                        wPicture = Me.imgTrueGrid.ListImages.Item(1).Picture
                    Else
                        wPicture = Me.imgTrueGrid.ListImages.Item(2).Picture
                    End If
				Case 3
					If glfDuplaCustodia(Row).inAutorizacao Then
                        If glfDuplaCustodia(Row).tpAutorizador = 1 Then
                            wPicture = Me.imgTrueGrid.ListImages.Item(4).ExtractIcon()
                        Else
                            wPicture = Me.imgTrueGrid.ListImages.Item(3).ExtractIcon()
                        End If
					Else
						wPicture = Nothing
					End If
			End Select
		Catch  ex As Exception
            If supTrataErro(Err, "") Then Stop
		End Try
	End Sub
	
	''' <summary>
	''' Updates the column 4 lookup button whenever the current row changes, so it matches that
	''' row's flag.
	''' </summary>
	Public Sub trgDuplaCustodia_RowChange()
		
		Try
			trgDuplaCustodia.Column(4).HelpButton = glfDuplaCustodia(trgDuplaCustodia.RowIndex).inAutorizacao
			trgDuplaCustodia.Refresh(trgDuplaCustodia.RowIndex)
		Catch  ex As Exception
            If supTrataErro(Err, "") Then Stop
		End Try
	End Sub
	
	''' <summary>
	''' True when at least one user has no PermissaoNegada row and no PermissaoGravacaoExclusao
	''' denial flagged 'S' for this permission type and option. For example, parIn "Exclusao" tests
	''' P.inExclusaoNegada. Quotes in parchOpcao are doubled before insertion.
	''' </summary>
	Friend Function xxxExiste_Usuario(ByVal parTipoUsuario As Short, ByVal partpPermissao As Short, ByVal parcdUsuario As Short, ByVal parchOpcao As String, ByVal parIn As String) As Boolean
		'Objetivo: Verifica se existe um usuário com a permissão de nível ou maior que a informada.
		'parTipoUsuario - indica se o usuário consultador é um usuário comum ou o "root"
		'partpPermissao    - tipo de permissão exigido
		'parcdUsuario    - código do usuário que será desconsiderado da verificação
		'parchOpcao    - identificação da opção de operação
		'parIn    - "Toda" se a verificação deve estar na tabela PermissaoGravacaoExclusao, "Gravacao" ou "Exclusao" se é aí mesmo
		Dim lclSQL As String
		
		lclSQL = "Select U.cdUsuario, U.nmUsuario, U.nmCompletoUsuario"
		lclSQL = lclSQL & " FROM Usuario U"
		lclSQL = lclSQL & " WHERE"
		' When this clause is skipped, the WHERE starts directly at Not EXISTS, so the text is
		' valid either way.
		If parTipoUsuario = TIPO_USUARIO Then
			lclSQL = lclSQL & " U.cdUsuario <> " & parcdUsuario & " And"
		End If
		lclSQL = lclSQL & " Not EXISTS ("
		lclSQL = lclSQL & "  SELECT P.cdUsuario"
		lclSQL = lclSQL & "  FROM PermissaoNegada P"
		lclSQL = lclSQL & "  WHERE P.tpPermissao = " & partpPermissao
		lclSQL = lclSQL & "  And P.cdUsuario = U.cdUsuario"
		lclSQL = lclSQL & "  And P.chOpcao = '" & Replace(parchOpcao, "'", "''") & "'"
		lclSQL = lclSQL & " )"
		lclSQL = lclSQL & " AND NOT EXISTS ("
		lclSQL = lclSQL & "  SELECT P.cdUsuario"
		lclSQL = lclSQL & "  FROM PermissaoGravacaoExclusao P"
		lclSQL = lclSQL & "  WHERE P.tpPermissao = " & partpPermissao
		lclSQL = lclSQL & "  AND P.cdUsuario = U.cdUsuario"
		lclSQL = lclSQL & "  AND P.chOpcao = '" & Replace(parchOpcao, "'", "''") & "'"
		lclSQL = lclSQL & "  AND P.in" & parIn & "Negada = 'S'"
		lclSQL = lclSQL & " )"
		lclSQL = lclSQL & " ORDER BY U.nmCompletoUsuario"
		
		xxxExiste_Usuario = supExisteSQL(lclSQL, 512, Nothing)
	End Function
	
	''' <summary>
	''' Called by Fetch for column 4 when the row's authorizer is a group.
	''' </summary>
	Friend Function xxxRetorna_GrupoUsuarios_nmGrupoUsuarios(ByVal parcdGrupoUsuarios As Short) As String
		'Objetivo: Retornar o nome do grupo de usuários com o código informado
		xxxRetorna_GrupoUsuarios_nmGrupoUsuarios = CStr(supValorSQL("SELECT nmGrupoUsuarios FROM GrupoUsuarios WHERE cdGrupoUsuarios = " & parcdGrupoUsuarios, 512, Nothing, "nmGrupoUsuarios", ""))
	End Function
	
	''' <summary>
	''' Called by Fetch for column 4 when the row's authorizer is a user (type 1).
	''' </summary>
	Friend Function xxxRetorna_Usuario_nmCompletoUsuario(ByVal parcdUsuario As Short) As String
		'Objetivo: Retornar o nome completo do usuário com o código informado
        xxxRetorna_Usuario_nmCompletoUsuario = CStr(supValorSQL("SELECT nmCompletoUsuario FROM Usuario WHERE cdUsuario = " & parcdUsuario, 512, Nothing, "nmCompletoUsuario", ""))
	End Function
	
	''' <summary>
	''' A group qualifies if at least one member passes the same two denial checks used for users.
	''' With partpPermissao 1, the configured user is not counted, so a group whose only qualifying
	''' member is that user is left out.
	''' </summary>
	Friend Function xxxSQL_GrupoUsuarios_Autorizador(ByVal partpPermissao As Short, ByVal parcdUsuario As Short, ByVal parchOpcao As String, ByVal parCampo As String) As String
		'Objetivo: Retorna uma query que conta todos os grupos de usuários que estão autorizadas a realizar determinada ação
		'partpPermissao  - tipo de Permissão exigido
		'parcdUsuario - código do usuário que será desconsiderado da verificação
		'parchOpcao   - identificação da opção de operação
		'parCampo     - Insere, Atualiza ou Exclui
		'Variables
		Dim lclSQL As String
		
		lclSQL = "SELECT A.cdGrupoUsuarios, A.nmGrupoUsuarios"
		lclSQL = lclSQL & " FROM GrupoUsuarios A"
		lclSQL = lclSQL & " WHERE EXISTS ("
		lclSQL = lclSQL & "  SELECT G.cdUsuario"
		lclSQL = lclSQL & "  FROM GrupoUsuarios_Usuario G"
		lclSQL = lclSQL & "  WHERE G.cdGrupoUsuarios = A.cdGrupoUsuarios"
		If (partpPermissao = 1) Then lclSQL = lclSQL & "  AND G.cdUsuario <> " & parcdUsuario
		lclSQL = lclSQL & "  AND NOT EXISTS ("
		lclSQL = lclSQL & "   SELECT P.cdUsuario"
		lclSQL = lclSQL & "   FROM PermissaoNegada P"
		lclSQL = lclSQL & "   WHERE P.tpPermissao = " & partpPermissao
		lclSQL = lclSQL & "   AND P.cdUsuario = G.cdUsuario"
		lclSQL = lclSQL & "   AND P.chOpcao = '" & Replace(parchOpcao, "'", "''") & "'"
		lclSQL = lclSQL & "  )"
		lclSQL = lclSQL & "  AND NOT EXISTS ("
		lclSQL = lclSQL & "   SELECT P.cdUsuario"
		lclSQL = lclSQL & "   FROM PermissaoGravacaoExclusao P"
		lclSQL = lclSQL & "   WHERE P.tpPermissao = " & partpPermissao
		lclSQL = lclSQL & "   AND P.cdUsuario = G.cdUsuario"
		lclSQL = lclSQL & "   AND P.chOpcao = '" & Replace(parchOpcao, "'", "''") & "'"
		lclSQL = lclSQL & "   AND P.in" & parCampo & "Negada = 'S'"
		lclSQL = lclSQL & "  )"
		lclSQL = lclSQL & " )"
		lclSQL = lclSQL & " ORDER BY A.nmGrupoUsuarios"
		
		xxxSQL_GrupoUsuarios_Autorizador = lclSQL
	End Function
	
	''' <summary>
	''' Builds the user list shown by the lookup. It applies the same denial checks as
	''' xxxExiste_Usuario and adds an expiry test, so this list can be smaller than the set that
	''' made xxxExiste_Usuario return True.
	''' </summary>
	Friend Function xxxSQL_Usuario_Autorizador(ByVal partpPermissao As Short, ByVal parcdUsuario As Short, ByVal parchOpcao As String, ByVal parIn As String) As String
		'Objetivo: Retorna uma query que conta todas os usuários que estão autorizadas a realizar determinada ação
		'partpPermissao  - tipo de Permissão exigido
		'parcdUsuario - código do usuário que será desconsiderado da verificação
		'parchOpcao   - identificação da opção de operação
		'parIn        - "Toda" se a verificação deve estar na tabela PermissaoGravacaoExclusao, "Gravacao" ou "Exclusao" se é aí mesmo
		'Variables
		Dim lclSQL As String
		
		lclSQL = "SELECT A.cdUsuario, A.nmUsuario, A.nmCompletoUsuario"
		lclSQL = lclSQL & " FROM Usuario A"
		lclSQL = lclSQL & " WHERE"
		' The exclusion here depends on partpPermissao = 1. In xxxExiste_Usuario it depends on
		' TIPO_USUARIO, which is also 1. Both receive glfTipoUsuario, so they agree.
		If (partpPermissao = 1) Then lclSQL = lclSQL & " A.cdUsuario <> " & parcdUsuario & " AND"
		lclSQL = lclSQL & " NOT EXISTS ("
		lclSQL = lclSQL & "  SELECT P.cdUsuario"
		lclSQL = lclSQL & "  FROM PermissaoNegada P"
		lclSQL = lclSQL & "  WHERE P.tpPermissao = " & partpPermissao
		lclSQL = lclSQL & "  AND P.cdUsuario = A.cdUsuario"
		lclSQL = lclSQL & "  AND P.chOpcao = '" & Replace(parchOpcao, "'", "''") & "'"
		lclSQL = lclSQL & " )"
		lclSQL = lclSQL & " AND NOT EXISTS ("
		lclSQL = lclSQL & "  SELECT P.cdUsuario"
		lclSQL = lclSQL & "  FROM PermissaoGravacaoExclusao P"
		lclSQL = lclSQL & "  WHERE P.tpPermissao = " & partpPermissao
		lclSQL = lclSQL & "  AND P.cdUsuario = A.cdUsuario"
		lclSQL = lclSQL & "  AND P.chOpcao = '" & Replace(parchOpcao, "'", "''") & "'"
		lclSQL = lclSQL & "  AND P.in" & parIn & "Negada = 'S'"
		lclSQL = lclSQL & " )"
		' A user is kept if nrDiasExpiracao is 0 or more, or if the expiry date is still ahead.
		' For example, with nrDiasExpiracao -30 and dtExpiracaoAnterior 10 days ago, the expiry is
		' 20 days ahead and the user stays. With dtExpiracaoAnterior 40 days ago, the user is
		' dropped.
		lclSQL = lclSQL & " AND (A.dtExpiracaoAnterior + ABS(A.nrDiasExpiracao) > GETDATE()"
		lclSQL = lclSQL & "  OR A.nrDiasExpiracao >= 0)"
		lclSQL = lclSQL & " ORDER BY A.nmCompletoUsuario"
		
		xxxSQL_Usuario_Autorizador = lclSQL
	End Function
	
	Sub New(ByVal parForm As PrilaLio.ISUForm)
        MyBase.New(parForm)
        ' Starts as an empty string rather than Nothing, so the queries can be built even if
        ' IdentificacaoMenu was never set.
        glfIdentificacaoMenu = ""
    End Sub

    Public WithEvents lblTituloMenu As PrilaLio.ISULabel
    ''' <summary>
    ''' Only Fetch is wired with Handles here. The other trgDuplaCustodia_ handlers are public
    ''' methods with no Handles clause.
    ''' </summary>
    Public WithEvents trgDuplaCustodia As PrilaLio.ISUGrid
    Public WithEvents sbbButtonBar As PrilaLio.ISUButtonBar
    Public WithEvents mnuGrupoUsuarios As PrilaLio.ISUMenu
    Public WithEvents imgTrueGrid As PrilaLio.SUImageList
End Class
