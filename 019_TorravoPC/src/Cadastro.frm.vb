' Keeps a customization form that saves two kinds of settings: print parameters per document into
' ParametroFormulario, and SAJ integration settings into ParametroSAJ. Both save routines build
' SQL text in the shared glbSQL string and run it with supCreateRecordset against the global
' database handles. They take their values from controls and from form-level fields.
' GravaFormulario rewrites its table from the in-memory array, while funGravaParametrosSAJ first
' reads its table to choose between an INSERT and an UPDATE. Form_Load fills the certificate store
' combos that the SAJ save later reads, and errors in GravaFormulario, zzzLimpaForm and Form_Load
' go through supVerificaErro, which either retries the failing statement or clears the form.
Imports VB = Microsoft.VisualBasic
Imports VBLibrary.VBRUN
Imports VBA = Microsoft.VisualBasic
Imports SUConstantes
Imports LannoLia.modSUFuncao
Imports LannoLia.modTALMERIA
Imports LannoLia.modSUSQL
Imports VBLibrary.VB6
Imports AR.Dominio
Imports System.ServiceModel
Imports PrilaLio


Partial Friend Class frmCustomizacao
   Inherits PrilaLio.SUForm

    ''' <summary>
    ''' Recordset closed in Form_Unload, where any error from that close is ignored.
    ''' </summary>
    Dim snpParametroSistema As VBLibrary.DAORecordset

    ''' <summary>
    ''' Per-document print settings that GravaFormulario writes out; it reads elements from index 1
    ''' up, so element 0 is never saved.
    ''' </summary>
    Dim locCustomizacaoFormulario() As typCustomizacaoFormulario

    ''' <summary>
    ''' Set to True in Form_Load each time the form loads.
    ''' </summary>
    Dim glfprimeiraVez As Boolean

    ''' <summary>
    ''' Codes written as plain numbers into ParametroSAJ by funGravaParametrosSAJ. The three peticao
    ''' inicial document fields go out only when mskSAJcdDocPetInicial has text, and the
    ''' intermediate phase, intimacao, procurador and compromisso codes only while chkSAJIntegra is
    ''' checked.
    ''' </summary>
    Dim locSAJcdFasePeticionamentoInicial As Int16
    Dim locSAJcdFasePeticionamentoIntermediario As Int16
    Dim locSAJcdFaseIntimacao As Int16
    Dim locSAJcdTipoDocPeticaoInicial As Int16
    Dim locSAJcdCompromisso As Int16
    Dim locSAJcdProcuradorPadrao As Integer
    Dim locSAJnrDocumentoPeticaoInicial As Int16
    Dim locSAJnrSequenciaPeticaoInicial As Int16

    ''' <summary>
    ''' Returns True only when the delete and every insert succeed; any failed statement exits at
    ''' once with the False set below.
    ''' </summary>
    Private Function GravaFormulario() As Boolean
        Dim i As Int16

        On Error GoTo Trata_Erro

        GravaFormulario = False

        ' The whole table is emptied first, so after a successful run it holds only the array's
        ' filled entries and nothing from earlier saves.
        glbSQL = "DELETE * FROM ParametroFormulario"
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            Exit Function
        End If

        For i = 1 To VBLibrary.VB6ArrayMethods.UBound6(locCustomizacaoFormulario, 1)
            ' Entries lacking a document type or number are skipped rather than written with
            ' blanks.
            If locCustomizacaoFormulario(i).cdTipoDocto <> "" And locCustomizacaoFormulario(i).nrDocto <> "" Then
                glbSQL = "INSERT INTO ParametroFormulario ("
                glbSQL = glbSQL & "cdTipoDocumento, "
                glbSQL = glbSQL & "nrDocumento, "
                glbSQL = glbSQL & "nrSequencia, "
                glbSQL = glbSQL & "idOndeImprime, "
                glbSQL = glbSQL & "nrVias) "
                glbSQL = glbSQL & "VALUES ("
                ' Val turns text into a number, so non-numeric text becomes 0 and, for example,
                ' "12abc" becomes 12.
                glbSQL = glbSQL & Val(locCustomizacaoFormulario(i).cdTipoDocto)
                glbSQL = glbSQL & ", " & Val(locCustomizacaoFormulario(i).nrDocto)
                glbSQL = glbSQL & ", " & Val(locCustomizacaoFormulario(i).nrSequencia)
                ' Only the exact text "na Impressora" stores "I"; any other choice, including an
                ' empty one, stores "V".
                glbSQL = glbSQL & ", " & If(locCustomizacaoFormulario(i).idOndeImprime = "na Impressora", """I""", """V""")
                ' A copies count that is empty, zero or non-numeric is saved as 1: "" or "0" gives
                ' 1, while "3" gives 3.
                glbSQL = glbSQL & ", " & If(Val(locCustomizacaoFormulario(i).nrVias) = 0, 1, Val(locCustomizacaoFormulario(i).nrVias))
                glbSQL = glbSQL & ")"

                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                    Exit Function
                End If
            End If
        Next

        GravaFormulario = True

        Exit Function

