' Maintains the street records (Logradouro) of a municipality, together with their numbered
' segments (PosicaoLogradouro). Each segment carries a bairro, a CEP and a street-type code, and
' segments are edited in an unbound grid. The user first enters a municipality code, which is
' validated and then locked on leave. Entering the street code proposes the next free number, and
' leaving it either loads the stored street and its segments into locPosicaoLogradouro or starts
' with one blank row. The grid reads cells from that array through Fetch and writes accepted edits
' back through CellValidate, while row insert and delete resize it. Saving writes the street,
' removes stored segments that are missing from the array and inserts or updates the rest in one
' transaction; deleting removes the segments and then the street, with handlers sharing the global
' glbSQL string and the form-level recordset snpLogradouro.
Imports VB = Microsoft.VisualBasic

Imports VBLibrary
Imports VisualBasic6_Support
Imports LannoLia
Imports LannoLia.Enumeracoes
Imports LannoLia.modTALMERIA
Imports LannoLia.modSUSQL

''' <summary>
''' Key fields are filled in order, municipality first and street second; both are disabled once
''' accepted and re-enabled by Limpa_Form, so save and delete act on the key shown in those fields.
''' </summary>
Friend Class frmLogradouro
    Inherits PrilaLio.SUForm
    ''' <summary>
    ''' Form-level recordset reused by Grava and by the street-code Enter and Leave handlers; Exclui
    ''' declares a local of the same name, which hides this one inside that method.
    ''' </summary>
    Dim snpLogradouro As DAORecordset
    Dim snpPosicaoLogradouro As DAORecordset

    ''' <summary>
    ''' Set True when mskcdLogradouro_Leave finds the street already stored, and False by
    ''' Limpa_Form; Grava checks it for 0 to decide whether a key collision should move the entry to
    ''' a new code.
    ''' </summary>
    Dim locAlterou As Short
    Dim locPrimeiraVez As Short
    ''' <summary>
    ''' Backing array for the segment grid: element 0 is never used, elements 1 to UBound match grid
    ''' rows 1 to Rows, and ReDim to 0 means no rows. Each routine here that resizes it also sets
    ''' trgPosicaoLogradouro.Rows to the new upper bound, keeping the grid's row count equal to it.
    ''' </summary>
    Dim locPosicaoLogradouro() As typLogradouro
    ''' <summary>
    ''' Operation code placed at the start of the text passed to supLogAtualizacao: 0 for an insert
    ''' and -1 for an update in Grava, and 2 for a delete in Exclui.
    ''' </summary>
    Dim locInAlteracao As Short

    ''' <summary>
    ''' Deletes the street on screen. Permission, confirmation and authorization come first; then a
    ''' transaction re-reads the row, logs the operation, removes the segments and then the street,
    ''' and commits. Each failing step rolls back and leaves through Fim_Limpa, which clears the
    ''' form.
    ''' </summary>
    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
        Dim vSQLAntigo As String
        Dim vSQLEx As String
        ' Local recordset, so this existence check leaves the form-level snpLogradouro untouched.
        Dim snpLogradouro As DAORecordset

        On Error GoTo Trata_Erro

        vSQLAntigo = ""
        vSQLEx = ""

        'Verifica se usuario pode excluir
        If Not supPermiteExclusao(Me, False, True) Then
            Exit Sub
        End If

        If Not supConfirmaExclusao() Then
            Exit Sub
        End If

        'Apresenta Ampulheta
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        'Verifica Autorizacao
        If Not supVerificaAutorizacao(sbbButtonBar.Menu,
                                             sbbButtonBar.ActiveButton.Name) Then
            ' No transaction has begun yet, so only the pointer has to be restored before leaving.
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Sub
        End If

        'Inicia Transacao
        Call supBeginTrans()


        'Sql para verificar se registro ainda existe
        glbSQL = "SELECT * FROM Logradouro WHERE Logradouro.cdMunicipio = " & mskcdMunicipio.Text
        glbSQL = glbSQL & " AND Logradouro.cdLogradouro = " & mskcdLogradouro.Text

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                             TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpLogradouro) Then

            Call supRollback()
            GoTo Fim_Limpa

        End If


        'Foi excluido por outro usuario
        If snpLogradouro.EOF Then
            Call supSMsgBox("Registro foi excluído por outro usuário!", vbInformation)
            snpLogradouro.Close

            'Cancela transacao
            Call supRollback()

            'Limpa Form
            Call supLimpaForm(Me)
            Exit Sub
        End If

        'Marca como alteracao
        locInAlteracao = 2

        ' glbSQL is saved here and restored after the log call, so the existence query is the one
        ' re-run next, whatever the log routine leaves in the global.
        vSQLAntigo = glbSQL
        ' For municipality 12 and street 34 the log text reads "2 LOGRADOURO-cdMunicipio:12,
        ' cdlogradouro:34".
        vSQLEx = CStr(locInAlteracao) & " LOGRADOURO-cdMunicipio:" & mskcdMunicipio.Text
        vSQLEx = vSQLEx & ", cdlogradouro:" & mskcdLogradouro.Text

        If Not supLogAtualizacao(mdiPrincipal.mnuArqTabLocLogradouro, vSQLEx) Then
            'Cancela transacao
            Call supRollback()
            GoTo Fim_Limpa
        End If

        glbSQL = vSQLAntigo
        ' Unlike the other calls, this result is compared numerically: any value above 0 rolls
        ' back and abandons the delete.
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                              TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) > 0 Then

            'Cancela transacao
            Call supRollback()
            GoTo Fim_Limpa

        End If


        'Comando SQL para excluir a Posição do Logradouro
        glbSQL = "Delete FROM PosicaoLogradouro WHERE PosicaoLogradouro.cdMunicipio = " & mskcdMunicipio.Text
        ' Segment rows go first and the street row second, both inside the same transaction, so a
        ' failure on the street delete also rolls the segment delete back.
        glbSQL = glbSQL & " AND PosicaoLogradouro.cdLogradouro = " & mskcdLogradouro.Text

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                              TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then

            Call supRollback()
            GoTo Fim_Limpa

        End If

        'Comando SQL para excluir o Logradouro
        glbSQL = "Delete FROM Logradouro WHERE Logradouro.cdMunicipio = " & mskcdMunicipio.Text
        glbSQL = glbSQL & " AND Logradouro.cdLogradouro = " & mskcdLogradouro.Text

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                              TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then

            Call supRollback()
            GoTo Fim_Limpa

        End If

        ' Reached only when both deletes succeeded; the form is then cleared for the next entry.
        Call supCommitTrans()

        'Limpa Form
        Call supLimpaForm(Me)

        'Desativa Ampulheta
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub

' Shared exit after a rollback. Every jump to this label comes after supRollback has already run,
' so the label itself never touches the transaction.
Fim_Limpa:
        Call supLimpaForm(Me)

        'Desativa Ampulheta
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub

