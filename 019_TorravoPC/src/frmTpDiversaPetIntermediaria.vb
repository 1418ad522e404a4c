' Maintains the link between a Tipo Diversa code and one formatted document, kept in
' SAJTipoDiversa_FDFormataDocumento under the document's three-part key. The user enters or picks
' a type code. Its leave handler checks the code against SAJ_TipoDiversa, shows the type's name
' and loads any linked document description into the second field. Grava resolves that description
' to its key and writes the link, and Exclui deletes it. The Exclui button's enabled state doubles
' as the "link already exists" flag, and handlers share the globals glbSQL, glbSnapShot and
' glbItemSelect, so each snapshot is read before the next query replaces it.
Imports PrilaLio
Imports LannoLia

Friend Class frmTpDiversaPetIntermediaria

    Private Sub Form_Load()

        On Error GoTo LB_Erro

        '**************************************
        ' Verificar o ID do form no Help.
        '**************************************
        Call subPoeHelpContexIdObjetos(Me)

        Call supAtribuiPermissaoBotoes(Me)

        ' centralizar form
        Call supCentralizaForm(Me)

        ' Runs after the permission setup, so Grava and Exclui always start disabled; passing True
        ' keeps focus where it is during load.
        Call Limpa_Form(True)

        Exit Sub

LB_Erro:

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        ' supVerificaErro picks the recovery: 1 makes Resume re-run the statement that raised the
        ' error, 2 clears the whole form through supLimpaForm, and any other result simply leaves
        ' the handler. Every handler in this class ends with this same block.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    Private Sub Limpa_Form(Optional PrimeiraVez As Boolean = False)

        On Error GoTo LB_Erro

        msktpDiversa.Clear()
        mskcdPetInt.Clear()

        sbbButtonBar.ButtonEnabled("Grava") = False
        sbbButtonBar.ButtonEnabled("Exclui") = False

        ' Only a clear requested later (the Limpa button) sends focus back to the type field.
        If Not PrimeiraVez Then
            Call supVoltaCampo(msktpDiversa)
        End If

        Exit Sub

LB_Erro:

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    Private Sub mskcdPetInt_ClickButton() Handles mskcdPetInt.ButtonClick

        On Error GoTo LB_Erro

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

        ' The code picked in the lookup comes back in glbItemSelect; an empty value is treated as
        ' no choice and returns focus to the field.
        Call funConsultaTabela("Tipo Diversa Documento")

        If Not String.IsNullOrEmpty(CStr(glbItemSelect)) Then
            mskcdPetInt.Text = CStr(glbItemSelect)
        Else
            Call supVoltaCampo(mskcdPetInt)
            Exit Sub
        End If

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Exit Sub

LB_Erro:

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    Private Sub mskcdPetInt_Leave() Handles mskcdPetInt.Leave

        On Error GoTo LB_Erro

        ' Both checks must pass before Grava is enabled, so an invalid or blank document field
        ' leaves Grava unchanged.
        If Not supValidaCampo(mskcdPetInt) Then
            Exit Sub
        End If

        If Not supCampoPreenchido(mskcdPetInt) Then
            Exit Sub
        End If

        sbbButtonBar.ButtonEnabled("Grava") = True

        Exit Sub

LB_Erro:

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    Private Sub msktpDiversa_ClickButton() Handles msktpDiversa.ButtonClick

        On Error GoTo LB_Erro

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbHourglass

        Call funConsultaTabela("SAJ_TipoDiversa")

        If Not String.IsNullOrEmpty(CStr(glbItemSelect)) Then
            msktpDiversa.Text = CStr(glbItemSelect)
        Else
            Call supVoltaCampo(msktpDiversa)
            Exit Sub
        End If

        ' With a type chosen, focus moves on to the document field.
        Call supVoltaCampo(mskcdPetInt)

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Exit Sub

LB_Erro:

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    Private Sub msktpDiversa_Leave() Handles msktpDiversa.Leave

        On Error GoTo LB_Erro

        If Not supValidaCampo(msktpDiversa) Then
            Exit Sub
        End If

        If Not supCampoPreenchido(msktpDiversa) Then
            Exit Sub
        End If

        ' Val turns the text into a number before it goes into the SQL, so " 12" gives 12 and text
        ' with no leading digits gives 0.
        glbSQL = "SELECT nmTipoDiversa FROM SAJ_TipoDiversa WHERE cdTipoDiversa = " & Val(msktpDiversa.Text)

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then
            GoTo LB_Erro
        End If

        ' An unknown type clears both fields and closes the snapshot before leaving.
        If glbSnapShot.EOF Then
            Call supSMsgBox("Tipo Diversa não cadastrado.", vbInformation)
            msktpDiversa.Clear()
            mskcdPetInt.Clear()
            Call supVoltaCampo(msktpDiversa)
            glbSnapShot.Close()
            Exit Sub
        End If

        msktpDiversa.Description = glbSnapShot!nmTipoDiversa.Value

        glbSnapShot.Close()


        ' Joins the link table to FD_FORMATADOCUMENTO on all three key columns to fetch the linked
        ' document's description.
        glbSQL = "SELECT cdTipoDiversa, FD_FORMATADOCUMENTO.dsDocumento FROM SAJTipoDiversa_FDFormataDocumento"
        glbSQL = glbSQL & " INNER JOIN FD_FORMATADOCUMENTO ON"
        glbSQL = glbSQL & "         FD_FORMATADOCUMENTO.cdTipoDocumento = SAJTipoDiversa_FDFormataDocumento.cdTipoDocumento"
        glbSQL = glbSQL & "     AND FD_FORMATADOCUMENTO.nrDocumento     = SAJTipoDiversa_FDFormataDocumento.nrDocumento"
        glbSQL = glbSQL & "     AND FD_FORMATADOCUMENTO.nrSequencia     = SAJTipoDiversa_FDFormataDocumento.nrSequencia"
        glbSQL = glbSQL & " WHERE cdTipoDiversa = " & Val(msktpDiversa.Text)

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then
            GoTo LB_Erro
        End If

        ' If a link exists, Exclui is enabled, and Grava later reads that as "update the existing
        ' row", taking the first row's description. With no link, Exclui is disabled so Grava
        ' inserts. Grava itself is left as the document field's leave handler set it.
        If glbSnapShot.EOF = False Then
            sbbButtonBar.ButtonEnabled("Exclui") = True
            sbbButtonBar.ButtonEnabled("Grava") = True
            mskcdPetInt.Text = glbSnapShot!dsDocumento.Value
        Else
            sbbButtonBar.ButtonEnabled("Exclui") = False
        End If

        glbSnapShot.Close()

        Exit Sub

