Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VBLibrary
Imports VBRUN = VBLibrary.VBRUN
Imports VB6 = VBLibrary
Imports LannoLia
Imports LannoLia.modTALMERIA
Imports LannoLia.modSUSQL
Imports Torravo.PC.modRotinas
Imports Torravo.PC.modPCPROJET
Imports Torravo.PC.modPCBases
Imports PrilaLio
Imports Torravo.Utils
Imports Torravo.PC.modPCARCETIL
Imports VisualBasic6_Support


Friend Class frmVara
    Inherits PrilaLio.SUForm
#Region "Variáveis"
    Dim snpVara As DAORecordset
    Dim locInAlteracao As String
    Dim locAlteracao As Short
    Dim snpOrgao As DAORecordset
    Dim locSqlLog As String
    Dim locContador As Short
    ''' <summary>
    ''' Backing store for trgJuiz. It is one-based: slot n holds grid row n and slot 0 is unused, so
    ''' UBound6 equals the row count. Each change to the array is followed by setting trgJuiz.Rows
    ''' to its upper bound.
    ''' </summary>
    Dim locJuizVara() As typJuizVara
#End Region

    Public Sub New()
        MyBase.New()
        AddHandler trgJuiz.Fetch, AddressOf trgJuiz_Fetch
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

#Region "Funções"

#Region "Função - funProcuraPessoa(parPessoa)"
    Private Function funProcuraPessoa(ByVal parPessoa As String) As String
        Dim snpPessoa As DAORecordset

        On Error GoTo funProcuraPessoa_Error

        glbSQL = "Select nmPessoa from Pessoa where cdPessoa =" & parPessoa
        ' Only persons with inJuiz = "S" are found. The literal is delimited with double quotes.
        glbSQL = glbSQL & " AND inJuiz = " & Chr(34) & "S" & Chr(34)
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpPessoa) Then
            ' If the query cannot be opened the function returns Nothing. The callers' = "" tests
            ' treat this the same as not found.
            Exit Function
        End If
        If snpPessoa.EOF Then
            funProcuraPessoa = ""
        Else
            funProcuraPessoa = CStr(snpPessoa("nmPessoa").Value)
        End If
        snpPessoa.Close()
        Exit Function

funProcuraPessoa_Error:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        ' supVerificaErro decides the outcome. 1 resumes at the statement that failed, retrying
        ' it; 2 clears the form; any other value ends the routine. The same pattern is used in
        ' every handler below.
        Select Case supVerificaErro(Err)
            Case 1
                Resume

            Case 2
                Call supLimpaForm(Me)
                Exit Function
        End Select
    End Function
#End Region

#End Region

#Region "Rotinas"
#Region "sub-rotina Exclui Linha"
#Region "Rotina - ExcluiLinha()"
    Private Sub ExcluiLinha()
        '-----------------------------------------------------------------------------------
        ' FUNCAO.........: ExcluiLinha
        ' DESCRICAO......: Apaga a última linha preenchida no TrueGrid        
        '-----------------------------------------------------------------------------------
        'VARIÁVEIS
        ' locLinha - variável contadora de linhas da tabela temporária
        Dim locLinha As Short

        On Error GoTo ExcluiLinha_Error
        'Verifica a linha ativa na tabela. Só pode ser excluída se a linha for maior que 0

        If trgJuiz.RowIndex > 0 Then
            ' Move as linhas para trás
            For locLinha = CShort(trgJuiz.RowIndex + 1) To CShort(trgJuiz.Rows)
                ' Slots after the deleted row are shifted down one place, then the last slot is
                ' dropped. With rows 1 to 3 and row 2 deleted, slot 3 is copied to 2 and the array
                ' is cut to 2.
                locJuizVara(locLinha - 1).cdPessoa = locJuizVara(locLinha).cdPessoa
                locJuizVara(locLinha - 1).nmPessoa = locJuizVara(locLinha).nmPessoa

            Next

            ReDim Preserve locJuizVara(VB6ArrayMethods.UBound6(locJuizVara, 1) - 1)
            ' When the only row is removed the upper bound falls to 0, and a blank row is added
            ' back so the grid does not end empty.
            If VB6ArrayMethods.UBound6(locJuizVara, 1) = 0 Then
                Call IncluiNovaLinha()
            Else
                'Atualiza o grid - com menos uma linha.
                trgJuiz.Rows = VB6ArrayMethods.UBound6(locJuizVara, 1)
            End If
        End If
        Exit Sub

ExcluiLinha_Error:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume

            Case 2
                Call supLimpaForm(Me)
                Exit Sub
        End Select

    End Sub
#End Region
#End Region

#Region "Rotina - Carrega_TrueGrid"
    Private Sub Carrega_TrueGrid()
        '-----------------------------------------------------------------------------------
        'FUNÇÃO: CarregaTrueGrid
        'DESCRIÇÃO: Preenche o TrueDbGrid
        '-----------------------------------------------------------------------------------
        On Error GoTo Carrega_TrueGrid_Error

        Dim snpJuizVara As DAORecordset

        glbSQL = "SELECT Pessoa.nmPessoa, JuizVara.cdPessoa "
        glbSQL = glbSQL & "FROM Pessoa INNER JOIN JuizVara ON Pessoa.cdPessoa = JuizVara.cdPessoa "
        glbSQL = glbSQL & " where cdOrgao =" & mskcdOrgao.Text
        glbSQL = glbSQL & " AND cdVara =" & mskcdVara.Text
        glbSQL = glbSQL & " order by cdOrgao"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpJuizVara) Then
            Exit Sub
        End If
        ' Grava is enabled even when no judges are found, so a division can be saved with only the
        ' blank row.
        sbbButtonBar.ButtonEnabled("Grava") = True
        ' se for encontrado algum registro 
        If Not snpJuizVara.EOF Then
            ' Habilita o botão exxcluir sempre por último!!
            sbbButtonBar.ButtonEnabled("Exclui") = True
            'determina o número de Linhas
            snpJuizVara.MoveLast(0)

            'retorna ao primeiro registro
            snpJuizVara.MoveFirst()
            'dimensiona o Array de Juízes (equivalente ao número de Juizes)
            ReDim locJuizVara(snpJuizVara.RecordCount)
            For locContador = 1 To CShort(snpJuizVara.RecordCount)
                locJuizVara(locContador).cdPessoa = CInt(Trim(VB6Methods.Str6(snpJuizVara("cdPessoa").Value)))
                locJuizVara(locContador).nmPessoa = Trim(CStr(snpJuizVara("nmPessoa").Value))
                snpJuizVara.MoveNext()
            Next
            trgJuiz.Rows = VB6ArrayMethods.UBound6(locJuizVara, 1)
            trgJuiz.Refresh(0)

        Else 'caso não encontre juízes para a vara, apenas inclui uma linha em branco
            ' ReDim(0) means no rows. IncluiNovaLinha then adds slot 1, so a division without
            ' judges shows one blank row ready for input.
            ReDim locJuizVara(0)
            Call IncluiNovaLinha()
        End If


        snpJuizVara.Close()

        Exit Sub

Carrega_TrueGrid_Error:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume

            Case 2
                Call supLimpaForm(Me)
                Exit Sub
        End Select

    End Sub
#End Region

#Region "Função - funVerificaTJ()"
    ''' <summary>
    ''' Returns True when no division uses the TJ code, or when the first one found is the orgao and
    ''' vara on screen. On False it shows a message and returns focus to the code field. Grava and
    ''' the field's Leave both call it.
    ''' </summary>
    Function funVerificaTJ() As Boolean
        '-----------------------------------------------------------------------------------
        ' FUNCAO: funVerificaTJ()
        ' DESCRIÇÃO: A função verifica se o código TJ foi informado mais de uma vez
        '-----------------------------------------------------------------------------------

        On Error GoTo funVerificaTJ_Error

        funVerificaTJ = False

        glbSQL = "SELECT * FROM Vara WHERE " & "cdServentiaTJ = " & mskcdServentiaTJ.Text
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpVara) Then
            Exit Function
        End If
        ' Only the first matching row is compared with the orgao and vara on screen.
        If Not snpVara.EOF Then
            'Verifica se é o mesmo registro. Se não, mostra mensagem e sai.
            If Val(snpVara("cdOrgao").Value) <> CDbl(mskcdOrgao.Text) Or _
            Val(snpVara("cdVara").Value) <> CDbl(mskcdVara.Text) Then
                Call supSMsgBox("Código do TJ já informado!", vbExclamation + vbOKOnly)
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Call supVoltaCampo(mskcdServentiaTJ)
                snpVara.Close()
                Exit Function
            End If
        End If
        snpVara.Close()
        funVerificaTJ = True

        Exit Function

