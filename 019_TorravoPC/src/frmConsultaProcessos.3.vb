' Fills the party and joined-process grids for the process on which snpProcesso is currently
' positioned, so that recordset must be on a valid row before any of these methods is called. Each
' method builds its SQL in the shared glbSQL, opens a snapshot with supCreateRecordset into a
' form-level recordset, copies every row into a form-level array from index 1 upward, and then
' gives the grid a row count taken from that array. Two methods share snpPessoa and locContador,
' so they must run one after the other and never overlap. Every error jumps to a Controle handler
' that restores the mouse pointer and lets supVerificaErro choose between retrying and clearing
' the form.
Option Strict Off
Option Explicit On

#Region "Imports"

Imports IXRORA.Dominio
Imports IXRORA.Negocio
Imports PrilaLio
Imports LannoLia
Imports VBLibrary
Imports VisualBasic6_Support

#End Region


Partial Friend Class frmConsultaProcessos
    Inherits PrilaLio.SUForm


#Region "Declarações"

#End Region

#Region "Funções dos Formulários"

    Public Sub subPreenchePessoasOutras()

        On Error GoTo Controle

        ' Picks the parties of the current process whose inCliente is Null and joins TipoPessoa,
        ' so the role text comes from the table. Sorting by role and then by inPrincipalPessoa
        ' descending puts "S" rows ahead of "N" rows within each role.
        glbSQL = "SELECT PessoaProcesso.cdProcesso, Pessoa.naPessoa, PessoaProcesso.inTipoPessoa, "
        glbSQL = glbSQL & "PessoaProcesso.inPrincipalPessoa, Pessoa.nrCnpjCpf, Pessoa.dtNascimento, "
        glbSQL = glbSQL & "PessoaProcesso.cdPessoa, TipoPessoa.dsTipoPessoa "
        glbSQL = glbSQL & "FROM PessoaProcesso INNER JOIN Pessoa ON "
        glbSQL = glbSQL & "PessoaProcesso.cdPessoa = Pessoa.cdPessoa "
        glbSQL = glbSQL & "INNER JOIN TipoPessoa ON PessoaProcesso.inTipoPessoa = TipoPessoa.inTipoPessoa "
        ' The process code is concatenated without quotes, so it must be numeric for the SQL to be
        ' valid.
        glbSQL = glbSQL & "WHERE cdProcesso = " & snpProcesso!cdprocesso.Value
        glbSQL = glbSQL & " AND inCliente is Null"
        glbSQL = glbSQL & " ORDER BY PessoaProcesso.inTipoPessoa, PessoaProcesso.inPrincipalPessoa DESC"

        ' If the recordset cannot be opened, the pointer is reset and the sub leaves before the
        ' array or grid is touched.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpPessoa) Then

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

            Exit Sub

        Else

            If Not snpPessoa.EOF Then

                ' Moving to the last row and back fills the snapshot, so RecordCount holds the
                ' real number of rows before it sizes the array and bounds the loop.
                snpPessoa.MoveLast(0)
                snpPessoa.MoveFirst()

                ' Without Preserve, this ReDim discards earlier contents and creates indices 0 to
                ' RecordCount; index 0 stays empty, so 3 parties fill indices 1 to 3.
                ReDim locPessoaOutras(snpPessoa.RecordCount)

                For locContador = 1 To snpPessoa.RecordCount

                    locPessoaOutras(locContador).cdPessoa = snpPessoa!cdPessoa.Value
                    locPessoaOutras(locContador).naPessoa = snpPessoa!naPessoa.Value
                    locPessoaOutras(locContador).inTipoPessoa = snpPessoa!dsTipoPessoa.Value

                    ' Any value other than "S" or "N" leaves inPrincipal at its default from the
                    ' ReDim.
                    If snpPessoa!inPrincipalPessoa.Value = "S" Then
                        locPessoaOutras(locContador).inPrincipal = "Sim"
                    ElseIf snpPessoa!inPrincipalPessoa.Value = "N" Then
                        locPessoaOutras(locContador).inPrincipal = "Não"
                    End If

                    ' Null CPF/CNPJ or birth date is skipped, so the field keeps its default
                    ' instead of receiving Null.
                    If Not IsNull(snpPessoa!nrCnpjCpf) Then
                        locPessoaOutras(locContador).nrCpfCnpj = snpPessoa!nrCnpjCpf.Value
                    End If

                    If Not IsNull(snpPessoa!dtNascimento) Then
                        locPessoaOutras(locContador).dtNascimento = snpPessoa!dtNascimento.Value
                    End If

                    ' Each party costs one extra call to ProcuraEmailPessoa inside the loop.
                    locPessoaOutras(locContador).dsEmail = ProcuraEmailPessoa(snpPessoa!cdPessoa.Value)

                    snpPessoa.MoveNext()

                Next

                With trgPessoaOutras

                    ' UBound6 returns RecordCount here, so 3 parties give 3 grid rows, matching
                    ' array indices 1 to 3.
                    .Rows = VB6ArrayMethods.UBound6(locPessoaOutras, 1)  'Irei adicionar Linhas ao Grid
                    .Refresh(0)                                          'Refresh fixa o conteúdo do Grid
                    .Enabled = True                                      'Habilito o Grid, que já contém dados

                End With

            End If

        End If

        ' With no rows, the grid keeps its previous rows and enabled state; only the recordset is
        ' closed.
        snpPessoa.Close()

        Exit Sub

