Imports PrilaLio
''' <summary>
''' Controller for linking a user to the Processo Digital by department and job role.
''' </summary>
Public Class clrCadastroGD
    Inherits SUControlador

    Private glfDados As clsContainer
    Private glfPrimeiraVez As Boolean
    Private glfResultado As DialogResult
    Private glfRetorno As clsContainer
    Private glfSetores As clsContainer

    'Field para o campo "sbbButtonBar"
    Public WithEvents sbbButtonBar As ISUButtonBar

    'Field para o controle da "cboSetor"
    Public WithEvents cboSetor As ISUComboBox

    'Field para o campo "mskFuncao"
    Public WithEvents mskFuncao As ISUMask

    '==============================================================================================================================================================
    '
    Public Shared Function MostraJanela(ByVal parDados As clsContainer, ByVal parRetorno As clsContainer) As Boolean
        ' A user already found by e-mail gets True without the form opening. In that case
        ' parRetorno is filled by DadosUsuario.
        Dim parClass As clsGestaoDocumentos : parClass = New clsGestaoDocumentos
        'Verificado se o usuario ja esta cadastro no processo digital, se estiver, nao faz nada
        If parClass.DadosUsuario(parDados.Fields("email").AsString, parRetorno) Then
            supSMsgBox("Usuário integrado ao Processo Digital.", MB_INFO)
            Return True
        End If

        ' The containers must be set before the modal opens, because Grava reads and fills them.
        Dim parControlador As clrCadastroGD = supInicializaFormModal(Of frmCadastroGD, clrCadastroGD)()
        'Setar aqui os dados se tiver
        parControlador.glfDados = parDados
        parControlador.glfRetorno = parRetorno
        supAbreFormModal(parControlador, "", True)

        ' Only a successful Grava sets OK, so any other way of closing returns False.
        Return (parControlador.glfResultado = DialogResult.OK)
    End Function
    '==============================================================================================================================================================
    '[FORM]
    '
    Public Sub Form_Load()
        Try
            'Botões da barra de botão
            supAtribuiPermissaoBotoes(Me.Form)
            'Tranforma as labels do form em transparentes
            supTornaLabelTransparente(Me.Form)
            'Centraliza o Form
            supCentralizaForm(Me.Form)
            'Carrega a lista de setores disponiveis do processo digital
            If supAmbienteDesktop() Then
                'Pode fazer isto por que fica processando em paralelo 
                Task.Run(AddressOf zzzCarregaSetores)
            Else
                'Seria feito com o Await, mas como o Load nao eh Async, vamos segurar aqui ate carregar os dados 
                Task.WaitAll(Task.Factory.StartNew(
                    CType(
                        Sub()
                            zzzCarregaSetores()
                        End Sub, Action)))
            End If

            ' The first Paint then clears the fields once.
            glfPrimeiraVez = True
        Catch Exception As Exception
            supTrataErro(Err, "")
        End Try
    End Sub
    '
    Public Sub Form_Paint()
        Try
            'Como a obrigatoriedade do limpa, ele eh disparando com um Paint
            If glfPrimeiraVez Then
                glfPrimeiraVez = False
                sbbButtonBar_Limpa()
            End If
        Catch Exception As Exception
            supTrataErro(Err, "")
        End Try
    End Sub
    '==============================================================================================================================================================
    '[BUTTONBAR]
    '
    '
    Public Sub sbbButtonBar_Grava()
        'Botao Gravar da barra de botoes
        Try
            ' A ListIndex of -1 means no department is selected.
            If cboSetor.ListIndex = -1 Then
                supSMsgBox("Este campo com conteúdo obrigatório.", MB_ALERTA)
                supVoltaCampo(cboSetor)
                Exit Sub
            End If

            If Not supCampoPreenchido(mskFuncao) Then Exit Sub

            ' ItemData holds the id_setor loaded with each entry.
            glfDados.Fields("idSetor").AsString = cboSetor.ItemData(cboSetor.ListIndex)
            glfDados.Fields("funcao").AsString = mskFuncao.Text
            If Not New clsGestaoDocumentos().GravaUsuario(glfDados, glfRetorno) Then
                ' The service's error text comes back in the Erro field of glfRetorno.
                supSMsgBox("Não foi possível integrar o usuário ao Processo Digital." + Environment.NewLine + Environment.NewLine + glfRetorno.Fields("Erro").AsString, MB_ALERTA)
                Exit Sub
            End If

            supSMsgBox("Integração efetuada com sucesso.", MB_INFO)

            sbbButtonBar.Buttons("Grava").Enabled = False

            glfResultado = DialogResult.OK

            supFechaForm(Me.Form)

        Catch Exception As Exception
            supTrataErro(Err, "")
        End Try
    End Sub

    Public Sub sbbButtonBar_Limpa()
        'Botao Limpa da barra de botoes
        Try
            ' Only the selection is cleared; the loaded departments stay in the list.
            cboSetor.ListIndex = -1
            mskFuncao.Clear()

            supVoltaCampo(cboSetor)

        Catch Exception As Exception
            supTrataErro(Err, "")
        End Try
    End Sub

    '==============================================================================================================================================================
    '[FUNCTIONS]
    '
    Private Sub zzzCarregaSetores()
        Try
            Dim parClass As clsGestaoDocumentos : parClass = New clsGestaoDocumentos
            ' glfSetores is written on a worker thread and read on the UI thread in
            ' zzzPreencheSetores.
            glfSetores = parClass.ListaSetor()

            Me.Form.BeginInvoke(New Action(Sub() zzzPreencheSetores()))
        Catch Exception As Exception
            'A mensagem eh exibida na thread da tela
            Dim parErro As String = Exception.Message
            Me.Form.BeginInvoke(New Action(Sub() supSMsgBox("Não foi possível carregar a lista de setores." + Environment.NewLine + Environment.NewLine + parErro, MB_ALERTA)))
        End Try
    End Sub
    Private Sub zzzPreencheSetores()
        Try
            ' An empty result leaves the combo box empty, so Grava can never pass the department
            ' check.
            Do Until glfSetores.EOF
                cboSetor.AddItem(glfSetores.Fields("setor").AsString, -1)
                cboSetor.ItemData(cboSetor.NewIndex) = glfSetores.Fields("id_setor").AsInteger

                glfSetores.MoveNext()
            Loop
        Catch Exception As Exception
            supTrataErro(Err, "")
        End Try
    End Sub
#Region "Construtor"
    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub
#End Region
End Class
