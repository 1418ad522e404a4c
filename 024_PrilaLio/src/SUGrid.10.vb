Option Strict On
Option Explicit On

Imports VBLibrary

Partial Public Class SUGrid
    Inherits SUUserControl
    Implements ISUGrid

#Region "  Declaracoes e Eventos  "

    '<EhHeader>
    Private Function zzzValidateCurrentCell(Optional ByVal parHideEdit As Boolean = False,
                                            Optional ByVal parAcceptEmpty As Boolean = False,
                                            Optional ByVal parLeaveWithClick As Boolean = False) As Boolean
        '</EhHeader>

        Dim r_ObrigPrenchimentoBehavior As Short
        Dim bRowEmpty As Boolean
        Dim r_Cancel As Boolean = False
        Dim bCancel As Boolean
        Dim iNextRow As Integer
        Dim iNextCol As Short
        Dim tempRow As Integer
        Dim tempColumn As Short
        Dim r_Proposed As String = String.Empty

        Const DROP_NOTHING As Short = 0
        Const DROP_EMPTYFIELD As Short = 1
        Const DROP_ZEROFIELD As Short = 2

        ' Nothing is being edited here, so there is nothing to validate. Returning True lets the
        ' caller carry on moving focus.
        If Editable = False OrElse m_editedRow = 0 OrElse m_editedColumn = 0 OrElse (mskEdit.Visible = False AndAlso cmbEdit.Visible = False) Then
            ' Se o trueGrid nao for editavel ou nao estiver em edicao, ou
            ' se nenhum dos dois controles necessarios para edicao
            ' estiver visivel (algo pode ter limpo esses dados, por ex)
            zzzValidateCurrentCell = True
            Exit Function
        End If

        If parHideEdit = False Then
            ' Tab is the default exit reason. It is replaced by EmptyLine only when the empty last
            ' row is dropped.
            m_exitReason = SUGridExitReason.Tab

            ' A propriedade Text nao retorna o texto "formatado" se estiver
            ' associado a um controle Data. O comando abaixo garante que os
            ' dados associados sao sempre atualizados.
            If mskEdit.Visible = True Then
                r_Proposed = mskEdit.Text
            ElseIf cmbEdit.Visible = True Then
                ' A ListIndex of -1 means no item is selected. That is proposed as an empty value.
                If cmbEdit.ListIndex = -1 Then
                    r_Proposed = String.Empty
                Else
                    ' ListIndex is 0-based and the column's translate list is read from 1.
                    ' Selecting the first item (ListIndex 0) copies entry 1.
                    If Column(m_editedColumn).VListTranslate Then
                        ' Copy from ComboBox-List-Translate-Array
                        r_Proposed = Column(m_editedColumn)(CShort(cmbEdit.ListIndex + 1))
                    Else
                        ' Copy directly from ComboBox
                        r_Proposed = cmbEdit.List(CShort(cmbEdit.ListIndex))
                    End If
                End If
            End If

            ' Se trocou de coluna com um click numa linha nao vazia, mas onde esta
            ' coluna e' valida com click, entao aceita trocar de coluna mesmo se
            ' o conteudo for vazio ou zero
            If Not (Editable = True AndAlso m_editedRow = Rows AndAlso ColumnIndex > 0 AndAlso parLeaveWithClick AndAlso m_clickColumn > 1 AndAlso m_clickColumn <> ColumnIndex AndAlso Column(CShort(ColumnIndex)).ValidateWithClick) Then
                If Column(m_editedColumn).LeaveIfEmpty Then
                    r_ObrigPrenchimentoBehavior = DROP_EMPTYFIELD
                End If

                If Column(m_editedColumn).LeaveIfZero Then
                    ' LeaveIfEmpty sets 1 and LeaveIfZero adds 2, so a column with both flags
                    ' reaches 3, which is the DROP_EMPTYFIELD + DROP_ZEROFIELD case below. The
                    ' value starts at 0 (DROP_NOTHING) when neither flag is set.
                    r_ObrigPrenchimentoBehavior += CShort(2)
                End If

                ' The empty or zero drop only applies to the last row (m_editedRow = Rows). Other
                ' rows always go through normal validation.
                If m_editedRow = Rows AndAlso r_ObrigPrenchimentoBehavior > DROP_NOTHING Then
                    Select Case r_ObrigPrenchimentoBehavior
                        Case DROP_EMPTYFIELD
                            If VB6Methods.Len6(Trim(r_Proposed)) = 0 Then
                                bRowEmpty = True
                            End If
                        Case DROP_ZEROFIELD
                            ' AndAlso keeps CDbl from running on text that IsNumeric6 rejected.
                            ' "0" and "0.00" both count as zero here.
                            If VB6Methods.IsNumeric6(Trim(r_Proposed)) AndAlso CDbl(r_Proposed) = 0 Then
                                bRowEmpty = True
                            End If
                        Case DROP_EMPTYFIELD + DROP_ZEROFIELD
                            If VB6Methods.IsNumeric6(Trim(r_Proposed)) AndAlso CDbl(r_Proposed) = 0 Then
                                bRowEmpty = True
                            End If

                            If VB6Methods.Len6(Trim(r_Proposed)) = 0 Then
                                bRowEmpty = True
                            End If
                    End Select

                    If bRowEmpty Then
                        ' evento de validate
                        If ColumnIndex > 0 AndAlso Column(CShort(ColumnIndex)).ValidateWithClick AndAlso String.IsNullOrWhiteSpace(mskEdit.Text) Then
                            If zzzIsRowEmpty(m_editedRow) = False Then
                                r_Cancel = False
                                OnCellValidate(m_editedRow, m_editedColumn, VB6SpecialMethods.ByVal6(mskEdit.Text), r_Cancel)
                            End If
                            ' If the handler cancels, the function returns False here. The editors
                            ' stay as they are and the empty-row drop below is skipped.
                            If r_Cancel Then
                                zzzValidateCurrentCell = False
                                Exit Function
                            End If
                        End If

                        ' Only a row with nothing in any cell is dropped. A row with other data
                        ' falls through to full validation.
                        If zzzIsRowEmpty(m_editedRow) Then
                            m_exitReason = SUGridExitReason.EmptyLine

                            ' Apaga ambos os controles do GRID
                            mskEdit.Visible = False
                            cmbEdit.Visible = False

                            ' Retorna como se sucesso, pois estava tudo OK,
                            ' mas o usuario deixou uma linha vazia para tras
                            ' (deixou a linha vazia, nao mexeu em nada, essa
                            '  e' a logica do sistema)
                            zzzValidateCurrentCell = True
                            Exit Function
                        End If
                    End If
                End If
            End If

            ReferenceRow = m_editedRow
            bCancel = False
            ' The edited cell is saved here and restored after validation. The commit below then
            ' targets the cell being left, even if validation changed m_editedRow or
            ' m_editedColumn.
            tempRow = m_editedRow
            tempColumn = m_editedColumn
            If parAcceptEmpty Then
                ' Se for a saida de uma coluna donde queremos aceitar o
                ' conteudo vazio porem validado ('Acceptance Row'  padrao
                ' do Microsoft Access), nao fazer nenhum evento de
                ' validacao, nem para o proprio campo nem para a linha
                ' ao qual pertence e aceitar o valor proposto, seja qual
                ' for.
                If zzzValidateCell(m_editedRow, m_editedColumn, r_Proposed, False, SUGrid.ValidationType.eFilledField) = False Then
                    ' Se vier erro significa que a celula estava preehnchida e
                    ' nao poderia ficar vazia
                    r_Proposed = ColumnText(m_editedColumn)
                    ' A failed check restores the column's current text instead of cancelling. The
                    ' user can leave the cell, but the old value is kept.
                    m_keepValue = False
                    bCancel = False
                End If
            Else
                ' Full validation fires the cell events. A False result keeps the editor open on
                ' the same cell.
                bCancel = Not zzzValidateCell(m_editedRow, m_editedColumn, r_Proposed, True, SUGrid.ValidationType.eComplete)
            End If

            m_editedRow = tempRow
            m_editedColumn = tempColumn
        End If

        ' With parHideEdit set, no validation runs and bCancel stays False, so the editors are
        ' always hidden.
        If bCancel = False Then
            ' CAUSA: se nao se zerar essas variaveis, nao e possivel mudar
            ' a cor dos "edits" quando o foco entra no mesmo.
            iNextRow = m_editedRow
            iNextCol = m_editedColumn
            m_editedColumn = 0
            m_editedRow = 0

            ' Apaga ambos os controles do GRID
            mskEdit.Visible = False
            cmbEdit.Visible = False

            If zzzIsRowVisible(iNextRow) Then
                ' The buffer is indexed by position among the displayed rows. Rows scrolled out of
                ' view are not written here.
                m_buffer(zzzVisibleRowIndex(iNextRow), iNextCol) = r_Proposed

                If DataMode = SUGridDataMode.Linked Then
                    zzzRefreshBound(iNextRow, iNextCol)
                Else
                    ' Fora do modo Bound nao ha refresh e redraw automatico,
                    ' entao os dados sao buscados novamente; esta linha e'
                    ' mantida no buffer
                    zzzFetchData(iNextRow, iNextCol)
                End If

                ' Agora desenha (drawcell) a celula para permanecer sempre
                ' desenhada, caso haja processamento no ultimo update e
                ' o mesmo venha a apresentar retornos dos dados deste campo
                zzzDrawCell(iNextRow, iNextCol)

                If m_haveCalculatedColumn Then
                    zzzRefreshRow(iNextRow)
                End If
            End If
        ElseIf CurCellVisible = False Then
            CurCellVisible = True
        End If

        zzzValidateCurrentCell = Not bCancel

    End Function

    '<EhHeader>
    Private Function zzzVisibleColumn(ByVal parColumn As Short) As SUGridColumn
        '</EhHeader>

        zzzVisibleColumn = Column(m_visibleColumns(parColumn))

    End Function

    '<EhHeader>
    Private Function zzzVisibleColumnIndex(ByVal parColumn As Short) As Short
        '</EhHeader>

        Dim i As Integer

        ' m_visibleColumns is read from index 1.
        For i = 1 To m_visibleColumns.Count
            If m_visibleColumns(i) = parColumn Then
                zzzVisibleColumnIndex = CShort(i)
                Exit Function
            End If
        Next i

        ' -1 means the column is not currently displayed.
        zzzVisibleColumnIndex = -1

    End Function

    '<EhHeader>
    Private Function zzzVisibleRowIndex(ByVal parRow As Integer) As Integer
        '</EhHeader>

        zzzVisibleRowIndex = parRow - TopRow + 1

    End Function

    '<EhHeader>
    Private Sub zzzVoltaCampo(ByVal ctl As Control)
        '</EhHeader>

        zzzVoltaCampo(ctl, m_focusAsync)

    End Sub

    '<EhHeader>
    Private Sub zzzVoltaCampo(ByVal parCampo As Control, ByVal parDepois As Boolean)
        '</EhHeader>

        If parDepois Then
            ' BeginInvoke runs Focus only after the current event handler returns. A focus change
            ' made during the same event cannot then undo it.
            BeginInvoke(New Action(Sub() parCampo.Focus()))
        Else
            parCampo.Focus()
        End If

    End Sub


