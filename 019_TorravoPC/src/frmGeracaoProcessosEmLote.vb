' Collects the settings for generating judicial or administrative processes in batch from the
' active debt certificate ids given to the constructor, then hands them to the process controller
' and reports the outcome. Code fields are checked when focus leaves them, and picked through
' lookup dialogs that read shared global query variables. The people grid is virtual: it reads and
' writes through the PessoasProcesso array, where slot i backs grid row i and slot 0 is never
' used. GerarProcessosEmLote validates the fields, checks the certificates' situation, builds a
' DTOGeracaoProcesso, generates the processes and updates the certificates. It then shows the
' result dialog, may run the electronic petition integration, and closes the form.
Imports IXRORA.Controlador
Imports PrilaLio.SUGrid
Imports LannoLia.modTALMERIA
Imports LannoLia.modSUFORMS
Imports LannoLia.modSUSQL
Imports LannoLia.modSUIMG
Imports System.ServiceModel
Imports DRAVIREL.Integracao.Contracts
Imports DRAVIREL.Integracao.Contracts.Dados
Imports DRAVIREL.Integracao.Proxies
Imports System.Text

''' <summary>
'''    Formulário de Geração de Processos em Lote
''' </summary>
Public Class frmGeracaoProcessosEmLote

#Region "[Variaveis Globais]" '-----------------------------------------------------------------------------------------------

    ''' <summary>
    ''' Created on first use by the Controlador property unless a caller sets one first.
    ''' </summary>
    Private _controlador As IProcessoControlador
    ''' <summary>
    ''' Ids of the certificates to turn into processes. They are passed unchanged to the situation
    ''' check, the generation call and the certificate update.
    ''' </summary>
    Private _listaIdsCertidoesDividaAtiva As IEnumerable(Of Integer)
    ''' <summary>
    ''' Created on first use by ControleProgresso and then added to the form's Controls, so the same
    ''' instance is reused by the situation check and by the generation call.
    ''' </summary>
    Private _controleProgresso As TORRAVO.Utils.ControleProgresso
    ''' <summary>
    ''' Backing array for the people grid. Index i matches grid row i, index 0 stays unused, and the
    ''' upper bound is kept equal to the grid's Rows count.
    ''' </summary>
    Private _pessoasProcesso() As DTOPessoaProcesso
    ''' <summary>
    ''' Certificate controller, created on first use. It is used for the situation check and for
    ''' both AtualizaAR calls.
    ''' </summary>
    Private _controladorCDA As ICertidaoDividaAtivaControlador

#End Region ' Variaveis Globais

#Region "Propriedades"

    ''' <summary>
    '''     Controlador de certidões de dívida ativa
    ''' </summary>
    ''' <value>Instância do controlador</value>
    Private ReadOnly Property ControladorCDA As ICertidaoDividaAtivaControlador
        Get
            ' Lazy creation, so the certificate controller is only built when a situation check or
            ' an update actually runs.
            If _controladorCDA Is Nothing Then
                _controladorCDA = New CertidaoDividaAtivaControlador()
            End If
            Return _controladorCDA
        End Get
    End Property

    ''' <summary>
    '''     Controlador de processos
    ''' </summary>
    ''' <value>Instância do controlador</value>
    Private Property Controlador As IProcessoControlador
        Get
            If _controlador Is Nothing Then
                _controlador = New ProcessoControlador()
            End If
            Return _controlador
        End Get
        Set(ByVal value As IProcessoControlador)
            _controlador = value
        End Set
    End Property

    ''' <summary>
    '''     Identificadores das certidões de dívida ativa
    ''' </summary>
    ''' <returns>Lista de identificadores</returns>
    Private Property ListaIdsCertidoesDividaAtiva As IEnumerable(Of Integer)
        Get
            ' Returning an empty list instead of Nothing keeps later enumerations from failing
            ' when the constructor received Nothing.
            If _listaIdsCertidoesDividaAtiva Is Nothing Then
                _listaIdsCertidoesDividaAtiva = New List(Of Integer)
            End If
            Return _listaIdsCertidoesDividaAtiva
        End Get
        Set(ByVal value As IEnumerable(Of Integer))
            _listaIdsCertidoesDividaAtiva = value
        End Set
    End Property

    ''' <summary>
    '''     Controle de progresso
    ''' </summary>
    ''' <value>Instância do controle</value>
    Public ReadOnly Property ControleProgresso() As TORRAVO.Utils.ControleProgresso
        Get
            If _controleProgresso Is Nothing Then
                _controleProgresso = New TORRAVO.Utils.ControleProgresso()
                ' The control must belong to the form to be shown, and it is added only once
                ' because later calls return the cached instance.
                Controls.Add(_controleProgresso)
            End If
            Return _controleProgresso
        End Get
    End Property

    ''' <summary>
    '''     Lista com os códigos das pessoas relacionados com o processo 
    ''' </summary>
    ''' <value>Lista de códigos</value>
    Private Property PessoasProcesso As DTOPessoaProcesso()
        Get
            ' Keeps the invariant of at least two slots, index 0 unused plus row 1, so grid
            ' callbacks for row 1 never index past the array. The new array is stored in the
            ' field, so later reads see the same one.
            If _pessoasProcesso Is Nothing OrElse _pessoasProcesso.Length <= 0 Then
                ReDim _pessoasProcesso(1)
            End If
            Return _pessoasProcesso
        End Get
        Set(ByVal value As DTOPessoaProcesso())
            _pessoasProcesso = value
        End Set
    End Property

