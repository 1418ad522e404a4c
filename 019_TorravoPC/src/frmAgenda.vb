' Loads the agenda entries for one day into the locAgenda array and sizes the trgAgenda grid from
' it. It also checks whether the person in locCdPessoaAgenda may alter the agenda of the person
' typed in mskcdPessoa. funRecuperaAgendaCalendario builds its query in the shared glbSQL string.
' The query covers either the single entry glbCdAgenda, or the typed person, or locCdPessoaAgenda
' together with everyone whose agenda that person is authorized on, narrowed by the form's
' filters. Both functions open a snapshot through supCreateRecordset and close it before a normal
' return. On error they pass Err to supVerificaErro, which may retry the failing statement or
' clear the form.
Option Explicit On

Imports Torravo.Utils
Imports LannoLia
Imports LannoLia.modTALMERIA
Imports LannoLia.modSUSQL
Imports VBLibrary

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class frmAgenda
    Inherits PrilaLio.SUForm

    Dim locContador As Short
    Dim snpProcesso, snpPessoaProcesso As DAORecordset
    Dim snpAgenda As DAORecordset
    Dim snpCustomizacaoAgenda As DAORecordset
    Dim snpAgendaAutorizada As DAORecordset
    Dim snpProcessoExiste As DAORecordset
    Dim snpPessoasAutorizadas As DAORecordset
    Dim snpTipoCompromisso As DAORecordset
    ''' <summary>
    ''' Agenda rows shown in the grid, filled from index 1 so that UBound equals the number of
    ''' entries loaded.
    ''' </summary>
    Dim locAgenda() As typAgenda
    Dim lochrAgenda As String
    Dim locdtAgenda As String
    Dim locTipoAtualizacao As String
    ''' <summary>
    ''' Person whose authorizations widen the query when no person is typed, and whose
    ''' AgendaCustomizacao row is checked for maintenance rights.
    ''' </summary>
    Dim locCdPessoaAgenda As Integer
    ''' <summary>
    ''' Bounds of the last day queried: parData followed by 00:00:00 and 23:59:59, so every time
    ''' within that day matches.
    ''' </summary>
    Dim locdtInicial As String
    Dim locdtFinal As String
    Dim locPermissaoNegada As Boolean
    Dim locLinhaPOPUP As Short
    Dim loctotPaginasAtual As Short
    Dim loctotPaginasFutur As Short
    Dim locInAlteracao As Short
    Dim locDsTipoAtualizacao As String

    Dim locUPDATE As Boolean
    Dim locAgendaALTERAR As Integer
    Dim locFechaFrameCompromisso As Boolean
    Dim locLinha As Integer
    Dim locImprimirCabecalho As Short
    Dim locParametro As String
    Dim locTipoCompromisso As String

    Dim glfDblClick As Boolean

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public trgAgenda_L01 As PrilaLio.SUGridLayout
    Public trgAgenda_L01C01 As PrilaLio.SUGridColumn
    Public trgAgenda_L01C01V01 As PrilaLio.SUGridVListItem
    Public trgAgenda_L01C01V02 As PrilaLio.SUGridVListItem
    Public trgAgenda_L01C02 As PrilaLio.SUGridColumn
    Public trgAgenda_L01C03 As PrilaLio.SUGridColumn
    Public trgAgenda_L01C04 As PrilaLio.SUGridColumn
    Public trgAgenda_L01C05 As PrilaLio.SUGridColumn
    Public trgAgenda_L01C06 As PrilaLio.SUGridColumn
    Public trgAgenda_L01C07 As PrilaLio.SUGridColumn


    Public Function funRecuperaAgendaCalendario(ByVal parData As String) As Boolean
        On Error GoTo funRecuperaAgendaCalendarioErro
        Dim lerCompromisso As String
        Dim lerBaixado As String
        Dim lfnPossuiIntegracao As Boolean

        funRecuperaAgendaCalendario = False

        ' Normalizes the incoming date to day-first text so the time suffixes further down can be
        ' appended to it.
        parData = VB6Methods.Format6(parData, "dd/mm/yyyy", 0, 0)
        lerCompromisso = ""
        lerBaixado = ""


        lfnPossuiIntegracao = funPossuiIntegracaoSAJ()

        ' When the call comes from the agenda lookup, only the entry glbCdAgenda is loaded and
        ' none of the form filters apply.
        If glbChamouConsultaAgenda = True Then

            glbSQL = "SELECT * from Agenda"
            glbSQL = glbSQL & " LEFT JOIN Processo ON Agenda.cdProcesso = Processo.cdProcesso "
            glbSQL = glbSQL & " WHERE cdAgenda = " & glbCdAgenda
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpAgenda) Then Exit Function

        Else

            '**** VERIFICA QUAIS AUTORIZAÇÕES O USUARIO TEM ****'
            If mskcdPessoa.Text <> "" Then
                glbSQL = "SELECT * from Agenda"
                glbSQL = glbSQL & " LEFT JOIN Processo ON Agenda.cdProcesso = Processo.cdProcesso "
                glbSQL = glbSQL & " WHERE cdpessoa = " & Val(mskcdPessoa.Text)
            Else
                glbSQL = "SELECT PESSOA.NMPESSOA, "
                glbSQL = glbSQL & " AGENDAAUTORIZACAO.CDPESSOAAGENDA, AGENDAAUTORIZACAO.CDPESSOAAUTORIZADA "
                glbSQL = glbSQL & " FROM PESSOA "
                glbSQL = glbSQL & " INNER JOIN AGENDAAUTORIZACAO "
                glbSQL = glbSQL & " ON PESSOA.CDPESSOA = AGENDAAUTORIZACAO.CDPESSOAAGENDA "
                ' Finds each person who has granted locCdPessoaAgenda access to their agenda.
                glbSQL = glbSQL & " WHERE AGENDAAUTORIZACAO.CDPESSOAAUTORIZADA = " & Val(locCdPessoaAgenda)
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, _
                             glbPlataforma, snpPessoasAutorizadas) Then Exit Function

                glbSQL = "SELECT * from Agenda"
                glbSQL = glbSQL & " LEFT JOIN Processo ON Agenda.cdProcesso = Processo.cdProcesso "
                ' Builds one parenthesized OR group so the AND filters below apply to all the
                ' people. With locCdPessoaAgenda 7 and authorized rows 3 and 9, the clause is
                ' (cdpessoa = 7 OR cdPessoa = 3 OR cdPessoa = 9).
                glbSQL = glbSQL & " WHERE (cdpessoa = " & locCdPessoaAgenda
                If Not snpPessoasAutorizadas.EOF Then
                    Do While Not snpPessoasAutorizadas.EOF
                        glbSQL = glbSQL & " OR cdPessoa = " & snpPessoasAutorizadas("cdPessoaAgenda").Value
                        snpPessoasAutorizadas.MoveNext()
                    Loop
                End If
                glbSQL = glbSQL & ")"
                snpPessoasAutorizadas.Close()
            End If

            ' Each filter is appended only when its box has text. Both WHERE branches end in a
            ' complete condition, so AND can always follow.
            If mskcdProcesso.Text <> "" Then
                glbSQL = glbSQL & " AND Agenda.cdprocesso = " & Val(mskcdProcesso.Text)
            End If

            If mskcdOrgao.Text <> "" Then
                glbSQL = glbSQL & " AND Processo.cdorgao = " & Val(mskcdOrgao.Text)
            End If

            If mskcdVara.Text <> "" Then
                glbSQL = glbSQL & " AND Processo.cdvara = " & Val(mskcdVara.Text)
            End If

            locdtInicial = parData & " 00:00:00"
            locdtFinal = parData & " 23:59:59"

            ' Dates enter the query month first, between # marks, whatever the day-first text used
            ' on the form.
            glbSQL = glbSQL & " AND dtcompromisso BETWEEN #" & VB6Methods.Format6(locdtInicial, "mm/dd/yyyy HH:MM:SS", 0, 0) & "# AND #" & VB6Methods.Format6(locdtFinal, "mm/dd/yyyy HH:MM:SS", 0, 0) & "#"

            ' List index 1 keeps only entries with inbaixado N and index 2 only those with S; any
            ' other index adds no filter.
            If cmbSituacao.ListIndex = 1 Then
                glbSQL = glbSQL & " AND inbaixado = ""N"""
            ElseIf cmbSituacao.ListIndex = 2 Then
                glbSQL = glbSQL & " AND inbaixado = ""S"""
            End If

            ' Same pattern for inTipoCompromisso: index 1 selects "1", index 2 selects "2", and
            ' anything else leaves the type unfiltered.
            If cboCompromissoFiltro.ListIndex() = 1 Then
                glbSQL = glbSQL & " AND intipocompromisso = ""1"""
            ElseIf cboCompromissoFiltro.ListIndex = 2 Then
                glbSQL = glbSQL & " AND inTipocompromisso = ""2"""
            End If

            If lfnPossuiIntegracao = False Then
                ' Without the integration, type 3 entries are hidden. The IS NULL test keeps
                ' entries that have no type, which the <> comparison alone would drop.
                glbSQL = glbSQL & " AND (cdTipoCompromisso <> 3 or cdTipoCompromisso is null)"
            End If

            glbSQL = glbSQL & " ORDER BY dtCompromisso "

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, _
                 glbPlataforma, snpAgenda) Then Exit Function
        End If

        If Not snpAgenda.EOF Then
            ' Moving to the last row and back lets RecordCount include every row before the array
            ' is sized.
            snpAgenda.MoveLast(0)
            Call snpAgenda.MoveFirst()
            ' Sized by RecordCount, so with 4 rows the array holds indexes 0 to 4 and the loop
            ' fills 1 to 4.
            ReDim locAgenda(snpAgenda.RecordCount)

            For locContador = 1 To VB6ArrayMethods.UBound6(locAgenda, 1)

                ' A null type becomes 0, which matches no case below and leaves inTipoCompromisso
                ' empty.
                lerCompromisso = CStr(0)
                If IsNull(snpAgenda("cdTipoCompromisso")) = False Then
                    lerCompromisso = CStr(snpAgenda("cdTipoCompromisso").Value)
                End If

                lerBaixado = CStr(snpAgenda("inbaixado").Value)

                locAgenda(locContador).cdAgenda = CInt(snpAgenda("cdAgenda").Value)

                If lerBaixado = "S" Then
                    ' Stored as a Short, so True becomes -1 and False becomes 0.
                    locAgenda(locContador).inBaixado = CShort(True)
                Else
                    locAgenda(locContador).inBaixado = CShort(False)
                End If

                lochrAgenda = VB6Methods.Format6(snpAgenda("dtCompromisso").Value, "hh:mm", 0, 0)
                locdtAgenda = VB6Methods.Format6(snpAgenda("dtCompromisso").Value, "dd/mm/yyyy", 0, 0)

                locAgenda(locContador).dtAgenda = locdtAgenda
                locAgenda(locContador).hrAgenda = lochrAgenda
                locAgenda(locContador).cdPessoa = CInt(snpAgenda("cdPessoa").Value)

                Select Case lerCompromisso
                    Case CStr(1)
                        locAgenda(locContador).inTipoCompromisso = "Prazo"
                    Case CStr(2)
                        locAgenda(locContador).inTipoCompromisso = "Audiência"
                    Case CStr(3)
                        locAgenda(locContador).inTipoCompromisso = "Intimação"
                End Select

                ' INCLUSAO CASO NAO EXISTA O PROCESSO
                If IsNull(snpAgenda("cdprocesso")) = True Then
                    ' Entries without a process get cdProcesso 0, and their cdTipoCompromisso and
                    ' cdCompromisso stay at the array's default values.
                    locAgenda(locContador).cdProcesso = 0

                Else
                    locAgenda(locContador).cdProcesso = CInt(Trim(CStr(snpAgenda("cdProcesso").Value)))
                    locAgenda(locContador).cdTipoCompromisso = CShort(lerCompromisso)
                    locAgenda(locContador).cdCompromisso = CShort(snpAgenda("cdCompromisso").Value)
                End If

                locAgenda(locContador).dsCompromisso = Trim(CStr(snpAgenda("dsCompromisso").Value))

                snpAgenda.MoveNext()

            Next locContador

            ' The grid row count equals the number of entries loaded, which matches the 1-based
            ' array.
            trgAgenda.Rows = VB6ArrayMethods.UBound6(locAgenda, 1)
            trgAgenda.Refresh(0)
        Else
            ' An empty result leaves only index 0 in the array and clears the grid.
            ReDim locAgenda(0)
            trgAgenda.Rows = 0
            trgAgenda.Refresh(0)
        End If

        snpAgenda.Close()

        funRecuperaAgendaCalendario = True

        Exit Function

