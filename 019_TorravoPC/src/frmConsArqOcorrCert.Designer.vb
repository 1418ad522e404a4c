<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConsArqOcorrCert
    Inherits PrilaLio.SUForm

    'Descartar substituições de formulário para limpar a lista de componentes. Tamém é necessário para o Windows Form Designer.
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

    ' OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    ' Pode ser modificado no Windows Form Designer:.
    ' Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsArqOcorrCert))
        Me.SSFrame1 = New VBLibrary.VB6SSFrame()
        Me.optSituacao_002 = New PrilaLio.SUOptionButton()
        Me.optSituacao_001 = New PrilaLio.SUOptionButton()
        Me.optSituacao_000 = New PrilaLio.SUOptionButton()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.sbbButtonBar_B01 = New PrilaLio.SUButtonBarButton()
        Me.sbbButtonBar_B02 = New PrilaLio.SUButtonBarButton()
        Me.trgArqOcorrencias = New PrilaLio.SUGrid()
        Me.trgArqOcorrencias_L01 = New PrilaLio.SUGridLayout()
        Me.trgArqOcorrencias_L01C01 = New PrilaLio.SUGridColumn()
        Me.trgArqOcorrencias_L01C02 = New PrilaLio.SUGridColumn()
        Me.trgArqOcorrencias_L01C03 = New PrilaLio.SUGridColumn()
        Me.trgArqOcorrencias_L01C04 = New PrilaLio.SUGridColumn()
        Me.trgArqOcorrencias_L02 = New PrilaLio.SUGridLayout()
        Me.trgArqOcorrencias_L02C01 = New PrilaLio.SUGridColumn()
        Me.trgArqOcorrencias_L02C02 = New PrilaLio.SUGridColumn()
        Me.trgArqOcorrencias_L02C03 = New PrilaLio.SUGridColumn()
        Me.Label4 = New PrilaLio.SULabel()
        Me.SSFrame1.SuspendLayout()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sbbButtonBar.SuspendLayout()
        CType(Me.trgArqOcorrencias, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.trgArqOcorrencias.SuspendLayout()
        Me.SuspendLayout()
        '
        'SSFrame1
        '
        Me.SSFrame1.BackColor = System.Drawing.SystemColors.Control
        Me.SSFrame1.Caption = "Situação das Ocorrências"
        Me.SSFrame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSFrame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SSFrame1.Location = New System.Drawing.Point(8, 44)
        Me.SSFrame1.Name = "SSFrame1"
        Me.SSFrame1.Size = New System.Drawing.Size(450, 88)
        Me.SSFrame1.TabIndex = 2
        '
        'optSituacao_002
        '
        Me.optSituacao_002.BackColor = System.Drawing.SystemColors.Control
        Me.optSituacao_002.Caption = "Ambas"
        Me.optSituacao_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSituacao_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSituacao_002.Location = New System.Drawing.Point(64, 64)
        Me.optSituacao_002.Name = "optSituacao_002"
        Me.optSituacao_002.Size = New System.Drawing.Size(187, 18)
        Me.optSituacao_002.TabIndex = 3
        Me.optSituacao_002.TabStop = True
        '
        'optSituacao_001
        '
        Me.optSituacao_001.BackColor = System.Drawing.SystemColors.Control
        Me.optSituacao_001.Caption = "Ocorrências Não Atualizadas"
        Me.optSituacao_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSituacao_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSituacao_001.Location = New System.Drawing.Point(64, 43)
        Me.optSituacao_001.Name = "optSituacao_001"
        Me.optSituacao_001.Size = New System.Drawing.Size(187, 18)
        Me.optSituacao_001.TabIndex = 4
        Me.optSituacao_001.TabStop = True
        '
        'optSituacao_000
        '
        Me.optSituacao_000.BackColor = System.Drawing.SystemColors.Control
        Me.optSituacao_000.Caption = "Ocorrências Atualizadas"
        Me.optSituacao_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSituacao_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSituacao_000.Location = New System.Drawing.Point(64, 21)
        Me.optSituacao_000.Name = "optSituacao_000"
        Me.optSituacao_000.Size = New System.Drawing.Size(187, 18)
        Me.optSituacao_000.TabIndex = 0
        Me.optSituacao_000.TabStop = True
        Me.optSituacao_000.Value = True
        '
        'sbbButtonBar
        '
        Me.CancelButton = Me.sbbButtonBar
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.Buttons.Add(Me.sbbButtonBar_B01)
        Me.sbbButtonBar.Buttons.Add(Me.sbbButtonBar_B02)
        Me.sbbButtonBar.CausesValidation = False
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(465, 39)
        Me.sbbButtonBar.TabIndex = 5
        '
        'sbbButtonBar_B01
        '
        Me.sbbButtonBar_B01.AccessKey = "C"
        Me.sbbButtonBar_B01.CausesValidation = True
        Me.sbbButtonBar_B01.Default = True
        Me.sbbButtonBar_B01.Enabled = True
        Me.sbbButtonBar_B01.Name = "sbbButtonBar_B01"
        Me.sbbButtonBar_B01.SeparatorAfter = False
        Me.sbbButtonBar_B01.Tag = ""
        Me.sbbButtonBar_B01.Text = "Consulta"
        Me.sbbButtonBar_B01.Visible = True
        '
        'sbbButtonBar_B02
        '
        Me.sbbButtonBar_B02.AccessKey = "L"
        Me.sbbButtonBar_B02.CausesValidation = False
        Me.sbbButtonBar_B02.Default = True
        Me.sbbButtonBar_B02.Enabled = True
        Me.sbbButtonBar_B02.Name = "sbbButtonBar_B02"
        Me.sbbButtonBar_B02.SeparatorAfter = False
        Me.sbbButtonBar_B02.Tag = ""
        Me.sbbButtonBar_B02.Text = "Limpa"
        Me.sbbButtonBar_B02.Visible = True
        '
        'trgArqOcorrencias
        '
        Me.trgArqOcorrencias.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgArqOcorrencias.HeaderBackColor = System.Drawing.SystemColors.InactiveCaption
        Me.trgArqOcorrencias.Layouts.Add(Me.trgArqOcorrencias_L01)
        Me.trgArqOcorrencias.Layouts.Add(Me.trgArqOcorrencias_L02)
        Me.trgArqOcorrencias.LineInsertType = PrilaLio.SUGridLineInsertType.[Default]
        Me.trgArqOcorrencias.Location = New System.Drawing.Point(8, 155)
        Me.trgArqOcorrencias.MarqueeStyle = PrilaLio.SUGridMarqueeStyle.Cell
        Me.trgArqOcorrencias.Name = "trgArqOcorrencias"
        Me.trgArqOcorrencias.RemoveEmptyRowOnExit = True
        Me.trgArqOcorrencias.Size = New System.Drawing.Size(450, 106)
        Me.trgArqOcorrencias.TabIndex = 1
        '
        'trgArqOcorrencias_L01
        '
        Me.trgArqOcorrencias_L01.Columns.Add(Me.trgArqOcorrencias_L01C01)
        Me.trgArqOcorrencias_L01.Columns.Add(Me.trgArqOcorrencias_L01C02)
        Me.trgArqOcorrencias_L01.Columns.Add(Me.trgArqOcorrencias_L01C03)
        Me.trgArqOcorrencias_L01.Columns.Add(Me.trgArqOcorrencias_L01C04)
        '
        'trgArqOcorrencias_L01C01
        '
        Me.trgArqOcorrencias_L01C01.Alignment = PrilaLio.SUGridAlignment.Center
        Me.trgArqOcorrencias_L01C01.ColumnType = PrilaLio.SUGridColumnType.Unbound
        Me.trgArqOcorrencias_L01C01.DataType = PrilaLio.SUGridColumnDataType.Alphanumeric
        Me.trgArqOcorrencias_L01C01.Editable = False
        Me.trgArqOcorrencias_L01C01.FetchAttributes = False
        Me.trgArqOcorrencias_L01C01.Field = ""
        Me.trgArqOcorrencias_L01C01.FontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgArqOcorrencias_L01C01.Header = "Arquivo"
        Me.trgArqOcorrencias_L01C01.HeaderAlign = PrilaLio.SUGridAlignment.Center
        Me.trgArqOcorrencias_L01C01.HeaderFontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgArqOcorrencias_L01C01.HelpButton = True
        Me.trgArqOcorrencias_L01C01.HelpContextID = 0
        Me.trgArqOcorrencias_L01C01.LeaveIfEmpty = True
        Me.trgArqOcorrencias_L01C01.LeaveIfZero = True
        Me.trgArqOcorrencias_L01C01.Length = 15
        Me.trgArqOcorrencias_L01C01.Mask = ""
        Me.trgArqOcorrencias_L01C01.Required = False
        Me.trgArqOcorrencias_L01C01.VListType = PrilaLio.SUGridVListType.Text
        Me.trgArqOcorrencias_L01C01.Visible = True
        Me.trgArqOcorrencias_L01C01.Width = 22
        '
        'trgArqOcorrencias_L01C02
        '
        Me.trgArqOcorrencias_L01C02.Alignment = PrilaLio.SUGridAlignment.Center
        Me.trgArqOcorrencias_L01C02.ColumnType = PrilaLio.SUGridColumnType.Unbound
        Me.trgArqOcorrencias_L01C02.DataType = PrilaLio.SUGridColumnDataType.Alphanumeric
        Me.trgArqOcorrencias_L01C02.Editable = False
        Me.trgArqOcorrencias_L01C02.FetchAttributes = False
        Me.trgArqOcorrencias_L01C02.Field = ""
        Me.trgArqOcorrencias_L01C02.FontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgArqOcorrencias_L01C02.Header = "Dt. Ocorrência"
        Me.trgArqOcorrencias_L01C02.HeaderAlign = PrilaLio.SUGridAlignment.Center
        Me.trgArqOcorrencias_L01C02.HeaderFontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgArqOcorrencias_L01C02.HelpButton = False
        Me.trgArqOcorrencias_L01C02.HelpContextID = 0
        Me.trgArqOcorrencias_L01C02.LeaveIfEmpty = False
        Me.trgArqOcorrencias_L01C02.LeaveIfZero = False
        Me.trgArqOcorrencias_L01C02.Length = 5
        Me.trgArqOcorrencias_L01C02.Mask = ""
        Me.trgArqOcorrencias_L01C02.Required = False
        Me.trgArqOcorrencias_L01C02.VListType = PrilaLio.SUGridVListType.Text
        Me.trgArqOcorrencias_L01C02.Visible = True
        Me.trgArqOcorrencias_L01C02.Width = 16
        '
        'trgArqOcorrencias_L01C03
        '
        Me.trgArqOcorrencias_L01C03.Alignment = PrilaLio.SUGridAlignment.Center
        Me.trgArqOcorrencias_L01C03.ColumnType = PrilaLio.SUGridColumnType.Unbound
        Me.trgArqOcorrencias_L01C03.DataType = PrilaLio.SUGridColumnDataType.Numeric
        Me.trgArqOcorrencias_L01C03.Editable = False
        Me.trgArqOcorrencias_L01C03.FetchAttributes = False
        Me.trgArqOcorrencias_L01C03.Field = ""
        Me.trgArqOcorrencias_L01C03.FontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgArqOcorrencias_L01C03.Header = "Qt. Ocorrências"
        Me.trgArqOcorrencias_L01C03.HeaderAlign = PrilaLio.SUGridAlignment.Center
        Me.trgArqOcorrencias_L01C03.HeaderFontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgArqOcorrencias_L01C03.HelpButton = False
        Me.trgArqOcorrencias_L01C03.HelpContextID = 0
        Me.trgArqOcorrencias_L01C03.LeaveIfEmpty = False
        Me.trgArqOcorrencias_L01C03.LeaveIfZero = False
        Me.trgArqOcorrencias_L01C03.Length = 5
        Me.trgArqOcorrencias_L01C03.Mask = ""
        Me.trgArqOcorrencias_L01C03.Required = False
        Me.trgArqOcorrencias_L01C03.VListType = PrilaLio.SUGridVListType.Text
        Me.trgArqOcorrencias_L01C03.Visible = True
        Me.trgArqOcorrencias_L01C03.Width = 16
        '
        'trgArqOcorrencias_L01C04
        '
        Me.trgArqOcorrencias_L01C04.Alignment = PrilaLio.SUGridAlignment.Center
        Me.trgArqOcorrencias_L01C04.ColumnType = PrilaLio.SUGridColumnType.Unbound
        Me.trgArqOcorrencias_L01C04.DataType = PrilaLio.SUGridColumnDataType.Alphanumeric
        Me.trgArqOcorrencias_L01C04.Editable = False
        Me.trgArqOcorrencias_L01C04.FetchAttributes = False
        Me.trgArqOcorrencias_L01C04.Field = ""
        Me.trgArqOcorrencias_L01C04.FontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgArqOcorrencias_L01C04.Header = "Dt. Atualização"
        Me.trgArqOcorrencias_L01C04.HeaderAlign = PrilaLio.SUGridAlignment.Center
        Me.trgArqOcorrencias_L01C04.HeaderFontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgArqOcorrencias_L01C04.HelpButton = False
        Me.trgArqOcorrencias_L01C04.HelpContextID = 0
        Me.trgArqOcorrencias_L01C04.LeaveIfEmpty = False
        Me.trgArqOcorrencias_L01C04.LeaveIfZero = False
        Me.trgArqOcorrencias_L01C04.Length = 5
        Me.trgArqOcorrencias_L01C04.Mask = ""
        Me.trgArqOcorrencias_L01C04.Required = False
        Me.trgArqOcorrencias_L01C04.VListType = PrilaLio.SUGridVListType.Text
        Me.trgArqOcorrencias_L01C04.Visible = True
        Me.trgArqOcorrencias_L01C04.Width = 14
        '
        'trgArqOcorrencias_L02
        '
        Me.trgArqOcorrencias_L02.Columns.Add(Me.trgArqOcorrencias_L02C01)
        Me.trgArqOcorrencias_L02.Columns.Add(Me.trgArqOcorrencias_L02C02)
        Me.trgArqOcorrencias_L02.Columns.Add(Me.trgArqOcorrencias_L02C03)
        '
        'trgArqOcorrencias_L02C01
        '
        Me.trgArqOcorrencias_L02C01.Alignment = PrilaLio.SUGridAlignment.Center
        Me.trgArqOcorrencias_L02C01.ColumnType = PrilaLio.SUGridColumnType.Unbound
        Me.trgArqOcorrencias_L02C01.DataType = PrilaLio.SUGridColumnDataType.Numeric
        Me.trgArqOcorrencias_L02C01.Editable = True
        Me.trgArqOcorrencias_L02C01.FetchAttributes = False
        Me.trgArqOcorrencias_L02C01.Field = ""
        Me.trgArqOcorrencias_L02C01.FontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgArqOcorrencias_L02C01.Header = "Órgão"
        Me.trgArqOcorrencias_L02C01.HeaderAlign = PrilaLio.SUGridAlignment.Center
        Me.trgArqOcorrencias_L02C01.HeaderFontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgArqOcorrencias_L02C01.HelpButton = True
        Me.trgArqOcorrencias_L02C01.HelpContextID = 0
        Me.trgArqOcorrencias_L02C01.LeaveIfEmpty = False
        Me.trgArqOcorrencias_L02C01.LeaveIfZero = False
        Me.trgArqOcorrencias_L02C01.Length = 5
        Me.trgArqOcorrencias_L02C01.Mask = "##"
        Me.trgArqOcorrencias_L02C01.Required = False
        Me.trgArqOcorrencias_L02C01.VListType = PrilaLio.SUGridVListType.Text
        Me.trgArqOcorrencias_L02C01.Visible = True
        Me.trgArqOcorrencias_L02C01.Width = 15
        '
        'trgArqOcorrencias_L02C02
        '
        Me.trgArqOcorrencias_L02C02.Alignment = PrilaLio.SUGridAlignment.Center
        Me.trgArqOcorrencias_L02C02.ColumnType = PrilaLio.SUGridColumnType.Unbound
        Me.trgArqOcorrencias_L02C02.DataType = PrilaLio.SUGridColumnDataType.Numeric
        Me.trgArqOcorrencias_L02C02.Editable = True
        Me.trgArqOcorrencias_L02C02.FetchAttributes = False
        Me.trgArqOcorrencias_L02C02.Field = ""
        Me.trgArqOcorrencias_L02C02.FontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgArqOcorrencias_L02C02.Header = "Vara"
        Me.trgArqOcorrencias_L02C02.HeaderAlign = PrilaLio.SUGridAlignment.Center
        Me.trgArqOcorrencias_L02C02.HeaderFontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgArqOcorrencias_L02C02.HelpButton = True
        Me.trgArqOcorrencias_L02C02.HelpContextID = 0
        Me.trgArqOcorrencias_L02C02.LeaveIfEmpty = False
        Me.trgArqOcorrencias_L02C02.LeaveIfZero = False
        Me.trgArqOcorrencias_L02C02.Length = 5
        Me.trgArqOcorrencias_L02C02.Mask = "##"
        Me.trgArqOcorrencias_L02C02.Required = False
        Me.trgArqOcorrencias_L02C02.VListType = PrilaLio.SUGridVListType.Text
        Me.trgArqOcorrencias_L02C02.Visible = True
        Me.trgArqOcorrencias_L02C02.Width = 15
        '
        'trgArqOcorrencias_L02C03
        '
        Me.trgArqOcorrencias_L02C03.Alignment = PrilaLio.SUGridAlignment.Center
        Me.trgArqOcorrencias_L02C03.ColumnType = PrilaLio.SUGridColumnType.Unbound
        Me.trgArqOcorrencias_L02C03.DataType = PrilaLio.SUGridColumnDataType.Alphanumeric
        Me.trgArqOcorrencias_L02C03.Editable = True
        Me.trgArqOcorrencias_L02C03.FetchAttributes = False
        Me.trgArqOcorrencias_L02C03.Field = ""
        Me.trgArqOcorrencias_L02C03.FontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgArqOcorrencias_L02C03.Header = "Pessoa"
        Me.trgArqOcorrencias_L02C03.HeaderAlign = PrilaLio.SUGridAlignment.Center
        Me.trgArqOcorrencias_L02C03.HeaderFontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgArqOcorrencias_L02C03.HelpButton = False
        Me.trgArqOcorrencias_L02C03.HelpContextID = 0
        Me.trgArqOcorrencias_L02C03.LeaveIfEmpty = False
        Me.trgArqOcorrencias_L02C03.LeaveIfZero = False
        Me.trgArqOcorrencias_L02C03.Length = 5
        Me.trgArqOcorrencias_L02C03.Mask = "#"
        Me.trgArqOcorrencias_L02C03.Required = False
        Me.trgArqOcorrencias_L02C03.VListType = PrilaLio.SUGridVListType.Text
        Me.trgArqOcorrencias_L02C03.Visible = True
        Me.trgArqOcorrencias_L02C03.Width = 15
        '
        'Label4
        '
        Me.Label4.AutoSize = False
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(8, 139)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(105, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Arquivos Atualizados"
        '
        'frmConsArqOcorrCert
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.ClientSize = New System.Drawing.Size(465, 270)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(128, 214)
        Me.MDIChild = True
        Me.MaxButton = False
        Me.Name = "frmConsArqOcorrCert"
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "Histórico da Movimentação"
        Me.Controls.Add(Me.SSFrame1)
        Me.SSFrame1.Controls.Add(Me.optSituacao_002)
        Me.SSFrame1.Controls.Add(Me.optSituacao_001)
        Me.SSFrame1.Controls.Add(Me.optSituacao_000)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.trgArqOcorrencias)
        Me.Controls.Add(Me.Label4)
        Me.Controls.SetChildIndex(Me.sbbButtonBar, 0)
        Me.SSFrame1.ResumeLayout(False)
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sbbButtonBar.ResumeLayout(False)
        CType(Me.trgArqOcorrencias, System.ComponentModel.ISupportInitialize).EndInit()
        Me.trgArqOcorrencias.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents SSFrame1 As VBLibrary.VB6SSFrame
    Public WithEvents optSituacao_002 As PrilaLio.SUOptionButton
    Public WithEvents optSituacao_001 As PrilaLio.SUOptionButton
    Public WithEvents optSituacao_000 As PrilaLio.SUOptionButton
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As PrilaLio.SUButtonBarButton
    Public WithEvents trgArqOcorrencias As PrilaLio.SUGrid
    Public trgArqOcorrencias_L01 As PrilaLio.SUGridLayout
    Public trgArqOcorrencias_L01C01 As PrilaLio.SUGridColumn
    Public trgArqOcorrencias_L01C02 As PrilaLio.SUGridColumn
    Public trgArqOcorrencias_L01C03 As PrilaLio.SUGridColumn
    Public trgArqOcorrencias_L01C04 As PrilaLio.SUGridColumn
    Public trgArqOcorrencias_L02 As PrilaLio.SUGridLayout
    Public trgArqOcorrencias_L02C01 As PrilaLio.SUGridColumn
    Public trgArqOcorrencias_L02C02 As PrilaLio.SUGridColumn
    Public trgArqOcorrencias_L02C03 As PrilaLio.SUGridColumn
    Public WithEvents Label4 As PrilaLio.SULabel
End Class
