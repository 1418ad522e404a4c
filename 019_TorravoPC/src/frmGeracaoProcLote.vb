' Builds the people attached to a legal process generated from a certificate and sets up its
' amounts. It takes the next process code from a counter in ParametroSistema, inserts the default
' plaintiff, the certificate's defendant and any extra people from a grid into PessoaProcesso, and
' works out the success fee from the action type's percentage. Both insert functions return 0 when
' written, 1 when a duplicate was logged and the process not generated, and 2 on other errors
' after a rollback. SQL text is built in the shared glbSQL, and single-row reads come back in the
' shared glbSnapShot.
Imports IXRORA.Controlador
Imports IXRORA.Negocio
Imports LannoLia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class frmGeracaoProcLote
    Inherits PrilaLio.SUForm

    Private snpCertidao As VBLibrary.DAORecordset
    Private snpCertidaoAno As VBLibrary.DAORecordset
    Private snpProcesso As VBLibrary.DAORecordset
    Private snpParametroSistema As VBLibrary.DAORecordset
    Private snpAdvogado As VBLibrary.DAORecordset
    ''' <summary>
    ''' Loop counter shared by funGravaAutorReu (1 = plaintiff, 2 = defendant) and
    ''' funGravaOutrasPessoasProcesso (grid row index), so the two must not run interleaved.
    ''' </summary>
    Private locContadorPessoaProcesso As Short

    Private locAnoCertidao As Short
    Private locSQL As String
    ''' <summary>
    ''' Person inserted as the default plaintiff: type 1, principal "S", client "S".
    ''' </summary>
    Private locPessoaPrefeitura As Integer
    Dim locTotalVlCausa As Double
    ''' <summary>
    ''' Key of the process being assembled: the first value in every PessoaProcesso insert and the
    ''' WHERE key of the total update.
    ''' </summary>
    Dim locCdProcesso As Double
    Private loccdPessoaReu As Integer
    ''' <summary>
    ''' Fee amount written by subAtualizaValorTotalCausa next to locTotalVlCausa.
    ''' </summary>
    Private locVlSucumbenciaCalculado As Double
    ''' <summary>
    ''' File number that FilePrintLine6 writes each occurrence line to; locGerouLOG is set True
    ''' whenever such a line is written.
    ''' </summary>
    Private locNumArqLog As Short
    Private locnomeArqLOG As String
    ''' <summary>
    ''' Log-line prefix: the certificate number padded to seven digits, then "/" and the year, e.g.
    ''' 123 becomes "0000123/" followed by the year.
    ''' </summary>
    Private locAnoCertidaoLOG As Short
    Private locNrCertidaoLOG As Double
    Private locDescOcorrencia As String

    Private _certidaoDividaAtivaControlador As ICertidaoDividaAtivaControlador

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public lblAgrupamento As VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)

    Public trgCertidao_L01 As PrilaLio.SUGridLayout
    Public trgCertidao_L01C01 As PrilaLio.SUGridColumn
    Public trgCertidao_L01C01V01 As PrilaLio.SUGridVListItem
    Public trgCertidao_L01C01V02 As PrilaLio.SUGridVListItem
    Public trgCertidao_L01C02 As PrilaLio.SUGridColumn
    Public trgCertidao_L01C03 As PrilaLio.SUGridColumn
    Public trgCertidao_L01C04 As PrilaLio.SUGridColumn
    Public trgCertidao_L01C05 As PrilaLio.SUGridColumn
    Public trgCertidao_L01C06 As PrilaLio.SUGridColumn
    Public trgCertidao_L01C07 As PrilaLio.SUGridColumn
    Public trgCertidao_L01C08 As PrilaLio.SUGridColumn
    Public trgCertidao_L01C09 As PrilaLio.SUGridColumn
    Public trgPessoaOutras_L01 As PrilaLio.SUGridLayout
    Public trgPessoaOutras_L01C01 As PrilaLio.SUGridColumn
    Public trgPessoaOutras_L01C02 As PrilaLio.SUGridColumn
    Public trgPessoaOutras_L01C03 As PrilaLio.SUGridColumn
    Public trgPessoaOutras_L01C04 As PrilaLio.SUGridColumn
    Public trgPessoaOutras_L01C04V01 As PrilaLio.SUGridVListItem
    Public trgPessoaOutras_L01C04V02 As PrilaLio.SUGridVListItem
    Public trgPessoaOutras_L01C05 As PrilaLio.SUGridColumn
    Public trgPessoaOutras_L01C06 As PrilaLio.SUGridColumn
    Public trgPessoaOutras_L01C07 As PrilaLio.SUGridColumn
    Public trgPessoaOutras_L01C07V01 As PrilaLio.SUGridVListItem
    Public trgPessoaOutras_L01C07V02 As PrilaLio.SUGridVListItem

    Private Property CertidaoDividaAtivaControlador As ICertidaoDividaAtivaControlador
        Get
            ' Created on first use; the setter lets another implementation be injected, and
            ' assigning Nothing makes the next Get build a fresh one.
            If _certidaoDividaAtivaControlador Is Nothing Then
                _certidaoDividaAtivaControlador = New Global.IXRORA.Controlador.CertidaoDividaAtivaControlador()
            End If
            Return _certidaoDividaAtivaControlador
        End Get
        Set(value As ICertidaoDividaAtivaControlador)
            _certidaoDividaAtivaControlador = value
        End Set
    End Property

    Private Sub ExcluiLinhaPessoaOutras()
        On Error GoTo TrataErro
        ' Does nothing when no row is selected; the grid rows and the array are both 1-based, with
        ' slot 0 unused.
        If Me.trgPessoaOutras.RowIndex > 0 Then
            Dim x As Short
            ' Shifts every later entry down one slot. Example: with 3 rows and row 2 selected, x =
            ' 3 copies entry 3 into slot 2; with the last row selected the loop does not run. This
            ' relies on trgPessoaOutras.Rows matching the array's upper bound, which the grid
            ' resize below keeps true.
            For x = Me.trgPessoaOutras.RowIndex + 1 To Me.trgPessoaOutras.Rows
                Me.locProcesso_PessoaOutras(x - 1).cdPessoa = Me.locProcesso_PessoaOutras(x).cdPessoa
                Me.locProcesso_PessoaOutras(x - 1).dtNascimento = Me.locProcesso_PessoaOutras(x).dtNascimento
                Me.locProcesso_PessoaOutras(x - 1).inPrincipal = Me.locProcesso_PessoaOutras(x).inPrincipal
                Me.locProcesso_PessoaOutras(x - 1).nmPessoa = Me.locProcesso_PessoaOutras(x).nmPessoa
                Me.locProcesso_PessoaOutras(x - 1).nrCpfCnpj = Me.locProcesso_PessoaOutras(x).nrCpfCnpj
                Me.locProcesso_PessoaOutras(x - 1).inTipoPessoa = Me.locProcesso_PessoaOutras(x).inTipoPessoa
                Me.locProcesso_PessoaOutras(x - 1).dsTipoPessoa = Me.locProcesso_PessoaOutras(x).dsTipoPessoa
                Me.locProcesso_PessoaOutras(x - 1).dsEmail = Me.locProcesso_PessoaOutras(x).dsEmail
            Next x

            ' Drops the last slot, which after the shift holds a copy of the entry before it.
            ReDim Preserve Me.locProcesso_PessoaOutras(VBLibrary.VB6ArrayMethods.UBound6(Me.locProcesso_PessoaOutras, 1) - 1)
            ' Upper bound 0 means the only person was removed, so a new blank line is added
            ' instead of leaving a grid with no rows.
            If VBLibrary.VB6ArrayMethods.UBound6(Me.locProcesso_PessoaOutras, 1) = 0 Then
                Call IncluiNovaLinhaPessoaOutras()
            Else
                Me.trgPessoaOutras.Rows = VBLibrary.VB6ArrayMethods.UBound6(Me.locProcesso_PessoaOutras, 1)
            End If
        End If
        Exit Sub

