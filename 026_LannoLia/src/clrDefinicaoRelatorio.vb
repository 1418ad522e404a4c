' Implements the report-definition screen's handlers: it edits the report's column list, loads
' other reports into a list, and keeps the options that depend on each other consistent. Columns
' are edited in a single set of editor fields and written into the glfColunas record set at the
' grid's selected row, and the grid is redrawn from that set. The insert button's caption chooses
' between appending a new column and updating the selected one. Several properties hide whether
' the screen runs on the desktop or the web by reading from a different control in each case. In
' every handler, an exception goes to supTrataErro, and the code breaks into the debugger only
' when that call returns True.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports Newtonsoft.Json
Imports PrilaLio
Imports VBLibrary

Imports VB = Microsoft.VisualBasic

<VBLibrary.VB6Object("dorsaBex.frmDefinicaoRelatorio")>
Partial Public Class clrDefinicaoRelatorio
    Inherits SUControlador

    Dim glfSelStart As Integer

    Dim glfTiposDocumentoGD As clsContainer

#Region "Controles"

    Public WithEvents chkinSaidaCriptografada As ISUCheckBox
    Public WithEvents chkinUtilizaAssinatura As ISUCheckBox

    Public WithEvents mskTituloCol As ISUMask
    Public WithEvents mskTamCol As ISUMask
    Public WithEvents mskMascara As ISUMask

    Public WithEvents cboAlinTitCol As ISUComboBox
    Public WithEvents cboAlinDadCol As ISUComboBox

    Public WithEvents chkColunaVisivel As ISUCheckBox
    Public WithEvents chkTraduzValores As ISUCheckBox
    Public WithEvents cmdInsCol As ISUCommandButton
    Public WithEvents cmdDelCol As ISUCommandButton
    Public WithEvents cmdMoveAnterior As ISUCommandButton
    Public WithEvents cmdMoveProximo As ISUCommandButton

    Public WithEvents trgColunas As ISUGrid

    Public WithEvents lstRelatorios As ISUListBox

    Public WithEvents mskCodigo As ISUMask

    Public WithEvents panMacros As ISUPictureBox

    Public WithEvents cmdProcura As ISUCommandButton
    Public WithEvents imgFigura As ISUPictureBox

    Public WithEvents mskFonte1 As ISUMask

    Public WithEvents mskFonte2 As ISUMask

    Public WithEvents mskFonte3 As ISUMask

    Public WithEvents mskFonteDados As ISUMask

    Public WithEvents cboWFonte1 As ISUComboBox
    Public WithEvents cboWFonte2 As ISUComboBox
    Public WithEvents cboWFonte3 As ISUComboBox
    Public WithEvents cboWFonteDados As ISUComboBox

    Public WithEvents mskWUploadPicture As ISUMask

    Public WithEvents chkInIntegradoGD As ISUCheckBox
    Public WithEvents mskTpDocumentoGD As ISUMask

    ''' <summary>
    ''' Caption that marks the column editor as being in insert mode. CmdInsCol_Click compares the
    ''' button's text with this value, so both must come from this property. The ampersand adds a
    ''' keyboard access key on the desktop only.
    ''' </summary>
    Private ReadOnly Property InsereColuna As String
        Get
            If supAmbienteDesktop() Then
                InsereColuna = "&Insere"
            Else
                InsereColuna = "Insere"
            End If
        End Get
    End Property

    Private ReadOnly Property AlteraColuna As String
        Get
            If supAmbienteDesktop() Then
                AlteraColuna = "Al&tera"
            Else
                AlteraColuna = "Altera"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Picture path: on the desktop it is kept in the search button's Tag, and on the web it is
    ''' kept in the upload field. Callers can use this property without checking which environment
    ''' is active.
    ''' </summary>
    Private Property CaminhoFigura() As String
        Get

            If Not supAmbienteDesktop() Then
                Return mskWUploadPicture.Text
            Else
                Return cmdProcura.Tag
            End If

        End Get
        Set(value As String)

            If supAmbienteDesktop() Then
                cmdProcura.Tag = value
            Else
                mskWUploadPicture.Text = value
            End If

        End Set
    End Property

    ''' <summary>
    ''' Font name for the first level. On the web it comes from a combo box, and on the desktop from
    ''' a mask field. Fonte2, Fonte3 and FonteDados follow the same split.
    ''' </summary>
    Private ReadOnly Property Fonte1() As String
        Get
            If Not supAmbienteDesktop() Then
                Return cboWFonte1.Text
            Else
                Return mskFonte1.Text
            End If
        End Get

    End Property

    Private ReadOnly Property Fonte2() As String
        Get
            If Not supAmbienteDesktop() Then
                Return cboWFonte2.Text
            Else
                Return mskFonte2.Text
            End If
        End Get
    End Property

    Private ReadOnly Property Fonte3() As String
        Get
            If Not supAmbienteDesktop() Then
                Return cboWFonte3.Text
            Else
                Return mskFonte3.Text
            End If
        End Get
    End Property

    Private ReadOnly Property FonteDados() As String
        Get
            If Not supAmbienteDesktop() Then
                Return cboWFonteDados.Text
            Else
                Return mskFonteDados.Text
            End If
        End Get
    End Property