LB_Erro:

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui

        On Error GoTo LB_Erro

        If Not supCampoPreenchido(msktpDiversa) Then
            Exit Sub
        End If

        If Not supCampoPreenchido(mskcdPetInt) Then
            Exit Sub
        End If

        ' Permission and user confirmation are both checked before any transaction is opened.
        If supPermiteExclusao(Me, False, True) = False Then
            Exit Sub
        End If

        If supConfirmaExclusao() = False Then
            Exit Sub
        End If

        Call supBeginTrans()

        ' Removes every link row for the type, keyed only by cdTipoDiversa; the document field
        ' must be filled, but its value plays no part in the delete.
        glbSQL = "DELETE FROM SAJTipoDiversa_FDFormataDocumento WHERE cdTipoDiversa = " & Val(msktpDiversa.Text)

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo LB_Erro
        End If

        Call supCommitTrans()

        Call supLimpaForm(Me)

        Exit Sub

LB_Erro:

        ' The transaction is rolled back before supVerificaErro decides whether to retry or clear.
        Call supRollback()

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava

        On Error GoTo LB_Erro

        If Not supCampoPreenchido(msktpDiversa) Then
            Exit Sub
        End If

        If Not supCampoPreenchido(mskcdPetInt) Then
            Exit Sub
        End If

        If supPermiteGravacao(Me, False, True) = False Then
            Exit Sub
        End If
        
        ' The document is found by its description, so the text in mskcdPetInt must equal a
        ' dsDocumento value; if several rows match, the first one returned supplies the key.
        glbSQL = "SELECT cdTipoDocumento, nrDocumento, nrSequencia FROM FD_FORMATADOCUMENTO"

        glbSQL = glbSQL & " WHERE dsDocumento = '" & supDuplicaAspas(mskcdPetInt.Text) & "'"

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then
            GoTo LB_Erro
        End If
        
        ' A description with no matching document clears the form and writes nothing.
        If glbSnapShot.EOF = True Then
            Call supSMsgBox("Documento não encontrado.", vbInformation)
            msktpDiversa.Clear()
            Call supLimpaForm(Me)
            glbSnapShot.Close()
            Exit Sub
        End If
        
        Call supBeginTrans()
        
        ' Exclui is enabled only when msktpDiversa_Leave found an existing link, so it selects
        ' UPDATE here and INSERT otherwise.
        If sbbButtonBar.ButtonEnabled("Exclui") Then
        
            glbSQL = "UPDATE SAJTipoDiversa_FDFormataDocumento SET"

            ' The key values are read from the still-open document snapshot and written unquoted
            ' as numbers.
            glbSQL = glbSQL & " cdTipoDocumento = " & glbSnapShot!cdTipoDocumento.Value
            glbSQL = glbSQL & ",nrDocumento = " & glbSnapShot!nrDocumento.Value
            glbSQL = glbSQL & ",nrSequencia = " & glbSnapShot!nrSequencia.Value

            ' Rewrites every link row of the type. For example, type 12 linked to key (3, 40, 1)
            ' is repointed to the key of the document now named in the field.
            glbSQL = glbSQL & " WHERE cdTipoDiversa = " & Val(msktpDiversa.Text)
                
        Else
        
            glbSQL = "INSERT INTO SAJTipoDiversa_FDFormataDocumento"

            glbSQL = glbSQL & "(cdTipoDiversa"
            glbSQL = glbSQL & ",cdTipoDocumento"
            glbSQL = glbSQL & ",nrDocumento"
            glbSQL = glbSQL & ",nrSequencia"
            glbSQL = glbSQL & ") VALUES ("
            
            ' The new row pairs the numeric type code with the document's three key columns, in
            ' the same order as the column list above.
            glbSQL = glbSQL & " " & Val(msktpDiversa.Text)
            glbSQL = glbSQL & "," & glbSnapShot!cdTipoDocumento.Value
            glbSQL = glbSQL & "," & glbSnapShot!nrDocumento.Value
            glbSQL = glbSQL & "," & glbSnapShot!nrSequencia.Value

            glbSQL = glbSQL & ")"
        
        End If

        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then
            GoTo LB_Erro
        End If

        Call supCommitTrans()

        glbSnapShot.Close()

        ' After a successful commit the form is cleared, so each save starts from an empty screen.
        Call supLimpaForm(Me)

        Exit Sub

LB_Erro:

        Call supRollback()

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa

        On Error GoTo LB_Erro

        ' Called without an argument, so PrimeiraVez is False and focus returns to the type field.
        Call Limpa_Form()

        Exit Sub

LB_Erro:

        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault

        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Me)
        End Select

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

End Class
