Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6Variables

Friend Class frmConsultaSiteReceita

    'Atributos Constantes
    Private Const CAMPO_CAPTCHA = "txtTexto_captcha_serpro_gov_br"
    Private Const CAMPO_CNPJ = "cnpj"
    Private Const CAMPO_CPF = "txtCPF"
    ''' <summary>
    ''' These markers must match the result page's HTML. If the page changes, InStr finds nothing,
    ''' the parse returns False and Aceita stays disabled.
    ''' </summary>
    Private Const PROCURA_CNPJ = "<!-- Início Linha NOME EMPRESARIAL -->"
    Private Const PROCURA_CPF = ">Nome da Pessoa Física: "
    Private Const URL_CNPJ = "http://www.receita.fazenda.gov.br/pessoajuridica/cnpj/cnpjreva/cnpjreva_solicitacao2.asp"
    Private Const URL_CPF = "http://www.receita.fazenda.gov.br/aplicacoes/atcta/cpf/consultapublica.asp"

    'Declaração de Enumeradores
    Friend Enum enuTipoDocumento
        enuCNPJ = 0
        enuCPF = 1
    End Enum

    'Declaração de Variáveis
    'Locais
    Private glfDocumento As String = ""
    Private glfNome As String = ""
    Private glfTipo As enuTipoDocumento
    Private glfHTMLDocument As Object
    
    'Funções

    'Efetua o controle da tela de Consulta do Documento
    'Classificação: Alteração de Interface
    Public Function ConsultaDocumento(ByVal parDocumento As String) As Boolean

        ' Resets the shared result before showing the form, so True is returned only when Aceita
        ' stores a non-empty name during this call.
        Try

            'Inicializa Global conforme Regra de Negócio (Caso aconteça algum problema, deve ser garantido que o valor retornado não será utilizado)
            glbItemSelect = VBLibrary.VB6VariantMethods.Null6

            'Recebe Parâmetros
            glfDocumento = parDocumento

            'Calcula Tipo de Documento
            glfTipo = If(Len6(parDocumento) > 11, enuTipoDocumento.enuCNPJ, enuTipoDocumento.enuCPF)

            'Carrega o formulário para o usuário dar entrada
            Me.Show(1, Nothing)

            'Verifica o Item Selecionado (informa se foi cancelada ou realizada a consulta)
            If glbItemSelect <> "" Then
                ' Show(1) is modal, so this runs only after the form has been unloaded.
                Return True
            Else
                Return False
            End If

        Catch excptErro As Exception

            If supTrataErro(Err, "") Then Stop
            Return False

        End Try

    End Function

    'Inicializa Formulário
    'Reestrutura: Alteração de Interface, Alteração de Cálculo
    Private Sub Form_Load() Handles MyBase.Load

        Try

            'Prepara o Browser
            supAtribuiIcone(Me)
            supCentralizaForm(Me)
            ' Suppresses the browser's script error dialogs from the external page.
            webReceita.Silent = True
            webReceita.Navigate2("about:blank", Nothing, Nothing, Nothing, Nothing)
            ' Marks the form so its cleanup runs on the first Paint, after the form is shown.
            Me.Tag = "#LIMPA#"

        Catch excptErro As Exception

            If supTrataErro(Err, "") Then Stop

        End Try

    End Sub

    'Pinta Formulário (Variáveis Locais, Inicialização do Objeto)
    'Reestrutura: Alteração das Variáveis Locais, Alteração de Interface, Alteração da Inicialização de Objeto
    Private Sub Form_Paint() Handles MyBase.Paint

        Try

            'Executa os procedimento de Limpeza do Formulário
            If Me.Tag = "#LIMPA#" Then
                ' The tag is cleared before cleanup, so a repaint during supLimpaForm does not run
                ' it again.
                Me.Tag = ""
                supLimpaForm(Me)
            End If

        Catch excptErro As Exception

            If supTrataErro(Err, "") Then Stop

        End Try

    End Sub

    'Redimensiona o Formulário
    'Classificação: Alteração de Interface
    Private Sub Form_Resize() Handles MyBase.Resize
        ' Errors here are ignored, so a failed size change never interrupts the form.
        On Error Resume Next
        webReceita.Top = sbbButtonBar.Height
        webReceita.Left = 0
        webReceita.Width = Me.ScaleWidth
        webReceita.Height = Me.ScaleHeight - webReceita.Top
    End Sub

    Private Function glfHTMLDocument_oncontextmenu() As Boolean
        glfHTMLDocument_oncontextmenu = False
    End Function

    'Evento Clique do Botão Limpa
    'Reestrutura: Alteração de Interface, Alteração de Cálculo
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa

        Try

            'Altera Regra de Negócio
            sbbButtonBar.Buttons("Aceita").Enabled = False
            ' Clears the previous name so a reloaded query cannot return a stale result.
            glfNome = ""
            ' The query page is loaded only here; at form load the browser shows a blank page.
            webReceita.Navigate2(If(glfTipo = enuTipoDocumento.enuCNPJ, URL_CNPJ, URL_CPF), Nothing, Nothing, Nothing, Nothing)

        Catch excptErro As Exception

            If supTrataErro(Err, "") Then Stop

        End Try

    End Sub

    'Tratamento de Eventos da Barra de Botões
    'Reestrutura: Alteração de Interface
    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos

        Try

            'Move o Nome de Empresa Selecionado para o Result (retorna o resultado por referência)
            glbItemSelect = glfNome
            ' Any button event other than Limpa returns the current name; Aceita is enabled only
            ' after a name has been parsed.
            Unload6(Me)

        Catch excptErro As Exception

            If supTrataErro(Err, "") Then Stop

        End Try

    End Sub

    'Evento Antes da Navegação
    'Reestrutura: Alteração de Interface, Alteração nas Chamadas de Função
    Private Sub webReceita_BeforeNavigate2(ByVal pDisp As Object, ByRef URL As Object, ByRef Flags As Object, ByRef TargetFrameName As Object, ByRef PostData As Object, ByRef Headers As Object, ByRef Cancel As Boolean) Handles webReceita.BeforeNavigate2

        Try

            'Desabilita o botão de aceita
            sbbButtonBar.Buttons("Aceita").Enabled = False

        Catch excptErro As Exception

            If supTrataErro(Err, "") Then Stop

        End Try

    End Sub

    'Evento disparado até o Browser Completar o Download do Documento
    'Reestrutura: Alteração em Variáveis Locais, Alteração em Cálculo
    Private Sub webReceita_NavigateComplete2(ByVal pDisp As Object, ByRef URL As Object) Handles webReceita.NavigateComplete2

        Try

            'Atribui HTML Document a uma variável local
            glfHTMLDocument = webReceita.Document6

        Catch excptErro As Exception

            If supTrataErro(Err, "") Then Stop

        End Try

    End Sub

    'Evento disparado a cada atualização do Browser (Em Geral, começa em 0). Disparado até o 
    'download da página ser completado. (Somente nas Alterações do Formulário)
    Private Sub webReceita_ProgressChange(ByVal Progress As Integer, ByVal ProgressMax As Integer) Handles webReceita.ProgressChange

        Dim objNode As Object = Nothing

        Try

            'Aguarda o término do Download
            If Progress = 0 Then
                ' Progress and ProgressMax both zero is taken as the end of a download. This runs
                ' after every page load, both the query page and the result page, so each parse
                ' must return False when its marker is absent.
                If ProgressMax = 0 Then
                    ' The type was chosen only by length in ConsultaDocumento: more than 11
                    ' characters selects CNPJ, for example 14 digits; 11 or fewer selects CPF.
                    If glfTipo = enuTipoDocumento.enuCNPJ Then
                        'Move o CNPJ para o Campo Correto
                        objNode = glfHTMLDocument.getElementById(CAMPO_CNPJ)
                        If objNode IsNot Nothing Then
                            objNode.Value = glfDocumento
                            objNode = Nothing
                        End If
                        'Muda o Foco para o Documento
                        objNode = glfHTMLDocument.getElementById(CAMPO_CAPTCHA)
                        If objNode IsNot Nothing Then
                            ' Pumps pending messages so the page has settled before focus goes to
                            ' the captcha field.
                            DoEvents6()
                            objNode.focus()
                            objNode = Nothing
                        End If
                        'Pagina Carregada
                        zzzValidaCNPJ()
                    Else
                        'Move o CPF para o Campo Correto
                        objNode = glfHTMLDocument.getElementById(CAMPO_CPF)
                        If objNode IsNot Nothing Then
                            'Atribui o Valor ao Campo
                            objNode.Value = glfDocumento
                            ' Lets the browser process the assigned value before focus moves away
                            ' from the field.
                            DoEvents6()
                            'Muda o Foco para o Proximo Campo (seta digito de verificação)
                            objNode.focus()
                            supProximoCampo(Me)
                            DoEvents6()
                            ' Gives the page time to react to the focus change before the CPF
                            ' result is parsed.
                            Threading.Thread.Sleep(200)
                            objNode = Nothing
                        End If
                        'Pagina Carregada
                        zzzValidaCPF()
                    End If
                End If
            End If

        Catch excptErro As Exception

            If supTrataErro(Err, "") Then Stop

        End Try

    End Sub

    'Verifica se o CNPJ é Válido
    'Reestrutura: Alteração nas Variáveis Locais, Alteração de Interface
    Private Function zzzValidaCNPJ() As Boolean

        Dim strHTML As String = ""
        Dim ilgPosicao As Integer
        Dim ilgFinal As Integer

        Try

            'Não há corpo do documento ainda
            If glfHTMLDocument.body Is Nothing Then
                ' The page may not have a body yet while loading; no name is read and Aceita stays
                ' as it is.
                Return False
            End If

            'Recupera o HTML Contido na Tela
            strHTML = glfHTMLDocument.body.innerHTML

            'Procura pelo Nome da Empresa
            ilgPosicao = InStr(1, strHTML, PROCURA_CNPJ, vbTextCompare)

            If ilgPosicao > 0 Then

                'Move Posição ao Final de PROCURA
                ilgPosicao = InStr(ilgPosicao, strHTML, "<b>", vbTextCompare) + 3

                'Procura próximo </b> para Calcular Onde Termina o Nome
                ilgFinal = InStr(ilgPosicao, strHTML, "</b>", vbTextCompare)

                'Calcula o Nome
                glfNome = Trim(Mid(strHTML, ilgPosicao, ilgFinal - ilgPosicao))

                'Altera Regra de Negócio
                sbbButtonBar.Buttons("Aceita").Enabled = True
                Return True

            End If

            Return False

        Catch excptErro As Exception

            If supTrataErro(Err, "") Then Stop
            Return False

        End Try


    End Function

    'Verifica se o CPF é Válido
    'Reestrutura: Alteração nas Variáveis Locais, Alteração de Interface
    Private Function zzzValidaCPF() As Boolean

        Dim strHTML As String = ""
        Dim ilgPosicao As Integer
        Dim ilgFinal As Integer

        Try

            'Não há corpo do documento ainda
            If glfHTMLDocument.body Is Nothing Then
                Return False
            End If

            'Recupera o HTML Contido na Tela
            strHTML = glfHTMLDocument.body.innerHTML

            'Procura pelo Nome da Pessoa
            ilgPosicao = InStr(1, strHTML, PROCURA_CPF, vbTextCompare)

            If ilgPosicao > 0 Then

                'Move Posição ao Final da Procura
                ilgPosicao = ilgPosicao + Len6(PROCURA_CPF)

                'Procura próximo </span> para Calcular Onde Termina o Nome
                ilgFinal = InStr(ilgPosicao, strHTML, "</span>", vbTextCompare)

                'Calcula o Nome
                glfNome = Mid(strHTML, ilgPosicao, ilgFinal - ilgPosicao)
                ' Example: ">Nome da Pessoa Física: <b>ABC</b> </span>" leaves "<b>ABC</b> " up to
                ' the span; stripping the tags and trimming gives "ABC".
                glfNome = Replace(glfNome, "<b>", "", , , vbTextCompare)
                glfNome = Replace(glfNome, "</b>", "", , , vbTextCompare)
                glfNome = Trim(glfNome)

                'Altera Regra de Negócio
                sbbButtonBar.Buttons("Aceita").Enabled = True
                Return True

            End If

            Return False

        Catch excptErro As Exception

            If supTrataErro(Err, "") Then Stop
            Return False

        End Try

    End Function

    'Construtor
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponents()
    End Sub

    'Inicializa os Componentes do Formulário
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

End Class