#End Region

#Region "Construtor"

    ''' <summary>
    ''' The CDAs chosen in frmConsultaCDA or just imported in frmImportacaoCDA, for which Gerar
    ''' creates the processes.
    ''' </summary>
    Public Sub New(ByVal pListaIdsCDA As IEnumerable(Of Integer))
        MyBase.New()
        ListaIdsCertidoesDividaAtiva = pListaIdsCDA
    End Sub

#End Region

#Region "[Funções e Rotinas]" ''----------------------------------------------------------------------------------------------

    ''' <summary>
    '''     Entrada da tela
    ''' </summary>
    Private Sub frmGeracaoProcessosEmLote_Load() Handles MyBase.Load
        Try

            Call subPoeHelpContexIdObjetos(Me)
            Call supAtribuiPermissaoBotoes(Me)
            Call supCentralizaForm(Me)

            ' The item order matters: GerarProcessosEmLote maps index 0 to Administrative and any
            ' other index to Judicial, and the integration runs only for index 1.
            With cmbInNatureza
                Call .AddItem("Administrativo")
                Call .AddItem("Judicial")
            End With

            ' Index order is relied upon. GerarProcessosEmLote maps indices 0 to 3 to Cautelar,
            ' Especial, Ordinario and RitoSumario, and LimparFormulario picks index 2 as the
            ' default.
            With cmbTipoProcedimento
                Call .AddItem("Cautelar")
                Call .AddItem("Especial")
                Call .AddItem("Ordinário")
                Call .AddItem("Rito Sumário")
            End With

            ' The grid's type value list must be loaded before LimparFormulario resets and
            ' refreshes the grid.
            Call MontaGridOutrasPessoas()

            Call LimparFormulario()

        Catch excecao As Exception
            Call supSMsgBox(excecao.Message, vbCritical)
        End Try
    End Sub

    ''' <summary>
    '''     Define o que ocorre ao clicar em um dos botões
    ''' </summary>
    ''' <param name="name">Nome do botão pressionado</param>
    Private Sub sbbButtonBar_OutrosEventos(ByVal name As String) Handles sbbButtonBar.OutrosEventos
        Select Case name
            Case "Gera"
                Call GerarProcessosEmLote()
        End Select
    End Sub

    ''' <summary>
    '''     Define o que ocorre ao clicar no botão de limpar
    ''' </summary>
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        LimparFormulario()
    End Sub

    ''' <summary>
    ''' Looks up the area description when focus leaves the field. An unknown code shows a warning
    ''' and returns focus to the field.
    ''' </summary>
    Private Sub mskArea_Leave(sender As Object, e As System.EventArgs) Handles mskArea.Leave
        Try

            If Not supValidaCampo(mskArea) Then
                Exit Sub
            End If

            ' An empty area simply exits here, so the Else branch below only runs for text that is
            ' whitespace but still counts as filled.
            If Not supCampoPreenchido(mskArea) Then
                Exit Sub
            End If

            If Not String.IsNullOrWhiteSpace(mskArea.Text) Then
                mskArea.Description = ProcuraArea(mskArea.Text)
                If String.IsNullOrWhiteSpace(mskArea.Description) Then
                    Call supSMsgBox("Área não cadastrada!", vbExclamation)
                    Call supVoltaCampo(mskArea)
                    Exit Sub
                End If
            Else
                mskArea.Description = String.Empty
            End If

        Catch excecao As Exception
            Call supSMsgBox(excecao.Message, vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Resolves the action type within the current area, so the area must be filled first. An empty
    ''' field clears the description instead of warning.
    ''' </summary>
    Private Sub mskTipoAcao_Leave(sender As Object, e As System.EventArgs) Handles mskTipoAcao.Leave
        Try

            If Not supValidaCampo(mskTipoAcao) Then
                Exit Sub
            End If

            If Not supCampoPreenchido(mskTipoAcao) Then
                mskTipoAcao.Description = String.Empty
                Exit Sub
            End If

            ' The lookup takes the area text too, so the same type code can resolve differently,
            ' or not at all, under another area.
            mskTipoAcao.Description = ProcuraTipoAcao(mskArea.Text, mskTipoAcao.Text)
            If String.IsNullOrWhiteSpace(mskTipoAcao.Description) Then
                Call supSMsgBox("Tipo de Ação não cadastrado!", vbExclamation)
                Call supVoltaCampo(mskTipoAcao)
                Exit Sub
            End If

        Catch excecao As Exception
            Call supSMsgBox(excecao.Message, vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Val turns an empty or non-numeric code into 0, and 0 is treated as "no agency": the
    ''' description is cleared and no lookup is made.
    ''' </summary>
    Private Sub mskcdOrgao_Leave(sender As Object, e As System.EventArgs) Handles mskcdOrgao.Leave
        Try

            If Not supValidaCampo(mskcdOrgao) Then
                Exit Sub
            End If

            If Val(mskcdOrgao.Text) = 0 Then
                mskcdOrgao.Description = String.Empty
                Exit Sub
            End If

            mskcdOrgao.Description = ProcuraOrgao(mskcdOrgao.Text)
            If String.IsNullOrWhiteSpace(mskcdOrgao.Description) Then
                Call supSMsgBox("Órgão não cadastrado!", vbExclamation)
                Call supVoltaCampo(mskcdOrgao)
                Exit Sub
            End If

        Catch excecao As Exception
            Call supSMsgBox(excecao.Message, vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Resolves the subject within the current area and action type, completing the chain area,
    ''' then type, then subject.
    ''' </summary>
    Private Sub mskAssunto_Leave(sender As Object, e As System.EventArgs) Handles mskAssunto.Leave
        Try

            If Not supValidaCampo(mskAssunto) Then
                Exit Sub
            End If

            If Not supCampoPreenchido(mskAssunto) Then
                mskAssunto.Description = String.Empty
                Exit Sub
            End If

            mskAssunto.Description = ProcuraAssunto(mskArea.Text, mskTipoAcao.Text, mskAssunto.Text)
            If String.IsNullOrWhiteSpace(mskAssunto.Description) Then
                Call supSMsgBox("Assunto não cadastrado!", vbExclamation)
                Call supVoltaCampo(mskAssunto)
                Exit Sub
            End If

        Catch excecao As Exception
            Call supSMsgBox(excecao.Message, vbCritical)
        End Try
    End Sub


    ''' <summary>
    ''' Each lookup button fills the shared global query variables and then calls supConsultaTabela.
    ''' A blank glbItemSelect afterwards means nothing was picked, and focus goes back to the field.
    ''' </summary>
    Private Sub mskArea_Click() Handles mskArea.ButtonClick
        Try

            glbConnect = glbDataBaseODBC.Connect
            glbTituloConsulta = "Área"
            glbNomeTabela = "Area"
            glbCampo = "cdArea @dsArea"
            glbRetorno = "cdArea"
            glbSQL = "SELECT cdArea, dsArea FROM Area ORDER BY dsArea"
            glbNomeColunas = "[Código] [Descrição]"
            glbTamanhoColunas = "7 45"
            Call supConsultaTabela("", Nothing)
            If String.IsNullOrWhiteSpace(glbItemSelect) Then
                Call supVoltaCampo(mskArea)
            Else
                mskArea.Text = glbItemSelect
                Call supProximoCampo(Me)
            End If

        Catch excecao As Exception
            Call supSMsgBox(excecao.Message, vbCritical)
        End Try
    End Sub

    Private Sub mskAssunto_ButtonClick() Handles mskAssunto.ButtonClick
        Try
            glbConnect = glbDataBaseODBC.Connect
            glbTituloConsulta = "Assunto"
            glbNomeTabela = "Assunto"
            glbCampo = "cdassunto @dsAssunto"
            glbRetorno = "cdAssunto"
            ' Val yields 0 for a blank or non-numeric code, so the query still runs but is
            ' filtered by area 0 or type 0.
            glbSQL = String.Format("SELECT cdAssunto, dsAssunto FROM Assunto WHERE cdArea = {0} AND cdTipoAcao = {1} ORDER BY dsAssunto", Val(mskArea.Text), Val(mskTipoAcao.Text))
            glbNomeColunas = "[Código] [Descrição]"
            glbTamanhoColunas = "7 45"
            Call supConsultaTabela("", Nothing)
            If String.IsNullOrWhiteSpace(glbItemSelect) Then
                supVoltaCampo(mskAssunto)
            Else
                mskAssunto.Text = glbItemSelect
                supProximoCampo(Me)
            End If
        Catch excecao As Exception
            Call supSMsgBox(excecao.Message, vbCritical)
        End Try
    End Sub

    Private Sub mskcdOrgao_ButtonClick() Handles mskcdOrgao.ButtonClick
        Try

            glbConnect = glbDataBaseODBC.Connect
            glbTituloConsulta = "Órgão"
            glbNomeTabela = "Orgao"
            glbCampo = "cdOrgao @dsOrgao"
            glbRetorno = "cdOrgao"
            glbSQL = "SELECT cdOrgao, dsOrgao FROM Orgao ORDER BY dsOrgao"
            glbNomeColunas = "[Código] [Descrição]"
            glbTamanhoColunas = "7 45"
            Call supConsultaTabela("", Nothing)
            If String.IsNullOrWhiteSpace(glbItemSelect) Then
                supVoltaCampo(mskcdOrgao)
            Else
                mskcdOrgao.Text = glbItemSelect
                supProximoCampo(Me)
            End If

        Catch excecao As Exception
            Call supSMsgBox(excecao.Message, vbCritical)
        End Try
    End Sub

    Private Sub mskTipoAcao_ButtonClick() Handles mskTipoAcao.ButtonClick
        Try

            glbConnect = glbDataBaseODBC.Connect
            glbTituloConsulta = "Tipo de Ação"
            glbNomeTabela = "TipoAcao"
            glbCampo = "cdTipoAcao @dsTipoAcao"
            glbRetorno = "cdTipoAcao"
            ' Action types are listed only for the area currently typed, matching the filter used
            ' by the mskTipoAcao Leave lookup.
            glbSQL = String.Format("SELECT cdTipoAcao, dsTipoAcao FROM TipoAcao WHERE Cdarea = {0} ORDER BY dsTipoAcao", Val(mskArea.Text))
            glbNomeColunas = "[Código] [Descrição]"
            glbTamanhoColunas = "7 45"
            Call supConsultaTabela("", Nothing)
            If String.IsNullOrWhiteSpace(glbItemSelect) Then
                supVoltaCampo(mskTipoAcao)
            Else
                mskTipoAcao.Text = glbItemSelect
                supProximoCampo(Me)
            End If

        Catch excecao As Exception
            Call supSMsgBox(excecao.Message, vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Only column 1, the person code, has a lookup. A pick writes the code into the cell and tabs
    ''' forward, which triggers CellValidate for that cell.
    ''' </summary>
    Private Sub trgPessoaOutras_ButtonClick() Handles trgPessoaOutras.ButtonClick
        Try
            If trgPessoaOutras.ColumnIndex = 1 Then
                glbConnect = glbDataBaseODBC.Connect
                glbTituloConsulta = "Pessoa"
                glbNomeTabela = "Pessoa"
                glbSQL = "Select cdPessoa, nmPessoa, nrContribuinteGlobal "
                glbSQL = glbSQL & " From Pessoa where nmPessoa @ order by nmPessoa"
                glbNomeColunas = "[Código] [Nome] [Contribuinte Global]"
                glbCampo = "cdPessoa @nmPessoa nrContribuinteGlobal"
                glbRetorno = "cdPessoa"
                glbTamanhoColunas = "12 55 24"
                ' Widened because this lookup shows three columns, sized 12, 55 and 24.
                frmConsultaTabela.Width = 9000
                Call supConsultaTabela("", Nothing)
                If String.IsNullOrWhiteSpace(glbItemSelect) Then
                    modRotinas.SendKeys("{Home}", False)
                Else
                    trgPessoaOutras.ColumnText(trgPessoaOutras.ColumnIndex) = glbItemSelect
                    modRotinas.SendKeys("{TAB}", False)
                End If
            End If

        Catch excecao As Exception
            Call supSMsgBox(excecao.Message, vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Validates a grid edit and copies the accepted value into PessoasProcesso(Row). Setting
    ''' Cancel rejects the edit and keeps the cell in editing.
    ''' </summary>
    Private Sub trgPessoaOutras_CellValidate(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgPessoaOutras.CellValidate
        Try

            If Not supValidaCampo(trgPessoaOutras) Then
                Exit Sub
            End If

            ' A new grid row has no entry yet, so one is created before any column writes into it.
            If PessoasProcesso(Row) Is Nothing Then
                PessoasProcesso(Row) = New DTOPessoaProcesso()
            End If

            Select Case Col
                Case 1
                    Dim pessoa As DTOPessoaProcesso
                    ' Input longer than 7 characters is treated as a CPF/CNPJ, anything shorter as
                    ' a person code. For example "12345678" goes to ObterDadosPessoaPeloCPFCNPJ
                    ' and "1234" to ObterDadosPessoaPeloCodigo.
                    If Value.Length > 7 Then
                        pessoa = Controlador.ObterDadosPessoaPeloCPFCNPJ(Value)
                        If pessoa Is Nothing Then
                            Call supSMsgBox("CPF/CNPJ não cadastrado!", vbExclamation)
                            Cancel = True
                            Exit Sub
                        End If
                    Else
                        pessoa = Controlador.ObterDadosPessoaPeloCodigo(Convert.ToInt32(Val(Value)))
                        If pessoa Is Nothing Then
                            Call supSMsgBox("Código de pessoa não cadastrado!", vbExclamation)
                            Cancel = True
                            Exit Sub
                        End If
                    End If

                    ' Replacing Value with the code means a CPF/CNPJ typed into the cell is stored
                    ' and shown as the person's code.
                    Value = pessoa.Codigo.ToString()
                    trgPessoaOutras.ColumnText(1) = pessoa.Codigo.ToString()
                    trgPessoaOutras.ColumnText(2) = pessoa.Nome

                    ' Rejects a person already used on another row. The scan starts at 1 because
                    ' slot 0 is unused, and it skips the current row so re-confirming the same
                    ' person is allowed.
                    For linha = 1 To PessoasProcesso.Length - 1
                        If linha <> Row Then
                            If PessoasProcesso(linha) IsNot Nothing Then
                                If PessoasProcesso(linha).Codigo = Convert.ToInt32(Value) Then
                                    Call supSMsgBox("Código da pessoa já informado!", vbExclamation)
                                    Cancel = True
                                    Exit Sub
                                End If
                            End If
                        End If
                    Next

                    PessoasProcesso(Row).Codigo = pessoa.Codigo
                    PessoasProcesso(Row).DataNascimento = pessoa.DataNascimento
                    PessoasProcesso(Row).CpfCnpj = pessoa.CpfCnpj
                    PessoasProcesso(Row).Email = pessoa.Email
                    PessoasProcesso(Row).Nome = pessoa.Nome

                Case 3
                    ' A type cannot be set before a person is chosen on the row, since Codigo is
                    ' still 0 on a fresh entry.
                    If Not String.IsNullOrEmpty(Value) Then
                        If PessoasProcesso(Row).Codigo = 0 Then
                            Call supSMsgBox("Informe o Código da outra pessoa!", vbExclamation)
                            Cancel = True
                            Exit Sub
                        End If
                    End If

                    If String.IsNullOrWhiteSpace(Value) Then
                        Call supSMsgBox("Informe o Tipo de Pessoa!", vbExclamation)
                        Cancel = True
                        Exit Sub
                    End If

                    ' For type values 3 and 4, the controller must confirm the person qualifies,
                    ' otherwise the edit is rejected with the message below.
                    If Value = "3" OrElse Value = "4" Then
                        If Not Controlador.VerificaSePessoaEAdvogado(PessoasProcesso(Row).Codigo) Then
                            Call supSMsgBox("Pessoa não pode ser vinculada como Advogado, pois não possui número de OAB!", vbExclamation)
                            Cancel = True
                            Exit Sub
                        End If
                    End If

                    ' The numeric code goes into the DTO and the description is what Fetch shows
                    ' in column 3.
                    PessoasProcesso(Row).CodigoTipoPessoa = Convert.ToInt16(Value)
                    PessoasProcesso(Row).DescricaoTipoPessoa = ProcuraNmTipoPessoa(Convert.ToInt16(Value))

                Case 4

                    ' Any value other than exactly "Sim" stores False.
                    PessoasProcesso(Row).Principal = If(Value.Equals("Sim"), True, False)

            End Select

            ' Redraws the grid so the Fetch callbacks show the updated PessoasProcesso entries.
            Call trgPessoaOutras.Refresh(0)

        Catch excecao As Exception
            Call supSMsgBox(excecao.Message, vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the selected row from the array by shifting later entries down one slot. For
    ''' example, with 3 rows (array length 4), deleting row 2 copies slot 3 into slot 2, shrinks the
    ''' array to length 3, and sets Rows to 2.
    ''' </summary>
    Private Sub trgPessoaOutras_RowDelete(Row As Integer) Handles trgPessoaOutras.RowDelete
        Try

            ' Row 0 has no backing person, so nothing is removed for it.
            If trgPessoaOutras.RowIndex > 0 Then

                For I = trgPessoaOutras.RowIndex + 1 To trgPessoaOutras.Rows
                    PessoasProcesso(I - 1) = PessoasProcesso(I)
                Next

                ' Dropping the last slot, now a duplicate after the shift, keeps the upper bound
                ' equal to the new row count.
                ReDim Preserve PessoasProcesso(PessoasProcesso.Length - 2)

                ' When the last real row was removed, a fresh empty row is added so the grid
                ' always keeps at least one editable row.
                If PessoasProcesso.Length <= 1 Then
                    Call IncluiNovaLinhaPessoaOutras()
                Else
                    trgPessoaOutras.Rows = PessoasProcesso.Length - 1
                End If

            End If

        Catch excecao As Exception
            Call supSMsgBox(excecao.Message, vbCritical)
        End Try
    End Sub

    ''' <summary>
    ''' Any insert appends one empty slot at the end, whatever the Row argument is.
    ''' </summary>
    Private Sub trgPessoaOutras_RowInsert(Row As Integer) Handles trgPessoaOutras.RowInsert
        Call IncluiNovaLinhaPessoaOutras()
    End Sub

    ''' <summary>
    ''' Supplies cell text from PessoasProcesso(Row). Rows without an entry are left blank.
    ''' </summary>
    Private Sub trgPessoaOutras_Fetch(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String) Handles trgPessoaOutras.Fetch
        Try

            If PessoasProcesso(Row) IsNot Nothing Then

                Select Case Col
                    Case 1
                        Value = PessoasProcesso(Row).Codigo.ToString()
                    Case 2
                        Value = PessoasProcesso(Row).Nome
                    Case 3
                        Value = PessoasProcesso(Row).DescricaoTipoPessoa
                    Case 4
                        Value = If(PessoasProcesso(Row).Principal, "Sim", "Não")
                    Case 5
                        ' A blank CPF/CNPJ or the value "0" is shown as empty.
                        Value = If(String.IsNullOrWhiteSpace(PessoasProcesso(Row).CpfCnpj) OrElse PessoasProcesso(Row).CpfCnpj.Equals("0"), String.Empty, PessoasProcesso(Row).CpfCnpj)
                    Case 6
                        Value = PessoasProcesso(Row).DataNascimento
                    Case 7
                        ' Column 7 is a flag: "1" when the person has an email, "0" otherwise.
                        Value = If(String.IsNullOrWhiteSpace(PessoasProcesso(Row).Email), "0", "1")
                End Select

            End If

        Catch excecao As Exception
            Call supSMsgBox(excecao.Message, vbCritical)
        End Try
    End Sub

    ''' <summary>
    '''     Gera processos em lote
    ''' </summary>
    Private Sub GerarProcessosEmLote()
        ' Area, action type and subject must each be valid and filled, in that order. The first
        ' failure stops the whole generation.
        Try

            If Not supValidaCampo(mskArea) Then
                Exit Sub
            End If

            If Not supCampoPreenchido(mskArea) Then
                Exit Sub
            End If

            If Not supValidaCampo(mskTipoAcao) Then
                Exit Sub
            End If

            If Not supCampoPreenchido(mskTipoAcao) Then
                Exit Sub
            End If

            If Not supValidaCampo(mskAssunto) Then
                Exit Sub
            End If

            If Not supCampoPreenchido(mskAssunto) Then
                Exit Sub
            End If

            ' The three codes must together form a tax execution process. The Convert calls throw
            ' on non-numeric text, and the outer Catch handles that.
            If Not Controlador.VerificaSeProcessoEExecucaoFiscal(Convert.ToInt16(mskTipoAcao.Text), Convert.ToInt32(mskArea.Text), Convert.ToInt16(mskAssunto.Text)) Then
                Call supSMsgBox("Só é possível vincular certidões a processo de Execução Fiscal. Por favor, confira o Tipo de Ação, Área e Assunto informados.", vbExclamation)
                Exit Sub
            End If

            ' ValidaSituacao returns True when some certificate cannot be used, and it has already
            ' shown the list of reasons.
            If ValidaSituacao() Then Exit Sub

            Dim filtro As New DTOGeracaoProcesso()

            With filtro
                .Area = Convert.ToInt32(mskArea.Text)
                .Assunto = Convert.ToInt16(mskAssunto.Text)
                .TipoAcao = Convert.ToInt16(mskTipoAcao.Text)
                .Observacoes = mskdsObservacao.Text
                ' A blank agency is sent as 0.
                .Orgao = If(String.IsNullOrWhiteSpace(mskcdOrgao.Text), 0, Convert.ToInt32(mskcdOrgao.Text))
                .Natureza = If(cmbInNatureza.SelectedIndex = 0, NaturezaProcesso.Administrativo, NaturezaProcesso.Judicial)
                ' A blank minimum value is sent as 0.
                .ValorMinimo = If(String.IsNullOrEmpty(mskValorMinimo.Text), 0, Convert.ToDouble(mskValorMinimo.Text))
                Select Case cmbTipoProcedimento.SelectedIndex
                    Case 0
                        .TipoProcedimento = TipoProcedimentoProcesso.Cautelar
                    Case 1
                        .TipoProcedimento = TipoProcedimentoProcesso.Especial
                    Case 2
                        .TipoProcedimento = TipoProcedimentoProcesso.Ordinario
                    Case 3
                        .TipoProcedimento = TipoProcedimentoProcesso.RitoSumario
                End Select

                ' Option 002 groups certificates by person and option 001 by same registration or
                ' person. When neither is checked, which is the default set by LimparFormulario,
                ' nothing is grouped.
                If optAgrupaCertidoes_002.Checked Then
                    .TipoAgrupamento = TipoAgrupamento.AgrupaCertidoesPessoa
                ElseIf optAgrupaCertidoes_001.Checked Then
                    .TipoAgrupamento = TipoAgrupamento.AgrupaCertidoesMesmoCadastroOuPessoa
                Else
                    .TipoAgrupamento = TipoAgrupamento.NaoAgrupa
                End If

                .Pessoas = New List(Of DTOPessoaProcesso)()

                ' Skips empty slots, including unused slot 0 and rows where no person was
                ' confirmed.
                For Each pessoa As DTOPessoaProcesso In PessoasProcesso
                    If pessoa IsNot Nothing Then
                        .Pessoas.Add(pessoa)
                    End If
                Next

            End With

            Dim retornoProcessos As IEnumerable(Of DTORetornoGeracaoProcessoEmLote)
            ' The controller reports progress through the shared progress control and returns one
            ' result per generated process. Each result says whether it failed through
            ' HasException.
            retornoProcessos = Controlador.GerarProcessoEmLote(filtro, ListaIdsCertidoesDividaAtiva, ControleProgresso)

            Try
                ' A failure here only shows a warning. The processes are already generated, so the
                ' flow still goes on to show the results.
                ControladorCDA.AtualizaAR(ListaIdsCertidoesDividaAtiva)
            Catch exception As Exception
                Call supSMsgBox("aconteceu um erro", vbExclamation)
            End Try

            ' Apresenta resultado da geração de processos em lote
            Dim formGeracaoProcessosEmLoteResultado As New frmGeracaoProcessosEmLoteResultado(retornoProcessos)
            ' Shown as an independent modal dialog and disposed right after, because ShowDialog
            ' does not dispose the form on close.
            formGeracaoProcessosEmLoteResultado.MdiParent = Nothing
            formGeracaoProcessosEmLoteResultado.ShowDialog()
            formGeracaoProcessosEmLoteResultado.Dispose()

            ' Executa integração com SAJ
            RealizaIntegracaoTJ(retornoProcessos)

            ' The form closes only after the results and any integration have been handled. An
            ' exception skips this and leaves the form open.
            Me.Close()

        Catch excecao As Exception
            ' Restores the mouse pointer and hides the progress control, which a failing
            ' controller call may have left busy, before showing the error.
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
            ControleProgresso.Ocultar()
            Call supSMsgBox(excecao.Message, vbCritical)
        Finally
            ' Runs on success and on failure, so the progress control is closed however the
            ' generation ends.
            ControleProgresso.Fechar()
        End Try
    End Sub

    ''' <summary>
    '''     Realiza integração com SAJ
    ''' </summary>
    Private Sub RealizaIntegracaoTJ(ByVal retornoProcessos As IEnumerable(Of DTORetornoGeracaoProcessoEmLote))

        ' Integration applies only when the nature combo is at index 1 (Judicial) and an agency
        ' was entered.
        If cmbInNatureza.ListIndex <> 1 OrElse String.IsNullOrWhiteSpace(mskcdOrgao.Text) Then
            Exit Sub
        End If

        ' When every process failed, nothing can be sent, so the routine returns without asking.
        If Not retornoProcessos.Any(Function(x) Not x.HasException) Then
            Exit Sub
        End If

        ' Automatic integration skips the prompt. Otherwise the user is asked only when
        ' integration is available at all.
        Dim FezIntegracao As Boolean = funPossuiIntegracaoAutomaticaSAJ()

        If Not FezIntegracao AndAlso funPossuiIntegracaoSAJ() Then
            FezIntegracao = supFMsgBox("Realizar peticionamento inicial eletrônico imediamente?", vbYesNo + vbQuestion, 0) = vbYes
        End If

        If Not FezIntegracao Then
            Exit Sub
        End If

        supSMsgBox("Processos gerados serão integrados ao SAJ." & System.Environment.NewLine & "Esta rotina pode levar alguns minutos.", vbInformation)

        ' The hourglass and the disabled form block input during the slow loop. The Finally below
        ' restores both even if the loop throws.
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass
        Me.Enabled = False

        Dim totalProcessos = 0
        Dim totalProcessosIntegrados = 0
        Dim totalProcessosNaoIntegrados = 0

        Dim codigoProcessosAtualizaAR As New StringBuilder()

        Try
        Dim integracaoTgalnovio As IIntegracaoTgalnovioControlador
        integracaoTgalnovio = New IntegracaoTgalnovioControlador()

        ' For each successful process, documents are generated first. A failure there counts as
        ' not integrated right away, and the petition is not sent.
        For Each retornoProcesso As DTORetornoGeracaoProcessoEmLote In retornoProcessos.Where(Function(x) Not x.HasException)
            If Not funGeraDocumentosSAJ(retornoProcesso.CodigoProcesso) Then
                totalProcessosNaoIntegrados += 1
                Continue For
            End If

            ' totalProcessos counts only the processes whose documents were generated, which are
            ' the attempts at sending a petition.
            totalProcessos += 1

            If Not integracaoTgalnovio.EnviarPeticaoInicial(retornoProcesso.CodigoProcesso) Then
                Continue For
            End If

            ' Builds a space-separated list of the integrated process codes, for example " 101
            ' 102", which is passed to AtualizaAR as one string.
            codigoProcessosAtualizaAR.Append(" " & retornoProcesso.CodigoProcesso)

            totalProcessosIntegrados += 1
        Next

        ' Petitions that were attempted but not sent are added to the error count. For example,
        ' with 5 successful processes, 1 document failure and 3 of the remaining 4 sent, the
        ' summary shows 3 integrated and 2 with errors.
        totalProcessosNaoIntegrados += (totalProcessos - totalProcessosIntegrados)

        Try
            ' This failure is reported as critical and asks for the certificate data to be sent by
            ' hand, but the summary below is still shown.
            ControladorCDA.AtualizaAR(codigoProcessosAtualizaAR.ToString)
        Catch exception As Exception
            supSMsgBox("Ocorreu um erro ao atualizar as informações das CDAs no GOVBR AR. Realize o Envio manual das informações pela funcionalidade Consulta Certidão de Dívida Ativa no GOVBR PC e entre em contato com o Suporte Técnico do sistema.", vbCritical)
        End Try

        Finally
        Me.Enabled = True
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        End Try

        ' Shown after Finally, so the form is usable again when the summary appears.
        supSMsgBox(String.Format("Processos integrados: {0}.{1}Processos com erro: {2}.", totalProcessosIntegrados, System.Environment.NewLine, totalProcessosNaoIntegrados), vbInformation)

    End Sub

    ''' <summary>
    ''' Returns True when the controller reports any certificate that cannot join a process. That
    ''' report is a non-blank text, which is shown to the user.
    ''' </summary>
    Private Function ValidaSituacao() As Boolean
        Dim AlgumaCDAnaoPode As Boolean = False
        Try
            ' Animation mode is used because this lookup has no known step count.
            ControleProgresso.TipoControle = TORRAVO.Utils.TipoControleProgresso.Animacao
            ControleProgresso.Informacao = "Buscando situação das Certidões de Dívida Ativa..."

            Dim SituacoesCDA As String
            SituacoesCDA = ControladorCDA.BuscaSituacaoCDA(ListaIdsCertidoesDividaAtiva, ControleProgresso)

            If Not String.IsNullOrWhiteSpace(SituacoesCDA) Then
                ControleProgresso.Ocultar()
                AlgumaCDAnaoPode = True
                Call supSMsgBox(String.Format("Alguma CDA informada NÃO poderá fazer parte do processo: {0} {1} {2} ", Environment.NewLine, Environment.NewLine, SituacoesCDA), vbCritical)
            End If

        Catch excecao As Exception
            ControleProgresso.Ocultar()
            Call supSMsgBox(excecao.Message, vbCritical)
        Finally
            ControleProgresso.Fechar()
        End Try
        Return AlgumaCDAnaoPode
    End Function


    ''' <summary>
    '''     Limpa o formulário
    ''' </summary>
    Private Sub LimparFormulario()
        ' Resets the form to its defaults and pre-fills area, action type and subject from the
        ' stored tax execution parameters.
        Try
            Dim parametrosExecucaoFiscal As DTOParametrosExecucaoFiscal = Controlador.ObterParametrosExecucaoFiscal()

            mskcdOrgao.Text = String.Empty
            ' The defaults are Judicial (index 1), Ordinário (index 2) and no grouping, which
            ' match the combo orders set in Load.
            cmbInNatureza.ListIndex = 1
            cmbTipoProcedimento.ListIndex = 2
            mskdsObservacao.Text = String.Empty
            optAgrupaCertidoes_000.Checked = True
            trgPessoaOutras.Enabled = True

            ' Two slots, index 0 unused plus row 1, paired with one grid row, restore the array
            ' and grid invariant.
            ReDim PessoasProcesso(1)
            trgPessoaOutras.Rows = 1
            trgPessoaOutras.Refresh(0)

            ' Without stored parameters the three code fields are left empty, and generation will
            ' stop until the user fills them.
            If parametrosExecucaoFiscal IsNot Nothing Then
                mskArea.Text = parametrosExecucaoFiscal.Area.ToString()
                mskArea.Description = ProcuraArea(parametrosExecucaoFiscal.Area.ToString())
                mskTipoAcao.Text = parametrosExecucaoFiscal.TipoAcao.ToString()
                mskTipoAcao.Description = ProcuraTipoAcao(parametrosExecucaoFiscal.Area.ToString(), parametrosExecucaoFiscal.TipoAcao.ToString())
                mskAssunto.Text = parametrosExecucaoFiscal.Assunto.ToString()
                mskAssunto.Description = ProcuraAssunto(parametrosExecucaoFiscal.Area.ToString(), parametrosExecucaoFiscal.TipoAcao.ToString(), parametrosExecucaoFiscal.Assunto.ToString())
            Else
                mskArea.Text = String.Empty
                mskTipoAcao.Text = String.Empty
                mskAssunto.Text = String.Empty
            End If

            Call supVoltaCampo(mskArea)

        Catch excecao As Exception
            Call supSMsgBox(excecao.Message, vbCritical)
        End Try
    End Sub

    ''' <summary>
    '''     Monta a grid de Outras Pessoas vinculada ao Processo 
    ''' </summary>
    Private Sub MontaGridOutrasPessoas()

        ' Column 3, the person type, becomes a value list filled from TipoPessoa, so CellValidate
        ' receives the type code in Value.
        trgPessoaOutras.Enabled = True
        trgPessoaOutras.Editable = True
        trgPessoaOutras.VListColumn = 3
        trgPessoaOutras.VListStyle = 17

        Dim rs As VBLibrary.DAORecordset = Nothing
        Dim iCont As Integer

        ' Four type codes are left out of the list, so they cannot be chosen in this grid. If the
        ' query fails, the list stays empty and the method returns early.
        If Not supConsultaSQL("SELECT * FROM TipoPessoa WHERE (inTipoPessoa <> 1 AND inTipoPessoa <> 2 AND inTipoPessoa <> 14 AND inTipoPessoa <> 15) ORDER BY dsTipoPessoa ", 512, glbDataBaseODBC, rs) Then
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If
        ' Value list entries are 1-based, and each keeps the type code as data and the description
        ' as displayed text.
        For iCont = 1 To rs.RecordCount
            trgPessoaOutras.VListData(Convert.ToInt16(iCont)) = rs("inTipoPessoa").Value.ToString
            trgPessoaOutras.VListText(Convert.ToInt16(iCont)) = rs("dsTipoPessoa").Value.ToString
            rs.MoveNext()
        Next iCont
        rs.Close()

    End Sub

    ''' <summary>
    '''     Estende o vetor de pessoas relacionadas com o processo e atualiza a grid
    ''' </summary>    
    Private Sub IncluiNovaLinhaPessoaOutras()
        ' Grows the array by one slot, for example from length 2 to 3, and sets Rows to the new
        ' upper bound so each grid row keeps a backing slot.
        Try
            ReDim Preserve PessoasProcesso(PessoasProcesso.Length)
            trgPessoaOutras.Rows = PessoasProcesso.Length - 1
        Catch excecao As Exception
            Call supSMsgBox(excecao.Message, vbCritical)
        End Try
    End Sub

#End Region ' Funções e Rotinas

End Class