funVerificaTJ_Error:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume

            Case 2
                Call supLimpaForm(Me)
                Exit Function
        End Select

    End Function
#End Region

#Region "Rotina - IncluiNovaLinha() "

    ''' <summary>
    ''' Adds one empty slot at the end, with cdPessoa 0. Grava's stop-at-zero rule treats it as the
    ''' end of the list until a code is entered.
    ''' </summary>
    Private Sub IncluiNovaLinha()
        '-----------------------------------------------------------------------------------
        ' FUNCAO.........: IncluiNovaLinha
        ' DESCRICAO......: Insere uma nova linha no final da coleção
        '-----------------------------------------------------------------------------------

        On Error GoTo IncluiNovaLinha_Error

        ReDim Preserve locJuizVara(VB6ArrayMethods.UBound6(locJuizVara, 1) + 1)
        'Atualiza o grid - com mais uma linha em branco.
        trgJuiz.Rows = VB6ArrayMethods.UBound6(locJuizVara, 1)
        Exit Sub

IncluiNovaLinha_Error:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume

            Case 2
                Call supLimpaForm(Me)
                Exit Sub
        End Select

    End Sub
#End Region

#End Region

#Region "Controles"

#Region "mskdsEmail - método LostFocus()"
    Private Sub mskdsEmail_Leave() Handles mskdsEmail.Leave
        '-----------------------------------------------------------------------------------
        'MÉTODO - mskdsEmail_Leave
        ' Descrição: Verifica se o endereço de e-mail é válido
        '-----------------------------------------------------------------------------------


        'Se o endereço de e-mail não estiver vazio, verifica se é um endereço de e-mail válido.
        'Se o e-mail é inválido, mostra mensagem e sai.
        If supValidaCampo(mskdsEmail) Then

            ' An empty address is accepted; only a non-empty one is checked.
            If Trim(mskdsEmail.Text) <> "" Then
                If Not funValidaemail(mskdsEmail.Text) Then
                    Call supSMsgBox("Endereço de e-mail inválido!", vbExclamation + vbOKOnly)
                    Call supVoltaCampo(mskdsEmail)
                    Exit Sub
                End If
            End If
        End If

    End Sub