' supVerificaErro decides the outcome: 1 resumes at the failing statement, 2 clears the form, and
' any other value falls through to End Sub. Most handlers in this form end with the same pattern.
Trata_Erro:
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Validates the grid, then in one transaction writes the street (insert or update), deletes
    ''' stored segments no longer in the array and inserts or updates each remaining one. The key
    ''' may be renumbered before anything is written, and every later statement reads the key back
    ''' from mskcdLogradouro.Text, so that step must stay first.
    ''' </summary>
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        '****************************************************************
        ' Rotina: sbbButtonBar_Grava                                    *
        ' Tipo: Background                                              *
        ' Finalidade: Grava dados nas tabelas Logradouro e Posição      *
        '****************************************************************

        Dim vSQLAntigo As String
        Dim vSQLEx As String
        Dim snpVerifica As DAORecordset
        Dim snpPosicaoLogradouro As DAORecordset
        Dim vMensagem As String
        Dim vPosicao As Short
        Dim vPosicao1 As Short
        Dim X As Short


        vMensagem = ""

        'Verifica se usuario pode gravar
        If Not supPermiteGravacao(Me, False, True) Then
            Exit Sub
        End If

        On Error GoTo Trata_Erro

        'Verifica Dados
        If (trgPosicaoLogradouro.Rows = 1) And (Trim(CStr(locPosicaoLogradouro(1).cdBairro)) = 0.0#) Then
            ' Reached when the grid holds a single row whose bairro is still 0, such as the blank
            ' row added when a new street is loaded; that counts as no segment at all and the save
            ' stops here.
            Call supSMsgBox("M0030 - Falta informar ao menos uma Posição de Logradouro!", 48)
            Call supVoltaCampo(trgPosicaoLogradouro)
            Exit Sub
        End If

        'Valida Grid Posicao Logradouro
        For vPosicao = 1 To VB6ArrayMethods.UBound6(locPosicaoLogradouro, 1)

            ' Every row must carry a bairro and a street type; the first row missing either one
            ' stops the save before any transaction starts.
            If locPosicaoLogradouro(vPosicao).cdBairro = 0 Then
                Call supSMsgBox("Bairro não Informado!", vbExclamation + vbOKOnly)
                Call supVoltaCampo(trgPosicaoLogradouro)
                Exit Sub
            End If

            If locPosicaoLogradouro(vPosicao).CdTipoLogradouro = 0 Then
                Call supSMsgBox("Tipo de Logradouro não Informado!", vbExclamation + vbOKOnly)
                Call supVoltaCampo(trgPosicaoLogradouro)
                Exit Sub
            End If

        Next vPosicao

        vMensagem = ""

        'Verifica Autorizacao
        If Not supVerificaAutorizacao(sbbButtonBar.Menu,
                                             sbbButtonBar.ActiveButton.Name) Then
            ' Still outside the transaction, so a plain exit is enough here.
            Exit Sub
        End If

        'Inicia Transacao
        Call supBeginTrans()

        ' Called right after the transaction starts; a False result rolls back and abandons the
        ' save.
        If Not funBloqueiaQualquerBanco(Nothing, "Logradouro") Then
            'Cancela transacao
            Call supRollback()
            GoTo Fim_Limpa
        End If

        'Apresenta Ampulheta
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        ' Applies only to an entry not loaded as existing. If the typed key is already stored, the
        ' code moves to the highest cdLogradouro in the whole table plus one; this query has no
        ' municipality filter, unlike mskcdLogradouro_Enter. Example: key 12/5 exists and the
        ' largest code anywhere is 57, so the field becomes 58 and vMensagem reads "Novo código do
        ' logradouro: 58".
        If (locAlterou = 0) Then

            glbSQL = "Select * from Logradouro where cdMunicipio = " & mskcdMunicipio.Text
            glbSQL = glbSQL & " AND cdLogradouro = " & mskcdLogradouro.Text

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                              TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpVerifica) Then

                'Cancela transacao
                Call supRollback()
                GoTo Fim_Limpa

            End If

            If Not snpVerifica.EOF Then
                glbSQL = "Select cdLogradouro from Logradouro order by cdLogradouro"

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                      TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpLogradouro) Then

                    'Cancela transacao
                    snpVerifica.Close
                    Call supRollback()
                    GoTo Fim_Limpa

                End If

                If Not snpLogradouro.EOF Then

                    ' Rows are sorted ascending, so the last one holds the highest code.
                    snpLogradouro.MoveLast(0)

                    If snpLogradouro("CdLogradouro").Value + 1 <> Val(mskcdLogradouro.Text) Then
                        mskcdLogradouro.Text = snpLogradouro("CdLogradouro").Value + 1
                        vMensagem = "Novo código do logradouro: " & mskcdLogradouro.Text
                    End If
                End If

                snpLogradouro.Close
            End If

            snpVerifica.Close
        End If

        'Sql pra ver se registro existe
        glbSQL = "Select * from Logradouro where cdMunicipio = " & mskcdMunicipio.Text
        ' The key is read again after the possible renumbering; whether it exists now chooses
        ' between the insert and update branches below.
        glbSQL = glbSQL & " AND cdLogradouro=" & mskcdLogradouro.Text

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                              TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpLogradouro) Then

            'Cancela transacao
            Call supRollback()
            GoTo Fim_Limpa

        End If

        ' No row for the key: insert branch, logged with code 0.
        If snpLogradouro.EOF Then

            'Marca como alteracao
            locInAlteracao = 0

            vSQLAntigo = glbSQL
            vSQLEx = CStr(locInAlteracao) & " LOGRADOURO-cdMunicipio:" & mskcdMunicipio.Text
            vSQLEx = vSQLEx & ", cdlogradouro:" & mskcdLogradouro.Text

            If Not supLogAtualizacao(mdiPrincipal.mnuArqTabLocLogradouro, vSQLEx) Then
                'Cancela transacao
                Call supRollback()
                ' This failure goes to the error handler instead of Fim_Limpa, so supVerificaErro
                ' decides what follows the rollback.
                GoTo Trata_Erro
            End If

            glbSQL = vSQLAntigo
            ' Same saved-query re-run as in Exclui; a positive result rolls back.
            If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                  TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) > 0 Then

                'Cancela transacao
                Call supRollback()
                GoTo Trata_Erro

            End If

            'Comando SQL para adicionar um Novo Logradouro
            glbSQL = "INSERT INTO Logradouro ("

            ''inicio
            glbSQL = glbSQL & "cdMunicipio, "
            glbSQL = glbSQL & "cdLogradouro, "
            glbSQL = glbSQL & "nmLogradouro, "
            glbSQL = glbSQL & "naLogradouro) "
            glbSQL = glbSQL & "VALUES ("
            ' The two key values are written as typed into the masked fields.
            glbSQL = glbSQL & mskcdMunicipio.Text
            glbSQL = glbSQL & ", " & mskcdLogradouro.Text
            ' The name and short name pass through supDuplicaAspas and are enclosed in Chr(34)
            ' double quotes.
            glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(msknmLogradouro.Text) & Chr(34)
            glbSQL = glbSQL & ", " & Chr(34) & supDuplicaAspas(msknaLogradouro.Text) & Chr(34)
            glbSQL = glbSQL & ")"
            ''fim


            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                              TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then

                'Cancela transacao
                snpLogradouro.Close
                Call supRollback()
                GoTo Fim_Limpa

            End If
        Else
            'Altera os dados  do Logradouro

            'Marca como alteracao
            locInAlteracao = -1

            vSQLAntigo = glbSQL
            ' In this branch the log text starts with -1, e.g. "-1 LOGRADOURO-cdMunicipio:12,
            ' cdlogradouro:34".
            vSQLEx = CStr(locInAlteracao) & " LOGRADOURO-cdMunicipio:" & mskcdMunicipio.Text
            vSQLEx = vSQLEx & ", cdlogradouro:" & mskcdLogradouro.Text

            If Not supLogAtualizacao(mdiPrincipal.mnuArqTabLocLogradouro, vSQLEx) Then
                'Cancela transacao
                Call supRollback()
                GoTo Trata_Erro
            End If

            glbSQL = vSQLAntigo
            If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                  TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) > 0 Then

                'Cancela transacao
                Call supRollback()
                GoTo Trata_Erro

            End If

            'Altera os dados  do Logradouro
            ''inicio
            glbSQL = "UPDATE Logradouro SET "
            ' Only the two name columns change; the WHERE clause uses the key fields, which are
            ' locked once the record is loaded.
            glbSQL = glbSQL & "nmLogradouro = " & Chr(34) & supDuplicaAspas(msknmLogradouro.Text) & Chr(34)
            glbSQL = glbSQL & ", naLogradouro = " & Chr(34) & supDuplicaAspas(msknaLogradouro.Text) & Chr(34)
            glbSQL = glbSQL & " WHERE cdMunicipio = " & mskcdMunicipio.Text
            glbSQL = glbSQL & " AND cdLogradouro = " & mskcdLogradouro.Text
            ''fim

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                  TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then

                'Cancela transacao
                snpLogradouro.Close
                Call supRollback()
                GoTo Fim_Limpa

            End If
        End If

        'COMANDO SQL PARA EXCLUIR ITEM DA Posição do Logradouro
        glbSQL = "Delete FROM PosicaoLogradouro WHERE PosicaoLogradouro.cdMunicipio = " & mskcdMunicipio.Text
        ' Removes the stored segments of this street whose number is no longer in the array,
        ' adding one <> condition per row. Example: rows numbered 1 and 3 give "... AND
        ' (PosicaoLogradouro.nrSegmento <> 1) AND (PosicaoLogradouro.nrSegmento <> 3)", so a
        ' stored segment 2 is deleted and segments 1 and 3 are kept for the updates below.
        glbSQL = glbSQL & " and PosicaoLogradouro.cdlogradouro = " & mskcdLogradouro.Text

        'Monta a consulta para excluir os segmentos que não estão mais na grade
        For vPosicao = 1 To VB6ArrayMethods.UBound6(locPosicaoLogradouro, 1)
            glbSQL = glbSQL & " AND (PosicaoLogradouro.nrSegmento <> " & CStr(locPosicaoLogradouro(vPosicao).nrSegmento) & ")"
        Next vPosicao

        ' This call passes 128 instead of 0 and keeps the numeric result in X. A result of 3200 is
        ' reported with the message that the segments are in use, and the whole save is rolled
        ' back.
        X = supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC,
                              TipoRecordset.RECORDSET_EXECUTE, glbPlataforma)

        'Verifica se foi possível excluir
        If X = 3200 Then
            Call supSMsgBox("Não foi possivel excluir itens da posição do logradouro, pois os mesmos estão em uso!", vbExclamation)
            Call supRollback()
            GoTo Fim_Limpa
        End If

        Err.Number = X

        ' Writes the rows in array order. Each segment is looked up by municipality, street and
        ' number, then updated when found or inserted otherwise. A row with bairro 0 ends the
        ' loop, although the validation above already refuses such rows.
        For vPosicao = 1 To VB6ArrayMethods.UBound6(locPosicaoLogradouro, 1)

            If locPosicaoLogradouro(vPosicao).cdBairro = 0 Then
                Exit For
            End If

            'Inclui item na Grade Posição do Logradouro
            'Inicio

            glbSQL = "Select * from PosicaoLogradouro where cdMunicipio = " & mskcdMunicipio.Text
            glbSQL = glbSQL & " AND cdLogradouro = " & mskcdLogradouro.Text
            glbSQL = glbSQL & " AND nrSegmento = " & CStr(locPosicaoLogradouro(vPosicao).nrSegmento)

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                  TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpPosicaoLogradouro) Then

                'Cancela transacao
                Call supRollback()
                GoTo Fim_Limpa

            End If

            ' Existing segment: type, CEP, description and bairro are overwritten, while the
            ' segment number stays in the WHERE clause and never changes.
            If Not snpPosicaoLogradouro.EOF Then

                'Comando Sql para update
                glbSQL = "UPDATE PosicaoLogradouro SET "
                glbSQL = glbSQL & "cdTplogradouro = " & CStr(locPosicaoLogradouro(vPosicao).CdTipoLogradouro)

                ' Without a dash the CEP goes out through Val, so "01310100" is written as
                ' 1310100. A CEP equal to 0, including the text "00000000", is written as Null.
                vPosicao1 = InStr(locPosicaoLogradouro(vPosicao).cdCep, "-")
                If vPosicao1 <> 0 Then
                    glbSQL = glbSQL & ", cdCEP = " & If(locPosicaoLogradouro(vPosicao).cdCep = 0, "Null", VB6Methods.Format6(Mid(locPosicaoLogradouro(vPosicao).cdCep, 1, vPosicao1 - 1), "00000", 0, 0) & VB6Methods.Format6(Mid$(locPosicaoLogradouro(vPosicao).cdCep, 1, VB6Methods.Len6(Trim(locPosicaoLogradouro(vPosicao).cdCep)) - vPosicao1 + 1), "000", 0, 0))
                Else
                    glbSQL = glbSQL & (", cdCEP = " & If(locPosicaoLogradouro(vPosicao).cdCep = 0, "Null", Val(locPosicaoLogradouro(vPosicao).cdCep)))
                End If

                ' An empty description is stored as Null rather than as an empty quoted string.
                glbSQL = glbSQL & ", dsSegmento = " & If(locPosicaoLogradouro(vPosicao).DsSegmento = "", "Null", Chr(34) & supDuplicaAspas(locPosicaoLogradouro(vPosicao).DsSegmento) & Chr(34))
                glbSQL = glbSQL & ", cdbairro = " & CStr(locPosicaoLogradouro(vPosicao).cdBairro)

                glbSQL = glbSQL & " WHERE cdMunicipio = " & mskcdMunicipio.Text
                glbSQL = glbSQL & " AND cdLogradouro = " & mskcdLogradouro.Text
                glbSQL = glbSQL & " AND nrSegmento = " & CStr(locPosicaoLogradouro(vPosicao).nrSegmento)

                'Executa comando
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                      TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then

                    'Cancela transacao
                    snpPosicaoLogradouro.Close
                    Call supRollback()
                    GoTo Fim_Limpa

                End If
            Else

                'Monta Comando Sql
                glbSQL = "INSERT INTO PosicaoLogradouro ("
                ''inicio
                glbSQL = glbSQL & "cdMunicipio, "
                ' Columns are listed as municipality, street, segment, description, type, bairro
                ' and CEP, and the values below follow the same order.
                glbSQL = glbSQL & "cdLogradouro, "
                glbSQL = glbSQL & "nrSegmento, "
                glbSQL = glbSQL & "dsSegmento, "
                glbSQL = glbSQL & "cdTpLogradouro, "
                glbSQL = glbSQL & "cdBairro, "
                glbSQL = glbSQL & "cdCEP) "
                glbSQL = glbSQL & "VALUES ("
                glbSQL = glbSQL & mskcdMunicipio.Text
                glbSQL = glbSQL & ", " & mskcdLogradouro.Text
                glbSQL = glbSQL & ", " & Val(locPosicaoLogradouro(vPosicao).nrSegmento)
                glbSQL = glbSQL & ", " & If(locPosicaoLogradouro(vPosicao).DsSegmento = "", "Null", Chr(34) & supDuplicaAspas(locPosicaoLogradouro(vPosicao).DsSegmento) & Chr(34))
                glbSQL = glbSQL & ", " & Val(locPosicaoLogradouro(vPosicao).CdTipoLogradouro)
                glbSQL = glbSQL & ", " & Val(locPosicaoLogradouro(vPosicao).cdBairro)

                ' The CEP is treated as in the update branch, so a zero CEP becomes Null.
                vPosicao1 = InStr(locPosicaoLogradouro(vPosicao).cdCep, "-")
                If vPosicao1 <> 0 Then
                    glbSQL = glbSQL & ", " & If(locPosicaoLogradouro(vPosicao).cdCep = 0, "Null", VB6Methods.Format6(Mid(locPosicaoLogradouro(vPosicao).cdCep, 1, vPosicao1 - 1), "00000", 0, 0) & VB6Methods.Format6(Mid$(locPosicaoLogradouro(vPosicao).cdCep, 1, VB6Methods.Len6(Trim(locPosicaoLogradouro(vPosicao).cdCep)) - vPosicao1 + 1), "000", 0, 0))
                Else
                    glbSQL = glbSQL & (", " & If(locPosicaoLogradouro(vPosicao).cdCep = 0, "Null", Val(locPosicaoLogradouro(vPosicao).cdCep)))
                End If

                ''fim
                glbSQL = glbSQL & ")"

                'Executa comando
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                      TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then

                    'Cancela transacao
                    snpPosicaoLogradouro.Close
                    Call supRollback()
                    GoTo Fim_Limpa

                End If
            End If
        Next vPosicao

        'Limpa Form
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        ' The commit comes before the renumbering message, so the code shown is the one actually
        ' stored; the form is then cleared.
        Call supCommitTrans()
        If vMensagem <> "" Then Call supSMsgBox(vMensagem, vbInformation)
        Call supLimpaForm(Me)

        Exit Sub

