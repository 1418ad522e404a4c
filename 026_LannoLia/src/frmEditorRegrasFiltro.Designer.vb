<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditorRegrasFiltro
    Inherits PrilaLio.SUForm

    'O formulário substitui o método Dispose para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditorRegrasFiltro))
        Dim sbbButtonBar_B01 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim sbbButtonBar_B02 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuGridLayout1 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim SuGridColumn1 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn4 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridVListItem1 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem2 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem3 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem4 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem5 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem6 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem7 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem8 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem9 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem10 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridColumn2 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.trgFiltroRegras = New PrilaLio.SUGrid()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sbbButtonBar.SuspendLayout()
        CType(Me.trgFiltroRegras, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.trgFiltroRegras.SuspendLayout()
        Me.SuspendLayout()
        '
        'sbbButtonBar
        '
        Me.CancelButton = Me.sbbButtonBar
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        sbbButtonBar_B01.AccessKey = "C"
        sbbButtonBar_B01.CausesValidation = True
        sbbButtonBar_B01.Default = True
        sbbButtonBar_B01.Enabled = True
        sbbButtonBar_B01.Name = "sbbButtonBar_B01"
        sbbButtonBar_B01.SeparatorAfter = False
        sbbButtonBar_B01.Tag = ""
        sbbButtonBar_B01.Text = "Consulta"
        sbbButtonBar_B01.Visible = True
        sbbButtonBar_B02.AccessKey = "L"
        sbbButtonBar_B02.CausesValidation = False
        sbbButtonBar_B02.Default = True
        sbbButtonBar_B02.Enabled = True
        sbbButtonBar_B02.Name = "sbbButtonBar_B02"
        sbbButtonBar_B02.SeparatorAfter = False
        sbbButtonBar_B02.Tag = ""
        sbbButtonBar_B02.Text = "Limpa"
        sbbButtonBar_B02.Visible = True
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_B01)
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_B02)
        Me.sbbButtonBar.CausesValidation = False
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(475, 39)
        Me.sbbButtonBar.TabIndex = 1
        '
        'trgFiltroRegras
        '
        Me.trgFiltroRegras.Editable = True
        Me.trgFiltroRegras.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgFiltroRegras.HeaderBackColor = System.Drawing.SystemColors.Control
        Me.trgFiltroRegras.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.trgFiltroRegras.InsertEmptyRowOnEnter = True
        Me.trgFiltroRegras.Layouts.Add(SuGridLayout1)
        Me.trgFiltroRegras.Location = New System.Drawing.Point(4, 44)
        Me.trgFiltroRegras.MarqueeStyle = PrilaLio.SUGridMarqueeStyle.DottedCellBorder
        Me.trgFiltroRegras.Name = "trgFiltroRegras"
        Me.trgFiltroRegras.RemoveEmptyRowOnExit = True
        Me.trgFiltroRegras.SelectedBackColor = System.Drawing.SystemColors.Highlight
        Me.trgFiltroRegras.SelectedForeColor = System.Drawing.SystemColors.HighlightText
        Me.trgFiltroRegras.Size = New System.Drawing.Size(465, 106)
        Me.trgFiltroRegras.TabIndex = 0
        Me.trgFiltroRegras.UserLayout = False
        SuGridLayout1.Columns.Add(SuGridColumn1)
        SuGridLayout1.Columns.Add(SuGridColumn4)
        SuGridLayout1.Columns.Add(SuGridColumn2)
        SuGridColumn1.Alignment = PrilaLio.SUGridAlignment.LEFT_ALIGN
        SuGridColumn1.ColumnType = PrilaLio.SUGridColumnType.suGridColumnText
        SuGridColumn1.DataType = PrilaLio.SUGridColumnDataType.suGridText
        SuGridColumn1.Editable = True
        SuGridColumn1.FetchAttributes = False
        SuGridColumn1.Field = ""
        SuGridColumn1.FontStyle = PrilaLio.SUGridFontStyle.REGULAR
        SuGridColumn1.Header = "Campo"
        SuGridColumn1.HeaderAlign = PrilaLio.SUGridAlignment.LEFT_ALIGN
        SuGridColumn1.HeaderFontStyle = PrilaLio.SUGridFontStyle.REGULAR
        SuGridColumn1.HelpButton = False
        SuGridColumn1.HelpContextID = 0
        SuGridColumn1.LeaveIfEmpty = False
        SuGridColumn1.LeaveIfZero = False
        SuGridColumn1.Length = 0
        SuGridColumn1.Mask = ""
        SuGridColumn1.Required = True
        SuGridColumn1.VListType = PrilaLio.SUGridVListType.suGridNoVList
        SuGridColumn1.Visible = True
        SuGridColumn1.Width = 25
        SuGridColumn4.Alignment = PrilaLio.SUGridAlignment.LEFT_ALIGN
        SuGridColumn4.ColumnType = PrilaLio.SUGridColumnType.suGridColumnText
        SuGridColumn4.DataType = PrilaLio.SUGridColumnDataType.suGridText
        SuGridColumn4.Editable = True
        SuGridColumn4.FetchAttributes = False
        SuGridColumn4.Field = ""
        SuGridColumn4.FontStyle = PrilaLio.SUGridFontStyle.REGULAR
        SuGridColumn4.Header = "Operador"
        SuGridColumn4.HeaderAlign = PrilaLio.SUGridAlignment.LEFT_ALIGN
        SuGridColumn4.HeaderFontStyle = PrilaLio.SUGridFontStyle.REGULAR
        SuGridColumn4.HelpButton = False
        SuGridColumn4.HelpContextID = 0
        SuGridColumn4.LeaveIfEmpty = False
        SuGridColumn4.LeaveIfZero = False
        SuGridColumn4.Length = 5
        SuGridColumn4.Mask = "&&&&&"
        SuGridColumn4.Required = False
        SuGridColumn4.VListTranslate = True
        SuGridColumn4.VListType = PrilaLio.SUGridVListType.suGridStaticList
        SuGridVListItem1.Data = " "
        SuGridVListItem1.Text = " "
        SuGridVListItem2.Data = ">"
        SuGridVListItem2.Text = "> Maior"
        SuGridVListItem3.Data = "<"
        SuGridVListItem3.Text = "< Menor"
        SuGridVListItem4.Data = "="
        SuGridVListItem4.Text = "= Igual"
        SuGridVListItem5.Data = "<>"
        SuGridVListItem5.Text = "<> Diferente"
        SuGridVListItem6.Data = ">="
        SuGridVListItem6.Text = ">= Maior Igual"
        SuGridVListItem7.Data = "<="
        SuGridVListItem7.Text = "<= Menor Igual"
        SuGridVListItem8.Data = "abc*"
        SuGridVListItem8.Text = "abc* Começa"
        SuGridVListItem9.Data = "*abc"
        SuGridVListItem9.Text = "*abc Termina"
        SuGridVListItem10.Data = "*abc*"
        SuGridVListItem10.Text = "*abc* Possui"
        SuGridColumn4.VList.Add(SuGridVListItem1)
        SuGridColumn4.VList.Add(SuGridVListItem2)
        SuGridColumn4.VList.Add(SuGridVListItem3)
        SuGridColumn4.VList.Add(SuGridVListItem4)
        SuGridColumn4.VList.Add(SuGridVListItem5)
        SuGridColumn4.VList.Add(SuGridVListItem6)
        SuGridColumn4.VList.Add(SuGridVListItem7)
        SuGridColumn4.VList.Add(SuGridVListItem8)
        SuGridColumn4.VList.Add(SuGridVListItem9)
        SuGridColumn4.VList.Add(SuGridVListItem10)
        SuGridColumn4.Visible = True
        SuGridColumn4.Width = 20
        SuGridColumn2.Alignment = PrilaLio.SUGridAlignment.LEFT_ALIGN
        SuGridColumn2.ColumnType = PrilaLio.SUGridColumnType.suGridColumnText
        SuGridColumn2.DataType = PrilaLio.SUGridColumnDataType.suGridText
        SuGridColumn2.Editable = True
        SuGridColumn2.FetchAttributes = False
        SuGridColumn2.Field = ""
        SuGridColumn2.FontStyle = PrilaLio.SUGridFontStyle.REGULAR
        SuGridColumn2.Header = "Valor"
        SuGridColumn2.HeaderAlign = PrilaLio.SUGridAlignment.LEFT_ALIGN
        SuGridColumn2.HeaderFontStyle = PrilaLio.SUGridFontStyle.REGULAR
        SuGridColumn2.HelpButton = False
        SuGridColumn2.HelpContextID = 0
        SuGridColumn2.LeaveIfEmpty = False
        SuGridColumn2.LeaveIfZero = False
        SuGridColumn2.Length = 30
        SuGridColumn2.Mask = ""
        SuGridColumn2.Required = False
        SuGridColumn2.ToolTipType = PrilaLio.SUGridToolTipType.suGridTooltipTruncated
        SuGridColumn2.VListType = PrilaLio.SUGridVListType.suGridNoVList
        SuGridColumn2.Visible = True
        SuGridColumn2.Width = 30
        '
        'frmEditorRegrasFiltro
        '
        Me.ClientSize = New System.Drawing.Size(475, 155)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.trgFiltroRegras)
        Me.Icon = Nothing
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(492, 80)
        Me.MaxButton = False
        Me.MinButton = False
        Me.Name = "frmEditorRegrasFiltro"
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "Filtro de Regras"
        Me.Controls.SetChildIndex(Me.sbbButtonBar, 0)
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sbbButtonBar.ResumeLayout(False)
        CType(Me.trgFiltroRegras, System.ComponentModel.ISupportInitialize).EndInit()
        Me.trgFiltroRegras.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents trgFiltroRegras As PrilaLio.SUGrid
End Class
