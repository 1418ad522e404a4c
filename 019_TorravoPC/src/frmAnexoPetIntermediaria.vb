' A form for attaching PDF files to one intermediate petition of a process, listing the
' attachments that already exist and removing them. Carrega stores the process and petition codes
' and then shows the form. Limpa_Form fills the document-type combo from SAJ_TipoDocumento and
' rebuilds tabAnexos from DocumentoProcesso. cmdAnexar_Click checks the chosen file and, inside a
' transaction, inserts a row that holds the file content under the next sequence number. The grid
' reads its cells from tabAnexos through trgAnexos_Fetch, and a click on its third column deletes
' that row.
Imports LannoLia
Imports VBLibrary
Imports VisualBasic6_Support

Friend Class frmAnexoPetIntermediaria

    'Variável com os dados locais
    Friend Structure tabAnexo
        ''' <summary>
        ''' One attachment as shown in the grid. cdProcesso and nrSequencia together are the key
        ''' used to delete it, and cdTipoDocumentoSAJ is turned into a type name through the combo's
        ''' ItemData.
        ''' </summary>
        Dim cdProcesso As Integer
        Dim nrSequencia As Integer
        Dim cdTipoDocumentoSAJ As Integer
        Dim nmArquivo As String
    End Structure
    ''' <summary>
    ''' Entries start at index 1 so that grid row N reads tabAnexos(N). Slot 0 stays empty after
    ''' each ReDim in AtualizaAnexos.
    ''' </summary>
    Dim tabAnexos() As tabAnexo

    'Variaveis locais
    Dim locCdProcesso As Integer
    ''' <summary>
    ''' Set only inside cmdAnexar_Click, where it becomes the highest existing sequence plus one.
    ''' </summary>
    Dim locNrSequencia As Integer
    ''' <summary>
    ''' Together with locCdProcesso, filters the attachment list and is stamped on each new row.
    ''' Both come from Carrega.
    ''' </summary>
    Dim locCdPetIntermediariaSAJ As Integer

    Private Sub cmdAnexar_Click() Handles cmdAnexar.Click

        Dim lSnapShot As DAORecordset

        On Error GoTo TrataErro

        ' The checks below all run before supBeginTrans, so leaving early through Exit Sub opens
        ' no transaction.
        If msknmArquivo.Text = vbNullString Then
            Call supSMsgBox("Arquivo deve ser informado.", vbExclamation)
            Call supVoltaCampo(msknmArquivo)
            Exit Sub
        End If

        'Encontra arquivo do dialog
        If VB6Methods.Dir6(msknmArquivo.Text, FileAttribute.Normal) = vbNullString Then
            Call supSMsgBox("O caminho não está disponível.", vbExclamation)
            Call supVoltaCampo(msknmArquivo)
            Exit Sub
        End If

        ' The last four characters are lowercased, so "laudo.PDF" passes and "laudo.pdfx" does
        ' not.
        If LCase(Strings.Right(msknmArquivo.Text, 4)) <> ".pdf" Then
            Call supSMsgBox("Não é permitido anexar arquivos com esta extensão!", vbExclamation)
            Call supVoltaCampo(msknmArquivo)
            Exit Sub
        End If

        ' ListIndex stays at -1 until the user chooses an entry.
        If cbotpDocumento.ListIndex = -1 Then
            Call supSMsgBox("Tipo de Documento não informado", vbExclamation)
            Call supVoltaCampo(cbotpDocumento)
            Exit Sub
        End If

        ' The transaction covers both reading the highest sequence and inserting the row, and
        ' TrataErro rolls it back on any failure.
        Call supBeginTrans()

        locNrSequencia = 1

        ' COALESCE makes the query return a row even when the process has no documents. The
        ' highest sequence counts every document type of the process, not only type 4. With 0
        ' documents the new row gets 1; with a highest sequence of 3 it gets 4.
        glbSQL = "SELECT COALESCE(MAX(nrSequencia), 0) nrSequencia FROM DocumentoProcesso WHERE cdProcesso = " & locCdProcesso
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then

            If Not glbSnapShot.EOF Then locNrSequencia = glbSnapShot!nrSequencia.Value + 1

            ' This query is opened as a dynaset only so that AddNew has a writable recordset on
            ' DocumentoProcesso. The rows it selects are not read.
            glbSQL = "SELECT * FROM DocumentoProcesso"
            glbSQL = glbSQL & " WHERE cdProcesso = " & locCdProcesso
            glbSQL = glbSQL & " AND cdTipoDocumento = 4"

            If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_DYNASET, glbPlataforma, lSnapShot) Then

                lSnapShot.AddNew()

                lSnapShot!cdProcesso.Value = locCdProcesso
                lSnapShot!nrSequencia.Value = locNrSequencia
                ' Keeps only the name after the last backslash (or slash, as paths are written on
                ' Linux). For "C:\a\b.pdf", length 10 minus position 5 leaves "b.pdf". Without a
                ' separator InStrRev gives 0 and the whole text is kept.
                lSnapShot!dsDocumento.Value = Strings.Right(msknmArquivo.Text, VB6Methods.Len6(msknmArquivo.Text) - InStrRev(Replace(msknmArquivo.Text, "/", "\"), "\"))
                lSnapShot!cdPetIntermediariaSAJ.Value = locCdPetIntermediariaSAJ
                lSnapShot!cdTipoDocumento.Value = 4
                ' ItemData holds the SAJ type code that AtualizaTipoDocumento stored at the same
                ' position as the chosen name.
                lSnapShot!cdTipoDocumentoSAJ.Value = cbotpDocumento.ItemData(cbotpDocumento.ListIndex)
                lSnapShot!dtGravadoc.Value = Now()

                'Grava arquivo no BD
                If supGravaArquivoBanco(msknmArquivo.Text, lSnapShot!sbdocumento) = False Then GoTo TrataErro

                lSnapShot.Update(1, False) ' Grava
                lSnapShot.Close()

                Call supCommitTrans()
                Call supLimpaForm(Me)

            End If
        End If
        Exit Sub

TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Call supRollback()
        ' A result of 1 retries the statement that failed, and 2 calls supLimpaForm. Any other
        ' result just leaves the sub.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub

    Private Sub Form_Load()

        On Error GoTo TrataErro

        Call subPoeHelpContexIdObjetos(Me)

        ' Atribui Permissões
        Call supAtribuiPermissaoBotoes(Me)

        Call supCentralizaForm(Me)
        ' True skips SetFocus, which is not wanted while the form is still loading.
        Call Limpa_Form(True)

        Exit Sub

TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub

    ''' <summary>
    ''' The type combo is reloaded before the grid because trgAnexos_Fetch turns type codes into
    ''' names by searching that combo.
    ''' </summary>
    Private Sub Limpa_Form(Optional ByVal PrimeiraVez As Boolean = False)

        On Error GoTo TrataErro

        msknmArquivo.Clear()
        Call AtualizaTipoDocumento()
        Call AtualizaAnexos()

        If Not PrimeiraVez Then msknmArquivo.SetFocus()

        Exit Sub

TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub
    Private Sub AtualizaTipoDocumento()

        On Error GoTo TrataErro
        glbSQL = "SELECT cdTipoDocumentoSAJ, nmTipoDocumentoSAJ FROM SAJ_TipoDocumento"

        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then
            ' When no types are registered, only a message is shown and the combo keeps whatever
            ' it held before.
            If glbSnapShot.EOF Then
                supSMsgBox("Nenhum Tipo de Documento cadastrado." & vbNewLine &
                           "Para prosseguir com o cadastro de anexos devem ser carregados os " &
                           "Tipos de Documento do sistema SAJ.", vbInformation)
                Exit Sub

            Else
                cbotpDocumento.Clear()
                Do While Not glbSnapShot.EOF
                    ' Adding each name at the end and then setting ItemData at ListCount - 1 pairs
                    ' every name with its code by position.
                    cbotpDocumento.AddItem(glbSnapShot!nmTipoDocumentoSAJ.Value, -1)
                    cbotpDocumento.ItemData(cbotpDocumento.ListCount - 1) = glbSnapShot!cdTipoDocumentoSAJ.Value
                    glbSnapShot.MoveNext()
                Loop
            End If
        End If
        Exit Sub

TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub

    ''' <summary>
    ''' The PDFs already attached to this petition (cdTipoDocumento 4, as cmdAnexar_Click writes them),
    ''' one grid row each: tabAnexos(Row) holds row Row for trgAnexos_Fetch and trgAnexos_ClickOnPoint.
    ''' </summary>
    Private Sub AtualizaAnexos()

        Dim locAnexos As DAORecordset = Nothing
        Dim locContador As Integer = 0

        ' ReDim without Preserve throws away the previous list before it is reloaded.
        ReDim tabAnexos(0)

        glbSQL = "SELECT cdProcesso, nrSequencia, cdTipoDocumentoSAJ, dsDocumento FROM DocumentoProcesso"
        glbSQL = glbSQL & " WHERE cdProcesso = " & locCdProcesso
        glbSQL = glbSQL & "   AND cdPetIntermediariaSAJ = " & locCdPetIntermediariaSAJ
        glbSQL = glbSQL & "   AND cdTipoDocumento = 4"
        glbSQL = glbSQL & " ORDER BY nrSequencia"

        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, locAnexos) Then
            Do While Not locAnexos.EOF
                locContador += 1
                ReDim Preserve tabAnexos(locContador)
                tabAnexos(locContador).cdProcesso = locAnexos!cdProcesso.Value
                tabAnexos(locContador).nrSequencia = locAnexos!nrSequencia.Value
                ' A null type code leaves the field at 0.
                If Not IsNull(locAnexos!cdTipoDocumentoSAJ) Then tabAnexos(locContador).cdTipoDocumentoSAJ = locAnexos!cdTipoDocumentoSAJ.Value
                tabAnexos(locContador).nmArquivo = locAnexos!dsDocumento.Value
                locAnexos.MoveNext()
            Loop
            locAnexos.Close()
        End If

        ' The grid row count equals the number of entries from index 1, which matches how
        ' tabAnexos is indexed.
        trgAnexos.Rows = locContador
        trgAnexos.Refresh(0)

    End Sub

    Private Sub msknmArquivo_ClickButton() Handles msknmArquivo.ButtonClick

        On Error GoTo TrataErro

        VB6Methods.DoEvents6()

        'traz arquivo em disco a ser anexado
        If Seleciona_Arquivo(2048, "PDF", "*.pdf", "Selecione um anexo", 1, "Arquivo PDF (*.pdf)|*.pdf", 1) Then
            msknmArquivo.Text = cmd.FileName
        Else
            msknmArquivo.Text = ""
        End If
        Exit Sub

TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa

        On Error GoTo TrataErro

        Call Limpa_Form()
        Exit Sub

TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub

    ''' <summary>
    ''' The return value starts at -1 (nonzero, treated as success) and is set to False (0) when the
    ''' dialog is cancelled, returns no name, or names a missing file. When a file is too large, the
    ''' dialog reopens until the user picks another file or cancels.
    ''' </summary>
    Private Function Seleciona_Arquivo(ByVal pFlags As Integer,
                                       ByVal pDefaultExt As String,
                                       ByVal pFilename As String,
                                       ByVal pDialogTitle As String,
                                       ByVal pFilterIndex As Short,
                                       ByVal pFilter As String,
                                       ByVal pAction As Short) As Short

        Dim integracaoTJE As Boolean

        Seleciona_Arquivo = -1

SelectArquivo:
        On Error Resume Next
        ' With CancelError set, pressing Cancel raises an error. On Error Resume Next catches it,
        ' and the Err.Number check below turns it into a 0 result.
        cmd.CancelError = True

        ' define as opções para seleção do diálogo
        cmd.Flags = pFlags
        cmd.DefaultExt = pDefaultExt
        cmd.FileName = pFilename
        cmd.DialogTitle = pDialogTitle
        cmd.FilterIndex = pFilterIndex
        cmd.Filter = pFilter
        cmd.Action = pAction

        If Err.Number Then
            Seleciona_Arquivo = False
            Exit Function
        End If

        If cmd.FileName = vbNullString Then
            Seleciona_Arquivo = False
            Exit Function
        End If

        ' The check only looks for the extension text anywhere in the name, ignoring case. A
        ' mismatch shows a message but does not change the result.
        If InStr(1, cmd.FileName, pDefaultExt, vbTextCompare) <= 0 Then
            supSMsgBox("Extensão do arquivo difere de ." & pDefaultExt, vbInformation)
        Else
            With New ParametroSAJBLL
                If .funPossuiIntegracaoTJE(integracaoTJE) Then
                    ' This size check runs only when funPossuiIntegracaoTJE returns true. On
                    ' failure, GoTo SelectArquivo shows the dialog again with the same settings.
                    If Not .funAnexoDeTamanhoPermitido(VB6FileMethods.FileLen6(cmd.FileName)) Then
                        supSMsgBox(String.Format("Arquivo maior que tamanho máximo permitido por anexo ( {0}Mb ).",
                                                 .inTamanhoAnexo), vbInformation)
                        GoTo SelectArquivo
                    End If
                End If
            End With

            If integracaoTJE Then
                supSMsgBox("Ocorreu um problema ao verificar a parametrização de integração.",
                           vbCritical)
            End If
        End If

        ' testa ultimo erro 
        On Error Resume Next

        ' Action 2 is the save dialog, where the file may not exist yet. For any other action, a
        ' path with no file on disk gives 0.
        If pAction <> 2 Then
            If VB6Methods.Dir6(cmd.FileName, FileAttribute.Normal) = vbNullString Then Seleciona_Arquivo = False
        End If

    End Function

    Private Sub trgAnexos_ClickOnPoint(ByVal Row As Integer,
                                       ByVal col As Short,
                                       ByVal Botao As Short,
                                       ByRef Cancel As Boolean) Handles trgAnexos.ClickOnPoint

        On Error GoTo TrataErro

        ' Column 3 is the remove column; trgAnexos_Fetch fills it with 1. The two-part key taken
        ' from tabAnexos(Row) identifies exactly one DocumentoProcesso row.
        If col = 3 Then
            If supFMsgBox("Deseja remover o anexo " & tabAnexos(Row).nmArquivo & "?", vbQuestion + vbYesNo, 0) = vbYes Then
                glbSQL = "DELETE FROM DocumentoProcesso"
                glbSQL = glbSQL & " WHERE cdProcesso = " & tabAnexos(Row).cdProcesso
                glbSQL = glbSQL & "   AND nrSequencia =" & tabAnexos(Row).nrSequencia

                If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                    Call supLimpaForm(Me)
                End If
            End If
        End If
        Exit Sub

TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub

    ''' <summary>
    ''' Value is filled per cell from tabAnexos: column 1 holds the type name, column 2 the file
    ''' name and column 3 the constant 1.
    ''' </summary>
    Private Sub trgAnexos_Fetch(ByRef Row As Integer,
                                ByRef col As Short,
                                ByRef Value As String) Handles trgAnexos.Fetch

        On Error GoTo TrataErro

        Select Case col
            Case 2
                Value = tabAnexos(Row).nmArquivo
            Case 3
                Value = 1
            Case 1
                Dim Contador As Integer
                ' This is a linear search of the combo's ItemData for the row's type code, and the
                ' name at the matching position is then shown. After 9999 steps the sub leaves and
                ' Value is left unchanged.
                Do While tabAnexos(Row).cdTipoDocumentoSAJ <> cbotpDocumento.ItemData(Contador)
                    Contador = Contador + 1
                    If Contador > 9999 Then
                        Exit Sub
                    End If
                Loop

                Value = cbotpDocumento.List(Contador)
        End Select
        Exit Sub

TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub

    ''' <summary>
    ''' Both codes are stored before Show because AtualizaAnexos filters by them and they are
    ''' written on every new attachment. The form is shown modeless, so Carrega returns without
    ''' waiting for it to close.
    ''' </summary>
    Public Sub Carrega(ByVal parcdProcesso As Integer, ByVal parcdPeticaoIntermediariaSAJ As Integer)
        On Error GoTo TrataErro

        locCdProcesso = parcdProcesso
        locCdPetIntermediariaSAJ = parcdPeticaoIntermediariaSAJ

        Me.Show(vbModeless, Nothing)
        Exit Sub
TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
        Exit Sub
    End Sub

    ''' <summary>
    ''' Recursive: any Number of 1 or less gives 1, and otherwise the result is Number times
    ''' Factorial(Number - 1). For example, 4 gives 4 * 3 * 2 * 1 = 24. The result is a Double, so
    ''' it can exceed the Integer range.
    ''' </summary>
    Public Function Factorial(ByVal Number As Integer) As Double

        If Number <= 1 Then
            Factorial = 1
        Else
            Factorial = Number * Factorial(Number - 1)
        End If

    End Function

End Class