' supVerificaErro decides the outcome: 1 resumes at the failing statement and 2 clears the form.
' Whenever the handler falls through to Exit Function, the result stays False.
Trata_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call zzzLimpaForm()
        End Select
        Exit Function
    End Function

    ''' <summary>
    ''' Returns True only when the table read and the following INSERT or UPDATE both succeed;
    ''' supCreateRecordset results above zero count as failure here.
    ''' </summary>
    Private Function funGravaParametrosSAJ() As Boolean

        funGravaParametrosSAJ = False

        glbSQL = "SELECT * FROM ParametroSAJ"
        ' The table is opened only to test for an existing row, which the check below reads
        ' through glbSnapShot.
        Select Case supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma)
            Case Is > 0
            Case Else

                ' No row yet means a first save, so a row is inserted; otherwise the existing row
                ' is updated.
                If glbSnapShot.EOF Then

                    ' The INSERT names its columns, those of the phase, procurador and compromisso
                    ' codes only while integration is checked, so the values below follow this list.
                    glbSQL = "INSERT INTO ParametroSAJ (inIntegracaoSAJ, dsUrlSAJ, cdFasePeticaoInicial, "
                    glbSQL = glbSQL & "dsLocalArmazenamentoCertAutenticacao, dsNomeArmazenamentoCertAutenticacao, dsNomeAmigavelCertAutenticacao, "
                    glbSQL = glbSQL & "dsLocalArmazenamentoCertPeticao, dsNomeArmazenamentoCertPeticao, dsNomeAmigavelCertPeticao, "
                    glbSQL = glbSQL & "dsLocalArmazenamentoCertCDA, dsNomeArmazenamentoCertCDA, dsNomeAmigavelCertCDA, inIntegracaoAutomatica, "
                    glbSQL = glbSQL & "cdTipoDocPeticaoInicial, nrDocumentoPeticaoInicial, nrSequenciaPeticaoInicial"
                    If Me.chkSAJIntegra.Checked Then
                        glbSQL = glbSQL & ", cdFasePeticaoIntermediaria, cdFaseIntimacao, cdProcuradorPadrao, cdCompromisso, "
                        glbSQL = glbSQL & "inSelecionarCertificadoPeticao, inSelecionarCertificadoCDA"
                    End If
                    glbSQL = glbSQL & ") VALUES ("
                    If Me.chkSAJIntegra.Checked Then
                        glbSQL = glbSQL & """S"""
                    Else
                        glbSQL = glbSQL & """N"""
                    End If

                    ' Text is wrapped in double quotes with inner quotes doubled, so a value A"B
                    ' is sent as "A""B". An empty URL is stored as NULL rather than as an empty
                    ' string.
                    glbSQL = glbSQL & ", " & If(Me.mskSAJURLWebservice.Text = "", "NULL", """" & Replace(Me.mskSAJURLWebservice.Text, """", """""") & """")

                    glbSQL = glbSQL & ", " & locSAJcdFasePeticionamentoInicial

                    ' Store location and store name are always quoted, so an empty combo is stored
                    ' as an empty string, unlike the optional friendly names that become NULL.
                    glbSQL = glbSQL & ", " & """" & Replace(cmbSAJLocalCertificado.Text, """", """""") & """"
                    glbSQL = glbSQL & ", " & """" & Replace(Me.cmbSAJNomeLocalCertificado.Text, """", """""") & """"
                    glbSQL = glbSQL & ", " & If(Me.mskSAJNomeCertificado.Text = "", "NULL", """" & Replace(Me.mskSAJNomeCertificado.Text, """", """""") & """")

                    glbSQL = glbSQL & ", " & """" & Replace(Me.cmbSAJLocalCertificadoPeticao.Text, """", """""") & """"
                    glbSQL = glbSQL & ", " & """" & Replace(Me.cmbSAJNomeLocalCertificadoPeticao.Text, """", """""") & """"
                    glbSQL = glbSQL & ", " & If(Me.mskSAJNomeCertificadoPeticao.Text = "", "NULL", """" & Replace(Me.mskSAJNomeCertificadoPeticao.Text, """", """""") & """")

                    glbSQL = glbSQL & ", " & """" & Replace(Me.cmbSAJLocalCertificadoCDA.Text, """", """""") & """"
                    glbSQL = glbSQL & ", " & """" & Replace(Me.cmbSAJNomeLocalCertificadoCDA.Text, """", """""") & """"
                    glbSQL = glbSQL & ", " & If(Me.mskSAJNomeCertificadoCDA.Text = "", "NULL", """" & Replace(Me.mskSAJNomeCertificadoCDA.Text, """", """""") & """")

                    If chkSAJIntegraAutomatico.Checked Then
                        glbSQL = glbSQL & ", ""S"""
                    Else
                        glbSQL = glbSQL & ", ""N"""
                    End If

                    ' With no initial petition document the three related columns are nulled
                    ' together; otherwise all three stored codes are sent.
                    If Me.mskSAJcdDocPetInicial.Text = "" Then
                        glbSQL = glbSQL & ", NULL"
                        glbSQL = glbSQL & ", NULL"
                        glbSQL = glbSQL & ", NULL"
                    Else
                        glbSQL = glbSQL & ", " & locSAJcdTipoDocPeticaoInicial
                        glbSQL = glbSQL & ", " & locSAJnrDocumentoPeticaoInicial
                        glbSQL = glbSQL & ", " & locSAJnrSequenciaPeticaoInicial
                    End If

                    If Me.chkSAJIntegra.Checked Then
                        glbSQL = glbSQL & ", " & locSAJcdFasePeticionamentoIntermediario
                        glbSQL = glbSQL & ", " & locSAJcdFaseIntimacao
                        glbSQL = glbSQL & ", " & locSAJcdProcuradorPadrao
                        glbSQL = glbSQL & ", " & locSAJcdCompromisso

                        ' Any checkbox state other than unchecked, such as grayed, saves "S".
                        glbSQL = glbSQL & ", """ & If(Me.chkCertificadoPeticao.Value = vbUnchecked, "N", "S") & """"
                        glbSQL = glbSQL & ", """ & If(Me.chkCertificadoCDA.Value = vbUnchecked, "N", "S") & """"
                    End If
                    glbSQL = glbSQL & ")"

                Else
                    ' The UPDATE has no WHERE clause, so it rewrites every row of ParametroSAJ.
                    glbSQL = "UPDATE ParametroSAJ SET "
                    If Me.chkSAJIntegra.Checked Then
                        glbSQL = glbSQL & "inIntegracaoSAJ = ""S"""
                    Else
                        glbSQL = glbSQL & "inIntegracaoSAJ = ""N"""
                    End If

                    ' AMBIENTE_HOMOLOGACAO is set only on this UPDATE path, from the TJE
                    ' homologation checkbox; the INSERT above does not name it.
                    If Me.chkTJEHomologacao.Checked Then
                        glbSQL = glbSQL & ", AMBIENTE_HOMOLOGACAO = 1"
                    Else
                        glbSQL = glbSQL & ", AMBIENTE_HOMOLOGACAO = 0"
                    End If

                    glbSQL = glbSQL & ", dsUrlSAJ = " & If(Me.mskSAJURLWebservice.Text = "", "NULL", """" & Replace(Me.mskSAJURLWebservice.Text, """", """""") & """")

                    glbSQL = glbSQL & ", cdFasePeticaoInicial = " & locSAJcdFasePeticionamentoInicial

                    glbSQL = glbSQL & ", dsLocalArmazenamentoCertAutenticacao = """ & Replace(cmbSAJLocalCertificado.Text, """", """""") & """"
                    glbSQL = glbSQL & ", dsNomeArmazenamentoCertAutenticacao = """ & Replace(Me.cmbSAJNomeLocalCertificado.Text, """", """""") & """"
                    glbSQL = glbSQL & ", dsNomeAmigavelCertAutenticacao = " & If(Me.mskSAJNomeCertificado.Text = "", "NULL", """" & Replace(Me.mskSAJNomeCertificado.Text, """", """""") & """")

                    glbSQL = glbSQL & ", dsLocalArmazenamentoCertPeticao = """ & Replace(Me.cmbSAJLocalCertificadoPeticao.Text, """", """""") & """"
                    glbSQL = glbSQL & ", dsNomeArmazenamentoCertPeticao = """ & Replace(Me.cmbSAJNomeLocalCertificadoPeticao.Text, """", """""") & """"
                    glbSQL = glbSQL & ", dsNomeAmigavelCertPeticao = " & If(Me.mskSAJNomeCertificadoPeticao.Text = "", "NULL", """" & Replace(Me.mskSAJNomeCertificadoPeticao.Text, """", """""") & """")

                    glbSQL = glbSQL & ", dsLocalArmazenamentoCertCDA = """ & Replace(Me.cmbSAJLocalCertificadoCDA.Text, """", """""") & """"
                    glbSQL = glbSQL & ", dsNomeArmazenamentoCertCDA = """ & Replace(Me.cmbSAJNomeLocalCertificadoCDA.Text, """", """""") & """"
                    glbSQL = glbSQL & ", dsNomeAmigavelCertCDA = " & If(Me.mskSAJNomeCertificadoCDA.Text = "", "NULL", """" & Replace(Me.mskSAJNomeCertificadoCDA.Text, """", """""") & """")

                    If chkSAJIntegraAutomatico.Checked Then
                        glbSQL = glbSQL & ", inIntegracaoAutomatica = ""S"""
                    Else
                        glbSQL = glbSQL & ", inIntegracaoAutomatica = ""N"""
                    End If

                    If Me.mskSAJcdDocPetInicial.Text = "" Then
                        glbSQL = glbSQL & ", cdTipoDocPeticaoInicial = NULL"
                        glbSQL = glbSQL & ", nrDocumentoPeticaoInicial = NULL"
                        glbSQL = glbSQL & ", nrSequenciaPeticaoInicial = NULL"
                    Else
                        glbSQL = glbSQL & ", cdTipoDocPeticaoInicial = " & locSAJcdTipoDocPeticaoInicial
                        glbSQL = glbSQL & ", nrDocumentoPeticaoInicial = " & locSAJnrDocumentoPeticaoInicial
                        glbSQL = glbSQL & ", nrSequenciaPeticaoInicial = " & locSAJnrSequenciaPeticaoInicial
                    End If

                    ' While integration is unchecked these columns are left out of the UPDATE, so
                    ' their earlier values stay in the table.
                    If Me.chkSAJIntegra.Checked Then
                        glbSQL = glbSQL & ", cdFasePeticaoIntermediaria = " & locSAJcdFasePeticionamentoIntermediario
                        glbSQL = glbSQL & ", cdFaseIntimacao = " & locSAJcdFaseIntimacao
                        glbSQL = glbSQL & ", cdProcuradorPadrao = " & locSAJcdProcuradorPadrao
                        glbSQL = glbSQL & ", cdCompromisso = " & locSAJcdCompromisso

                        glbSQL = glbSQL & ", inSelecionarCertificadoPeticao = """ & If(Me.chkCertificadoPeticao.Value = vbUnchecked, "N", "S") & """"
                        glbSQL = glbSQL & ", inSelecionarCertificadoCDA = """ & If(Me.chkCertificadoCDA.Value = vbUnchecked, "N", "S") & """"
                    End If
                End If

                ' The statement runs through the same call used for the read; a result above zero
                ' leaves the function False.
                If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) > 0 Then
                Else
                    funGravaParametrosSAJ = True
                End If
        End Select
    End Function

    ''' <summary>
    ''' Resets the controls through Limpa_Form and brings the first tab forward. The error handlers
    ''' in this form call it when supVerificaErro returns 2.
    ''' </summary>
    Private Sub zzzLimpaForm()

        On Error GoTo Trata_Erro

        Call Limpa_Form()

        Me.tabCustomizacao.Tab = 0

        Exit Sub

Trata_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call zzzLimpaForm()
        End Select
        Exit Sub
    End Sub

    Private Sub Form_Load()

        On Error GoTo Trata_Erro

        ' Applies button permissions, help context ids, transparent labels and centering to the
        ' form before any combos are filled.
        Call supAtribuiPermissaoBotoes(Me)
        Call subPoeHelpContexIdObjetos(Me)
        Call supTornaLabelTransparente(Me)
        Call supCentralizaForm(Me)

        glfprimeiraVez = True

        ' Each certificate purpose, for SAJ and for TJE, gets a store location combo and a store
        ' name combo filled the same way. funGravaParametrosSAJ later saves the text of the SAJ
        ' pairs.
        Call subPreencheComboLocalCertificado(cmbSAJLocalCertificado)
        Call subPreencheComboNomeLocalCertificado(cmbSAJNomeLocalCertificado)

        Call subPreencheComboLocalCertificado(cmbSAJLocalCertificadoCDA)
        Call subPreencheComboNomeLocalCertificado(cmbSAJNomeLocalCertificadoCDA)

        Call subPreencheComboLocalCertificado(cmbSAJLocalCertificadoPeticao)
        Call subPreencheComboNomeLocalCertificado(cmbSAJNomeLocalCertificadoPeticao)

        Call subPreencheComboLocalCertificado(cmbTJELocalCertificado)
        Call subPreencheComboNomeLocalCertificado(cmbTJENomeLocalCertificado)

        Call subPreencheComboLocalCertificado(cmbTJELocalCertificadoPeticao)
        Call subPreencheComboNomeLocalCertificado(cmbTJENomeLocalCertificadoPeticao)

        Call subPreencheComboLocalCertificado(cmbTJELocalCertificadoCDA)
        Call subPreencheComboNomeLocalCertificado(cmbTJENomeLocalCertificadoCDA)

        Exit Sub

Trata_Erro:
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : Call zzzLimpaForm()
        End Select
        Exit Sub
    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short)

        ' Errors are ignored so that unloading goes on even if the recordset was never opened or
        ' is already closed.
        On Error Resume Next

        Call snpParametroSistema.Close()

    End Sub

   ''' <summary>
   ''' TJE certificate combos and homologation checkbox. The combos are filled in Form_Load, and
   ''' chkTJEHomologacao sets AMBIENTE_HOMOLOGACAO in the SAJ update.
   ''' </summary>
   Public WithEvents cmbTJELocalCertificado As PrilaLio.SUComboBox
   Public WithEvents cmbTJENomeLocalCertificado As PrilaLio.SUComboBox
   Public WithEvents cmbTJENomeLocalCertificadoPeticao As PrilaLio.SUComboBox
   Public WithEvents cmbTJELocalCertificadoPeticao As PrilaLio.SUComboBox
   Public WithEvents chkTJEHomologacao As PrilaLio.SUCheckBox
End Class