Fim_Limpa:
        Call supLimpaForm(Me)

        'Desativa Ampulheta
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Exit Sub

Trata_Erro:
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Resets the array and grid, disables Grava and Exclui and runs Limpa_Form, which also reopens
    ''' the key fields. Focus returns to the municipality field because every entry starts there.
    ''' </summary>
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        '****************************************************************
        ' Rotina: sbbButtonBar_Limpa                                    *
        ' Tipo: Background                                              *
        ' Finalidade: Chama a rotina que Limpa Form Principal, efetuando*
        '             versificação de alteraçoes nao gravadas           *
        '****************************************************************

        'Tratamento de erro
        On Error GoTo Trata_Erro

        ReDim locPosicaoLogradouro(0)

        trgPosicaoLogradouro.Rows = 0
        trgPosicaoLogradouro.Refresh(0)

        sbbButtonBar.ButtonEnabled("Grava") = False
        sbbButtonBar.ButtonEnabled("Exclui") = False

        Call Limpa_Form()

        Call supVoltaCampo(mskcdMunicipio)
        Exit Sub

Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Deletes the current grid row by shifting each later element down one place and dropping the
    ''' last. Example: with three rows and RowIndex 2, row 3 is copied into slot 2, then the array
    ''' shrinks to upper bound 2 and the grid to 2 rows. Deleting the only row empties the array, so
    ''' IncluiNovaLinha adds a fresh blank row and this routine never leaves the grid empty.
    ''' </summary>
    Private Sub ExcluiLinha()
        '******************************************************
        ' Função: ExcluiLinha                                 *
        ' Tipo: Background                                    *
        ' Finalidade: Exclui uma linha do Grid e redimenciona *
        '            o vetor                                  *
        '******************************************************

        Dim I As Short

        'Verifica se houve erro
        On Error GoTo Trata_Erro

        'Verifica se já há uma linha
        If trgPosicaoLogradouro.RowIndex > 0 Then

            ' The loop runs up to Rows, which equals the upper bound, so the last element is read
            ' but not overwritten before the ReDim drops it.
            For I = trgPosicaoLogradouro.RowIndex + 1 To trgPosicaoLogradouro.Rows
                locPosicaoLogradouro(I - 1).nrSegmento = locPosicaoLogradouro(I).nrSegmento
                locPosicaoLogradouro(I - 1).cdBairro = locPosicaoLogradouro(I).cdBairro
                locPosicaoLogradouro(I - 1).cdCep = locPosicaoLogradouro(I).cdCep
                locPosicaoLogradouro(I - 1).DsSegmento = locPosicaoLogradouro(I).DsSegmento
                locPosicaoLogradouro(I - 1).CdTipoLogradouro = locPosicaoLogradouro(I).CdTipoLogradouro
            Next I

            ReDim Preserve locPosicaoLogradouro(VB6ArrayMethods.UBound6(locPosicaoLogradouro, 1) - 1)

            ' Rows is set to 0 first so IncluiNovaLinha starts from an empty grid; its new row
            ' then gets segment number 1.
            If VB6ArrayMethods.UBound6(locPosicaoLogradouro, 1) = 0 Then
                trgPosicaoLogradouro.Rows = VB6ArrayMethods.UBound6(locPosicaoLogradouro, 1)
                Call IncluiNovaLinha
            Else
                trgPosicaoLogradouro.Rows = VB6ArrayMethods.UBound6(locPosicaoLogradouro, 1)
            End If
        Else

            ' With no current row there is nothing to delete, so focus returns to the short-name
            ' field.
            Call supVoltaCampo(msknaLogradouro)
        End If

        Exit Sub

Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Prepares the form on load: help ids, button permissions, transparent labels, an empty grid,
    ''' a position centred in mdiPrincipal, and cleared fields.
    ''' </summary>
    Private Sub Form_Load()

        'Verifica se houve erro
        On Error GoTo Trata_Erro

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

        Call subPoeHelpContexIdObjetos(Me)

        'Se for Acesso restrito, desabilita botões
        Call supAtribuiPermissaoBotoes(Me)

        'Coloca os Labels com transparentes
        Call supTornaLabelTransparente(Me)

        ReDim locPosicaoLogradouro(0)

        trgPosicaoLogradouro.Rows = 0
        trgPosicaoLogradouro.Refresh(0)

        'Posiciona o formulario na Tela
        Me.Top = (mdiPrincipal.ScaleHeight / 2) - (Me.Height / 2)
        ' Centres the form inside the MDI parent: with ScaleWidth 9000 and Width 3000, Left = 4500
        ' - 1500 = 3000.
        Me.Left = (mdiPrincipal.ScaleWidth / 2) - (Me.Width / 2)

        ' When glbRetornoAR is set, subExibeMensagemImportacaoTabAcessAR runs before the fields
        ' are cleared.
        If glbRetornoAR Then
            Call subExibeMensagemImportacaoTabAcessAR()
        End If

        Call Limpa_Form()

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        locPrimeiraVez = True
        Exit Sub

Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Appends a blank row and gives it the smallest positive segment number not used by any row,
    ''' so numbers freed by deletions are reused. Example: rows numbered 1, 2 and 4 plus the new row
    ''' give upper bound 4; 1 and 2 are found and 3 is not, so the new row gets 3. With only the new
    ''' row present, the number is 1.
    ''' </summary>
    Private Sub IncluiNovaLinha()
        '**************************************************
        '* Função: IncluiNovaLinha                        *
        '* Tipo: Background                               *
        '* Finalidade: Monta uma nova linha no Grid       *
        '*             Posição do Logradouro              *
        '**************************************************

        Dim I As Short
        Dim vCont As Short
        Dim vIndice As Short
        Dim vPosicao As Short

        On Error GoTo Trata_Erro

        'Adiciona uma linha no Grid
        ReDim Preserve locPosicaoLogradouro(VB6ArrayMethods.UBound6(locPosicaoLogradouro, 1) + 1)

        'Gera um campo único para o contex id
        If VB6ArrayMethods.UBound6(locPosicaoLogradouro, 1) > 1 Then

            ' For each candidate I, the inner loop scans every row. A match sets vCont to -1 and
            ' moves on to the next candidate, and the first candidate with no match ends the
            ' search with vIndice = I. The new row's own nrSegmento is still empty, so it never
            ' matches.
            For I = 1 To VB6ArrayMethods.UBound6(locPosicaoLogradouro, 1)

                vCont = 0
                vIndice = I

                For vPosicao = 1 To VB6ArrayMethods.UBound6(locPosicaoLogradouro, 1)

                    If Trim(locPosicaoLogradouro(vPosicao).nrSegmento) = Trim(VB6Methods.Str6(I)) Then
                        vIndice = 0
                        vCont = -1
                        Exit For
                    End If

                Next vPosicao

                If vCont = 0 Then
                    Exit For
                End If

            Next I
        Else
            vIndice = 1
        End If

        'monta chave
        locPosicaoLogradouro(VB6ArrayMethods.UBound6(locPosicaoLogradouro, 1)).nrSegmento = VB6Methods.Str6(vIndice)
        ' The number is stored as text through Str6, and Rows follows the new upper bound so the
        ' grid shows the added row.
        trgPosicaoLogradouro.Rows = VB6ArrayMethods.UBound6(locPosicaoLogradouro, 1)

        Exit Sub

Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Clearing locAlterou here makes the next Grava treat the entry as new, so a key collision
    ''' there leads to renumbering rather than an update.
    ''' </summary>
    Private Sub Limpa_Form()
        '************************************************************************
        ' Função: Limpa_Form                                                    *
        ' Tipo: Background                                                      *
        ' Finalidade: Limpa form, habilitando os campos chave e desativando o   *
        '             botão Grava ativando o botão Novo                         *
        '************************************************************************

        'Verifica se houve erro
        On Error GoTo Trata_Erro

        ReDim locPosicaoLogradouro(0)

        trgPosicaoLogradouro.Rows = 0
        trgPosicaoLogradouro.Refresh(0)

        'Limpa campo Chave
        mskcdMunicipio.Text = ""
        mskcdLogradouro.Text = ""

        'Limpa Campos
        msknmLogradouro.Text = ""
        msknaLogradouro.Text = ""

        'Muda Status dos botões
        sbbButtonBar.ButtonEnabled("Grava") = False
        sbbButtonBar.ButtonEnabled("Exclui") = False

        'Permite alterar os campos chaves
        mskcdLogradouro.Enabled = True
        mskcdMunicipio.Enabled = True

        'Desativa Ampulheta
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        ' Flag para nao mostrar mensagem de atualizacoes
        locAlterou = False

        Exit Sub

Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short)
    End Sub

    ''' <summary>
    ''' Opens the street lookup for the chosen municipality, passing its code in glbItemSelect; any
    ''' non-empty value glbItemSelect holds afterwards becomes the street code. Nothing happens
    ''' until a municipality is filled in.
    ''' </summary>
    Private Sub mskcdLogradouro_ClickButton() Handles mskcdLogradouro.ButtonClick
        '****************************************************************
        ' Rotina: mskcdLogradouro_ClickButton                           *
        ' Tipo: Background                                              *
        ' Finalidade: Chama rotina de consulta de Logradouro            *
        '****************************************************************

        On Error GoTo Trata_Erro

        'Verifica se o Código do Municipio foi informado
        If Not supCampoPreenchido(mskcdMunicipio) Then
            Exit Sub
        End If

        'Chama função de consulta
        glbItemSelect = mskcdMunicipio.Text
        funConsultaTabela("Logradouro")

        Call supVoltaCampo(mskcdLogradouro)

        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskcdLogradouro.Text = glbItemSelect
            ' The TAB moves focus off the field, so mskcdLogradouro_Leave runs and loads the
            ' chosen street.
            SendKeys("{TAB}", False)
        End If

        Exit Sub

Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Proposes the next street code for the chosen municipality when the field is empty or zero:
    ''' the highest existing code plus one, or 1 if the municipality has none. Example: with codes
    ''' 1, 2 and 7 stored, 8 is offered. A municipality without a Description has not passed
    ''' mskcdMunicipio_Leave, so nothing is proposed for it.
    ''' </summary>
    Private Sub mskcdLogradouro_Enter() Handles mskcdLogradouro.Enter
        '********************************************************
        ' Função: mskcdLogradouro_Enter                         *
        ' Tipo: Background                                      *
        ' Finalidade: Verifica se o Municipio é valido          *
        '             Mostra o próximo código de Logradouro     *
        '********************************************************

        On Error GoTo Trata_Erro

        'Verifica se municipio foi informado
        If Val(mskcdMunicipio.Text) = 0 Or mskcdMunicipio.Description = "" Then
            Exit Sub
        End If

        If Val(mskcdLogradouro.Text) <> 0 Then
            Exit Sub
        End If

        glbSQL = "Select cdLogradouro from Logradouro WHERE cdMunicipio = " & mskcdMunicipio.Text
        glbSQL = glbSQL & " order by cdLogradouro"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                              TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpLogradouro) Then
            Exit Sub
        End If

        If snpLogradouro.EOF Then
            mskcdLogradouro.Text = 1
        Else
            snpLogradouro.MoveLast(0)
            mskcdLogradouro.Text = snpLogradouro("CdLogradouro").Value + 1
        End If

        snpLogradouro.Close
        Exit Sub

Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Locks the code, then loads the street if it is stored: name fields, Exclui enabled,
    ''' locAlterou set, and segments copied into the array with one grid row each. A new street, or
    ''' one without segments, starts with one blank row, and Grava is enabled in every path that
    ''' reaches the end.
    ''' </summary>
    Private Sub mskcdLogradouro_Leave() Handles mskcdLogradouro.Leave
        '****************************************************************
        ' Rotina: mskcdLogradouro_Leave                                 *
        ' Tipo: Background                                              *
        ' Finalidade: Exibe um logarduro caso exista no Banco de Dados  *
        '****************************************************************
        Dim snpPosicao As DAORecordset
        Dim vPosicao As Short

        'Tratamento de erro
        On Error GoTo Trata_Erro

        'Verifica se campo foi preenchido por completo
        If Not supValidaCampo(mskcdLogradouro) Then
            Exit Sub
        End If

        'Verifica se campo não foi preenchido
        If Not supCampoPreenchido(mskcdLogradouro) Then
            Exit Sub
        End If

        ' Disabled before the lookup so the key cannot change once a record is shown; Limpa_Form
        ' re-enables it.
        mskcdLogradouro.Enabled = False

        'Pesquisa registro na Tabela Logradouro
        glbSQL = "Select * from Logradouro where cdMunicipio = " & mskcdMunicipio.Text
        glbSQL = glbSQL & " AND cdLogradouro = " & mskcdLogradouro.Text

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                              TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpLogradouro) Then
            Exit Sub
        End If

        If Not snpLogradouro.EOF Then

            'Habilita Botão Exclui
            sbbButtonBar.ButtonEnabled("Exclui") = True

            msknmLogradouro.Text = snpLogradouro("nmLogradouro").Value
            msknaLogradouro.Text = snpLogradouro("naLogradouro").Value

            'Marca como alterado
            locAlterou = True

            'Pesquisa registro na Tabela Posição do Logradouro
            glbSQL = "SELECT * FROM PosicaoLogradouro WHERE PosicaoLogradouro.cdMunicipio = " & mskcdMunicipio.Text
            ' Segments arrive ordered by number, so grid rows appear in segment order.
            glbSQL = glbSQL & " AND PosicaoLogradouro.cdLogradouro = " & mskcdLogradouro.Text & " ORDER BY nrSegmento"

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC,
                                  TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpPosicao) Then
                Exit Sub
            End If

            If Not snpPosicao.EOF Then

                ' A DAO snapshot counts only rows already visited, so MoveLast makes RecordCount
                ' the full total before MoveFirst returns to the start.
                snpPosicao.MoveLast(0)
                snpPosicao.MoveFirst()

                'Redimenciona vetor
                ReDim locPosicaoLogradouro(snpPosicao.RecordCount)

                'Busca item da Grid
                For vPosicao = 1 To snpPosicao.RecordCount

                    ' Row n of the ordered result fills element n, leaving element 0 unused;
                    ' numbers and codes are stored as trimmed text.
                    locPosicaoLogradouro(vPosicao).nrSegmento = Trim(VB6Methods.Str6(snpPosicao("nrSegmento").Value))
                    locPosicaoLogradouro(vPosicao).cdBairro = Trim(VB6Methods.Str6(snpPosicao("cdBairro").Value))
                    ' A Null CEP becomes 0; otherwise it is padded to eight digits, so 1310100 is
                    ' shown as "01310100".
                    locPosicaoLogradouro(vPosicao).cdCep = If(IsNull(snpPosicao("cdCEP")), 0, VB6Methods.Format6(snpPosicao("cdCEP").Value, "00000000", 0, 0))

                    ' A Null description becomes empty text, which Grava writes back as Null.
                    If IsNull(snpPosicao("DsSegmento")) Then
                        locPosicaoLogradouro(vPosicao).DsSegmento = ""
                    Else
                        locPosicaoLogradouro(vPosicao).DsSegmento = Trim(snpPosicao("DsSegmento").Value)
                    End If

                    locPosicaoLogradouro(vPosicao).CdTipoLogradouro = Trim(VB6Methods.Str6(snpPosicao("cdTpLogradouro").Value))

                    'Avança Registro
                    snpPosicao.MoveNext
                Next vPosicao

                ' Rows equals the record count, and Refresh makes the grid fetch the new contents.
                trgPosicaoLogradouro.Rows = VB6ArrayMethods.UBound6(locPosicaoLogradouro, 1)

                trgPosicaoLogradouro.Refresh(0)

            Else

                'Chama rotina que inclui uma nova linha
                Call IncluiNovaLinha
            End If

            snpPosicao.Close
        Else

            'Chama rotina que inclui uma nova linha
            Call IncluiNovaLinha
        End If

        'Desativa Ampulheta
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        snpLogradouro.Close

        'Habilita Botão Grava
        sbbButtonBar.ButtonEnabled("Grava") = True
        mskcdLogradouro.Enabled = False

        Exit Sub

Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    '*************************************************************************
    ' Função: procuraBairro                                                  *
    ' Tipo: off                                                              *
    ' Finalidade: Função de procura a descrição do bairro dado o código     *
    '*************************************************************************
    Private Function procuraBairro(ByVal PBairro As String) As String

        ' Returns the bairro name for a code within the current municipality, or "" when the code
        ' is empty or unknown. Fetch and CellValidate call it, and each call runs one query. If
        ' the query cannot be opened the function exits without assigning a value, and its Nothing
        ' result compares equal to "" in the callers.
        Dim snpBairro As DAORecordset

        On Error GoTo Trata_Erro


        If PBairro <> "" Then
            'Pesquisa registro na Tabela Bairro
            glbSQL = "SELECT nmBairro from Bairro where cdMunicipio = " & mskcdMunicipio.Text
            glbSQL = glbSQL & " AND CdBairro = " & PBairro

            If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC,
                                  TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpBairro) Then
                Exit Function
            End If

            If snpBairro.EOF Then
                procuraBairro = ""
            Else
                procuraBairro = snpBairro("nmBairro").Value
            End If

            snpBairro.Close
        Else
            procuraBairro = ""
        End If

        Exit Function

Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Exit Function
        End Select

    End Function

    '**************************************************************************
    ' Função: procuraTpLogradouro                                             *
    ' Tipo: off                                                               *
    ' Finalidade: Função de procura a descrição do tipo de logradouro dado o *
    '             código do tipo de logradouro                                *
    '**************************************************************************
    Private Function procuraTpLogradouro(ByVal PtpLogradouro As String) As String

        ' Looks up the type's short name by code alone, with no municipality filter, and returns
        ' "" when the code is not found. There is no empty-code guard here, so callers check the
        ' code before calling.
        Dim snpTpLogradouro As DAORecordset

        On Error GoTo Trata_Erro

        'Pesquisa registro na Tabela TipoLogradouro
        glbSQL = "SELECT naTpLogradouro from TipoLogradouro where CdTpLogradouro = " & PtpLogradouro

        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC,
                          TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpTpLogradouro) Then
            Exit Function
        End If

        If snpTpLogradouro.EOF Then
            procuraTpLogradouro = ""
        Else
            procuraTpLogradouro = snpTpLogradouro("naTpLogradouro").Value
        End If

        snpTpLogradouro.Close

        Exit Function

Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
                Exit Function
        End Select
    End Function

    ''' <summary>
    ''' Opens the municipality lookup. A non-empty selection fills the field and the TAB triggers
    ''' its Leave validation, while an empty one clears the whole form.
    ''' </summary>
    Private Sub mskcdMunicipio_ClickButton() Handles mskcdMunicipio.ButtonClick
        '****************************************************************
        ' Rotina: mskcdMunicipio_ClickButton                            *
        ' Tipo: Background                                              *
        ' Finalidade: Chama rotina de consulta de Município             *
        '****************************************************************

        On Error GoTo Trata_Erro

        'Chama função de consulta
        Call funConsultaTabela("Municipio")
        Call supVoltaCampo(mskcdMunicipio)

        If Not String.IsNullOrEmpty(glbItemSelect) Then
            mskcdMunicipio.Text = glbItemSelect
            SendKeys("{TAB}", False)
        Else
            Call supLimpaForm(Me)
        End If

        Exit Sub

Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Accepts the municipality only when ProcuraMunicipio returns a description. That Description
    ''' is what mskcdLogradouro_Enter later checks, and disabling the field keeps the street codes
    ''' tied to this municipality.
    ''' </summary>
    Private Sub mskcdMunicipio_Leave() Handles mskcdMunicipio.Leave
        '********************************************************
        ' Função: mskcdMunicipio_Leave                          *
        ' Tipo: Background                                      *
        ' Finalidade: Verifica se o Municipio é valido          *
        '********************************************************

        On Error GoTo Trata_Erro

        If Not supValidaCampo(mskcdMunicipio) Then
            Exit Sub
        End If

        If Not supCampoPreenchido(mskcdMunicipio) Then
            Exit Sub
        End If

        'Procura municipio no Banco de Dados

        mskcdMunicipio.Description = ProcuraMunicipio(mskcdMunicipio.Text)

        ' Unknown code: a message is shown, focus returns and the field stays enabled for another
        ' try.
        If mskcdMunicipio.Description = "" Then
            Call supSMsgBox("Município não cadastrado!", vbExclamation + vbOKOnly)
            Call supVoltaCampo(mskcdMunicipio)
            Exit Sub
        End If

        mskcdMunicipio.Enabled = False

        Exit Sub

Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    ''' <summary>
    ''' Runs the lookup for the current grid column: column 3 opens Bairro with the municipality
    ''' code passed in glbItemSelect, and column 6 opens TipoLogradouro. A non-empty result is
    ''' written into the current cell and a TAB is sent.
    ''' </summary>
    Private Sub trgPosicaoLogradouro_ClickButton() Handles trgPosicaoLogradouro.ButtonClick
        '****************************************************************
        ' Rotina: trgPosicaoLogradouro_ClickButton                      *
        ' Tipo: Background                                              *
        ' Finalidade: Chama rotina que faz consulta na Tabela Bairro e  *
        '             na Tabela Tipo de Logradouro                      *
        '****************************************************************

        On Error GoTo Trata_Erro

        If trgPosicaoLogradouro.ColumnIndex = 3 Then
            'Chama função de consulta
            glbItemSelect = mskcdMunicipio.Text
            Call funConsultaTabela("Bairro")
        ElseIf trgPosicaoLogradouro.ColumnIndex = 6 Then
            'Chama função de consulta
            Call funConsultaTabela("TipoLogradouro")
        End If

        If Not String.IsNullOrEmpty(glbItemSelect) Then
            trgPosicaoLogradouro.ColumnText(trgPosicaoLogradouro.ColumnIndex) = glbItemSelect
            SendKeys("{TAB}", False)
            ' Clearing glbItemSelect stops a later click on any other column, which runs no
            ' lookup, from writing this old value into its cell.
            glbItemSelect = VB6VariantMethods.Null6
        End If

        Exit Sub

Trata_Erro:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    Private Sub trgPosicaoLogradouro_ColumnChange() Handles trgPosicaoLogradouro.ColumnChange
        '*************************************************************************************
        ' Função: trgPosicaoLogradouro_ColumnChange                                         *
        ' Tipo: Background                                                                  *
        ' Finalidade: Seta o ContextID do botão fora do grid para o                         *
        '             ContextID do Objeto que está sendo alterado.                          *
        '*************************************************************************************
        On Error GoTo Trata_Erro

        ' The help id is set to the form's own id plus 510, whatever column is entered.
        trgPosicaoLogradouro.HelpContextID = Me.HelpContextID + 510

        Exit Sub

Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    ''' <summary>
    ''' Supplies each grid cell from locPosicaoLogradouro, using Row directly as the array index.
    ''' Columns 4 and 7 are not stored: each fetch looks the names up in Bairro and TipoLogradouro.
    ''' Columns outside 1 to 7 leave Value as passed.
    ''' </summary>
    Private Sub trgPosicaoLogradouro_Fetch(ByRef Row As Integer, ByRef col As Short, ByRef Value As String) Handles trgPosicaoLogradouro.Fetch

        On Error GoTo Trata_Erro

        Select Case col
            Case 1 ' Número de Segmento
                Value = Trim(locPosicaoLogradouro(Row).nrSegmento)
            Case 2 ' Descrição do Segmento
                Value = Trim(locPosicaoLogradouro(Row).DsSegmento)
            Case 3 ' Bairro
                Value = Trim(locPosicaoLogradouro(Row).cdBairro)
            Case 4 ' Descrição do Bairro
                If Trim(locPosicaoLogradouro(Row).cdBairro) <> "" Then
                    Value = procuraBairro(Trim(locPosicaoLogradouro(Row).cdBairro))
                End If
            Case 5 ' CEP
                Value = Trim(locPosicaoLogradouro(Row).cdCep)
            Case 6 ' Código do Tipo de logradouro
                Value = Trim(locPosicaoLogradouro(Row).CdTipoLogradouro)
            Case 7 ' Descrição do Tipo de Logradouro
                If Trim(locPosicaoLogradouro(Row).CdTipoLogradouro) <> "" Then
                    Value = procuraTpLogradouro(Trim(locPosicaoLogradouro(Row).CdTipoLogradouro))
                End If
        End Select

        Exit Sub

Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub


    ''' <summary>
    ''' Row is ignored; the blank row is always appended at the end.
    ''' </summary>
    Private Sub trgPosicaoLogradouro_InserirLinha(Row As Integer) Handles trgPosicaoLogradouro.RowInsert
        '***************************************************************
        ' Subrotina: trgPosicaoLogradouro_InserirLinha                 *
        ' Tipo: Background                                             *
        ' Finalidade: Inclui Nova linha vazia no Grid da Posição do    *
        '             Logradouro                                       *
        '***************************************************************

        Call IncluiNovaLinha

    End Sub

    ''' <summary>
    ''' Row is ignored; ExcluiLinha removes the row at trgPosicaoLogradouro.RowIndex.
    ''' </summary>
    Private Sub trgPosicaoLogradouro_ExcluirLinha(Row As Integer) Handles trgPosicaoLogradouro.RowDelete
        '****************************************************************
        ' Rotina: trgPosicaoLogradouro_ExcluirLinha                     *
        ' Tipo: Background                                              *
        ' Finalidade: Chama Rotina que exclui uma linha do Grid         *
        '****************************************************************

        Call ExcluiLinha

    End Sub

    ''' <summary>
    ''' Copies accepted edits into the array, and setting Cancel rejects the entry. Only columns 2,
    ''' 3, 5 and 6 are stored, so typing in the segment-number or name columns changes nothing in
    ''' the array.
    ''' </summary>
    Private Sub trgPosicaoLogradouro_ValidateCell(ByRef Row As Integer, ByRef col As Short, ByRef Value As String, ByRef Cancel As Boolean) Handles trgPosicaoLogradouro.CellValidate

        Dim vPosicao1 As Short

        On Error GoTo Trata_Erro

        'Se não digitou nada pula rotina
        If Not supValidaCampo(trgPosicaoLogradouro) Then
            Exit Sub
        End If

        Select Case col

            Case 2 'Descrição do Segmento
                locPosicaoLogradouro(Row).DsSegmento = Value
            Case 3 ' Bairro

                ' Zero is rejected when the row has no bairro yet. A non-zero code must exist in
                ' Bairro for the current municipality, after which column 4 shows its name.
                If Value = 0 Then
                    If (locPosicaoLogradouro(Row).cdBairro = 0) Then
                        Call supSMsgBox("M0032 - Bairro não informado!", vbExclamation + vbOKOnly)
                        Cancel = True
                        Exit Sub
                    Else
                        locPosicaoLogradouro(Row).cdBairro = Value
                    End If
                Else

                    If procuraBairro(Value) = "" Then
                        Call supSMsgBox("M0032 - Bairro não Cadastrado!", vbExclamation + vbOKOnly)
                        Cancel = True
                    Else
                        locPosicaoLogradouro(Row).cdBairro = Value
                        trgPosicaoLogradouro.ColumnText(4) = procuraBairro(Trim(locPosicaoLogradouro(Row).cdBairro))
                    End If
                End If

            Case 5 ' CEP
                ' The CEP is stored as eight digits. Example "01310-100": the dash is at position
                ' 6, the left part "01310" keeps five digits and the right part, read from
                ' position 7, gives "100", so "01310100" is stored. Without a dash, "1310100" is
                ' padded to "01310100", and empty text stores 0.
                vPosicao1 = InStr(1, Value, "-")
                If vPosicao1 <> 0 Then
                    locPosicaoLogradouro(Row).cdCep = VB6Methods.Format6(Mid$(Value, 1, vPosicao1 - 1), "00000", 0, 0) _
                    & VB6Methods.Format6(Mid$(Value, vPosicao1 + 1, VB6Methods.Len6(Value) - vPosicao1 + 1), "000", 0, 0)
                Else
                    locPosicaoLogradouro(Row).cdCep = If(Value = "", 0, VB6Methods.Format6(Val(Value), "00000000", 0, 0))
                End If

            Case 6 ' Código de Tipo de Logradouro
                ' Zero is rejected. A non-zero type must exist in TipoLogradouro, after which
                ' column 7 shows its short name.
                If Value = 0 Then
                    Call supSMsgBox("M0032 - Tipo de Logradouro não informado!", vbExclamation + vbOKOnly)
                    Cancel = True
                Else

                    If procuraTpLogradouro(Value) = "" Then
                        Call supSMsgBox("M0032 - Tipo de Logradouro não Cadastrado!", vbExclamation + vbOKOnly)
                        Cancel = True
                    Else
                        locPosicaoLogradouro(Row).CdTipoLogradouro = Value
                        trgPosicaoLogradouro.ColumnText(7) = procuraTpLogradouro(Trim(locPosicaoLogradouro(Row).CdTipoLogradouro))
                    End If
                End If
        End Select

        Exit Sub
Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    Private Sub msknaLogradouro_Leave() Handles msknaLogradouro.Leave
        '********************************************
        ' Sub: msknaLogradouro_Leave                *
        ' Tipo: Background                          *
        ' Finalidade: Trata apresentação do Campo   *
        '             Descrição Reduzida            *
        '********************************************
        On Error GoTo Trata_Erro

        If Not supValidaCampo(msknaLogradouro) Then
            Exit Sub
        End If

        If Not supCampoPreenchido(msknaLogradouro) Then
            Exit Sub
        End If

        ' Upper-cases only the first character of the trimmed text and keeps the rest, so "rua
        ' nova" becomes "Rua nova".
        msknaLogradouro.Text = UCase(VB.Left(Trim(msknaLogradouro.Text), 1)) & Mid$(Trim(msknaLogradouro.Text), 2)

        Exit Sub

Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    Private Sub msknmLogradouro_Leave() Handles msknmLogradouro.Leave
        '********************************************
        ' Sub: msknmLogradouro_Leave                *
        ' Tipo: Background                          *
        ' Finalidade: Trata apresentação do Campo   *
        '             Descrição                     *
        '********************************************
        On Error GoTo Trata_Erro

        If Not supValidaCampo(msknmLogradouro) Then
            Exit Sub
        End If

        If Not supCampoPreenchido(msknmLogradouro) Then
            Exit Sub
        End If

        msknmLogradouro.Text = UCase(VB.Left(Trim(msknmLogradouro.Text), 1)) & Mid$(Trim(msknmLogradouro.Text), 2)

        ' When the trimmed name has at most 30 characters and the short name is still empty, the
        ' name is copied into it; for example, "Rua das Flores" fills both fields.
        If VB6Methods.Len6(Trim(msknmLogradouro.Text)) < 31 And msknaLogradouro.Text = "" Then
            msknaLogradouro.Text = msknmLogradouro.Text
        End If

        Exit Sub

Trata_Erro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub
End Class