#End Region

#Region "Rotina - mskdsVara_Leave"
    Private Sub mskdsVara_Leave() Handles mskdsVara.Leave
        If supValidaCampo(mskdsVara) Then
            supCampoPreenchido(mskdsVara)
        End If
    End Sub
#End Region

#Region "código - barra de botões"

#Region "Botão - Exclui"
    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
        '-----------------------------------------------------------------------------------
        ' FUNÇÃO: sbbButtonBar_Exclui
        ' DESCRIÇÃO: Exclui a vara
        '-----------------------------------------------------------------------------------

        On Error GoTo sbbButtonBar_Exclui_Error

        If Not supPermiteExclusao(Me, False, True) Then
            Exit Sub
        End If

        If Trim(mskdsVara.Text) = "" Then
            Call supVoltaCampo(mskdsVara)
            Exit Sub
        End If
        ' Verifica se o Usuário confirmou a exclusão
        If Not supConfirmaExclusao() Then
            Exit Sub
        End If
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
        If Not supVerificaAutorizacao(sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) Then
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If
        ' An empty ProcuraVara result is taken to mean the record was deleted elsewhere after it
        ' was loaded. Nothing is deleted and the form is cleared.
        If ProcuraVara(mskcdOrgao.Text, mskcdVara.Text) = "" Then
            Call supSMsgBox("M1227 - Registro foi excluído por outro usuário!", vbExclamation + vbOKOnly)
        Else
            supBeginTrans()

            ' Gera INSERT ou UPDATE na tabela de LOG
            locSqlLog = "EXC VARA-cdOrgao=:" & mskcdOrgao.Text
            locSqlLog = locSqlLog & ", cdVara" & mskcdVara.Text
            If Not supLogAtualizacao(mdiPrincipal.mnuArqTabVara, locSqlLog) Then
                Call supRollback()
                GoTo sbbButtonBar_Exclui_Error
            End If

            'Exclui todos os juízes desta vara
            glbSQL = "Delete from JuizVara WHERE cdOrgao = " & mskcdOrgao.Text
            glbSQL = glbSQL _
                            & " AND cdVara = " & mskcdVara.Text
            If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) > 0 Then
                Call supRollback()
                GoTo sbbButtonBar_Exclui_Fim
            End If
            ' Remove a vara da tabela
            glbSQL = "DELETE FROM Vara WHERE "
            glbSQL = glbSQL _
                            & "cdOrgao = " & mskcdOrgao.Text
            glbSQL = glbSQL _
                            & " AND cdVara = " & mskcdVara.Text
            If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) > 0 Then
                Call supRollback()
                GoTo sbbButtonBar_Exclui_Fim
            End If
            Call supCommitTrans()

        End If

sbbButtonBar_Exclui_Fim:
        ' Limpa os dados da tela

        Call supLimpaForm(Me)

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub

sbbButtonBar_Exclui_Error:

        Select Case supVerificaErro(Err)
            Case 1
                Resume

            Case 2
                Call supLimpaForm(Me)
                Exit Sub
        End Select


    End Sub
#End Region

