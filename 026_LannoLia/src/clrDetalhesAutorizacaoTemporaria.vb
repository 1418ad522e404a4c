''' <summary>
''' Shows the details of one temporary authorization on a form. CarregaInformacoes reads the
''' authorization row by its code and fills the labels, turning the numeric state into text. It then
''' lists each linked user in mskDetalhes, and under each user the menus that user may open with
''' their access type. Three query helpers build the SQL for the authorization code, and for the
''' user code in the menu query, and load a container the caller passes in. Menu titles come from
''' the structure returned by glbHierarquiaMenus, matched on the menu id.
''' </summary>
Public Class clrDetalhesAutorizacaoTemporaria
    Inherits SUControlador


#Region "Controles de Tela"

    Public Property lblDtInicial As PrilaLio.ISULabel
    Public Property lblDtFinal As PrilaLio.ISULabel
    Public Property lblnrAcessosOriginal As PrilaLio.ISULabel
    Public Property lblnrAcessosAtual As PrilaLio.ISULabel
    Public Property lblnmAutorizador As PrilaLio.ISULabel
    Public Property lblcdAutorizador As PrilaLio.ISULabel
    Public Property lblnmCompleto As PrilaLio.ISULabel
    Public Property lblcdAutorizacao As PrilaLio.ISULabel
    Public Property lblTitutoAcessos As PrilaLio.ISULabel
    Public Property lblSituacaoAutorizacao As PrilaLio.ISULabel
    Public Property mskDetalhes As PrilaLio.ISUMask
    Public Property cmdCancela As PrilaLio.ISUCommandButton