#End Region

    ''' <summary>
    ''' Defaults are set before InitializeComponents, so the designer values applied there take
    ''' precedence.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        AllowTabs = True
        HeaderForeColor = SystemColors.ControlText
        HorzScrollBar = SUGridScrollBar.Automatic
        LineInsertType = SUGridLineInsertType.TabOnly
        MarqueeStyle = SUGridMarqueeStyle.Row
        SelectedBackColor = SystemColors.Highlight
        SelectedForeColor = SystemColors.HighlightText
        UserLayout = True
        InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub InitializeComponents()
        ObjectIsInitializing = True
        InitializeComponent()
        ObjectIsInitializing = False
    End Sub

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Visual Basic Component Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.scrVertical = New System.Windows.Forms.VScrollBar
        Me.txtFocusShiftTab = New PrilaLio.SUTextBox
        Me.fraContainer = New PrilaLio.SUFrameNoBorder
        Me.picGrid = New PrilaLio.SUPictureBox
        Me.txtFocusNull = New PrilaLio.SUTextBox
        Me.cmbEdit = New PrilaLio.SUComboBox
        Me.mskEdit = New PrilaLio.BravoVex
        Me.imgButton = New PrilaLio.SUImage
        Me.txtFocusTab = New PrilaLio.SUTextBox
        Me.scrHorizontal = New PrilaLio.SUHScrollBar
        Me.mnuPopUp = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.fraContainer.SuspendLayout()
        CType(Me.picGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.picGrid.SuspendLayout()
        CType(Me.mskEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'scrVertical
        '
        Me.scrVertical.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.scrVertical.Location = New System.Drawing.Point(332, 12)
        Me.scrVertical.Maximum = 32767
        Me.scrVertical.Name = "scrVertical"
        Me.scrVertical.Size = New System.Drawing.Size(17, 85)
        Me.scrVertical.TabIndex = 1
        Me.scrVertical.Visible = False
        '
        'txtFocusShiftTab
        '
        Me.txtFocusShiftTab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFocusShiftTab.Location = New System.Drawing.Point(115, 8)
        Me.txtFocusShiftTab.Name = "txtFocusShiftTab"
        Me.txtFocusShiftTab.Size = New System.Drawing.Size(84, 20)
        Me.txtFocusShiftTab.TabIndex = 0
        Me.txtFocusShiftTab.Text = "txtFocusShiftTab"
        '
        'fraContainer
        '
        Me.fraContainer.Controls.Add(Me.picGrid)
        Me.fraContainer.Location = New System.Drawing.Point(16, 34)
        Me.fraContainer.Name = "fraContainer"
        Me.fraContainer.Size = New System.Drawing.Size(313, 67)
        Me.fraContainer.TabIndex = 0
        '
        'picGrid
        '
        Me.picGrid.Appearance = VBLibrary.VB6AppearanceConstants.vbFlat
        Me.picGrid.AutoRedraw = True
        Me.picGrid.BackColor = System.Drawing.Color.White
        Me.picGrid.BorderStyle = VBLibrary.VB6BorderStyleConstants.vb6None
        Me.picGrid.CausesValidation = False
        Me.picGrid.Controls.Add(Me.txtFocusNull)
        Me.picGrid.Controls.Add(Me.cmbEdit)
        Me.picGrid.Controls.Add(Me.mskEdit)
        Me.picGrid.Controls.Add(Me.imgButton)
        Me.picGrid.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.picGrid.ForeColor = System.Drawing.Color.Silver
        Me.picGrid.Location = New System.Drawing.Point(8, 6)
        Me.picGrid.Name = "picGrid"
        Me.picGrid.Size = New System.Drawing.Size(300, 55)
        Me.picGrid.TabIndex = 0
        Me.picGrid.TabStop = False
        '
        'txtFocusNull
        '
        Me.txtFocusNull.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFocusNull.Location = New System.Drawing.Point(61, 29)
        Me.txtFocusNull.Name = "txtFocusNull"
        Me.txtFocusNull.ReadOnly = True
        Me.txtFocusNull.Size = New System.Drawing.Size(79, 20)
        Me.txtFocusNull.TabIndex = 3
        Me.txtFocusNull.TabStop = False
        Me.txtFocusNull.Text = "txtFocusNull"
        '
        'cmbEdit
        '
        Me.cmbEdit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbEdit.Location = New System.Drawing.Point(149, 11)
        Me.cmbEdit.Name = "cmbEdit"
        Me.cmbEdit.Size = New System.Drawing.Size(81, 21)
        Me.cmbEdit.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropDownList
        Me.cmbEdit.TabIndex = 2
        Me.cmbEdit.TabStop = False
        Me.cmbEdit.Visible = False
        '
        'mskEdit
        '
        Me.mskEdit.ConsiderNullAsZero = False
        Me.mskEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskEdit.HelpButton = True
        Me.mskEdit.KeyPreview = True
        Me.mskEdit.Location = New System.Drawing.Point(61, 6)
        Me.mskEdit.Mask = "&&&&&&&&&"
        Me.mskEdit.Name = "mskEdit"
        Me.mskEdit.Required = True
        Me.mskEdit.Size = New System.Drawing.Size(82, 20)
        Me.mskEdit.TabIndex = 1
        Me.mskEdit.TabStop = False
        Me.mskEdit.Visible = False
        '
        'imgButton
        '
        Me.imgButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.imgButton.Image = My.Resources.Resources.ZoomClassic
        Me.imgButton.Location = New System.Drawing.Point(249, 11)
        Me.imgButton.Name = "imgButton"
        Me.imgButton.Size = New System.Drawing.Size(16, 16)
        Me.imgButton.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.imgButton.TabIndex = 7
        Me.imgButton.TabStop = False
        Me.imgButton.Visible = False
        '
        'txtFocusTab
        '
        Me.txtFocusTab.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFocusTab.Location = New System.Drawing.Point(204, 9)
        Me.txtFocusTab.Name = "txtFocusTab"
        Me.txtFocusTab.Size = New System.Drawing.Size(64, 20)
        Me.txtFocusTab.TabIndex = 4
        Me.txtFocusTab.Text = "txtFocusTab"
        '
        'scrHorizontal
        '
        Me.scrHorizontal.CausesValidation = False
        Me.scrHorizontal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.scrHorizontal.Location = New System.Drawing.Point(225, 104)
        Me.scrHorizontal.Maximum = 32767
        Me.scrHorizontal.Name = "scrHorizontal"
        Me.scrHorizontal.Size = New System.Drawing.Size(100, 16)
        Me.scrHorizontal.TabIndex = 2
        Me.scrHorizontal.Visible = False
        '
        'mnuPopUp
        '
        Me.mnuPopUp.Name = "mnuPopUpNew"
        Me.mnuPopUp.Size = New System.Drawing.Size(61, 4)
        '
        'SUGrid
        '
        Me.AutoRedraw = True
        Me.Controls.Add(Me.scrVertical)
        Me.Controls.Add(Me.txtFocusTab)
        Me.Controls.Add(Me.txtFocusShiftTab)
        Me.Controls.Add(Me.fraContainer)
        Me.Controls.Add(Me.scrHorizontal)
        Me.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.KeyPreview = True
        Me.Name = "SUGrid"
        Me.Size = New System.Drawing.Size(353, 123)
        Me.fraContainer.ResumeLayout(False)
        CType(Me.picGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.picGrid.ResumeLayout(False)
        Me.picGrid.PerformLayout()
        CType(Me.mskEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents mnuPopUp As System.Windows.Forms.ContextMenuStrip

    '-----------------------------------------
    ' SUGrid class drawing-engine
    ' SUMMARY: controls how the library will draw on the screen
    '-----------------------------------------

    Partial Private NotInheritable Class DrawTarget
        Implements IDisposable

        ''' <summary>
        ''' m_cc and m_gs hold the same picture box seen through two interfaces.
        ''' </summary>
        Private ReadOnly m_cc As IVB6ControlContainer
        Private ReadOnly m_gr As Graphics
        Private ReadOnly m_gs As IVB6GraphicsSupport

        Private m_disposed As Boolean

        ''' <summary>
        ''' The Graphics object is allocated from the target's container interface.
        ''' </summary>
        Public Sub New(parTarget As VB6PictureBox)
            ' get interfaces from parTarget
            m_cc = parTarget
            m_gs = parTarget

            ' cria um objeto Graphics para desenhar neste target
            m_gr = m_cc.AllocateGraphics(Nothing)

        End Sub

    End Class

End Class