#Region "Botão - Grava"
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        '-----------------------------------------------------------------------------------
        ' FUNÇÃO: sbbButtonBar_Grava
        '-----------------------------------------------------------------------------------
        ' VARIÁVEIS
        ' locMensagem - Texto a ser mostrado caso exista algum erro de coerência entre os dados

        Dim locMensagem As String = "", locSqlCapturado As String = "", locJuizExcecao As String = ""
     
        If Not supPermiteGravacao(Me, False, True) Then
            Exit Sub
        End If
        ' Verifica se campos obrigarórios foram preenchidos
        If Not supCampoPreenchido(mskdsVara) Then
            Exit Sub
        End If

        On Error GoTo sbbButtonBar_Grava_Error

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass
        ' Limpa mensagem
        locMensagem = ""
        'Verifica se o TJ já foi informado, se foi não deixa gravar.
        If mskcdServentiaTJ.Text <> "" Then
            If funVerificaTJ() = False Then
                Exit Sub
            End If
        End If

        If Not supVerificaAutorizacao(sbbButtonBar.Menu, sbbButtonBar.ActiveButton.Name) Then
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If
      
        ' The transaction begins before the existence check and the sequence draw. The check, the
        ' Vara write, the log call and the judge rows are committed or rolled back together.
        supBeginTrans()

        ' A failure here rolls back and leaves through the cleanup label, which clears the form.
        If Not funBloqueiaQualquerBanco(Nothing, "Vara") Then
            Call supRollback()
            GoTo sbbButtonBar_Grava_Fim
        End If
        'Gera uma nova sequencia de código até que encontre um código inexistente.
        Do
            locJuizExcecao = ""
            'Verifica se a vara existe. Se não existir sai do Do.
            locJuizExcecao = Trim(ProcuraVara(mskcdOrgao.Text, mskcdVara.Text))
            If Not locAlteracao Then
                If locJuizExcecao <> "" Then
                    mskcdVara.Text = CType(ProxSequencia(), String)
                    ''mostra a nova sequencia
                    locMensagem = "MXXX - Novo código da Vara: " & mskcdVara.Text
                Else
                    Exit Do
                End If
            Else
                Exit Do
            End If

        Loop

        'Monta a string de inclusão
        If locJuizExcecao <> "" Then
            locInAlteracao = "ALT"
            glbSQL = "UPDATE Vara SET "
            glbSQL = glbSQL _
               & "dsVara = " & VB.Chr(34) & Trim(supDuplicaAspas(mskdsVara.Text)) & VB.Chr(34)
            glbSQL = glbSQL _
                            & ", cdServentiaTJ = " & If(mskcdServentiaTJ.Text = "", "Null", mskcdServentiaTJ.Text)
            glbSQL = glbSQL _
                        & ", dsEmail = " & If(mskdsEmail.Text = "", "Null", VB.Chr(34) & Trim(supDuplicaAspas(mskdsEmail.Text)) & VB.Chr(34))
            glbSQL = glbSQL & " WHERE "
            glbSQL = glbSQL & "cdOrgao = " & mskcdOrgao.Text
            glbSQL = glbSQL _
                            & " AND cdVara = " & mskcdVara.Text
        Else
            locAlteracao = False
            locInAlteracao = "INC"
            glbSQL = "INSERT INTO Vara ("
            glbSQL = glbSQL & "cdOrgao, "
            glbSQL = glbSQL & "cdVara, "
            glbSQL = glbSQL & "dsVara, "
            glbSQL = glbSQL & "cdServentiaTJ,"
            glbSQL = glbSQL & "dsEmail) "
            glbSQL = glbSQL & "VALUES ("
            glbSQL = glbSQL & mskcdOrgao.Text
            glbSQL = glbSQL _
                            & ", " & mskcdVara.Text
            glbSQL = glbSQL _
                & ", " & VB.Chr(34) & Trim(supDuplicaAspas(mskdsVara.Text)) & VB.Chr(34)
            glbSQL = glbSQL _
                            & ", " & If(mskcdServentiaTJ.Text = "", "Null", mskcdServentiaTJ.Text)
            glbSQL = glbSQL _
                        & ", " & If(mskdsEmail.Text = "", "Null", VB.Chr(34) & Trim(supDuplicaAspas(mskdsEmail.Text)) & VB.Chr(34))
            glbSQL = glbSQL & ")"
        End If
        ' glbSQL is shared. The statement built here is saved and put back after the log call, so
        ' the statement run below is this one, whatever the log routine leaves in glbSQL.
        locSqlCapturado = glbSQL
        locSqlLog = locInAlteracao & " VARA-cdOrgao:" & mskcdOrgao.Text
        locSqlLog = locSqlLog _
                        & ", cdVara:" & mskcdVara.Text
        If Not supLogAtualizacao(mdiPrincipal.mnuArqTabVara, locSqlLog) Then
            Call supRollback()
            GoTo sbbButtonBar_Grava_Error
        End If
        glbSQL = locSqlCapturado
        '*** GRAVA A INCLUSÃO/ALTERAÇÃO NA TABELA ***
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_DYNASET, glbPlataforma) > 0 Then
            Call supRollback()
            GoTo sbbButtonBar_Grava_Fim
        End If
        'apaga os juízes da vara. Depois re-insere a partir do array.
        glbSQL = "Delete from JuizVara WHERE cdOrgao = " & mskcdOrgao.Text
        glbSQL = glbSQL & " AND cdVara = " & mskcdVara.Text
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) > 0 Then
            Call supRollback()
            GoTo sbbButtonBar_Grava_Fim
        End If
        ' Judges are written from slot 1 upward, and the loop stops at the first slot whose
        ' cdPessoa is 0. This is how blank grid rows are skipped. A blank row in the middle ends
        ' the list there, so slots after it are not inserted.
        For locContador = 1 To CShort(VB6ArrayMethods.UBound6(locJuizVara, 1))
            'Para quando chegar a 0 valor.
            If locJuizVara(locContador).cdPessoa = 0 Then
                Exit For
            End If
            '**** Montagem do INSERT da tabela de JuizVara ****
            glbSQL = "INSERT INTO JuizVara ("
            glbSQL = glbSQL & "cdOrgao, "
            glbSQL = glbSQL & "CdVara, "
            glbSQL = glbSQL & "cdPessoa) "
            glbSQL = glbSQL & "VALUES ("
            glbSQL = glbSQL & mskcdOrgao.Text
            glbSQL = glbSQL & ", " & mskcdVara.Text
            glbSQL = glbSQL _
                        & ", " & CStr(locJuizVara(locContador).cdPessoa)
            glbSQL = glbSQL & ")"

            '*** GRAVA A INCLUSÃO/ALTERAÇÃO NA TABELA ***
            If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) > 0 Then
                supRollback()
                GoTo sbbButtonBar_Grava_Fim
            End If
        Next
        Call supCommitTrans()
        'Bloqueia o grid para ser gravado.
        trgJuiz.Enabled = False

