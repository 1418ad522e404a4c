' Runs the document-formatting screen. It fills a clrInserirCampos controller's query/field tree,
' switches the form between the document list and formatting mode, and reacts to selection in the
' document tree by enabling toolbar buttons and picking a formatter object. It also wraps the SQL
' statements used on the FD_ tables. Each tree node is paired with a row in a hidden list,
' lstChaves, through the node's Tag or Index. That row is a fixed-width key string whose character
' slices decide what the selection allows. The selection sets glbtpFormatador, which later decides
' both the formatter class and how the formatting panel is shown.
Partial Public Class clrFormatacaoDocumento
    Inherits SUControlador

    ''' <summary>
    ''' Cancel button that is disabled every time the form enters formatting mode.
    ''' </summary>
    Public WithEvents cmdCancelar As PrilaLio.ISUCommandButton
    ''' <summary>
    ''' Copy panel that is hidden and disabled whenever the form returns to list mode, together with
    ''' panPropriedades.
    ''' </summary>
    Public WithEvents panCopiar As PrilaLio.ISUPictureBox
    Public WithEvents panPropriedades As PrilaLio.ISUPictureBox
    ''' <summary>
    ''' Shows the physical file name; it is blanked when the form leaves formatting mode.
    ''' </summary>
    Public WithEvents lblnmArquivoFisico As PrilaLio.ISULabel

    ''' <summary>
    ''' Adds a top-level category node to the controller's tree and a matching placeholder row in
    ''' its key list. The node's Tag stores that row's index so the node can be mapped back to its
    ''' key. For example, category 5 gets the node key "K5" with image 2, and the field nodes of
    ''' that category are later attached under "K5".
    ''' </summary>
    Private Sub zzzAdicionaCategoriaInsereCampos(ByRef parControlador As clrInserirCampos, _
                                                 ByVal parCategoria As Short, _
                                                 ByVal parDsQuery As String)

        ' The "*" placeholder gives category nodes a key row like any field node, so node Tags
        ' always point at a real row even though categories carry no field data.
        parControlador.lstChaves.AddItem("*", -1)

        ' Node keys must be unique in a TreeView, so each category number should be added only
        ' once before its fields are added.
        With parControlador.tvwQuerys.Nodes.Add(, , "K" & parCategoria, parDsQuery, 2)

            .Tag = parControlador.lstChaves.NewIndex

            ' The expanded-node image is set only in the desktop environment; elsewhere the node
            ' keeps its single image.
            If supAmbienteDesktop() Then
                .ExpandedImage = 1
            End If

        End With

    End Sub

    ''' <summary>
    ''' Adds one field under its category node and stores a fixed-width key row for it in lstChaves.
    ''' Query and field numbers are padded to four digits, the multi-record flag becomes "S" or "N",
    ''' the field type is padded to two digits, and the field name is appended. For example, query
    ''' 12, field 3, multi-record nonzero, type 7 and name "NOME" give "00120003S07NOME". The parts
    ''' sit at characters 1–4, 5–8, 9, 10–11 and from 12 on, which is how anything reading the row
    ''' must slice it.
    ''' </summary>
    Private Sub zzzAdicionaElementoInsereCampos(ByRef parControlador As clrInserirCampos, _
                                               ByVal parCategoria As Short, _
                                               ByVal parNrQuery As Short, _
                                               ByVal parNrCampo As Short, _
                                               ByVal parInMultiplosRegistros As Short, _
                                               ByVal parTpCampo As Short, _
                                               ByVal parnmCampo As String, _
                                               ByVal parDsCampo As String)

        parControlador.lstChaves.AddItem(VBLibrary.VB6Methods.Format6(parNrQuery, "0000", 0, 0) _
                                       & VBLibrary.VB6Methods.Format6(parNrCampo, "0000", 0, 0) _
                                       & If(parInMultiplosRegistros <> 0, "S", "N") _
                                       & VBLibrary.VB6Methods.Format6(parTpCampo, "00", 0, 0) _
                                       & parnmCampo, -1)

        ' The child node key combines only the category and field numbers, e.g. "K5K3"; the parent
        ' key "K5" must already exist. Multi-record fields get image 4 and single-record fields
        ' image 3.
        With parControlador.tvwQuerys.Nodes.Add("K" & parCategoria, VBLibrary.MSComctlLib.TreeRelationshipConstants.tvwChild, String.Format("K{0}K{1}", parCategoria, parNrCampo), parDsCampo, If(parInMultiplosRegistros <> 0, 4, 3))
            ' Links the node to the key row just added, the same way category nodes are linked.
            .Tag = parControlador.lstChaves.NewIndex
        End With

    End Sub

    ''' <summary>
    ''' Switches the form between formatting mode (True) and document-list mode (False). Formatting
    ''' mode hides the toolbar, locks the document tree and shows the formatting panel. List mode
    ''' does the reverse, clears the HTML editor and the document detail labels, and puts focus
    ''' back.
    ''' </summary>
    Private Sub zzzAlternaApresentacaoFormulario(ByVal parSeFormatacao As Boolean)
        Try
            ' The frame caption is reset on every call, so the document name appended below never
            ' accumulates across repeated calls.
            fraDocumento.Text = "Documento:"

            If parSeFormatacao Then

                FormCaption = "Formatação de Documentos - Formatação"
                ' Needs a selected tree node; with none selected this line throws and the handler
                ' below receives the error.
                fraDocumento.Text &= " " & tvwDocumentos.SelectedItem.Text
                sbbButtonBar.Enabled = False
                sbbButtonBar.Visible = False
                tvwDocumentos.Enabled = False
                panFormatacao.Enabled = True
                panFormatacao.Visible = True
                fraAviso.Visible = False
                fraOperacao.Visible = True
                ' glbtpFormatador comes from the last selection in tvwDocumentos_Click. Type 1
                ' shows the cancel label, type 2 also shows the HTML editor, and type 3 hides the
                ' cancel label. Any other value leaves these controls as they were.
                If glbtpFormatador = 1 Then

                    lblCancelarOperacao.Visible = True

                ElseIf glbtpFormatador = 2 Then

                    rtbEditorHTML.Visible = True
                    lblCancelarOperacao.Visible = True

                ElseIf glbtpFormatador = 3 Then

                    lblCancelarOperacao.Visible = False

                End If
                ' Cancel starts disabled on every entry into formatting mode, whatever the
                ' formatter type.
                cmdCancelar.Enabled = False

            Else

                FormCaption = "Formatação de Documentos"
                sbbButtonBar.Enabled = True
                sbbButtonBar.Visible = True
                panFormatacao.Enabled = False
                panFormatacao.Visible = False
                tvwDocumentos.Enabled = True
                rtbEditorHTML.Visible = False
                ' Empties the HTML editor so content from the previous document is not shown the
                ' next time the editor becomes visible.
                rtbEditorHTML.Html = String.Empty
                panCopiar.Enabled = False
                panCopiar.Visible = False
                panPropriedades.Enabled = False
                panPropriedades.Visible = False
                ' The detail labels are cleared so nothing from the previously formatted document
                ' remains on the list screen.
                lblnmArquivoFisico.Caption = ""
                lbldtAtualizacao.Caption = ""
                lblNrVersao.Caption = ""
                lblnrVersaoWord.Caption = ""
                lblnrGravacao.Caption = ""

                ' Focus goes back to the document tree on desktop and to the toolbar elsewhere.
                If supAmbienteDesktop() Then
                    supVoltaCampo(tvwDocumentos)
                Else
                    supVoltaCampo(sbbButtonBar)
                End If

            End If

        Catch exExcecao As Exception

            ' When supTrataErro returns True, Stop breaks into the debugger, as in the other
            ' handlers of this class.
            If supTrataErro(Err, "") Then
                Stop
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Deletes the model file only when its upper-cased name contains ".TMP.". For example,
    ''' "modelo.tmp.doc" is removed while "modelo.doc" is kept, so permanent models survive a call.
    ''' </summary>
    Private Sub zzzApagaModeloTemporario()

        If InStr(UCase(glfNmModelo), ".TMP.") > 0 Then
            supExcluiArquivo(glfNmModelo)
        End If

    End Sub

    ''' <summary>
    ''' Returns False without touching Word when zzzDocumentoValidoWord rejects the document.
    ''' Otherwise it brings glfDocumentoWord to the front and returns True.
    ''' </summary>
    Private Function zzzAtivaDocumentoWord() As Boolean

        If Not zzzDocumentoValidoWord() Then

            zzzAtivaDocumentoWord = False

        Else

            glfDocumentoWord.Activate()

            zzzAtivaDocumentoWord = True

        End If

    End Function

    ''' <summary>
    ''' Runs on every selection change, and also on each key release. It enables or disables the
    ''' toolbar buttons from the selected node's key row and sets panMensagem. It also sets
    ''' glbtpFormatador and creates a fresh formatter for types 1 to 3.
    ''' </summary>
    Public Sub tvwDocumentos_Click()

        Try
            If tvwDocumentos.Nodes.Count > -1 Then

                ' With no selection the handler leaves early, so the buttons, glbtpFormatador and
                ' Formatador keep their previous state.
                If tvwDocumentos.SelectedItem Is Nothing Then
                    Return
                End If

                ' Nodes with image 3 or higher are treated as documents; lower images are grouping
                ' nodes, which only get a hint message and have every action button disabled.
                If tvwDocumentos.SelectedItem.Image >= 3 Then

                    ' Formatting and properties are enabled only with write permission; without it
                    ' they keep whatever state they already had.
                    If glfPermissaoGravacao Then
                        sbbButtonBar.Buttons("Formata").Enabled = True
                        sbbButtonBar.Buttons("Propriedades").Enabled = True
                    End If

                    ' lstChaves is zero-based while node Index starts at 1, hence the -1.
                    ' Characters 9–12 of the key row are read as a number: for example "0003"
                    ' gives 3, which marks a personalised document that may be deleted, while
                    ' "0000" marks a standard document.
                    If CShort(Mid$(lstChaves.List(tvwDocumentos.SelectedItem.Index - 1), 9, 4)) > 0 Then

                        If glfPermissaoExclusao Then
                            sbbButtonBar.Buttons("Exclui").Enabled = True
                        End If

                        panMensagem.Caption = "Documento Personalizado: é permitida a cópia do documento e, também, sua exclusão."

                    Else

                        ' Character 13 of the key row is the copy flag: "S" means the standard
                        ' document may be copied, anything else means it may not.
                        If Mid$(lstChaves.List(tvwDocumentos.SelectedItem.Index - 1), 13, 1) = "S" Then
                            panMensagem.Caption = "Documento Padrão: é permitida a cópia do documento, mas não a sua exclusão."

                        Else
                            panMensagem.Caption = "Documento Padrão Não Copiável: o sistema não permite a cópia deste documento."

                        End If

                        ' Standard documents can never be deleted, regardless of permissions.
                        sbbButtonBar.Buttons("Exclui").Enabled = False

                    End If

                    ' Converting the comparison with CShort turns True into -1, which combined
                    ' with the permission flag by And yields True. Copy is therefore enabled only
                    ' when character 13 is "S" and write permission is held.
                    sbbButtonBar.Buttons("Copia").Enabled = (CShort(Mid$(lstChaves.List(tvwDocumentos.SelectedItem.Index - 1), 13, 1) = "S") And glfPermissaoGravacao)
                    ' Character 14 of the key row is converted implicitly to the formatter type;
                    ' for example "2" selects the HTML formatter in the Select Case below.
                    glbtpFormatador = Mid$(lstChaves.List(tvwDocumentos.SelectedItem.Index - 1), 14, 1)
                Else

                    ' The double-click/Enter hint is shown only on desktop; other environments get
                    ' an empty message.
                    If supAmbienteDesktop() Then
                        panMensagem.Caption = "Para mostrar os documentos deste tipo, utilize um duplo clique ou pressione a tecla <Enter>."
                    Else
                        panMensagem.Caption = String.Empty
                    End If

                    ' Resetting to 0 means the Select Case below creates no formatter for grouping
                    ' nodes.
                    glbtpFormatador = 0
                    sbbButtonBar.Buttons("Formata").Enabled = False
                    sbbButtonBar.Buttons("Copia").Enabled = False
                    sbbButtonBar.Buttons("Propriedades").Enabled = False
                    sbbButtonBar.Buttons("Exclui").Enabled = False

                End If

            End If

            ' A new formatter instance replaces the old one on every click on a document node. For
            ' type 0 or any value other than 1 to 3, Formatador keeps its previous object.
            Select Case glbtpFormatador

                Case 1
                    Formatador = New clsFormatadorWord

                Case 2
                    Formatador = New clsFormatadorHtml

                Case 3
                    Formatador = New clsFormatadorOpen

            End Select

        Catch exExcecao As Exception

            If supTrataErro(Err, "") Then
                Stop
            End If

        End Try

    End Sub

    ''' <summary>
    ''' A double-click on a document node starts formatting only if the Formata button is currently
    ''' enabled, so the permission checks made by the click handler also apply here.
    ''' </summary>
    Public Sub tvwDocumentos_DblClick()
        Try
            ' SelectedItem is not checked for Nothing here; the Enter-key path checks it, and a
            ' direct double-click with no selection ends in the error handler.
            If tvwDocumentos.SelectedItem.Image >= 3 Then
                If sbbButtonBar.Buttons("Formata").Enabled = True Then
                    sbbButtonBar.Buttons("Formata").Enabled = True
                    zzzBotaoFormata()
                End If
            End If

        Catch exExceacao As Exception

            If supTrataErro(Err, "") Then
                Stop
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Enter on a selected node is handled exactly like a double-click.
    ''' </summary>
    Public Sub tvwDocumentos_KeyPress(ByRef KeyAscii As Short)
        Try
            If KeyAscii = Keys.Enter AndAlso tvwDocumentos.SelectedItem IsNot Nothing Then
                tvwDocumentos_DblClick()
            End If
        Catch exExcecao As Exception

            If supTrataErro(Err, "") Then
                Stop
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Re-running the click logic on key release keeps the buttons and messages in step when the
    ''' selection is moved with the keyboard.
    ''' </summary>
    Public Sub tvwDocumentos_KeyUp(ByRef KeyCode As Short, ByRef Shift As Short)
        tvwDocumentos_Click()
    End Sub

    ''' <summary>
    ''' Sets the formatting type of one document row, identified by type, number and sequence, and
    ''' resets its document version to 0. It returns the SQL helper's Boolean result.
    ''' </summary>
    Friend Function xxxAltera_FD_FormataDocumento(ByVal parcdTipoDocumento As Short, _
                                                  ByVal parnrDocumento As Short, _
                                                  ByVal parnrSequencia As Short, _
                                                  ByVal parinTipoFormatacao As Short) As Boolean

        xxxAltera_FD_FormataDocumento = supExecutaSQL("UPDATE FD_FormataDocumento SET nrVersaoDocumento = 0" _
                                                    & ", inTipoFormatacao = " & parinTipoFormatacao _
                                                    & " WHERE cdTipoDocumento = " & parcdTipoDocumento _
                                                    & " AND nrDocumento = " & parnrDocumento _
                                                    & " AND nrSequencia = " & parnrSequencia _
                                                    , 512, Nothing)

    End Function

    ''' <summary>
    ''' Writes the version, formatting type, used-queries list, field count and model/formatter
    ''' version data from the container into one document row. Numeric fields go through AsInteger
    ''' and text fields through SQLString2, so the container must hold all seven named fields.
    ''' </summary>
    Friend Function xxxAltera_FD_FormataDocumento2(ByVal parcdTipoDocumento As Short, _
                                                   ByVal parnrDocumento As Short, _
                                                   ByVal parnrSequencia As Short, _
                                                   ByVal parDados As clsContainer) As Boolean

        xxxAltera_FD_FormataDocumento2 = supExecutaSQL("UPDATE FD_FormataDocumento SET" _
                                                     & " nrVersaoDocumento = " & parDados.Fields("nrVersaoDocumento").AsInteger _
                                                     & ", inTipoFormatacao = " & parDados.Fields("inTipoFormatacao").AsInteger _
                                                     & ", dsQuerysUtilizadas = " & parDados.Fields("dsQuerysUtilizadas").SQLString2 _
                                                     & ", nrTotalCampos = " & parDados.Fields("nrTotalCampos").AsInteger _
                                                     & ", nrVersaoModeloPadrao = " & parDados.Fields("nrVersaoModeloPadrao").SQLString2 _
                                                     & ", dtAtualizacaoModeloPadrao = " & parDados.Fields("dtAtualizacaoModeloPadrao").SQLString2 _
                                                     & ", nrVersaoFormatador = " & parDados.Fields("nrVersaoFormatador").SQLString2 _
                                                     & " WHERE cdTipoDocumento = " & parcdTipoDocumento _
                                                     & " AND nrDocumento = " & parnrDocumento _
                                                     & " AND nrSequencia = " & parnrSequencia _
                                                     , 512, Nothing)

    End Function

    ''' <summary>
    ''' Removes every FD_FormataArquivo row with the given three-part key, whatever its formatting
    ''' type.
    ''' </summary>
    Friend Function xxxApaga_FD_FormataArquivo(ByVal parcdTipoDocumento As Short, _
                                               ByVal parnrDocumento As Short, _
                                               ByVal parnrSequencia As Short) As Boolean

        xxxApaga_FD_FormataArquivo = supExecutaSQL("DELETE FROM FD_FormataArquivo" _
                                                 & " WHERE cdTipoDocumento = " & parcdTipoDocumento _
                                                 & " AND nrDocumento = " & parnrDocumento _
                                                 & " AND nrSequencia = " & parnrSequencia _
                                                 , 512, Nothing)

    End Function

    ''' <summary>
    ''' Removes every FD_FormataDocumento row with the given three-part key.
    ''' </summary>
    Friend Function xxxApaga_FD_FormataDocumento(ByVal parcdTipoDocumento As Short, _
                                                 ByVal parnrDocumento As Short, _
                                                 ByVal parnrSequencia As Short) As Boolean

        xxxApaga_FD_FormataDocumento = supExecutaSQL("DELETE FROM FD_FormataDocumento" _
                                                   & " WHERE cdTipoDocumento = " & parcdTipoDocumento _
                                                   & " AND nrDocumento = " & parnrDocumento _
                                                   & " AND nrSequencia = " & parnrSequencia _
                                                   , 512, Nothing)

    End Function

    ''' <summary>
    ''' Removes every field/query link row that belongs to the given document key.
    ''' </summary>
    Friend Function xxxApaga_FD_FormataDocumentoCampoQuery(ByVal parcdTipoDocumento As Short, _
                                                           ByVal parnrDocumento As Short, _
                                                           ByVal parnrSequencia As Short) As Boolean

        xxxApaga_FD_FormataDocumentoCampoQuery = supExecutaSQL("DELETE FROM FD_FormataDocumentoCampoQuery" _
                                                             & " WHERE cdTipoDocumento = " & parcdTipoDocumento _
                                                             & " AND nrDocumento = " & parnrDocumento _
                                                             & " AND nrSequencia = " & parnrSequencia _
                                                             , 512, Nothing)

    End Function

    ''' <summary>
    ''' Loads all columns of one document row into parRetorno; the Boolean is the helper's result.
    ''' </summary>
    Friend Function xxxConsulta_FD_FormataDocumento(ByVal parcdTipoDocumento As Short, _
                                                    ByVal parnrDocumento As Short, _
                                                    ByVal parnrSequencia As Short, _
                                                    ByRef parRetorno As VBLibrary.DAORecordset) As Boolean

        xxxConsulta_FD_FormataDocumento = supConsultaSQL("SELECT * FROM FD_FormataDocumento" _
                                                       & " WHERE cdTipoDocumento = " & parcdTipoDocumento _
                                                       & " AND nrDocumento = " & parnrDocumento _
                                                       & " AND nrSequencia = " & parnrSequencia _
                                                       , 512, Nothing, parRetorno _
                                                       )

    End Function

    ''' <summary>
    ''' This overload returns matching rows through parRetorno as a single constant column named
    ''' existe, so the caller tests the recordset rather than the return value. It filters on the
    ''' formatting type as well as the three-part key.
    ''' </summary>
    Friend Function xxxExiste_FD_FormataArquivo(ByVal parcdTipoDocumento As Short, _
                                                ByVal parnrDocumento As Short, _
                                                ByVal parnrSequencia As Short, _
                                                ByVal parFormatador As Short, _
                                                ByRef parRetorno As VBLibrary.DAORecordset) As Boolean

        xxxExiste_FD_FormataArquivo = supConsultaSQL("SELECT 'S' existe FROM FD_FormataArquivo" _
                                                   & " WHERE cdTipoDocumento = " & parcdTipoDocumento _
                                                   & " AND nrDocumento = " & parnrDocumento _
                                                   & " AND nrSequencia = " & parnrSequencia _
                                                   & " AND inTipoFormatacao = " & parFormatador _
                                                   , 512, Nothing, parRetorno _
                                                   )

    End Function

    ''' <summary>
    ''' Reads the key, description, location and formatting-type columns of every document, with no
    ''' filter and no ORDER BY.
    ''' </summary>
    Friend Function xxxConsulta_FD_FormataDocumento_Tudo(ByRef parRetorno As VBLibrary.DAORecordset) As Boolean

        xxxConsulta_FD_FormataDocumento_Tudo = supConsultaSQL("SELECT cdTipoDocumento, nrDocumento, nrSequencia" _
                                                        & ", dsDocumento, nmSubdiretorio, nmArquivoFisico, inTipoFormatacao" _
                                                        & " FROM FD_FormataDocumento" _
                                                        , 512, Nothing, parRetorno _
                                                        )

    End Function

    ''' <summary>
    ''' Returns, for one document type and number (sequence is not used), each linked query with all
    ''' of its fields. The query columns are aliased with FDQ/FQ prefixes so they do not clash with
    ''' the field table's columns from C.*. Sorting by query description and then field description
    ''' keeps each query's fields together in display order.
    ''' </summary>
    Friend Function xxxConsulta_FD_FormataDocumentoQuery_IJ_FDFQ_IJ_FDFCQ(ByVal parcdTipoDocumento As Short, _
                                                                         ByVal parnrDocumento As Short, _
                                                                         ByRef parRetorno As VBLibrary.DAORecordset) As Boolean

        xxxConsulta_FD_FormataDocumentoQuery_IJ_FDFQ_IJ_FDFCQ = supConsultaSQL("SELECT D.nrQuery AS FDQnrQuery, D.inMultiplosRegistros AS FDQinMultiplosRegistros" _
                                                                             & ", Q.dsQueryUsuario AS FQdsQueryUsuario, C.*" _
                                                                             & " FROM FD_FormataDocumentoQuery D" _
                                                                             & " INNER JOIN FD_FormataQuery Q ON D.nrQuery = Q.nrQuery" _
                                                                             & " INNER JOIN FD_FormataCampoQuery C ON Q.nrQuery = C.nrQuery" _
                                                                             & " WHERE D.cdTipoDocumento = " & parcdTipoDocumento _
                                                                             & " AND D.nrDocumento = " & parnrDocumento _
                                                                             & " ORDER BY Q.dsQueryUsuario, C.dsCampoUsuario" _
                                                                             , 512, Nothing, parRetorno _
                                                                             )

    End Function

    ''' <summary>
    ''' Joins the document to its type on cdTipoDocumentoReduzido, so the type description comes
    ''' back alongside all document columns for the one key.
    ''' </summary>
    Friend Function xxxConsulta_FD_TipoDocumento_IJ_FD_FormataDocumento(ByVal parcdTipoDocumento As Short, _
                                                                        ByVal parnrDocumento As Short, _
                                                                        ByVal parnrSequencia As Short, _
                                                                        ByRef parRetorno As VBLibrary.DAORecordset) As Boolean

        xxxConsulta_FD_TipoDocumento_IJ_FD_FormataDocumento = supConsultaSQL("SELECT T.dsTipoDocumento, F.*" _
                                                                           & " FROM FD_TipoDocumento T" _
                                                                           & " INNER JOIN FD_FormataDocumento F" _
                                                                           & " ON T.cdTipoDocumentoReduzido = F.cdTipoDocumento" _
                                                                           & " WHERE F.cdTipoDocumento = " & parcdTipoDocumento _
                                                                           & " AND F.nrDocumento = " & parnrDocumento _
                                                                           & " AND F.nrSequencia = " & parnrSequencia _
                                                                           , 512, Nothing, parRetorno _
                                                                           )

    End Function

    ''' <summary>
    ''' The LEFT JOIN keeps document types that have no documents; for those rows every F column is
    ''' null. Sorting by type, document and sequence groups each type's documents together.
    ''' </summary>
    Friend Function xxxConsulta_FD_TipoDocumento_LJ_FD_FormataDocumento_Tudo(ByRef parRetorno As VBLibrary.DAORecordset) As Boolean

        xxxConsulta_FD_TipoDocumento_LJ_FD_FormataDocumento_Tudo = supConsultaSQL("SELECT T.cdTipoDocumentoReduzido, T.dsTipoDocumento, T.inNatureza" _
                                                                                & ", T.nrNivel, F.nrDocumento, F.dsDocumento, F.nrSequencia" _
                                                                                & ", F.inPermiteCopia, F.inTipoFormatacao" _
                                                                                & " FROM FD_TipoDocumento T" _
                                                                                & " LEFT JOIN FD_FormataDocumento F" _
                                                                                & " ON T.cdTipoDocumentoReduzido = F.cdTipoDocumento" _
                                                                                & " ORDER BY T.cdTipoDocumento, F.nrDocumento, F.nrSequencia" _
                                                                                , 512, Nothing, parRetorno _
                                                                                )

    End Function
    ''' <summary>
    ''' This overload only reports whether a file row exists for the key and formatting type, using
    ''' supExisteSQL instead of returning the rows.
    ''' </summary>
    Friend Function xxxExiste_FD_FormataArquivo(ByVal parcdTipoDocumento As Short, _
                                                ByVal parnrDocumento As Short, _
                                                ByVal parnrSequencia As Short, _
                                                ByVal parinTipoFormatacao As Short) As Boolean

        xxxExiste_FD_FormataArquivo = supExisteSQL("SELECT cdTipoDocumento FROM FD_FormataArquivo" _
                                                 & " WHERE cdTipoDocumento = " & parcdTipoDocumento _
                                                 & " AND nrDocumento = " & parnrDocumento _
                                                 & " AND nrSequencia = " & parnrSequencia _
                                                 & " AND inTipoFormatacao = " & parinTipoFormatacao _
                                                 , 512, Nothing)

    End Function

    ''' <summary>
    ''' Inserts one document row with fourteen columns taken from the container. The model update
    ''' date is the one value formatted through supSQLDate; the other values use AsInteger or
    ''' SQLString2 according to their column type.
    ''' </summary>
    Friend Function xxxInsere_FD_FormataDocumento(ByVal parDados As clsContainer) As Boolean

        xxxInsere_FD_FormataDocumento = supExecutaSQL("INSERT INTO FD_FormataDocumento" _
                                                    & " (cdTipoDocumento" _
                                                    & ", nrDocumento" _
                                                    & ", nrSequencia" _
                                                    & ", dsDocumento" _
                                                    & ", nmSubDiretorio" _
                                                    & ", nmArquivoFisico" _
                                                    & ", inTipoFormatacao" _
                                                    & ", nrVersaoFormatador" _
                                                    & ", nrVersaoModeloPadrao" _
                                                    & ", dtAtualizacaoModeloPadrao" _
                                                    & ", nrVersaoDocumento" _
                                                    & ", dsQuerysUtilizadas" _
                                                    & ", nrTotalCampos" _
                                                    & ", inPermiteCopia" _
                                                    & ") VALUES (" _
                                                    & parDados.Fields("cdTipoDocumento").AsInteger _
                                                    & ", " & parDados.Fields("nrDocumento").AsInteger _
                                                    & ", " & parDados.Fields("nrSequencia").AsInteger _
                                                    & ", " & parDados.Fields("dsDocumento").SQLString2 _
                                                    & ", " & parDados.Fields("nmSubDiretorio").SQLString2 _
                                                    & ", " & parDados.Fields("nmArquivoFisico").SQLString2 _
                                                    & ", " & parDados.Fields("inTipoFormatacao").AsInteger _
                                                    & ", " & parDados.Fields("nrVersaoFormatador").SQLString2 _
                                                    & ", " & parDados.Fields("nrVersaoModeloPadrao").SQLString2 _
                                                    & ", " & supSQLDate(parDados.Fields("dtAtualizacaoModeloPadrao").AsDate) _
                                                    & ", " & parDados.Fields("nrVersaoDocumento").AsInteger _
                                                    & ", " & parDados.Fields("dsQuerysUtilizadas").SQLString2 _
                                                    & ", " & parDados.Fields("nrTotalCampos").AsInteger _
                                                    & ", " & parDados.Fields("inPermiteCopia").AsInteger _
                                                    & ")" _
                                                    , 512, Nothing)

    End Function

    ''' <summary>
    ''' Inserts one link between a document key and a query field, with its Word field name and
    ''' question text.
    ''' </summary>
    Friend Function xxxInsere_FD_FormataDocumentoCampoQuery(ByVal parDados As clsContainer) As Boolean

        xxxInsere_FD_FormataDocumentoCampoQuery = supExecutaSQL("INSERT INTO FD_FormataDocumentoCampoQuery" _
                                                              & " (cdTipoDocumento" _
                                                              & ", nrDocumento" _
                                                              & ", nrSequencia" _
                                                              & ", nrQuery" _
                                                              & ", nrCampo" _
                                                              & ", nmCampoWord" _
                                                              & ", dsPergunta" _
                                                              & ") VALUES (" _
                                                              & parDados.Fields("cdTipoDocumento").AsInteger _
                                                              & ", " & parDados.Fields("nrDocumento").AsInteger _
                                                              & ", " & parDados.Fields("nrSequencia").AsInteger _
                                                              & ", " & parDados.Fields("nrQuery").AsInteger _
                                                              & ", " & parDados.Fields("nrCampo").AsInteger _
                                                              & ", " & parDados.Fields("nmCampoWord").SQLString2 _
                                                              & ", " & parDados.Fields("dsPergunta").SQLString2 _
                                                              & ")" _
                                                              , 512, Nothing)

    End Function

    ''' <summary>
    ''' Returns the highest nrSequencia among the rows for one document type and number. The -1 and
    ''' the column name "Maior" go to supValorSQL along with the SQL text, which uses the same
    ''' alias.
    ''' </summary>
    Friend Function xxxRetorna_FD_FormataDocumento_MAX_nrSequencia(ByVal parcdTipoDocumento As Short, _
                                                                   ByVal parnrDocumento As Short) As Short

        xxxRetorna_FD_FormataDocumento_MAX_nrSequencia = supValorSQL("SELECT MAX(nrSequencia) AS Maior FROM FD_FormataDocumento" _
                                                                   & " WHERE cdTipoDocumento = " & parcdTipoDocumento _
                                                                   & " AND nrDocumento = " & parnrDocumento, 512, Nothing, "Maior", -1 _
                                                                   )

    End Function

End Class