funRecuperaAgendaCalendarioErro:

        ' Restores the default cursor before any error message is shown.
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        ' A result of 1 resumes at the failing statement and 2 clears the form. Either way the
        ' function returns False unless the retry succeeds.
        Select Case supVerificaErro(Err())
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

        Exit Function

    End Function

    ''' <summary>
    ''' Returns True unless a matching authorization row denies maintenance. Finding no row at all
    ''' means no restriction applies.
    ''' </summary>
    Public Function funVerificaAutorizacaoAlteracao() As Boolean
        'Verificando se Pessoa que está sendo Atendida é Diferente da Pessoa Logada
        '* VERIFICANDO SE O PERFIL DA PESSOA PERMITE AGENDAMENTO*'
        On Error GoTo funVerificaAutorizacaoAlteracaoErro

        funVerificaAutorizacaoAlteracao = False

        glbSQL = "SELECT inManutencao FROM AgendaAutorizacao "
        glbSQL = glbSQL & " INNER JOIN AgendaCustomizacao "
        glbSQL = glbSQL & " ON Agendaautorizacao.cdPessoaAutorizada = AgendaCustomizacao.cdPessoa "
        glbSQL = glbSQL & " Where AgendaCustomizacao.cdPessoa = " & locCdPessoaAgenda
        glbSQL = glbSQL & " And Agendaautorizacao.cdPessoaAgenda = " & Val(mskcdPessoa.Text)

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, _
                     glbPlataforma, snpAgendaAutorizada) Then Exit Function

        If Not snpAgendaAutorizada.EOF Then
            ' Only the first matching row is examined. An N there blocks editing, clears the form
            ' and returns False.
            If snpAgendaAutorizada("inManutencao").Value = "N" Then
                Call supSMsgBox("Você não tem permissão de alterar a agenda desta pessoa. Verifique a Customização da Agenda!", 48)
                snpAgendaAutorizada.Close()
                Call supLimpaForm(Me)
                Exit Function
            End If
        End If
        snpAgendaAutorizada.Close()
        funVerificaAutorizacaoAlteracao = True

        Exit Function

funVerificaAutorizacaoAlteracaoErro:

        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        ' Same error handling as the calendar load: a retry on 1, clearing the form on 2, and a
        ' False result otherwise.
        Select Case supVerificaErro(Err())
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

        Exit Function

    End Function
End Class