#End Region

    ''' <summary>
    ''' When any of the three queries returns False the method exits at once, so labels and text
    ''' already filled stay as they are and the rest is left blank.
    ''' </summary>
    Public Sub CarregaInformacoes(ByVal parCodigoAutorizacao As String)
        Dim vetMenu() As typMenu
        Dim rsAutorizacao As New clsContainer
        Dim rsMenuAutorizacao As New clsContainer
        Dim rsUsuarioAutorizacao As New clsContainer
        Dim strTpAutorizacao As String = ""
        Dim intMenu As Short
        Dim strTituloOpcao As String = ""

        Try

            ' Fills vetMenu with the menu structure. The loop below uses it to turn each chOpcao
            ' code into a readable title.
            glbHierarquiaMenus.RetornaEstruturaMenus(vetMenu, True)

            'Busca informações principais da autorização temporaria
            If Not xxxConsulta_AutorizacaoTemporaria(parCodigoAutorizacao, rsAutorizacao) Then Exit Sub

            'Preenche o formulário com os dados principais da autorização
            lblDtInicial.Caption = VBLibrary.VB6Methods.Format6(rsAutorizacao.FieldByName("dtInicial").AsString, "DD/MM/YYYY HH:NN", 0, 0)
            ' Format6 takes the VB6-style pattern, so a stored date and time shows as
            ' day/month/year followed by hours:minutes.
            lblDtFinal.Caption = VBLibrary.VB6Methods.Format6(rsAutorizacao.FieldByName("dtFinal").AsString, "DD/MM/YYYY HH:NN", 0, 0)
            lblnrAcessosOriginal.Caption = rsAutorizacao.FieldByName("nrVezesOriginal").AsInteger
            lblnrAcessosAtual.Caption = rsAutorizacao.FieldByName("nrVezesAtual").AsInteger
            lblnmAutorizador.Caption = rsAutorizacao.FieldByName("nmUsuario").AsString
            lblcdAutorizador.Caption = rsAutorizacao.FieldByName("cdAutorizador").AsInteger
            lblnmCompleto.Caption = rsAutorizacao.FieldByName("nmCompletoUsuario").AsString
            lblcdAutorizacao.Caption = parCodigoAutorizacao

            'Se não tiver número de acessos, oculta a propriedade na tela
            If rsAutorizacao.FieldByName("nrVezesOriginal").AsInteger = 0 Then
                ' Runs only when the original access count is 0. On desktop the title label is
                ' also moved to Left 780.
                lblTitutoAcessos.Caption = "Número de Acessos : "
                If supAmbienteDesktop() Then
                    CObj(lblTitutoAcessos).Left = 780
                End If
            End If

            'Traduz o enum referente ao tipo de autorização
            Select Case rsAutorizacao.FieldByName("inEstado").AsInteger
                ' Any inEstado value outside the four listed states falls into Case Else and is
                ' shown as expired by number of accesses.
                Case enmEstadoAutorizacaoTemporaria.NuncaUtilizada
                    lblSituacaoAutorizacao.Caption = "Nunca utilizada"
                Case enmEstadoAutorizacaoTemporaria.JaUtilizada
                    lblSituacaoAutorizacao.Caption = "Já utilizada"
                Case enmEstadoAutorizacaoTemporaria.CorrompidaUsoAdulterado
                    lblSituacaoAutorizacao.Caption = "Integridade corrompida"
                Case enmEstadoAutorizacaoTemporaria.ExpiradaPorTempo
                    lblSituacaoAutorizacao.Caption = "Expirada por data e hora"
                Case Else
                    lblSituacaoAutorizacao.Caption = "Expirada por número de acessos"
            End Select

            'Busca os usuários vinculados que utilizarão  a autorização
            If Not xxxConsulta_AutorizacaoTemporaria_Usuario(parCodigoAutorizacao, rsUsuarioAutorizacao) Then Exit Sub

            'Carrega os dados dos usuários e menus autorizados
            While Not rsUsuarioAutorizacao.EOF

                'Carrega os menus autorizados para cada usuário
                If Not xxxConsulta_AutorizacaoTemporaria_Menu(parCodigoAutorizacao, rsUsuarioAutorizacao.FieldByName("cdUsuario").AsInteger, rsMenuAutorizacao) Then Exit Sub

                ' Appends with &=, so text already in the control is kept. Calling the method
                ' twice on the same form repeats the whole list. rsMenuAutorizacao is reloaded for
                ' each user before the header is written.
                mskDetalhes.Text &= "Usuário : " & rsUsuarioAutorizacao.FieldByName("nmUsuario").AsString & vbNewLine

                While Not rsMenuAutorizacao.EOF

                    ' Cleared for each menu row. Without this, a chOpcao with no match or an
                    ' unlisted tpAutorizacao would show the previous row's values instead of empty
                    ' text.
                    strTituloOpcao = ""
                    strTpAutorizacao = ""
                    'Traduz o nome do Menu para mentor exibção do usuário
                    For intMenu = 1 To VBLibrary.VB6ArrayMethods.UBound6(vetMenu, 1)
                        If rsMenuAutorizacao.FieldByName("chOpcao").AsString = vetMenu(intMenu).idMenu Then
                            strTituloOpcao = vetMenu(intMenu).nmMenu
                            Exit For
                        End If
                    Next intMenu

                    ' A value outside the seven listed cases leaves strTpAutorizacao empty, which
                    ' gives a line such as "    Title ()".
                    Select Case rsMenuAutorizacao.FieldByName("tpAutorizacao").AsInteger
                        Case enmAutorizacaoTemporaria_Acesso.Entrada
                            strTpAutorizacao = "Entrada"
                        Case enmAutorizacaoTemporaria_Acesso.Gravacao
                            strTpAutorizacao = "Gravação"
                        Case enmAutorizacaoTemporaria_Acesso.EntradaGravacao
                            strTpAutorizacao = "Entrada e Gravação"
                        Case enmAutorizacaoTemporaria_Acesso.Exclusao
                            strTpAutorizacao = "Exclusão"
                        Case enmAutorizacaoTemporaria_Acesso.EntradaExclusao
                            strTpAutorizacao = "Entrada e Exclusão"
                        Case enmAutorizacaoTemporaria_Acesso.ExclusaoGravacao
                            strTpAutorizacao = "Exclusão e Gravação"
                        Case enmAutorizacaoTemporaria_Acesso.Todos
                            strTpAutorizacao = "Entrada, Exclusão e Gravação"
                    End Select

                    'Carrega os Menus
                    mskDetalhes.Text &= "    " & strTituloOpcao & " (" & strTpAutorizacao & ")" & vbNewLine
                    ' Moves to the next menu row. Without it the inner loop would never reach EOF.
                    rsMenuAutorizacao.MoveNext()
                End While

                ' Moves to the next user. The outer loop ends once every linked user has been
                ' listed.
                rsUsuarioAutorizacao.MoveNext()
            End While

            ' Runs only on the full success path, after both loops end.
            VBLibrary.VB6ArrayMethods.Erase6(vetMenu)

        Catch ex As Exception
            ' Passes the VB Err object to the shared handler. If the handler returns True, Stop
            ' breaks into the debugger.
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub

    ''' <summary>
    ''' Closes the form without saving anything; the screen is read-only.
    ''' </summary>
    Public Sub cmdCancela_Click()

        supFechaForm(Form)

    End Sub

    Public Sub Form_Load()

        ' Applies the icon when the form loads. CarregaInformacoes must still be called separately
        ' to fill the data.
        supAtribuiIcone(Form)

    End Sub


#Region "Métodos de consultas simples"


    ''' <summary>
    ''' Doubling each single quote keeps the code inside the SQL string literal. For example, A'B
    ''' becomes 'A''B'. Returns the result of LoadFromSQL, so False makes the caller exit.
    ''' </summary>
    Friend Function xxxConsulta_AutorizacaoTemporaria(ByVal parcdAutorizacao As String, ByVal parRetorno As clsContainer) As Boolean
        Dim strSQL As String

        strSQL = "SELECT * FROM AutorizacaoTemporaria"
        strSQL &= " WHERE cdAutorizacao = '" & Replace(parcdAutorizacao, "'", "''") & "'"

        Return parRetorno.LoadFromSQL(strSQL, Nothing, 512, False)

    End Function

    ''' <summary>
    ''' Método para montar consulta SQL
    ''' </summary>
    Friend Function xxxConsulta_AutorizacaoTemporaria_Menu(ByVal parcdAutorizacao As String, ByVal parcdUsuario As Integer, ByVal parRetorno As clsContainer) As Boolean

        Dim strSQL As String
        strSQL = "SELECT chOpcao, tpAutorizacao FROM AutorizacaoTemporaria_Menu"
        strSQL &= " WHERE cdAutorizacao = '" & Replace(parcdAutorizacao, "'", "''") & "'"
        ' The user code is an Integer, so it is concatenated without quotes.
        strSQL &= " AND cdUsuario = " & parcdUsuario
        Return parRetorno.LoadFromSQL(strSQL, Nothing, 512, False)

    End Function

    ''' <summary>
    ''' Método para montar consulta SQL
    ''' </summary>
    Friend Function xxxConsulta_AutorizacaoTemporaria_Usuario(ByVal parcdAutorizacao As String, ByVal parRetorno As clsContainer) As Boolean

        Dim strSQL As String
        ' nmUsuario from this table is the name written as each user's header in mskDetalhes.
        strSQL = "SELECT cdUsuario, nmUsuario FROM AutorizacaoTemporaria_Usuario"
        strSQL &= " WHERE cdAutorizacao = '" & Replace(parcdAutorizacao, "'", "''") & "'"
        Return parRetorno.LoadFromSQL(strSQL, Nothing, 512, False)

    End Function



#End Region


    Public Sub New(parForm As PrilaLio.ISUForm)
        ' The form is passed to the base constructor, which receives the form this controller
        ' works with.
        MyBase.New(parForm)
    End Sub

End Class