TrataErro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        ' supVerificaErro decides the outcome: 1 retries the statement that failed through Resume,
        ' and 2 clears the form.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub
    Public Function funGravaAutorReu() As Short
        On Error GoTo TrataErro
        Me.locContadorPessoaProcesso = 1
        ' Exactly two passes, one PessoaProcesso row per pass, both under the same process code.
        Do While Me.locContadorPessoaProcesso <= 2
            glbSQL = "INSERT INTO PessoaProcesso ("
            glbSQL = glbSQL & "cdProcesso, "
            glbSQL = glbSQL & "cdPessoa, "
            glbSQL = glbSQL & "inTipoPessoa, "
            glbSQL = glbSQL & "inPrincipalPessoa, "
            glbSQL = glbSQL & "inCliente) "
            glbSQL = glbSQL & "VALUES ("
            glbSQL = glbSQL & Me.locCdProcesso
            If Me.locContadorPessoaProcesso = 1 Then
                glbSQL = glbSQL & ", " & Me.locPessoaPrefeitura
            Else
                ' The defendant is the person of the current certificate, indexed by locContador,
                ' and is also kept in loccdPessoaReu.
                glbSQL = glbSQL & ", " & Me.locCertidao(Me.locContador).cdPessoa
                Me.loccdPessoaReu = Me.locCertidao(Me.locContador).cdPessoa
            End If
            If Me.locContadorPessoaProcesso = 1 Then
                glbSQL = glbSQL & ", " & 1
                ' Chr(34) wraps the flag in double quotes so it goes into the SQL as a string
                ' literal.
                glbSQL = glbSQL & ", " & Chr(34) & "S" & Chr(34)
                glbSQL = glbSQL & ", " & Chr(34) & "S" & Chr(34) 'INCLIENTE = S
            Else
                glbSQL = glbSQL & ", " & 2
                glbSQL = glbSQL & ", " & Chr(34) & "S" & Chr(34)
                glbSQL = glbSQL & ", " & "Null" 'INCLIENTE = NULO
            End If
            glbSQL = glbSQL & ")"
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                ' Error 3022 is logged as the defendant being the same person as the default
                ' plaintiff. The function returns 1 without a rollback and leaves the caller to
                ' skip this process.
                If glbErro = 3022 Then
                    locDescOcorrencia = VBLibrary.VB6Methods.Format6(locNrCertidaoLOG, "0000000") & "/" & locAnoCertidaoLOG & _
                                        Space(2) & _
                                        "O Réu (titular da CDA) e o Autor Padrão é a mesma pessoa." & _
                                        Space(12) & _
                                        "O processo não foi gerado!"
                    Call VBLibrary.VB6FileMethods.FilePrintLine6(locNumArqLog, locDescOcorrencia)
                    locGerouLOG = True
                    funGravaAutorReu = 1
                    Exit Function
                Else
                    ' Any other failure rolls back, then joins the error path, which returns 2.
                    Call supRollback()
                    GoTo TrataErro
                End If
            End If
            Me.locContadorPessoaProcesso = Me.locContadorPessoaProcesso + 1
        Loop
        funGravaAutorReu = 0
        Exit Function