' This block runs after a commit and after a rollback alike. The new-code message is shown before
' the form is cleared.
sbbButtonBar_Grava_Fim:
        If locMensagem <> "" Then
            Call supSMsgBox(locMensagem, vbOKOnly + vbInformation)
        End If
        Call supLimpaForm(Me)

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub

sbbButtonBar_Grava_Error:

        Select Case supVerificaErro(Err)
            Case 1
                Resume

            Case 2
                Call supLimpaForm(Me)
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                Exit Sub
        End Select

    End Sub
#End Region

#Region "Botão - Limpa Form"
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        'FUNÇÃO: sbbButtonBar_Limpa
        'DESCRIÇÃO: Limpa a tela

        On Error GoTo sbbButtonBar_Limpa_Error

        Call Limpa_Form()

        Exit Sub

sbbButtonBar_Limpa_Error:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume

            Case 2
                Call supLimpaForm(Me)
                Exit Sub
        End Select

    End Sub
#End Region        ' fim do botão limpa

#End Region ' fim da barra de botões

#Region "Form - eventos "

#Region "Form - Load"
    Private Sub Form_Load()
        On Error GoTo Form_Load_Error

        Call subPoeHelpContexIdObjetos(Me)

        'Carrega as permissões de execução
        Call supAtribuiPermissaoBotoes(Me)

        'Torna transparente os labels
        Call supTornaLabelTransparente(Me)
        ' Centres the form in the main MDI window. For example, a parent 6000 high and a form 2000
        ' high give Top = 2000.
        Me.Top = mdiPrincipal.ScaleHeight / 2 - Me.Height / 2
        Me.Left = mdiPrincipal.ScaleWidth / 2 - Me.Width / 2

        ' Image 2 is the picture for the disabled icon. It stays until a record with an e-mail is
        ' loaded.
        picEmailHabilitado.Picture = imgEmail.ListImages.Item(2).ExtractIcon
        picEmailHabilitado.Enabled = False

        Exit Sub

Form_Load_Error:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume

            Case 2
                Call supLimpaForm(Me)
                Exit Sub
        End Select


    End Sub
#End Region

#Region "Form - Unload"
    Private Sub Form_Unload(ByRef Cancel As Short)
        On Error Resume Next

        ' On Error Resume Next above lets this close go through even when snpVara was never opened
        ' or is already closed.
        snpVara.Close()
   
    End Sub
#End Region

#End Region  'Form - Eventos

#Region "Rotina - Limpa_Form() "
    Private Sub Limpa_Form()
        '-----------------------------------------------------------------------------------
        ' FUNCAO.......: Limpa_Form
        ' DESCRICAO....: Limpa o form e volta para o estado original de código
        '-----------------------------------------------------------------------------------

        On Error GoTo Limpa_Form_Error


        mskcdVara.Text = ""
        mskcdOrgao.Text = ""
        mskcdOrgao.Description = ""
        mskdsVara.Text = ""
        mskdsEmail.Text = ""

        sbbButtonBar.ButtonEnabled("Grava") = False
        sbbButtonBar.ButtonEnabled("Exclui") = False
        mskcdOrgao.Enabled = True
        mskcdVara.Enabled = True
        ' Resetting locAlteracao makes the next save take the insert path unless a record is
        ' loaded again.
        locAlteracao = False
        mskcdServentiaTJ.Text = ""

        picEmailHabilitado.Picture = imgEmail.ListImages.Item(2).ExtractIcon
        picEmailHabilitado.Enabled = False

        trgJuiz.Rows = 0
        ' Rows = 0 and ReDim(0) together return the grid and the array to the no-rows state.
        ReDim locJuizVara(0)
        Call supVoltaCampo(mskcdOrgao)
        Exit Sub

Limpa_Form_Error:


        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume

            Case 2
                Call supLimpaForm(Me)
                Exit Sub
        End Select
    End Sub
#End Region

#Region "Método - mskcdOrgao_ClickButton"
    Private Sub mskcdOrgao_ClickButton() Handles mskcdOrgao.ButtonClick
        '-----------------------------------------------------------------------------------
        ' FUNÇÃO: mskcdOrgao_ClickButton()
        '-----------------------------------------------------------------------------------

        On Error GoTo mskcdOrgao_ClickButton_Error


        'Chama a Sub para consultar o banco.
        Call funConsultaTabela("Orgao")

        'Após a consulta, coloca o foco no próximo objeto
        Call supVoltaCampo(mskcdOrgao)

        ' glbItemSelect holds the lookup's selection. The simulated TAB moves focus on so the
        ' field's Leave validation runs. An empty selection clears the whole form.
        If Not String.IsNullOrEmpty(CStr(glbItemSelect)) Then
            mskcdOrgao.Text = CStr(glbItemSelect)
            'Simula um TAB no teclado
            Call SendKeys("{TAB}", False)
        Else
            'Limpa os dados
            Call supLimpaForm(Me)
        End If


        Exit Sub