#End Region

    ''' <summary>
    ''' If zzzValidaFontePdf rejects the chosen font, the combo is set back to its first entry. The
    ''' other three font combos below follow the same rule.
    ''' </summary>
    Public Sub cboWFonte1_Click()

        Try
            If Not zzzValidaFontePdf(cboWFonte1.Text) Then
                cboWFonte1.ListIndex = 0
            End If
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub

    Public Sub cboWFonte2_Click()

        Try
            If Not zzzValidaFontePdf(cboWFonte2.Text) Then
                cboWFonte2.ListIndex = 0
            End If
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub

    Public Sub cboWFonte3_Click()

        Try
            If Not zzzValidaFontePdf(cboWFonte3.Text) Then
                cboWFonte3.ListIndex = 0
            End If
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub

    Public Sub cboWFonteDados_Click()

        Try
            If Not zzzValidaFontePdf(cboWFonteDados.Text) Then
                cboWFonteDados.ListIndex = 0
            End If
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub


    Public Sub chkInIntegradoGD_Click() Handles chkInIntegradoGD.Click

        Try
            ' The document-type field is usable only while the integration checkbox is both
            ' enabled and checked. So disabling the checkbox also locks the field, even if it
            ' stays ticked.
            mskTpDocumentoGD.Enabled = (chkInIntegradoGD.Enabled AndAlso chkInIntegradoGD.Checked)
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub


    Public Sub chkinSaidaCriptografada_Click()

        Try
            ' Signing is allowed only for encrypted output. Unchecking encryption also clears the
            ' signature option, so an unencrypted, signed setting cannot be left behind.
            If chkinSaidaCriptografada.Value = 1 Then
                chkinUtilizaAssinatura.Enabled = True
            Else
                chkinUtilizaAssinatura.Enabled = False
                chkinUtilizaAssinatura.Value = 0
            End If
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub

    ''' <summary>
    ''' Sets the column editor back to its defaults: empty title, width 0, visible, no value
    ''' translation. It also returns the button to insert mode and disables the delete and move
    ''' buttons, which apply only to a selected row.
    ''' </summary>
    Public Sub cmdAnula_Click()

        Try

            mskTituloCol.Text = ""
            mskTamCol.Text = "0"
            mskMascara.Text = ""
            cboAlinTitCol.ListIndex = 0
            cboAlinDadCol.ListIndex = 0
            chkColunaVisivel.Value = 1
            chkTraduzValores.Value = 0

            cmdInsCol.Text = InsereColuna
            cmdDelCol.Enabled = False
            cmdMoveAnterior.Enabled = False
            cmdMoveProximo.Enabled = False
            trgColunas.RowIndex = 0

            supVoltaCampo(mskTituloCol)

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub

    Public Sub cmdCarregaRelatorios_Click()

        Dim rs As New clsContainer

        Try

            lstRelatorios.Clear()

            ' Val turns a non-numeric code into 0 before the query runs. The list is cleared
            ' first, so a query that finds nothing leaves it empty.
            If xxxConsulta_ParametrosRelatorio_Diferente(CInt(Val(mskCodigo.Text)), rs) Then

                While Not rs.EOF

                    ' Each entry shows the code padded to five digits, so code 42 becomes "00042 -
                    ' name". ItemData keeps the raw code so the entry can be matched without
                    ' parsing the text.
                    lstRelatorios.AddItem(VB6Methods.Format6(rs.FieldByName("cdRelatorio").AsInteger, "00000", 0, 0) & " - " & rs.FieldByName("nmRelatorio").AsString, -1)
                    lstRelatorios.ItemData(lstRelatorios.NewIndex) = rs.FieldByName("cdRelatorio").AsInteger

                    rs.MoveNext()

                End While

                zzzAdicionaScrollHorizontalNoListBox(lstRelatorios)

            End If


        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub

    Public Sub CmdDelCol_Click()

        Try
            ' Deletes the column at the grid's selected row, then sets the grid's row count from
            ' the record set so the two stay the same size.
            glfColunas.Index = trgColunas.RowIndex
            glfColunas.Delete()

            trgColunas.Rows = glfColunas.Count
            trgColunas.Refresh(0)

            supVoltaCampo(mskTituloCol)

            mskTituloCol.Text = ""
            mskTamCol.Text = "0"
            mskMascara.Text = ""
            cboAlinTitCol.ListIndex = 0
            cboAlinDadCol.ListIndex = 0
            chkColunaVisivel.Value = 1
            chkTraduzValores.Value = 0
            trgColunas.RowIndex = 0
            cmdDelCol.Enabled = False
            cmdMoveAnterior.Enabled = False
            cmdMoveProximo.Enabled = False
            cmdInsCol.Text = InsereColuna

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub

    Public Sub cmdFecha_Click()
        panMacros.Visible = False
    End Sub

    ''' <summary>
    ''' Saves the editor fields as a column. In insert mode it first appends a row and selects it;
    ''' otherwise it overwrites the row already selected in the grid.
    ''' </summary>
    Public Sub CmdInsCol_Click()

        Try

            ' Leaves without changing anything when the width field is empty. CInt below would
            ' still throw on text it cannot convert, and that error goes to the catch.
            If Not supCampoPreenchido(mskTamCol) Then
                Exit Sub
            End If

            If cmdInsCol.Text = InsereColuna Then
                glfColunas.Insert()
                trgColunas.Rows = glfColunas.Count
                ' Setting RowIndex to Rows selects the row just appended. For example, with two
                ' columns the new one is row 3, which matches the 1-based rows that
                ' cmdMoveAnterior_Click assumes.
                trgColunas.RowIndex = trgColunas.Rows
                trgColunas.Refresh(0)
            End If

            ' The record set is positioned at the grid row before any field is written. Without
            ' this step, the values would go to whatever row the set was last on.
            glfColunas.Index = trgColunas.RowIndex
            glfColunas.Fields("dsTituloColuna").AsString = mskTituloCol.Text
            ' Both alignments are stored as the combo's ListIndex, so the order of the combo
            ' entries defines the saved codes.
            glfColunas.Fields("inAlinhamentoTitulo").AsInteger = cboAlinTitCol.ListIndex
            glfColunas.Fields("tmColuna").AsInteger = CInt(mskTamCol.Text)
            glfColunas.Fields("inAlinhamentoDados").AsInteger = cboAlinDadCol.ListIndex
            glfColunas.Fields("inFormato").AsString = mskMascara.Text
            ' Flags are stored as "S" or "N". Any checkbox value other than 0 counts as "S".
            glfColunas.Fields("inColunaVisivel").AsString = If(chkColunaVisivel.Value = 0, "N", "S")
            glfColunas.Fields("inTraduzValores").AsString = If(chkTraduzValores.Value = 0, "N", "S")

            trgColunas.Refresh(0)

            If cmdInsCol.Text = InsereColuna Then
                mskTituloCol.Clear()
                mskTamCol.Text = "0"
                mskMascara.Clear()
                cboAlinTitCol.ListIndex = 0
                cboAlinDadCol.ListIndex = 0
                chkColunaVisivel.Value = 1
                chkTraduzValores.Value = 0
                trgColunas.RowIndex = 0
            End If

            ' Whichever mode was used, the editor ends in the same reset state as cmdAnula_Click,
            ' ready for the next insert.
            mskTituloCol.Clear()
            mskTamCol.Text = "0"
            mskMascara.Clear()
            cboAlinTitCol.ListIndex = 0
            cboAlinDadCol.ListIndex = 0
            chkColunaVisivel.Value = 1
            chkTraduzValores.Value = 0
            trgColunas.RowIndex = 0
            cmdDelCol.Enabled = False
            cmdMoveAnterior.Enabled = False
            cmdMoveProximo.Enabled = False
            cmdInsCol.Text = InsereColuna

            supVoltaCampo(mskTituloCol)

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub

    Public Sub cmdInsCol_Enter()

        zzzAtivaTab(2)

    End Sub

    ''' <summary>
    ''' Clears the stored path through CaminhoFigura, which works in both environments, and empties
    ''' the preview image.
    ''' </summary>
    Public Sub cmdLimpaFigura_Click()

        Try

            CaminhoFigura = ""
            imgFigura.Picture = VB6Methods.LoadPicture6(Nothing, Nothing, Nothing, Nothing, Nothing)

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub

    Public Sub cmdMoveAnterior_Click()

        Try

            ' Row 1 has no row above it. A RowIndex of 0 or less also leaves, which covers the
            ' case where no row is selected.
            If trgColunas.RowIndex <= 1 Then
                Exit Sub
            End If

            ' Swaps the record-set rows first and redraws the grid, then moves the selection so it
            ' follows the column. For example, row 3 trades places with row 2 and the selection
            ' ends on row 2.
            glfColunas.Swap(trgColunas.RowIndex, trgColunas.RowIndex - 1)

            trgColunas.Refresh(0)

            trgColunas.RowIndex -= 1

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try

    End Sub

End Class
