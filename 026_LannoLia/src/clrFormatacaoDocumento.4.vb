' Handles the document formatting screen's actions: opening the copy and properties panels for the
' selected document, checking the formatter type before formatting, and rebuilding the document
' tree. zzzCarregaDocumentos fills tvwDocumentos and lstChaves in step, so a node's Index minus
' one is the position of its key string in lstChaves. The panel routines depend on that pairing to
' split the selected key into three numbers for their queries. Each panel routine disables the
' button bar and the tree, fills its labels from the joined type/document record, and then
' replaces the file path with DOCUMENTO_ARMAZENADO when the file is held in the database, or warns
' when the file is missing from disk.
Imports System.Math
Imports System.Collections.Generic
Imports Newtonsoft.Json
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.Drawing
Imports System.IO
Imports VBLibrary
Partial Public Class clrFormatacaoDocumento
    Inherits SUControlador

    ''' <summary>
    ''' Opens the copy panel for the document selected in the tree and fills the source-side labels
    ''' that the copy step reads later.
    ''' </summary>
    Private Sub zzzBotaoCopia()
        Try
            'Esta rotina exibe o painel de cópia de documentos
            sbbButtonBar.Enabled = False
            sbbButtonBar.Visible = False
            tvwDocumentos.Enabled = False
            msknmDocumentoPara.Text = ""
            msknmArquivoFisico.Text = ""
            panCopiar.Enabled = True
            panCopiar.Visible = True
            supVoltaCampo(msknmDocumentoPara)

            ' Tree node indexes start at 1 and lstChaves starts at 0, hence Index - 1. Characters
            ' 1-4, 5-8 and 9-12 of the key are read as cdFormatacao, nrSequencia and nrDocumento.
            ' A group or type node holds "*", which fails the Short conversion and lands in the
            ' Catch block.
            Dim cdFormatacao As Short = CType(VB.Left(lstChaves.List(tvwDocumentos.SelectedItem.Index - 1), 4), Short)
            Dim nrSequencia As Short = CType(Mid(lstChaves.List(tvwDocumentos.SelectedItem.Index - 1), 5, 4), Short)
            Dim nrDocumento As Short = CType(Mid(lstChaves.List(tvwDocumentos.SelectedItem.Index - 1), 9, 4), Short)

            FormCaption = "Formatação de Documentos - Cópia"

            Dim rsFormataDocumento As DAORecordset = Nothing
            ' The button bar and the tree are already disabled at this point, so every early exit
            ' goes through cmdCancelaCopia_Click to restore the screen.
            If Not xxxConsulta_FD_TipoDocumento_IJ_FD_FormataDocumento(cdFormatacao, nrSequencia, nrDocumento, rsFormataDocumento) Then
                cmdCancelaCopia_Click()
                Exit Sub
            End If

            If rsFormataDocumento.EOF Then
                rsFormataDocumento.Close()
                supSMsgBox("Erro de integridade: as informações do documento em formatação não foram encontradas no sistema.", vbExclamation + vbOKOnly)
                cmdCancelaCopia_Click()
                Exit Sub
            End If

            lblTipoDocumentoDe.Caption = rsFormataDocumento("dsTipoDocumento").Value
            ' The Tag keeps inTipoFormatacao, which chooses the file extension below and is passed
            ' to the stored-file check.
            lblTipoDocumentoDe.Tag = rsFormataDocumento("inTipoFormatacao").Value
            lblDocumentoDe.Caption = rsFormataDocumento("dsDocumento").Value
            lblDocumentoDe.Tag = nrDocumento
            ' The source path joins glfPath, the trimmed subdirectory, and the file name with the
            ' extension that zzzRetornaExtensao returns for the formatter type.
            lblArquivoFisicoDe.Caption = supPathCombine(glfPath, Trim(rsFormataDocumento("nmSubDiretorio").Value), rsFormataDocumento("nmArquivoFisico").Value & "." & zzzRetornaExtensao(CType(Val(lblTipoDocumentoDe.Tag), Short)))
            lblArquivoFisicoDe.Tag = Trim(rsFormataDocumento("nmSubDiretorio").Value)
            ' The target type is the source's own type, so a copy stays within the same document
            ' type.
            lblTipoDocumentoPara.Caption = rsFormataDocumento("dsTipoDocumento").Value

            rsFormataDocumento.Close()

            ' A document stored in the database needs no file on disk. Otherwise the physical file
            ' must exist, or the copy is cancelled.
            If xxxExiste_FD_FormataArquivo(cdFormatacao, nrSequencia, nrDocumento, CType(lblTipoDocumentoDe.Tag, Short)) Then
                lblArquivoFisicoDe.Caption = DOCUMENTO_ARMAZENADO
            Else
                If Not supArquivoExiste(lblArquivoFisicoDe.Caption) Then
                    supSMsgBox("O documento " & lblArquivoFisicoDe.Caption & " não foi gerado.", vbExclamation + vbOKOnly)
                    cmdCancelaCopia_Click()
                End If
            End If
        Catch Excecao As Exception
            ' When supTrataErro returns True, Stop breaks into the debugger.
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    ''' <summary>
    ''' Rejects formatter types the current environment cannot run, then hands off to
    ''' zzzProcessaFormatacao. Going by the messages, glbtpFormatador 1 is Word, 2 is HTML and 3 is
    ''' LibreOffice.
    ''' </summary>
    Private Sub zzzBotaoFormata()
        On Error GoTo Erro_BotaoFormata
        ' Lets pending window messages run before the checks and the formatting begin.
        VB6Methods.DoEvents6()

        ' Desktop rejects HTML (2). Web rejects Word (1) and LibreOffice (3).
        If supAmbienteDesktop() Then
            If glbtpFormatador = 2 Then
                supSMsgBox("Não é possível formatar documentos HTML na versão desktop do sistema.", vbExclamation + vbOKOnly)
                Exit Sub
            End If
        Else
            If glbtpFormatador = 1 Then
                supSMsgBox("Não é possível formatar documentos Word na versão web do sistema.", vbExclamation + vbOKOnly)
                Exit Sub
            ElseIf glbtpFormatador = 3 Then
                supSMsgBox("Não é possível formatar documentos LibreOffice na versão web do sistema.", vbExclamation + vbOKOnly)
                Exit Sub
            End If
        End If

        If glbtpFormatador = 3 Then
            ' Switches to Resume Next so that a failure in the probe below can be read from Err
            ' instead of jumping to the handler.
            On Error Resume Next
            ' Creating the UNO ServiceManager object tests whether LibreOffice can be automated.
            ' Error 429 means the ActiveX object could not be created.
            VB6Methods.CreateObject6("com.sun.star.ServiceManager", "")
            If Err.Number = 429 Then
                supSMsgBox("O LibreOffice não está instalado no computador. Para formatar documentos no LibreOffice, é necessário que ele esteja instalado.", vbExclamation + vbOKOnly)
                Exit Sub
            End If
            ' Restores the normal handler before formatting starts.
            On Error GoTo Erro_BotaoFormata
        End If

        zzzProcessaFormatacao()

        Exit Sub
Erro_BotaoFormata:
        If supTrataErro(Err, "") Then Stop
    End Sub

    ''' <summary>
    ''' Opens the read-only properties panel for the selected document.
    ''' </summary>
    Private Sub zzzBotaoPropriedades()
        Try
            sbbButtonBar.Enabled = False
            sbbButtonBar.Visible = False
            tvwDocumentos.Enabled = False
            ' The Tag is set to "<ok>" only at the end, so it stays empty if any step below exits
            ' early or throws.
            cmdVolta.Tag = ""
            ' Clears every caption so that values from an earlier document do not remain on screen
            ' after an early exit.
            lblTipoDocumentoP.Caption = ""
            lblnmDocumentoP.Caption = ""
            lblnmArquivoFisicoP.Caption = ""
            lblinPermiteCopiaP.Caption = ""
            lblinEspecieP.Caption = ""
            lblnrVersaoP.Caption = ""
            lblnrCamposIncluidosP.Caption = ""
            lbldsTipoFormatadorP.Caption = ""
            lblnrVersaoInternaP.Caption = ""
            lblnrVersaoModeloP.Caption = ""
            lbldtAtualizacaoModeloP.Caption = ""
            panPropriedades.Enabled = True
            panPropriedades.Visible = True
            supVoltaCampo(cmdCancelaPropriedades)

            Dim cdFormatacao As Short = CType(VB.Left(lstChaves.List(tvwDocumentos.SelectedItem.Index - 1), 4), Short)
            Dim nrSequencia As Short = CType(Mid(lstChaves.List(tvwDocumentos.SelectedItem.Index - 1), 5, 4), Short)
            Dim nrDocumento As Short = CType(Mid(lstChaves.List(tvwDocumentos.SelectedItem.Index - 1), 9, 4), Short)

            FormCaption = "Formatação de Documentos - Propriedades"

            Dim rsFormataDocumentoP As DAORecordset = Nothing
            If Not xxxConsulta_FD_TipoDocumento_IJ_FD_FormataDocumento(cdFormatacao, nrSequencia, nrDocumento, rsFormataDocumentoP) Then
                cmdVolta_Click()
                Exit Sub
            End If

            If rsFormataDocumentoP.EOF Then
                rsFormataDocumentoP.Close()
                supSMsgBox("Erro de integridade: as informações do documento em formatação não foram encontradas no sistema.", vbExclamation + vbOKOnly)
                cmdVolta_Click()
                Exit Sub
            End If

            lblTipoDocumentoP.Caption = rsFormataDocumentoP("dsTipoDocumento").Value
            lblTipoDocumentoP.Tag = rsFormataDocumentoP("inTipoFormatacao").Value
            lblnmDocumentoP.Caption = rsFormataDocumentoP("dsDocumento").Value

            Dim tpFormatador As Short = CType(Val(lblTipoDocumentoP.Tag), Short)

            ' A separator follows the subdirectory only when the subdirectory is not blank. For
            ' example, subdirectory "Mod" and file "contrato" give glfPath & "Mod\contrato." plus
            ' the extension.
            lblnmArquivoFisicoP.Caption = glfPath & If(Trim(rsFormataDocumentoP("nmSubDiretorio").Value) = "", "", Trim(rsFormataDocumentoP("nmSubDiretorio").Value) & "\") & rsFormataDocumentoP("nmArquivoFisico").Value & "." & zzzRetornaExtensao(tpFormatador)

            ' Type 1 selects option 000, type 2 selects option 002, and type 3 selects option 001.
            ' Any other value leaves the label blank and the options unchanged.
            Select Case tpFormatador
                Case 1
                    lbldsTipoFormatadorP.Caption = "Microsoft Word"
                    optFormatadorP_000.Value = True
                    optFormatadorP_001.Value = False
                    optFormatadorP_002.Value = False
                Case 2
                    lbldsTipoFormatadorP.Caption = "HTML"
                    optFormatadorP_002.Value = True
                    optFormatadorP_001.Value = False
                    optFormatadorP_000.Value = False
                Case 3
                    lbldsTipoFormatadorP.Caption = "LibreOffice"
                    optFormatadorP_001.Value = True
                    optFormatadorP_000.Value = False
                    optFormatadorP_002.Value = False
            End Select

            ' Keeps the real disk path in the Tag before the caption may be replaced with
            ' DOCUMENTO_ARMAZENADO.
            lblnmArquivoFisicoP.Tag = lblnmArquivoFisicoP.Caption

            lblinPermiteCopiaP.Caption = "Sim"

            ' A positive nrSequencia marks a personalized document. Zero or less marks the
            ' standard one.
            If rsFormataDocumentoP("nrSequencia").Value > 0 Then
                lblinEspecieP.Caption = "Documento Personalizado"
            Else
                lblinEspecieP.Caption = "Documento Padrão"
            End If
            lblnrVersaoP.Caption = rsFormataDocumentoP("nrVersaoDocumento").Value
            lblnrCamposIncluidosP.Caption = rsFormataDocumentoP("nrTotalCampos").Value
            lblnrVersaoModeloP.Caption = rsFormataDocumentoP("nrVersaoModeloPadrao").Value
            ' Shows the model's update date as day/month/year.
            lbldtAtualizacaoModeloP.Caption = VB6Methods.Format6(rsFormataDocumentoP("dtAtualizacaoModeloPadrao").Value, "DD/MM/YYYY", 0, 0)

            rsFormataDocumentoP.Close()

            If xxxExiste_FD_FormataArquivo(cdFormatacao, nrSequencia, nrDocumento, tpFormatador) Then
                lblnmArquivoFisicoP.Caption = DOCUMENTO_ARMAZENADO
            Else
                If Not supArquivoExiste(lblnmArquivoFisicoP.Caption) Then
                    ' The missing-file warning appears only when the Word option is selected,
                    ' which this routine does for type 1.
                    If optFormatadorP_000.Value Then
                        supSMsgBox("O documento " & lblnmArquivoFisicoP.Caption & " não foi gerado.", vbExclamation + vbOKOnly)
                    End If
                End If
            End If

            cmdVolta.Tag = "<ok>"
        Catch Excecao As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    ''' <summary>
    ''' Reads the HTML text from a path in which Replace swaps every "tmp" for "htm" (so "x.tmp"
    ''' becomes "x.htm"), then returns what zzzRetornaCamposHTML extracts from that text for
    ''' parCampo.
    ''' </summary>
    Private Function zzzCarregaCamposConversaoHTML(parCaminho As String, parCampo As String) As String
        Dim strtexto As String = File.ReadAllText(Replace(parCaminho, "tmp", "htm"))
        parCampo = zzzRetornaCamposHTML(strtexto, parCampo)

        Return parCampo
    End Function

    ''' <summary>
    ''' Rebuilds tvwDocumentos and lstChaves from a single query, adding one list entry for each
    ''' node so the two stay aligned by index.
    ''' </summary>
    Private Sub zzzCarregaDocumentos()
        Try
            Dim cdTipoDocumento As Short
            Dim nrDocumento, qstrNivel As Short
            Dim pblnControlaDocs As Boolean
            Dim strDocANTERIOR, strDoc As String
            Dim nrDocsAux As Short
            Dim rsFormataDocumento As DAORecordset
            ' "K0" means no group has been seen yet, so type nodes that come before the first
            ' group row are added at the root.
            strDocANTERIOR = "K0"
            strDoc = ""
            Dim nrVersao As Short = 0
            Dim item As Object
            tvwDocumentos.Nodes.Clear()
            lstChaves.Clear()

            If Not xxxConsulta_FD_TipoDocumento_LJ_FD_FormataDocumento_Tudo(rsFormataDocumento) Then Exit Sub

            Do While Not rsFormataDocumento.EOF
                If rsFormataDocumento("nrNivel").Value > qstrNivel Then qstrNivel = rsFormataDocumento("nrNivel").Value
                ' Rows with InNatureza "S" are group headers. Each one becomes a root node keyed
                ' "K" plus a running count, resets the type counter, and gets a "*" placeholder
                ' key.
                If rsFormataDocumento("InNatureza").Value = "S" Then
                    nrDocumento = nrDocumento + 1
                    strDocANTERIOR = "K" & CType(nrDocumento, String)
                    nrDocsAux = 0
                    tvwDocumentos.Nodes.Add(, , strDocANTERIOR, rsFormataDocumento("dsTipoDocumento").Value, 2)
                    If supAmbienteDesktop() Then
                        tvwDocumentos.Nodes(tvwDocumentos.Nodes.Count).ExpandedImage = 1
                    End If
                    lstChaves.AddItem("*", -1)
                    ' Until a type node is created under this group, documents are attached
                    ' directly to the group node.
                    pblnControlaDocs = False
                Else
                    ' A new type node is created only when the reduced type code differs from the
                    ' previous row's code, so the code depends on the query returning rows grouped
                    ' by type. For example, the third type under group K2 gets the key "K2Kf3".
                    If cdTipoDocumento <> rsFormataDocumento("cdTipoDocumentoReduzido").Value Then
                        nrDocsAux = nrDocsAux + 1
                        strDoc = strDocANTERIOR & "Kf" & CType(nrDocsAux, String)
                        cdTipoDocumento = rsFormataDocumento("cdTipoDocumentoReduzido").Value
                        If strDocANTERIOR = "K0" Then
                            tvwDocumentos.Nodes.Add(, , strDoc, rsFormataDocumento("dsTipoDocumento").Value, 2)
                        Else
                            tvwDocumentos.Nodes.Add(strDocANTERIOR, MSComctlLib.TreeRelationshipConstants.tvwChild, strDoc, rsFormataDocumento("dsTipoDocumento").Value, 2)
                        End If
                        If supAmbienteDesktop() Then
                            tvwDocumentos.Nodes(tvwDocumentos.Nodes.Count).ExpandedImage = 1
                        End If
                        lstChaves.AddItem("*", -1)
                        pblnControlaDocs = True
                    End If
                    ' Desktop lists every document, but web lists only HTML (type 2) documents.
                    ' nrVersao is never reset during the load, which keeps keys such as "K2Kf3_7"
                    ' unique. The image index is the formatter type plus 2.
                    If supAmbienteDesktop() Or rsFormataDocumento("inTipoFormatacao").Value = 2 Then
                        nrVersao = nrVersao + 1
                        If pblnControlaDocs Then
                            Dim chave As String = String.Format("{0}_{1}", strDoc, nrVersao)
                            tvwDocumentos.Nodes.Add(strDoc, MSComctlLib.TreeRelationshipConstants.tvwChild, chave, rsFormataDocumento("dsDocumento").Value, rsFormataDocumento("inTipoFormatacao").Value + 2)
                        Else
                            Dim chave As String = String.Format("{0}_{1}", strDocANTERIOR, nrVersao)
                            tvwDocumentos.Nodes.Add(strDocANTERIOR, MSComctlLib.TreeRelationshipConstants.tvwChild, chave, rsFormataDocumento("dsDocumento").Value, rsFormataDocumento("inTipoFormatacao").Value + 2)
                        End If
                        ' The key is the four-digit reduced type code, then nrDocumento and
                        ' nrSequencia in four digits each, then "S" and the formatter type, e.g.
                        ' "001200050000S1".
                        lstChaves.AddItem(VB6Methods.Format6(rsFormataDocumento("cdTipoDocumentoReduzido").Value, "0000", 0, 0) & VB6Methods.Format6(rsFormataDocumento("nrDocumento").Value, "0000", 0, 0) & VB6Methods.Format6(rsFormataDocumento("nrSequencia").Value, "0000", 0, 0) & "S" & Trim(VB6Methods.Str6(rsFormataDocumento("inTipoFormatacao").Value)), -1)
                    End If
                End If
                rsFormataDocumento.MoveNext()
            Loop
            rsFormataDocumento.Close()

            ' On desktop, tvwConversao is filled with the same nodes. Nodes are visited in the
            ' order they were added, so each parent key already exists when its children are
            ' added.
            If supAmbienteDesktop() Then
                tvwConversao.Nodes.Clear()
                For Each item In tvwDocumentos.Nodes
                    Dim aux As MSComctlLib.TreeRelationshipConstants = If(item.Parent Is Nothing, MSComctlLib.TreeRelationshipConstants.tvwNext, MSComctlLib.TreeRelationshipConstants.tvwChild)
                    tvwConversao.Nodes.Add(item.Parent?.Key, aux, item.Key, item.Text, item.Image).ExpandedImage = item.ExpandedImage
                Next
                If Not tvwConversao Is Nothing Then CObj(tvwConversao).ExpandAll()
            End If
        Catch Excecao As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

End Class