mskcdOrgao_ClickButton_Error:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume

            Case 2
                Call supLimpaForm(Me)
                Exit Sub
        End Select

    End Sub
#End Region

#Region "Método - mskcdOrgao_Leave"
    Private Sub mskcdOrgao_Leave() Handles mskcdOrgao.Leave
        '-----------------------------------------------------------------------------------
        'FUNÇÃO: mskcdOrgao_Leave
        'DESCRIÇÃO: Verifica se o órgão informado existe
        '-----------------------------------------------------------------------------------

        On Error GoTo mskcdOrgao_Leave_Error

        If Not supValidaCampo(mskcdOrgao) Then
            Exit Sub
        End If

        If Not supCampoPreenchido(mskcdOrgao) Then
            Exit Sub
        End If
        mskcdOrgao.Description = modPCPROJET.ProcuraOrgao(mskcdOrgao.Text)
        ' An empty description means the orgao is not registered. mskcdVara_Enter relies on this
        ' description being filled.
        If mskcdOrgao.Description = "" Then
            Call supSMsgBox("Órgão não cadastrado!", vbExclamation + vbOKOnly)
            Call supVoltaCampo(mskcdOrgao)
        Else
            ' Once the orgao is found its field is disabled so the key stays fixed; Limpa_Form
            ' re-enables it.
            mskcdOrgao.Enabled = False
        End If

        Exit Sub

mskcdOrgao_Leave_Error:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume

            Case 2
                Call supLimpaForm(Me)
                Exit Sub
        End Select


    End Sub
#End Region

#Region "Rotina - mskcdServentiaTJ_Leave"
    Private Sub mskcdServentiaTJ_Leave() Handles mskcdServentiaTJ.Leave
        ' FUNÇÃO: mskcdServentiaTJ_LostFocus
        ' DESCRIÇÃO: Verifica se o código da ServentiaTJ foi informado corretamente

        On Error GoTo mskcdServentiaTJ_Leave_Error
        'Verifica se o campo é válido.
        If Not supValidaCampo(mskcdServentiaTJ) Then
            Exit Sub
        End If

        'Verifica se o Serentia TJ foi informado anteriormente

        If mskcdServentiaTJ.Text <> "" Then
            If funVerificaTJ() = False Then
                Exit Sub
            End If
        End If
        ' Habilita o grid para que seja informado o(s) juiz(es)
        trgJuiz.Enabled = True
        trgJuiz.TabStop = True

        Exit Sub

mskcdServentiaTJ_Leave_Error:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume

            Case 2
                Call supLimpaForm(Me)
                Exit Sub
        End Select


    End Sub
#End Region

#Region "Método - mskcdVara_ClickButton"
    Private Sub mskcdVara_ClickButton() Handles mskcdVara.ButtonClick
        '-----------------------------------------------------------------------------------
        ' FUNÇÃO: mskcdVara_ClickButton
        ' DESCRIÇÃO: Consulta as varas do órgão selecionado (Somente para consulta)
        '-----------------------------------------------------------------------------------
        On Error GoTo mskcdVara_ClickButton_Error

        'Chama a Sub para consultar o banco.
        glbItemSelect = mskcdOrgao.Text
        ' glbItemSelect is set to the orgao code just before this lookup and is read back
        ' afterwards as the chosen division code.
        Call funConsultaTabela("Vara")


        If Not String.IsNullOrEmpty(CStr(glbItemSelect)) Then
            mskcdVara.Text = CStr(glbItemSelect)
            'Simula um TAB no teclado
            Call SendKeys("{TAB}", False)
        End If
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Exit Sub

mskcdVara_ClickButton_Error:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume

            Case 2
                Call supLimpaForm(Me)
                Exit Sub
        End Select

    End Sub
#End Region

#Region "Rotina - mskcdVara_Enter"
    Private Sub mskcdVara_Enter() Handles mskcdVara.Enter

        '-----------------------------------------------------------------------------------
        ' FUNÇÃO: mskcdVara_Enter
        ' DESCRIÇÃO: Verifica se o órgão está informado corretamente ANTES da entrada de dados
        ' nesta mask.
        ' Se o código da vara não estiver informado, sugere o próximo código da sequência.
        '-----------------------------------------------------------------------------------

        On Error GoTo mskcdVara_Enter_Error

        ' A code is only suggested once the orgao was accepted, which mskcdOrgao_Leave marks by
        ' filling its Description. A code already typed and non-zero is kept.
        If (Val(mskcdOrgao.Text) = 0) Or mskcdOrgao.Description = "" Then
            Exit Sub
        ElseIf Val(mskcdVara.Text) = 0 Then
            mskcdVara.Text = CType(ProxSequencia(), String)
        End If


        Exit Sub

mskcdVara_Enter_Error:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume

            Case 2
                Call supLimpaForm(Me)
                Exit Sub
        End Select

    End Sub
#End Region