Controle:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        ' A result of 1 re-runs the statement that failed and 2 clears the form; any other result
        ' simply ends the sub.
        Select Case supVerificaErro(Err)

            Case 1

                Resume

            Case 2

                supLimpaForm(Me)

        End Select

    End Sub
    ''' <summary>
    ''' Works like subPreenchePessoasOutras, but selects the parties whose inCliente is "S" and maps
    ''' the role code to text in the code instead of joining TipoPessoa.
    ''' </summary>
    Public Sub subPreenchePessoasClientes()

        On Error GoTo Controle

        glbSQL = "SELECT PessoaProcesso.cdProcesso, Pessoa.naPessoa, PessoaProcesso.inTipoPessoa, "
        glbSQL = glbSQL & "PessoaProcesso.inPrincipalPessoa, Pessoa.nrCnpjCpf, Pessoa.dtNascimento, "
        glbSQL = glbSQL & "PessoaProcesso.cdPessoa "
        glbSQL = glbSQL & "FROM PessoaProcesso INNER JOIN Pessoa ON "
        glbSQL = glbSQL & "PessoaProcesso.cdPessoa = Pessoa.cdPessoa "
        glbSQL = glbSQL & "WHERE cdProcesso = " & snpProcesso!cdprocesso.Value
        ' The doubled quotes put the literal "S" into the SQL text.
        glbSQL = glbSQL & " AND inCliente = ""S"""
        glbSQL = glbSQL & " ORDER BY PessoaProcesso.inTipoPessoa, PessoaProcesso.inPrincipalPessoa DESC"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpPessoa) Then

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

            Exit Sub

        Else

            If Not snpPessoa.EOF Then

                snpPessoa.MoveLast(0)
                snpPessoa.MoveFirst()

                ReDim locPessoaClientes(snpPessoa.RecordCount)

                For locContador = 1 To snpPessoa.RecordCount

                    locPessoaClientes(locContador).cdPessoa = snpPessoa!cdPessoa.Value
                    locPessoaClientes(locContador).naPessoa = snpPessoa!naPessoa.Value

                    ' Only codes 1, 2, 14 and 15 get a label; any other role leaves inTipoPessoa
                    ' at its default.
                    If snpPessoa!inTipoPessoa.Value = 1 Then
                        locPessoaClientes(locContador).inTipoPessoa = "Autor"
                    ElseIf snpPessoa!inTipoPessoa.Value = 2 Then
                        locPessoaClientes(locContador).inTipoPessoa = "Réu"
                    ElseIf snpPessoa!inTipoPessoa.Value = 14 Then
                        locPessoaClientes(locContador).inTipoPessoa = "Apelante"
                    ElseIf snpPessoa!inTipoPessoa.Value = 15 Then
                        locPessoaClientes(locContador).inTipoPessoa = "Apelado"
                    End If

                    If snpPessoa!inPrincipalPessoa.Value = "S" Then
                        locPessoaClientes(locContador).inPrincipal = "Sim"
                    ElseIf snpPessoa!inPrincipalPessoa.Value = "N" Then
                        locPessoaClientes(locContador).inPrincipal = "Não"
                    End If

                    If Not IsNull(snpPessoa!nrCnpjCpf) Then
                        locPessoaClientes(locContador).nrCpfCnpj = snpPessoa!nrCnpjCpf.Value
                    End If

                    If Not IsNull(snpPessoa!dtNascimento) Then
                        locPessoaClientes(locContador).dtNascimento = snpPessoa!dtNascimento.Value
                    End If

                    locPessoaClientes(locContador).dsEmail = ProcuraEmailPessoa(snpPessoa!cdPessoa.Value)

                    snpPessoa.MoveNext()

                Next

                With trgPessoaClientes

                    .Rows = VB6ArrayMethods.UBound6(locPessoaClientes, 1)  'Irei adicionar Linhas ao Grid
                    .Refresh(0)                                            'Refresh fixa o conteúdo do Grid
                    .Enabled = True                                        'Habilito o Grid, que já contém dados

                End With

            End If

        End If

        ' Reached whether or not rows were found; on the early exit above, nothing is closed here.
        snpPessoa.Close()

        Exit Sub