TrataErro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        ' Set before the handler's Select, so every exit through it that does not Resume returns
        ' 2.
        funGravaAutorReu = 2
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Function
    Public Sub subAtualizaValorTotalCausa()
        ' Builds the UPDATE text in glbSQL only; nothing in this method runs it. Both amounts are
        ' passed through supConverteNumeroFormatoAmericano before being joined into the text.
        glbSQL = "UPDATE Processo SET "
        glbSQL = glbSQL & " vlCausa = " & supConverteNumeroFormatoAmericano(locTotalVlCausa)
        glbSQL = glbSQL & ", vlsucumbenciacalculado = " & supConverteNumeroFormatoAmericano(locVlSucumbenciaCalculado)
        glbSQL = glbSQL & " WHERE "
        glbSQL = glbSQL & " cdProcesso = " & Me.locCdProcesso
    End Sub
    Public Function funValorSucumbenciaCalculado(PVALORCERTIDAO As Double) As Double
        ' Non-numeric area or action text leaves the comparison empty; whenever supCreateRecordset
        ' reports failure, the fee is 0.
        glbSQL = "Select pcSucumbencia from TipoAcao where cdArea = " & If(IsNumeric(Me.mskArea.Text), Me.mskArea.Text, "")
        glbSQL = glbSQL & " AND cdTipoAcao = " & If(IsNumeric(Me.mskTipoAcao.Text), Me.mskTipoAcao.Text, "")
        Dim wRecordset As VBLibrary.DAORecordset = Nothing
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, wRecordset) Then
            VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
            funValorSucumbenciaCalculado = 0
            Exit Function
        End If
        Dim wSucumbencia As Double
        wSucumbencia = 0
        ' A missing row or a Null percentage gives a fee of 0.
        If Not wRecordset.EOF AndAlso Not IsNull(wRecordset("pcSucumbencia")) Then wSucumbencia = VBLibrary.VB6Methods.Round6(((PVALORCERTIDAO * wRecordset("pcSucumbencia").Value) / 100), 2)
        wRecordset.Close()
        funValorSucumbenciaCalculado = wSucumbencia
    End Function
    Public Function ProcuraTipoAcao(PAREA As String, PTIPOACAO As String) As String
        On Error GoTo TrataErro
        Dim wDescricao As String
        wDescricao = ""
        ' Val turns non-numeric text into 0 and keeps leading digits, so "12a" is looked up as 12.
        glbSQL = "SELECT DSTIPOACAO FROM TIPOACAO WHERE CDAREA = " & Val(PAREA) & " AND CDTIPOACAO = " & Val(PTIPOACAO)
        ' The description is read from glbSnapShot only when the call returns vbTrue. With no
        ' matching row the result stays "".
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) = vbTrue Then
            If Not glbSnapShot.EOF Then
                wDescricao = glbSnapShot("dsTipoAcao").Value
            End If
            glbSnapShot.Close()
        End If
        ProcuraTipoAcao = wDescricao
        Exit Function