#Region "Rotina - mskcdVara_Leave()"

    Private Sub mskcdVara_Leave() Handles mskcdVara.Leave
        '-----------------------------------------------------------------------------------
        'FUNÇÃO: mskcdVara_Leave
        'DESCRIÇÃO: A função verifica se já existe um órgão e uma vara cadastrados no banco de dados.
        ' Se sim, carrega os dados no formulário e habilita o botão Exclui.
        ' Se não, desabilita o botão Exclui.
        '-----------------------------------------------------------------------------------

        On Error GoTo mskcdVara_Leave_Error

        'Verifica se a vara é válida.
        If Not supValidaCampo(mskcdVara) Then
            Exit Sub
        End If
        'Verifica se a vara foi informada.
        If Not supCampoPreenchido(mskcdVara) Then
            Exit Sub
        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass


        glbSQL = "Select * from Vara Where cdOrgao = " & mskcdOrgao.Text
        glbSQL = glbSQL & " AND cdVara = " & mskcdVara.Text

        'Executa o SQL.
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) > 0 Then
            Err.Raise(32000)
        End If

        ' locAlteracao is set before the lookup result is known, and reset to False below when no
        ' row is found. Grava uses it to choose between drawing a new code and updating. The code
        ' field is disabled so the key cannot change after load.
        locAlteracao = True
        'Desabilita a mask da vara
        mskcdVara.Enabled = False
        ' Habilita o botão grava CASO sejam feitas alterações
        sbbButtonBar.ButtonEnabled("Grava") = True
        ' Volta para a mask de DESCRICAO
        Call supVoltaCampo(mskdsVara)

        If Not glbSnapShot.EOF Then
            mskdsVara.Text = CType(glbSnapShot("dsVara").Value, String)
            mskcdServentiaTJ.Text = If(IsNull(glbSnapShot("cdServentiaTJ").Value), "", CType(glbSnapShot("cdServentiaTJ").Value, String))
            mskdsEmail.Text = CType(glbSnapShot("dsEmail").Value, String)

            ' The e-mail icon is clickable only when the loaded record has an address. Image 1 is
            ' shown when there is one; otherwise image 2 is shown and the icon is disabled,
            ' matching Form_Load and Limpa_Form.
            If Trim(mskdsEmail.Text) <> "" Then
                picEmailHabilitado.Picture = imgEmail.ListImages.Item(1).ExtractIcon
                picEmailHabilitado.Enabled = True
            Else
                picEmailHabilitado.Picture = imgEmail.ListImages.Item(2).ExtractIcon
                picEmailHabilitado.Enabled = False
            End If
            'Habilita o botão exclui
            sbbButtonBar.ButtonEnabled("Exclui") = True
        Else
            'Não encontrou o registro desejado, então desabilita o botão exclui
            sbbButtonBar.ButtonEnabled("Exclui") = False
            'Marca que nâo temos registro para alteração
            locAlteracao = False
        End If

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        ' The division snapshot is closed before Carrega_TrueGrid opens its own query for the
        ' judges.
        glbSnapShot.Close()
        Call Carrega_TrueGrid()
        Exit Sub

mskcdVara_Leave_Error:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume

            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub
#End Region

#Region "Função - ProxSequencia()"
    Private Function ProxSequencia() As Integer
        On Error GoTo ProxSequencia_Error

        Dim locSQL As String = "Select Max(cdVara) as MaxcdVara from Vara where cdOrgao = " & mskcdOrgao.Text
        ProxSequencia = 1  'passou pela rotina pela primeira vez
        If supCreateRecordset(locSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) > 0 Then
            ' Raising 32000 routes a failed query into the error handler below.
            Err.Raise(32000)
        End If
        ' Max returns Null when the orgao has no divisions, so the first code is 1. Otherwise it
        ' is the highest code plus one, e.g. 7 gives 8. The number is not reserved; Grava checks
        ' it again inside its transaction and draws another if it has been taken.
        If Not IsNull(glbSnapShot("MaxcdVara")) Then
            ProxSequencia = CInt(glbSnapShot("MaxcdVara").Value + 1)
        End If
        glbSnapShot.Close()

        Exit Function
ProxSequencia_Error:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume

            Case 2
                Call supLimpaForm(Me)
                Exit Function
        End Select

    End Function
#End Region

#Region "Método - picEmailHabilitado_Click()"
    Private Sub picEmailHabilitado_Click() Handles picEmailHabilitado.Click
        'MÉTODO - picEmailHabilitado_Click
        ' DESCRIÇÃO: Chama o cliente de e-mail padrão para preparar mensagem
        '-----------------------------------------------------------------------------------

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        ' The address is passed as a mailto: link to the program associated with it.
        funChamaAplicativoAssociado(Me, "mailto:" & mskdsEmail.Text, 0)

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
    End Sub
#End Region

#Region "Grid - Evento - 'ClickButton'  (clique no botão do controle)'"
    Private Sub trgJuiz_ClickButton() Handles trgJuiz.ButtonClick
        '----------------------------------------------------------------------------------
        'EVENTO - trgJuiz_ClickButton
        'DESCRIÇÃO: Evento disparado quando o botão é clicado
        '-----------------------------------------------------------------------------------

        On Error GoTo trgJuiz_ClickButton_Error

        'Chama a Sub para consultar o banco.
        Call funConsultaTabela("Pessoa_Juiz")

        If Not String.IsNullOrEmpty(CStr(glbItemSelect)) Then
            trgJuiz.ColumnText(trgJuiz.ColumnIndex) = CType(glbItemSelect, String)
            Call SendKeys("{TAB}", False)
            ' Reset after the chosen code is written into the cell, so the shared value does not
            ' keep holding it.
            glbItemSelect = VB6VariantMethods.Null6
            Exit Sub
        Else
            SendKeys("{Home}", False)
            Exit Sub
        End If

