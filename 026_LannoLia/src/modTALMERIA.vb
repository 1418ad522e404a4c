' Holds the application's shared state in public globals (current user, databases, permissions,
' query settings, menu choice) and offers helper routines that forms call. Many routines only
' forward to a back end held behind the TALMERIA property. That back end is created as the desktop
' implementation on first read unless another was assigned before. The rest work on forms and
' menus directly: adding menu items, tagging buttons with permissions, centring, icons and panel
' colours. A few are self-contained calculations: a modulo-11 check digit, a code derived from a
' serial string, and a reflection-based member call. supAtribuiPermissaoBotoes reads the pending
' permission globals and then clears them, so they must be set before each call.
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports LannoLia.suInterop
Imports System.Drawing.Image
Imports VBLibrary

Partial Public Module modTALMERIA

    Friend Const MIME_APPLICATION_PDF As String = "application/pdf"
    Friend Const MIME_TEXT_HTML As String = "text/html"
    Private Const DB_REGDELETADO As Int16 = 3167
    Private Const DB_REGMODIFICADO As Int16 = 3197
    Private Const EXCLUSAO_NEGADA As String = "Exclusao negada"
    Private Const EXCLUSAO_PERMITIDA As String = "Exclusao permitida"
    Private Const GRAVACAO_NEGADA As String = "Gravacao negada"
    Private Const GRAVACAO_PERMITIDA As String = "Gravacao permitida"
    Private Const LOG_ENTRADA_FUNCAO As Int16 = 1
    Private Const LOG_ENTRADA_MAL_SUCEDIDA As Int16 = 8
    Private Const LOG_ENTRADA_SISTEMA As Int16 = 3
    Private Const LOG_SAIDA_SISTEMA As Int16 = 4
    Public Const CAMINHO_RELATORIOS_WEB As String = "Relatorios_Gerados"

    '-------------------------------------------------------------------------------
    ' Opção do Help do Form corrente
    '-------------------------------------------------------------------------------
    Public glbcdHelpForm As Int32
    '-------------------------------------------------------------------------------
    ' Opção do Help do Objeto corrente
    '-------------------------------------------------------------------------------
    Public glbcdHelpObjeto As Int32
    '-------------------------------------------------------------------------------
    ' Usuário atual
    '-------------------------------------------------------------------------------
    Public glbCdUsuario As Int16
    '-------------------------------------------------------------------------------
    Public glbCdUsuarioAutorizador As Int16
    '-------------------------------------------------------------------------------
    ' Código da Consulta
    '-------------------------------------------------------------------------------
    Public glbCodigoConsulta As Int32
    '-------------------------------------------------------------------------------
    ' Indica base de dados dma aplicacao
    '-------------------------------------------------------------------------------
    Public glbDatabase As DAODatabase
    '-------------------------------------------------------------------------------
    ' Indica base de dados do Help
    '-------------------------------------------------------------------------------
    Public glbDataBaseHelp As DAODatabase
    '-------------------------------------------------------------------------------
    Public glbDiasPreservaLogSeguranca As Int16
    '-------------------------------------------------------------------------------
    ' Variável utilizada como código de erro
    '-------------------------------------------------------------------------------
    Public glbErro As Int32
    '-------------------------------------------------------------------------------
    ' Indica se há validação de campo em andamento
    '-------------------------------------------------------------------------------
    Public glbEmValidacao As Boolean
    '-------------------------------------------------------------------------------
    ' Ícone da aplicação
    '-------------------------------------------------------------------------------
    Public glbIcone As Image
    '-------------------------------------------------------------------------------
    ' Índice utilizando no For Next da procedure supVerificaPermissao
    '-------------------------------------------------------------------------------
    Public glbInd As Int16
    '-------------------------------------------------------------------------------
    ' Variável que indica se já foi informado senha no dia
    '-------------------------------------------------------------------------------
    Public glbInformouSenha As Int16
    '-------------------------------------------------------------------------------
    ' Permite o usuário alterar a Data que o Sistema utilizará para realizar
    ' operações no Banco de Dados
    '-------------------------------------------------------------------------------
    Public glbInibeDataAtualExpirada As Boolean
    '-------------------------------------------------------------------------------
    Public glbInUtilizacaoLog As Boolean
    '-------------------------------------------------------------------------------
    ' Armazena o master do sistema corrente
    '-------------------------------------------------------------------------------
    Friend glbMacroExecucao As LannoLia.clsMacro
    '-------------------------------------------------------------------------------
    ' Armazena se o sistema está exibindo uma MsgBox
    '-------------------------------------------------------------------------------
    Public glbMsgBoxAtivo As Boolean
    '-------------------------------------------------------------------------------
    Public glbUsuarioXXX As DAORecordset
    '-------------------------------------------------------------------------------
    ' Armazena a versão atual do sistema, informando para cada release
    '-------------------------------------------------------------------------------
    Public glbVersaoRelease As Double
    Public glbMsgWindows As MSG
    '-------------------------------------------------------------------------------


    '-------------------------------------------------------------------------------
    ' Campo selecionado de acordo com o Código do Campo
    '-------------------------------------------------------------------------------
    Public glbCampo As String = ""
    '-------------------------------------------------------------------------------
    ' Indica que opção do Menu foi selecionada
    '-------------------------------------------------------------------------------
    Public glbChOpcao As String = ""
    '-------------------------------------------------------------------------------
    ' Indica data de expiração do sistema
    '-------------------------------------------------------------------------------
    Public glbDtExpiracao As String = ""
    '-------------------------------------------------------------------------------
    ' Variável utilizada para armazenamento de dados
    '-------------------------------------------------------------------------------
    Public glbGenericas As New LannoLia.clsGenericas
    '-------------------------------------------------------------------------------
    ' Atribui hierarquia de menus acessados
    '-------------------------------------------------------------------------------
    Public glbHierarquiaMenus As New LannoLia.clsHierarquiaMenus
    '-------------------------------------------------------------------------------
    ' Item selecionado a partir de uma lista, combobox, .....
    '-------------------------------------------------------------------------------
    Public glbItemSelect As VB6Variant = VB6Variant.Empty
    '-------------------------------------------------------------------------------
    ' Armazena a mensagem da consulta genérica
    '-------------------------------------------------------------------------------
    Public glbMensagemConsulta As String = ""
    '-------------------------------------------------------------------------------
    ' Nome do usuário
    '-------------------------------------------------------------------------------
    Public glbnmUsuario As String = ""
    '-------------------------------------------------------------------------------
    Public glbnmCompletoUsuario As String = ""
    '-------------------------------------------------------------------------------
    ' Nome do sistema
    '-------------------------------------------------------------------------------
    Public glbnmSistema As String = ""
    '-------------------------------------------------------------------------------
    ' Indica o nome das colunas na consulta genérica no browse de erro
    '-------------------------------------------------------------------------------
    Public glbNomeColunas As String = ""
    '-------------------------------------------------------------------------------
    ' Indica o nome da base de dados específica
    '-------------------------------------------------------------------------------
    Public glbNomeDatabase As String = ""
    '-------------------------------------------------------------------------------
    ' Contém o nome da tabela utilizada no momento
    '-------------------------------------------------------------------------------
    Public glbNomeTabela As String = ""
    '-------------------------------------------------------------------------------
    ' Armazena o caminho da database
    '-------------------------------------------------------------------------------
    Public glbPathDatabase As String = ""
    '-------------------------------------------------------------------------------
    ' Indica se opção é permitida exclusão
    '-------------------------------------------------------------------------------
    Public glbPermissaoExclusao As String = ""
    '-------------------------------------------------------------------------------
    ' Indica se opção é permitida gravação
    '-------------------------------------------------------------------------------
    Public glbPermissaoGravacao As String = ""
    '-------------------------------------------------------------------------------
    Public glbProtecaoTela As New LannoLia.clsProtecaoTela
    '-------------------------------------------------------------------------------
    ' Recebe o retorno das procedures com esse objetivo
    '-------------------------------------------------------------------------------
    Public glbRetorno As String = ""
    '-------------------------------------------------------------------------------
    ' Indica o comando que será executado
    '-------------------------------------------------------------------------------
    Public glbSQL As String = ""
    '-------------------------------------------------------------------------------
    ' Indica o tamanho utilizado de cada coluna no browse
    '-------------------------------------------------------------------------------
    Public glbTamanhoColunas As String = ""
    '-------------------------------------------------------------------------------
    ' Indica o título da Consulta
    '-------------------------------------------------------------------------------
    Public glbTituloConsulta As String = ""
    '--------------------------------------------------
    Private glfMenu As Object
    ''' <summary>
    ''' Backing field for the TALMERIA property. It stays Nothing until that property is first read
    ''' or assigned.
    ''' </summary>
    Private glfTALMERIA As ISULIB

    ''' <summary>
    ''' Named values set through supAtribuiPropriedade. Keys are stored upper-cased, so names
    ''' differing only in case share one entry.
    ''' </summary>
    Private ReadOnly glfPropriedades As New VB6Dictionary

    ''' <summary>
    ''' Creates the desktop implementation lazily on first read. The setter replaces the back end
    ''' for every later forwarded call, so a different implementation has to be assigned before
    ''' anything reads this property if the desktop one is not wanted.
    ''' </summary>
    Private Property TALMERIA As ISULIB
        Get
            If glfTALMERIA Is Nothing Then
                glfTALMERIA = New clsTALMERIAWin
            End If
            Return glfTALMERIA
        End Get
        Set(value As ISULIB)
            glfTALMERIA = value
        End Set
    End Property

    ''' <summary>
    ''' Forwards to the back end, so even reading this property creates the desktop back end when
    ''' none was assigned.
    ''' </summary>
    Public Property BloquearEncerraAplicacao As Boolean
        Get
            Return TALMERIA.BloquearEncerraAplicacao
        End Get
        Set(value As Boolean)
            TALMERIA.BloquearEncerraAplicacao = value
        End Set
    End Property

#Region "Funções Win32"

    ''' <summary>
    ''' These declarations use the ANSI entry points (the "A" aliases), so strings are marshalled as
    ''' ANSI rather than Unicode.
    ''' </summary>
    Private Declare Function GetFileAttributes Lib "kernel32" Alias "GetFileAttributesA" (ByVal lpFileName As String) As Integer
    Private Declare Function OpenMutex Lib "kernel32" Alias "OpenMutexA" (ByVal dwDesiredAccess As Integer, ByVal bInheritHandle As Integer, ByVal lpName As String) As Integer
    Private Declare Function WTSSendMessage Lib "Wtsapi32" Alias "WTSSendMessageA" (ByVal hServer As Integer, ByVal SessionId As Integer, ByVal pTitle As String, ByVal TitleLength As Integer, ByVal pMessage As String, ByVal MessageLength As Integer, ByVal style As Integer, ByVal timeout As Integer, ByRef pResponse As Integer, ByVal bWait As Integer) As Integer

#End Region

#Region "Métodos públicos"

    ''' <summary>
    ''' Passes the arguments unchanged to the current back end and returns its result. The routines
    ''' that follow use the same pattern.
    ''' </summary>
    Public Function supAbreArquivo(parForm As Object, parArquivo As String) As Integer
        Return TALMERIA.supAbreArquivo(parForm, parArquivo)
    End Function

    Public Sub supAbreForm(parMenu As Object, parAction As Action)
        TALMERIA.supAbreForm(parMenu, parAction)
    End Sub

    Public Sub supAbreFormModal(parForm As SUControlador, Optional parMetodo As String = "", Optional parPermiteFechar As Boolean = True)
        TALMERIA.supAbreFormModal(parForm, parMetodo, parPermiteFechar)
    End Sub

    ''' <summary>
    ''' Descends through nested VB6PictureBox containers to find the control that really has focus.
    ''' Example: the form's active control is picture box A, A's is picture box B and B's is text
    ''' box T; the result is T. If B had no active control, B itself is returned. A Nothing from the
    ''' container is returned as Nothing, because TypeOf Nothing fails the loop test.
    ''' </summary>
    Public Function supActiveControlReal(parContainer As Object) As Object
        Dim parActiveControl As Object

        parActiveControl = parContainer.ActiveControl
        While TypeOf parActiveControl Is VB6PictureBox
            With CType(parActiveControl, VB6PictureBox)
                If .ActiveControl Is Nothing Then
                    Exit While
                Else
                    parActiveControl = .ActiveControl
                End If
            End With
        End While

        Return parActiveControl
    End Function

    ''' <summary>
    ''' Adds one element to the menu control array named parNomeMenuBase and returns its index. The
    ''' current Count is used as the new index, which assumes the existing indices run from 0
    ''' without gaps. Example: three items at 0 to 2 give a new item at index 3, which is returned.
    ''' Any exception returns 0.
    ''' </summary>
    Public Function supAdicionaMenuExtensao(parNomeMenuBase As String,
                                            parDescricao As String,
                                            parTag As String) As Integer

        Try
            Dim lTotalMenuReal As Integer = glbMDI.Controls6(parNomeMenuBase).Count                   ' Recupera o total de itens
            Dim lobjNovoMenu As Object = glbMDI.Controls6(parNomeMenuBase,
                                                          lTotalMenuReal)                ' Adiciona um item de menu no form

            ' The element must be loaded before its properties are set. Afterwards it is fetched
            ' again by name and index instead of through lobjNovoMenu.
            VB6Methods.Load6(lobjNovoMenu)
            With CType(glbMDI.Controls6(parNomeMenuBase,
                                        lTotalMenuReal),
                       VB6Menu)                                                           ' Coloca as propriedades no objeto
                .Visible = True
                .Caption = parDescricao
                .Tag = parTag
            End With

            Return lTotalMenuReal           ' Retorna o número do novo menu de extensão criado
        Catch lexErro As Exception
            Return 0
        End Try
    End Function

    Public Function supAmbienteConsole() As Boolean
        ' Reading TALMERIA creates the desktop back end if none was assigned. Called before
        ' assignment, this therefore returns False and fixes the desktop back end.
        Return TypeOf TALMERIA Is clsTALMERIAConsole
    End Function

    Public Function supAmbienteDesktop() As Boolean
        Return TALMERIA.supAmbienteDesktop()
    End Function

    Friend Sub supAntesLogon()
        TALMERIA.supAntesLogon()
    End Sub

    ''' <summary>
    ''' True when Dir6 finds a match for the path. A path containing wildcards counts as existing
    ''' when any entry matches it.
    ''' </summary>
    Public Function supArquivoExiste(parCaminho As String) As Boolean
        Return (Dir6(parCaminho) <> "")
    End Function

    ''' <summary>
    ''' True when a top-level window with caption parCaption exists, or when supModoDesenvolvimento
    ''' is True and parModulo is True. Because Or does not short-circuit, supModoDesenvolvimento is
    ''' called even when a window was found.
    ''' </summary>
    Public Function supAplicacaoAtiva(parCaption As String,
                                      parModulo As Boolean) As Boolean


        Try
            Dim lstrClass As String

            lstrClass = ""
            Return FindWindow(lstrClass,
                              parCaption) > 0 Or (supModoDesenvolvimento() And parModulo)
        Catch lexErro As Exception
            If supTrataErro(Err(), "") Then Stop
            Return False                ' Nenhuma aplicação em execução
        End Try
    End Function

    ''' <summary>
    ''' glbDtExpiracao is overwritten on every call, even when the parameter comes back empty. In
    ''' that case the function returns False.
    ''' </summary>
    Public Function supAtribuiDataExpiracao() As Boolean

        glbDtExpiracao = xxxRetorna_Parametros_dtExpiracao()

        Return (glbDtExpiracao <> "")
    End Function

    ''' <summary>
    ''' The MDI form's icon takes precedence whenever an MDI exists. Otherwise glbIcone is converted
    ''' from an image to an icon. If neither is available, the form's icon is left as it was.
    ''' </summary>
    Public Sub supAtribuiIcone(parForm As Object)

        Try
            If supTemMDI = True Then
                parForm.Icon = glbMDI.Icon
            Else
                If Not (glbIcone Is Nothing) Then
                    parForm.Icon = VB6Support.BitmapToIcon6(glbIcone)
                End If
            End If
        Catch lexErro As Exception
            If supTrataErro(Err(), "") Then Stop
        End Try
    End Sub

    ''' <summary>
    ''' Copies the pending write and delete permissions (glbPermissaoGravacao, glbPermissaoExclusao)
    ''' onto the form's Grava/Exclui buttons. Both the separate cmdGrava/cmdExclui controls and the
    ''' sbbButtonBar buttons are handled. Each lookup has its own Try, since a form may lack any of
    ''' these controls.
    ''' </summary>
    Public Sub supAtribuiPermissaoBotoes(parForm As Object)

        Try
            parForm.Controls6("cmdGrava").Tag = glbPermissaoGravacao
        Catch lexErro As Exception
            '   Não faz nada, pois pode não haver o botão de gravação
        End Try

        Try
            parForm.Controls6("cmdExclui").Tag = glbPermissaoExclusao
        Catch lexErro As Exception
            '   Não faz nada, pois pode não haver o botão de exclusão
        End Try

        Dim loccBotoes As PrilaLio.ISUButtonBar = Nothing

        Try
            loccBotoes = parForm.Controls6("sbbButtonBar")
        Catch lexErro As Exception
            '   Não faz nada, pois pode não haver o botão de gravação/exclusão
        End Try

        If loccBotoes IsNot Nothing Then
            With loccBotoes
                Dim locControl As PrilaLio.ISUControl

                locControl = .Buttons("Grava")
                If locControl IsNot Nothing Then
                    locControl.Tag = glbPermissaoGravacao
                End If

                locControl = .Buttons("Exclui")
                If locControl IsNot Nothing Then
                    locControl.Tag = glbPermissaoExclusao
                End If

                ' Hands the pending menu object to the button bar before the module's reference is
                ' cleared below.
                .Menu = glfMenu
            End With
        End If

        glfMenu = Nothing

        ' Clearing the pending state means that a second call, for another form, tags the buttons
        ' with empty strings unless the permission globals are set again first.
        glbChOpcao = ""
        glbPermissaoGravacao = ""
        glbPermissaoExclusao = ""

        ' The icon is assigned last, after the permission globals have already been reset.
        supAtribuiIcone(parForm)

    End Sub

    ''' <summary>
    ''' Stores the value under the upper-cased name, overwriting any earlier value stored under the
    ''' same name.
    ''' </summary>
    Public Sub supAtribuiPropriedade(parNome As String, parValor As Object)
        glfPropriedades.Item(UCase(parNome)) = parValor
    End Sub

    ''' <summary>
    ''' Builds a per-user key by appending "_" and the user code to the name. Example: name "Tema"
    ''' for user 12 is stored under "TEMA_12".
    ''' </summary>
    Public Sub supAtribuiPropriedadeUsuario(parUsuario As Integer,
                                            parNome As String,
                                            parValor As Object)

        supAtribuiPropriedade(parNome & "_" & parUsuario,
                              parValor)
    End Sub

    ''' <summary>
    ''' A new clsVersao is built on each call. parAlteracao is passed through by reference, so the
    ''' caller sees whatever AtualizaTabelasSuporte sets it to.
    ''' </summary>
    Public Function supAtualizacaoTabelasSuporte(Optional ByRef parAlteracao As Boolean = False) As Boolean
        Dim lobjVersaoAtualizacao As LannoLia.clsVersao

        lobjVersaoAtualizacao = New clsVersao
        Return lobjVersaoAtualizacao.AtualizaTabelasSuporte(parAlteracao)
    End Function

    ''' <summary>
    ''' Performs two writes in one transaction: the version number in the parameters record, then a
    ''' new row in the version history stamped with Now. If either write fails, the transaction is
    ''' rolled back and the function returns False without touching parVariavelVersao. The caller's
    ''' variable receives parVersao only after the commit succeeds. There is no Try here, so an
    ''' exception from the commit or the writes leaves this routine without a rollback.
    ''' </summary>
    Public Function supAtualizaVersao(parVersao As Integer,
                                      ByRef parVariavelVersao As Object) As Boolean

        ' Inicia transação com banco de dados

        supBeginTrans()

        ' Altera versão de programa no registro de parâmetros

        If Not xxxAltera_Parametros_nrVersao(parVersao) Then
            ' The rollback undoes the transaction opened just above, so nothing from this call
            ' stays in the database.
            supRollback()
            Return False
        End If

        ' Insere uma nova versão na tabela de registro de versões

        If Not xxxInsere_VersoesSistema(parVersao, Now) Then
            ' The rollback also undoes the version number change that already succeeded above.
            supRollback()
            Return False
        End If

        ' Finaliza transação com banco de dados

        supCommitTrans()

        ' Recupera a variável a partir da referência

        parVariavelVersao = parVersao

        Return True             ' Versão do sistema alterada com sucesso
    End Function

    ''' <summary>
    ''' Returns frmSenha.Autentica. Any exception is passed to supTrataErro and then reported as a
    ''' failed authentication (False).
    ''' </summary>
    Public Function supAutenticacao() As Boolean
        Try
            Return (frmSenha.Autentica)
        Catch lexErro As Exception
            If supTrataErro(Err(), "") Then Stop
            Return False                ' Senha incorreta
        End Try
    End Function

    ''' <summary>
    ''' Gives every VB6SSPanel on the form the form's own background colour. Non-forms are ignored.
    ''' An exception ends the loop, leaving any later panels unchanged.
    ''' </summary>
    Public Sub supBackColorSSPanel(parForm As Object)

        Dim lintCont As Integer  ' índice utilizado no For Next

        Try
            If supTypeOfForm(parForm) = False Then Exit Sub            ' Verifica se é form ou controle

            ' Varre os controles do form atualizando o Color dos
            ' Controles do tipo Label (SSPanel)

            For lintCont = 0 To parForm.Controls6.Count - 1
                Dim lobjControl As Object = parForm.Controls6(lintCont)

                If Not TypeOf lobjControl Is VB6SSPanel Then Continue For
                CType(lobjControl, VB6Label).BackColor = parForm.BackColor
            Next

        Catch lexErro As Exception
            If supTrataErro(Err(), "") Then Stop
        End Try
    End Sub

    Friend Sub supBaixaArquivo(parCaminho As String,
                               parTipo As String)
        TALMERIA.supBaixaArquivo(parCaminho, parTipo)
    End Sub

    ''' <summary>
    ''' Computes a modulo-11 check digit. Digits are read from right to left and weighted 2 through
    ''' 9, repeating. Example: "261533" gives 3×2 + 3×3 + 5×4 + 1×5 + 6×6 + 2×7 = 90, and 90 Mod 11
    ''' = 2, so the digit is 11 − 2 = 9. When parTestar is True, the last character is taken as the
    ''' digit to verify against the rest of the number.
    ''' </summary>
    Public Function supCalculaDigitoModulo11(parNumero As String,
                                             parTestar As Boolean) As Integer

        Dim lstrPeso As String = ""
        Dim lintCont As Integer
        Dim lintQuant As Integer, lintSoma As Integer
        Dim lintDigito As Integer, lintDV As Integer

        Try
            If parTestar = True Then
                lintDV = CType(Right(parNumero,
                                     1), Int16)                     ' Número do Dígito Verificador
                parNumero = Left(parNumero,
                                 Len6(parNumero) - 1)                      ' Número sem o Dígito Verificador
            End If

            ' Repeats the weight block enough times to cover every digit. An 8-digit number gets
            ' 16 weights, a 3-digit one gets 8.
            For lintCont = 1 To (Len6(parNumero) \ 8) + 1
                lstrPeso = lstrPeso & "23456789"
            Next lintCont

            For lintCont = Len6(parNumero) To 1 Step -1
                lintQuant = lintQuant + 1
                lintSoma = lintSoma + CType(Mid$(parNumero, lintCont, 1), Int16) * CType(Mid$(lstrPeso, lintQuant, 1), Int16)
            Next lintCont

            lintDigito = lintSoma Mod 11
            ' Remainders 0 and 1 both give digit 0, so the result always lies between 0 and 9.
            If lintDigito = 0 Or lintDigito = 1 Then
                lintDigito = 0
            Else
                lintDigito = 11 - lintDigito
            End If

            If parTestar = True Then
                ' Converting True to Int16 gives −1. In test mode the result is therefore −1 for a
                ' valid number (for example "2615339") and 0 for an invalid one. An empty or
                ' non-numeric input also ends up returning 0 through the Catch.
                lintDigito = CType(lintDV = lintDigito, Int16)
            End If

            Return lintDigito
        Catch lexErro As Exception
            If supTrataErro(Err(), "") Then Stop
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Derives a six-character code from a serial string. Each of 62 positions adds to a running
    ''' sum. A position beyond the serial, or holding a character missing from the alphabet, adds a
    ''' fixed amount plus its position. A position with a known character adds a four-digit group
    ''' from the table, chosen by the character's place in the alphabet and multiplied by the
    ''' position. Only the first 62 characters of the serial count.
    ''' </summary>
    Public Function supCalculaSenhaExpiracao(parNumeroSerie As String) As String

        Dim lintCont As Integer
        Dim lintPosicao As Integer
        Dim lstrHora As String = ""
        Dim lintData As Integer
        Dim lstrSerie As String = ""

        Try
            lintCont = 0
            lintData = 0
            Do While lintCont < 62
                lintCont = lintCont + 1
                lintPosicao = 0
                If lintCont <= Len6(parNumeroSerie) Then
                    lintPosicao = InStr("ABCDEFGHIJKLMNOPQRSTUVXYWZ.,$*+-0123456789", Mid$(parNumeroSerie, lintCont, 1))
                End If
                If lintPosicao = 0 Then
                    lintData = lintData + (1753 + lintCont)
                Else
                    lintData = lintData + CInt(Val(Mid("109876543210553201009876140030550011025406500282300678980054077268793432923406780876043282341678957605327227234567898765432803456780873503292934507812343456567890127890",
                                                       (lintPosicao * 4) - 3, 4))) * lintCont
                End If
            Loop

            ' Right-aligns the sum in eight characters, padding with spaces on the left. A sum
            ' with more than eight digits keeps only its last eight.
            lstrSerie = Right(Space(8) & CStr(lintData), 8)
            lstrHora = StrReverse(Right(lstrSerie, 6))                                 ' Extrai hora 662519 -> 915266

            ' The code is two letters followed by the last four characters of the padded sum. The
            ' letters come from the two three-digit halves of the reversed text, each taken Mod 26
            ' plus 1, so only the first 26 alphabet characters can appear. On an exception the
            ' function returns Nothing.
            supCalculaSenhaExpiracao =
               "" & Mid$("ABCDEFGHIJKLMNOPQRSTUVXYWZ.,$*+-0123456789", (CInt(Val(Mid$(lstrHora, 4, 3))) Mod 26) + 1, 1) &
               Mid$("ABCDEFGHIJKLMNOPQRSTUVXYWZ.,$*+-0123456789", (CInt(Val(Mid$(lstrHora, 1, 3))) Mod 26) + 1, 1) &
               Mid$(lstrSerie, 5, 4)
        Catch lexErro As Exception
            If supTrataErro(Err(), "") Then Stop
        End Try
    End Function

    ''' <summary>
    ''' Calls a member by name through reflection on the runtime type of parObjeto. The search
    ''' ignores case and includes static and non-public members. Get may read either a field or a
    ''' property, and Set/Let may write either. A Nothing object throws before the call is made.
    ''' Exceptions are not caught here, and an exception raised inside an invoked method reaches the
    ''' caller wrapped in a TargetInvocationException.
    ''' </summary>
    Public Function supCallByName(parObjeto As Object,
                                  parNome As String,
                                  parTipo As Microsoft.VisualBasic.CallType,
                                  parArgs() As Object) As Object

        Dim lflgFlags As Reflection.BindingFlags
        lflgFlags = Reflection.BindingFlags.IgnoreCase Or
                Reflection.BindingFlags.Instance Or
                Reflection.BindingFlags.Static Or
                Reflection.BindingFlags.Public Or
                Reflection.BindingFlags.NonPublic

        Select Case parTipo
            Case CallType.Method
                lflgFlags = lflgFlags Or Reflection.BindingFlags.InvokeMethod
            Case CallType.Get
                lflgFlags = lflgFlags Or
                        Reflection.BindingFlags.GetField Or
                        Reflection.BindingFlags.GetProperty
            Case CallType.Set, CallType.Let
                lflgFlags = lflgFlags Or
                        Reflection.BindingFlags.SetField Or
                        Reflection.BindingFlags.SetProperty
        End Select

        Return parObjeto.GetType.InvokeMember(parNome,
                                              lflgFlags,
                                              Nothing,
                                              parObjeto,
                                              parArgs)
    End Function

    Public Function supCaminhoAplicacao() As String
        Return TALMERIA.supCaminhoAplicacao()
    End Function

    Public Function supCampoPreenchido(parCampo As Object) As Boolean
        Return TALMERIA.supCampoPreenchido(parCampo)
    End Function

    Public Function supCampoPreenchido(parCampo As Object,
                                       parAction As Action) As Boolean
        Return TALMERIA.supCampoPreenchidoAcao(parCampo, parAction)
    End Function

    <Obsolete("Utilizar o método supCampoPreenchido pois o mesmo já possui tratamento para tab.")>
    Public Function supCampoPreenchidoTab(parCampo As Object,
                                          parObjetoTab As Object,
                                          parIndiceTab As Int16) As Boolean
        Return TALMERIA.supCampoPreenchidoTab(parCampo, parObjetoTab, parIndiceTab)
    End Function

    ''' <summary>
    ''' Centres the form. A form with an sbbButtonBar member delegates to that bar's CenterForm and
    ''' stops there. Otherwise the form is centred in the MDI client area when an MDI exists, or on
    ''' the screen when none does. Example: a screen height of 9000 and a form height of 3000 give
    ''' Top = 3000.
    ''' </summary>
    Public Sub supCentralizaForm(parForm As Object)

        Dim lobjPonteExtensao As Object = Nothing

        If supTypeOfForm(parForm) = False Then Exit Sub            ' Verifica se é um form

        ' Error suppression covers only this late-bound read, so a form without sbbButtonBar
        ' leaves lobjPonteExtensao as Nothing.
        On Error Resume Next
        lobjPonteExtensao = parForm.sbbButtonBar
        On Error GoTo 0

        If lobjPonteExtensao IsNot Nothing Then
            lobjPonteExtensao.CenterForm()
            Exit Sub
        End If
        If supTemMDI() = True Then
            parForm.Top = (glbMDI.ScaleHeight - parForm.Height) / 2
            parForm.Left = (glbMDI.ScaleWidth - parForm.Width) / 2
        Else
            parForm.Top = (VisualBasic6_Support.Screen6.Height - parForm.Height) / 2
            parForm.Left = (VisualBasic6_Support.Screen6.Width - parForm.Width) / 2
        End If
    End Sub

    ''' <summary>
    ''' The ParamArray arguments are handed to the back end as a single array.
    ''' </summary>
    Friend Sub supChamadaRemota(parNome As String, ParamArray parArgumentos() As Object)
        TALMERIA.supChamadaRemota(parNome, parArgumentos)
    End Sub

    ''' <summary>
    ''' Generic overload: the back end's result is returned as type T.
    ''' </summary>
    Friend Function supChamadaRemota(Of T)(parNome As String, ParamArray parArgumentos() As Object) As T
        Return TALMERIA.supChamadaRemota(Of T)(parNome, parArgumentos)
    End Function

    ''' <summary>
    ''' Forwards the path, caption and parameter string unchanged to the back end.
    ''' </summary>
    Public Sub supChamaModulo(parCaminho As String,
                              parCaption As String,
                              parParametros As String)
        TALMERIA.supChamaModulo(parCaminho, parCaption, parParametros)
    End Sub

#End Region

End Module