Controle:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)

            Case 1

                Resume

            Case 2

                supLimpaForm(Me)

        End Select

    End Sub

    ''' <summary>
    ''' Finds the processes joined to the current one in either direction, sets the joins icon, and
    ''' fills locProcessosJuntados with data about the other process of each join.
    ''' </summary>
    Private Sub subCarregaProcessosJuntados()

        Dim snpProcesso2 As DAORecordset

        On Error GoTo Controle

        ' locContador always points at the next free slot, so after two joins it ends at 3, and
        ' locContador - 1 gives the row count.
        locContador = 1
        glbSQL = "Select * FROM ProcessosJuntados WHERE "
        glbSQL = glbSQL & " (cdProcessoPrincipal = " & snpProcesso!cdProcesso.Value & ")"
        ' One query covers both roles: rows where the current process is the principal one and
        ' rows where it is the joined one.
        glbSQL = glbSQL & " OR (cdProcessoJuntado = " & snpProcesso!cdProcesso.Value & ")"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcessosJuntados) Then

            Exit Sub

        Else

            ' With no joins the picture box gets image 2 and is disabled; otherwise it gets image
            ' 1 and is enabled.
            If snpProcessosJuntados.EOF Then
                picJuntadaProcessos.Picture = imgJuntada.ListImages(2).ExtractIcon()
                picJuntadaProcessos.Enabled = False
            Else

                picJuntadaProcessos.Picture = imgJuntada.ListImages(1).ExtractIcon()
                picJuntadaProcessos.Enabled = True

                While Not (snpProcessosJuntados.EOF)

                    ' Preserve grows the array by one slot per join and keeps the rows already
                    ' filled; index 0 is never used.
                    ReDim Preserve locProcessosJuntados(locContador)

                    ' When the current process is the principal one, the row describes the joined
                    ' process; when it is the joined one, the row describes the principal process,
                    ' and the label gains "ao Processo". Any idTipoJuntada other than "AN" counts
                    ' as apensado.
                    If snpProcessosJuntados!CdProcessoPrincipal.Value = snpProcesso!cdProcesso.Value Then

                        If snpProcessosJuntados!idTipoJuntada.Value = "AN" Then
                            locProcessosJuntados(locContador).nmTipoJuntada = "Anexado"
                        Else
                            locProcessosJuntados(locContador).nmTipoJuntada = "Apensado"
                        End If

                        ' The join date is stored as dd/mm/yyyy text, not as a date.
                        locProcessosJuntados(locContador).DtJuntada = VB6Methods.Format6(snpProcessosJuntados!DtJuntada.Value, "dd/mm/yyyy", 0, 0)
                        locProcessosJuntados(locContador).cdProcesso = snpProcessosJuntados!CdProcessoJuntado.Value

                    ElseIf snpProcessosJuntados!CdProcessoJuntado.Value = snpProcesso!cdProcesso.Value Then

                        If snpProcessosJuntados!idTipoJuntada.Value = "AN" Then
                            locProcessosJuntados(locContador).nmTipoJuntada = "Anexado ao Processo"
                        Else
                            locProcessosJuntados(locContador).nmTipoJuntada = "Apensado ao Processo"
                        End If

                        locProcessosJuntados(locContador).DtJuntada = VB6Methods.Format6(snpProcessosJuntados!DtJuntada.Value, "dd/mm/yyyy", 0, 0)
                        locProcessosJuntados(locContador).cdProcesso = snpProcessosJuntados!CdProcessoPrincipal.Value

                    End If

                    ' A second query per join reads the other process. The LEFT JOINs keep the
                    ' process even when its phase, area, action type or subject is missing, and
                    ' the Nulls become "" below.
                    glbSQL = " SELECT Processo.nrDistribuicao, processo.cdprocesso ,  "
                    glbSQL = glbSQL & " Fase.dsFase, Area.dsArea, TipoAcao.dsTipoAcao, Assunto.dsAssunto "
                    glbSQL = glbSQL & " FROM   Processo "
                    glbSQL = glbSQL & " LEFT JOIN Fase ON Processo.cdFase = Fase.cdFase "
                    glbSQL = glbSQL & " LEFT JOIN Area ON Processo.cdArea = Area.cdArea "
                    glbSQL = glbSQL & " LEFT JOIN TipoAcao ON Processo.cdTipoAcao = TipoAcao.cdTipoAcao "
                    glbSQL = glbSQL & " LEFT JOIN Assunto ON processo.cdAssunto = Assunto.cdAssunto "
                    glbSQL = glbSQL & " WHERE Processo.cdProcesso = " & locProcessosJuntados(locContador).cdProcesso

                    ' If this lookup fails, the sub exits in the middle of the loop and the grid
                    ' row count is not updated.
                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpProcesso2) Then

                        Exit Sub

                    Else

                        ' With no matching process, the descriptive fields keep their defaults,
                        ' but the author and defendant lookups below still run.
                        If Not snpProcesso2.EOF Then

                            locProcessosJuntados(locContador).nrDistribuicao = If(IsNull(snpProcesso2!nrDistribuicao), "", snpProcesso2!nrDistribuicao.Value)
                            locProcessosJuntados(locContador).dsFase = If(IsNull(snpProcesso2!dsFase), "", snpProcesso2!dsFase.Value)
                            locProcessosJuntados(locContador).dsArea = If(IsNull(snpProcesso2!dsArea), "", snpProcesso2!dsArea.Value)
                            locProcessosJuntados(locContador).dsTipAcao = If(IsNull(snpProcesso2!dsTipoAcao), "", snpProcesso2!dsTipoAcao.Value)
                            locProcessosJuntados(locContador).dsAssunto = If(IsNull(snpProcesso2!dsAssunto), "", snpProcesso2!dsAssunto.Value)

                        End If

                    End If

                    ' FunRetornaAutorReu is called once for "AUTOR" and once for "REU", so each
                    ' join adds two more lookups.
                    locProcessosJuntados(locContador).nmAutor = FunRetornaAutorReu(locProcessosJuntados(locContador).cdProcesso, "AUTOR")
                    locProcessosJuntados(locContador).nmReu = FunRetornaAutorReu(locProcessosJuntados(locContador).cdProcesso, "REU")

                    snpProcessosJuntados.MoveNext()
                    ' The counter advances only after the row is complete, which keeps the ReDim
                    ' Preserve at the top of the loop one slot ahead.
                    locContador += 1

                End While

                ' Setting Rows after the loop makes the grid read the array just filled, one row
                ' per join.
                trgProcessosJuntados.Rows = locContador - 1                 'Irei adicionar Linhas ao Grid
                trgProcessosJuntados.Refresh(0)                             'Refresh fixa o conteúdo do Grid

            End If

        End If

        ' Closed whether or not any joins were found.
        snpProcessosJuntados.Close()

        Exit Sub

Controle:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        ' Same handling as the other methods: 1 retries the failing statement and 2 clears the
        ' form.
        Select Case supVerificaErro(Err)

            Case 1

                Resume

            Case 2

                supLimpaForm(Me)

        End Select

    End Sub

#End Region

End Class