trgJuiz_ClickButton_Error:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume

            Case 2
                Call supLimpaForm(Me)
                Exit Sub
        End Select
    End Sub
#End Region

#Region "Grid - Evento Excluir Linha"
    Private Sub trgJuiz_ExcluirLinha(ByVal Row As Integer) Handles trgJuiz.RowDelete
        '-----------------------------------------------------------------------------------
        ' EVENTO - trgJuiz_ExcluirLinha
        ' DESCRIÇÃO --> Quando o usuário clica em excluir, apaga a linha de uma coleção
        '-----------------------------------------------------------------------------------

        Call ExcluiLinha()

    End Sub
#End Region

#Region "Grid - Evento InserirLinha()"

    Private Sub trgJuiz_InserirLinha(ByVal Row As Integer) Handles trgJuiz.RowInsert
        '-----------------------------------------------------------------------------------
        ' EVENTO - trgJuiz_InserirLinha
        ' DESCRIÇÃO --> Quando o usuário clica em incluir, acrescenta uma linha em branco
        ' à coleção e ao grid.
        '-----------------------------------------------------------------------------------

        Call IncluiNovaLinha()

    End Sub
#End Region

#Region "Grid - Evento Fetch()"

    Private Sub trgJuiz_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String)
        '-----------------------------------------------------------------------------------
        ' EVENTO - trgJuiz_Fetch
        ' DESCRIÇÃO --> Preenche as células do grid com a coleção locJuizVara
        '-----------------------------------------------------------------------------------

        On Error GoTo trgJuiz_Fetch_Error

        Select Case col
            Case 1
                ' A blank row (code 0) shows an empty cell.
                Value = If(locJuizVara(Row).cdPessoa = 0, "", CStr(locJuizVara(Row).cdPessoa))
            Case 2
                ' The name is read by the code, which the grid may have changed.
                Value = If(locJuizVara(Row).cdPessoa = 0, "", funProcuraPessoa(CStr(locJuizVara(Row).cdPessoa)))
        End Select

        Exit Sub

trgJuiz_Fetch_Error:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume

            Case 2
                Call supLimpaForm(Me)
                Exit Sub
        End Select

    End Sub
#End Region

#Region "Grid - EventoAposAlterarCelula()"

    Private Sub trgJuiz_ValidateCell(ByRef Row As Integer, ByRef col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgJuiz.CellValidate
        '-----------------------------------------------------------------------------------
        ' EVENTO - trgJuiz_ValidateCell
        ' DESCRIÇÃO --> Após o usuário alterar alguma célula
        '-----------------------------------------------------------------------------------

        Dim locIndice As Short

        On Error GoTo trgJuiz_ValidateCell_Error

        If Not supValidaCampo(trgJuiz) Then
            Exit Sub
        End If

        Select Case col
            ' Only column 1, the judge code, is validated. The typed value must name a person
            ' flagged as judge and must not already appear in another row. On success it is stored
            ' in locJuizVara(Row), with Row used directly as the array index, and column 2 is
            ' filled with the name.
            Case 1
                If Value <> "" Then
                    If funProcuraPessoa(Value) = "" Then
                        Call supSMsgBox("M0032 - Pessoa não Cadastrada ou não informada como Juiz!", vbExclamation + vbOKOnly)
                        Call SendKeys("{HOME}", False)
                        ' Cancel = True rejects the value and keeps the user on the cell.
                        Cancel = True
                        Exit Sub
                    Else
                        ' Every other row's code is compared with the typed value as trimmed text.
                        ' The row being edited is skipped, so re-entering its own code passes.
                        ' Slots still holding 0 compare as "0".
                        For locIndice = 1 To CShort(VB6ArrayMethods.UBound6(locJuizVara, 1))
                            If locIndice <> Row Then
                                If Trim(CStr(locJuizVara(locIndice).cdPessoa)) = Trim(Value) And locIndice <> Row Then
                                    Call supSMsgBox("M0032 - Pessoa já informada!", vbExclamation + vbOKOnly)
                                    Call SendKeys("{HOME}", False)
                                    Cancel = True
                                    Exit Sub
                                End If
                            End If
                        Next
                    End If
                Else
                    ' An empty code is rejected here.
                    Call supSMsgBox("Campo com conteúdo obrigatório!", vbExclamation + vbOKOnly)
                    Call SendKeys("{HOME}", False)
                    Cancel = True
                    Exit Sub
                End If
                'Grava o array com o código da pessoa
                locJuizVara(Row).cdPessoa = CInt(Value)

                'Busca o nome da pessoa para atualizar o grid
                trgJuiz.ColumnText(2) = CType(funProcuraPessoa(CType(locJuizVara(Row).cdPessoa, String)), String)

        End Select

        Exit Sub

trgJuiz_ValidateCell_Error:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume

            Case 2
                Call supLimpaForm(Me)
                Exit Sub
        End Select

    End Sub
#End Region

#End Region
End Class