TrataErro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        If supVerificaErro(Err) = 1 Then Resume
    End Function
    Private Function proxSequenciaProcesso() As Integer
        On Error GoTo TrataErro
        ' Preset so that a Null counter hands out code 1.
        proxSequenciaProcesso = 1
        locSQL = "Select cdProximoProcesso from ParametroSistema "
        ' A return above 0 counts as failure here; Err.Raise sends control to TrataErro.
        If supCreateRecordset(locSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) > 0 Then
            Err.Raise(32000)
        End If

        If Not IsNull(glbSnapShot("cdProximoProcesso")) Then proxSequenciaProcesso = glbSnapShot("cdProximoProcesso").Value

        glbSQL = "UPDATE ParametroSistema SET "
        ' Reserves the returned code by storing the next one, e.g. a stored 57 returns 57 and
        ' leaves 58.
        glbSQL = glbSQL & "cdProximoProcesso = " & glbSnapShot("cdProximoProcesso").Value + 1
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) > 0 Then
            Err.Raise(32000)
        End If
        glbSnapShot.Close()
        Exit Function

TrataErro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Function
    Public Function funGravaOutrasPessoasProcesso() As Short
        On Error GoTo TrataErro
        Dim wRetorno As String = ""
        With Me
            ' Walks every grid entry from 1 to the array's upper bound and reuses the shared
            ' counter as the index.
            For locContadorPessoaProcesso = 1 To UBound(locProcesso_PessoaOutras)
                ' Entries with no person code, such as the blank line added on delete, are skipped
                ' and not inserted.
                If .locProcesso_PessoaOutras(locContadorPessoaProcesso).cdPessoa > 0 Then
                    glbSQL = "INSERT INTO PessoaProcesso ("
                    glbSQL = glbSQL & "cdProcesso, "
                    glbSQL = glbSQL & "cdPessoa, "
                    glbSQL = glbSQL & "inTipoPessoa, "
                    glbSQL = glbSQL & "inPrincipalPessoa, "
                    glbSQL = glbSQL & "inCliente) "
                    glbSQL = glbSQL & "VALUES ("
                    glbSQL = glbSQL & .locCdProcesso
                    glbSQL = glbSQL & ", " & .locProcesso_PessoaOutras(locContadorPessoaProcesso).cdPessoa
                    glbSQL = glbSQL & ", " & .locProcesso_PessoaOutras(locContadorPessoaProcesso).inTipoPessoa
                    ' The grid shows "Sim" for the principal person; any other text is saved as
                    ' "N". The client flag is always Null for these people.
                    If .locProcesso_PessoaOutras(locContadorPessoaProcesso).inPrincipal = "Sim" Then
                        glbSQL = glbSQL & ", " & Chr(34) & "S" & Chr(34)
                    Else
                        glbSQL = glbSQL & ", " & Chr(34) & "N" & Chr(34)
                    End If
                    glbSQL = glbSQL & ", " & "Null" 'INCLIENTE = NULO
                    glbSQL = glbSQL & ")"
                    wRetorno = supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma)
                    If wRetorno > vbFalse Then
                        ' A duplicate (3022) means the person already sits on the process as
                        ' plaintiff or defendant. It is logged, and the function returns 1 with no
                        ' rollback, the same as in funGravaAutorReu.
                        If wRetorno = 3022 Then
                            locDescOcorrencia = VBLibrary.VB6Methods.Format6(locNrCertidaoLOG, "0000000") & "/" & locAnoCertidaoLOG & _
                                        Space(2) & _
                                        "A Pessoa selecionada na grade figura como Autor ou Réu do processo." & _
                                        Space(2) & _
                                        "O processo não foi gerado!"
                            Call VBLibrary.VB6FileMethods.FilePrintLine6(locNumArqLog, locDescOcorrencia)
                            locGerouLOG = True
                            funGravaOutrasPessoasProcesso = 1
                            Exit Function
                        Else
                            Call supRollback()
                            GoTo TrataErro
                        End If
                    End If
                End If
            Next locContadorPessoaProcesso
        End With
        ' Reached only when every non-blank entry was inserted.
        funGravaOutrasPessoasProcesso = 0
        Exit Function
TrataErro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        funGravaOutrasPessoasProcesso = 2
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Function

End Class
