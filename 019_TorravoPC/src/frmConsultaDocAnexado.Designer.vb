<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmConsultaDocAnexado
    Inherits PrilaLio.SUForm

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

    'Descartar substituições de formulário para limpar a lista de componentes.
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

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsultaDocAnexado))
        Me.lstChave = New PrilaLio.SUListBox()
        Me.Command1 = New PrilaLio.SUCommandButton()
        Me.Timer1 = New PrilaLio.SUTimer(Me.components)
        Me.Command2 = New PrilaLio.SUCommandButton()
        Me.trgSeqDocumentos = New PrilaLio.SUGrid()
        Me.trgSeqDocumentos_L01 = New PrilaLio.SUGridLayout()
        Me.trgSeqDocumentos_L01C01 = New PrilaLio.SUGridColumn()
        Me.trgSeqDocumentos_L01C02 = New PrilaLio.SUGridColumn()
        Me.trgSeqDocumentos_L01C03 = New PrilaLio.SUGridColumn()
        Me.trgSeqDocumentos_L01C04 = New PrilaLio.SUGridColumn()
        Me.trgSeqDocumentos_L02 = New PrilaLio.SUGridLayout()
        Me.trgSeqDocumentos_L02C01 = New PrilaLio.SUGridColumn()
        Me.trgSeqDocumentos_L02C02 = New PrilaLio.SUGridColumn()
        Me.trgSeqDocumentos_L02C03 = New PrilaLio.SUGridColumn()
        Me.OLE1_Placeholder = New VBLibrary.VB6Placeholder()
        CType(Me.trgSeqDocumentos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.trgSeqDocumentos.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstChave
        '
        Me.lstChave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstChave.Location = New System.Drawing.Point(56, 120)
        Me.lstChave.Name = "lstChave"
        Me.lstChave.Size = New System.Drawing.Size(81, 30)
        Me.lstChave.TabIndex = 3
        Me.lstChave.TabStop = False
        Me.lstChave.Visible = False
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(128, 120)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(113, 21)
        Me.Command1.TabIndex = 0
        Me.Command1.Text = "&Visualiza"
        '
        'Timer1
        '
        Me.Timer1.Enabled = False
        Me.Timer1.Interval = 0
        Me.Timer1.Name = "Timer1"
        Me.Timer1.Name6 = "Timer1"
        Me.Timer1.ParentForm = Me
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.SystemColors.Control
        Me.Command2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(248, 120)
        Me.Command2.Name = "Command2"
        Me.Command2.Size = New System.Drawing.Size(113, 21)
        Me.Command2.TabIndex = 1
        Me.Command2.Text = "&Fecha"
        '
        'trgSeqDocumentos
        '
        Me.trgSeqDocumentos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgSeqDocumentos.HeaderBackColor = System.Drawing.SystemColors.InactiveCaption
        Me.trgSeqDocumentos.HeaderFontStyle = PrilaLio.SUGridFontStyle.Bold
        Me.trgSeqDocumentos.Layouts.Add(Me.trgSeqDocumentos_L01)
        Me.trgSeqDocumentos.Layouts.Add(Me.trgSeqDocumentos_L02)
        Me.trgSeqDocumentos.LineInsertType = PrilaLio.SUGridLineInsertType.[Default]
        Me.trgSeqDocumentos.Location = New System.Drawing.Point(8, 8)
        Me.trgSeqDocumentos.MarqueeStyle = PrilaLio.SUGridMarqueeStyle.Border
        Me.trgSeqDocumentos.Name = "trgSeqDocumentos"
        Me.trgSeqDocumentos.RemoveEmptyRowOnExit = True
        Me.trgSeqDocumentos.Size = New System.Drawing.Size(419, 106)
        Me.trgSeqDocumentos.TabIndex = 4
        '
        'trgSeqDocumentos_L01
        '
        Me.trgSeqDocumentos_L01.Columns.Add(Me.trgSeqDocumentos_L01C01)
        Me.trgSeqDocumentos_L01.Columns.Add(Me.trgSeqDocumentos_L01C02)
        Me.trgSeqDocumentos_L01.Columns.Add(Me.trgSeqDocumentos_L01C03)
        Me.trgSeqDocumentos_L01.Columns.Add(Me.trgSeqDocumentos_L01C04)
        '
        'trgSeqDocumentos_L01C01
        '
        Me.trgSeqDocumentos_L01C01.Alignment = PrilaLio.SUGridAlignment.Center
        Me.trgSeqDocumentos_L01C01.ColumnType = PrilaLio.SUGridColumnType.Unbound
        Me.trgSeqDocumentos_L01C01.DataType = PrilaLio.SUGridColumnDataType.Numeric
        Me.trgSeqDocumentos_L01C01.Editable = True
        Me.trgSeqDocumentos_L01C01.FetchAttributes = False
        Me.trgSeqDocumentos_L01C01.Field = ""
        Me.trgSeqDocumentos_L01C01.FontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgSeqDocumentos_L01C01.Header = "Seq."
        Me.trgSeqDocumentos_L01C01.HeaderAlign = PrilaLio.SUGridAlignment.Center
        Me.trgSeqDocumentos_L01C01.HeaderFontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgSeqDocumentos_L01C01.HelpButton = False
        Me.trgSeqDocumentos_L01C01.HelpContextID = 0
        Me.trgSeqDocumentos_L01C01.LeaveIfEmpty = False
        Me.trgSeqDocumentos_L01C01.LeaveIfZero = False
        Me.trgSeqDocumentos_L01C01.Length = 5
        Me.trgSeqDocumentos_L01C01.Mask = "##"
        Me.trgSeqDocumentos_L01C01.Required = False
        Me.trgSeqDocumentos_L01C01.VListType = PrilaLio.SUGridVListType.Text
        Me.trgSeqDocumentos_L01C01.Visible = True
        Me.trgSeqDocumentos_L01C01.Width = 4
        '
        'trgSeqDocumentos_L01C02
        '
        Me.trgSeqDocumentos_L01C02.Alignment = PrilaLio.SUGridAlignment.Left
        Me.trgSeqDocumentos_L01C02.ColumnType = PrilaLio.SUGridColumnType.Unbound
        Me.trgSeqDocumentos_L01C02.DataType = PrilaLio.SUGridColumnDataType.Numeric
        Me.trgSeqDocumentos_L01C02.Editable = False
        Me.trgSeqDocumentos_L01C02.FetchAttributes = False
        Me.trgSeqDocumentos_L01C02.Field = ""
        Me.trgSeqDocumentos_L01C02.FontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgSeqDocumentos_L01C02.Header = "Formato"
        Me.trgSeqDocumentos_L01C02.HeaderAlign = PrilaLio.SUGridAlignment.Left
        Me.trgSeqDocumentos_L01C02.HeaderFontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgSeqDocumentos_L01C02.HelpButton = False
        Me.trgSeqDocumentos_L01C02.HelpContextID = 0
        Me.trgSeqDocumentos_L01C02.LeaveIfEmpty = False
        Me.trgSeqDocumentos_L01C02.LeaveIfZero = False
        Me.trgSeqDocumentos_L01C02.Length = 5
        Me.trgSeqDocumentos_L01C02.Mask = "&&&&&"
        Me.trgSeqDocumentos_L01C02.Required = False
        Me.trgSeqDocumentos_L01C02.VListType = PrilaLio.SUGridVListType.Text
        Me.trgSeqDocumentos_L01C02.Visible = True
        Me.trgSeqDocumentos_L01C02.Width = 24
        '
        'trgSeqDocumentos_L01C03
        '
        Me.trgSeqDocumentos_L01C03.Alignment = PrilaLio.SUGridAlignment.Left
        Me.trgSeqDocumentos_L01C03.ColumnType = PrilaLio.SUGridColumnType.Unbound
        Me.trgSeqDocumentos_L01C03.DataType = PrilaLio.SUGridColumnDataType.Alphanumeric
        Me.trgSeqDocumentos_L01C03.Editable = True
        Me.trgSeqDocumentos_L01C03.FetchAttributes = False
        Me.trgSeqDocumentos_L01C03.Field = ""
        Me.trgSeqDocumentos_L01C03.FontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgSeqDocumentos_L01C03.Header = "Descrição"
        Me.trgSeqDocumentos_L01C03.HeaderAlign = PrilaLio.SUGridAlignment.Left
        Me.trgSeqDocumentos_L01C03.HeaderFontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgSeqDocumentos_L01C03.HelpButton = False
        Me.trgSeqDocumentos_L01C03.HelpContextID = 0
        Me.trgSeqDocumentos_L01C03.LeaveIfEmpty = False
        Me.trgSeqDocumentos_L01C03.LeaveIfZero = False
        Me.trgSeqDocumentos_L01C03.Length = 5
        Me.trgSeqDocumentos_L01C03.Mask = "&&&&&"
        Me.trgSeqDocumentos_L01C03.Required = False
        Me.trgSeqDocumentos_L01C03.VListType = PrilaLio.SUGridVListType.Text
        Me.trgSeqDocumentos_L01C03.Visible = True
        Me.trgSeqDocumentos_L01C03.Width = 25
        '
        'trgSeqDocumentos_L01C04
        '
        Me.trgSeqDocumentos_L01C04.Alignment = PrilaLio.SUGridAlignment.Center
        Me.trgSeqDocumentos_L01C04.ColumnType = PrilaLio.SUGridColumnType.Unbound
        Me.trgSeqDocumentos_L01C04.DataType = PrilaLio.SUGridColumnDataType.Date
        Me.trgSeqDocumentos_L01C04.Editable = True
        Me.trgSeqDocumentos_L01C04.FetchAttributes = False
        Me.trgSeqDocumentos_L01C04.Field = ""
        Me.trgSeqDocumentos_L01C04.FontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgSeqDocumentos_L01C04.Header = "Data"
        Me.trgSeqDocumentos_L01C04.HeaderAlign = PrilaLio.SUGridAlignment.Center
        Me.trgSeqDocumentos_L01C04.HeaderFontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgSeqDocumentos_L01C04.HelpButton = False
        Me.trgSeqDocumentos_L01C04.HelpContextID = 0
        Me.trgSeqDocumentos_L01C04.LeaveIfEmpty = False
        Me.trgSeqDocumentos_L01C04.LeaveIfZero = False
        Me.trgSeqDocumentos_L01C04.Length = 5
        Me.trgSeqDocumentos_L01C04.Mask = "DD/MM/YYYY"
        Me.trgSeqDocumentos_L01C04.Required = False
        Me.trgSeqDocumentos_L01C04.VListType = PrilaLio.SUGridVListType.Text
        Me.trgSeqDocumentos_L01C04.Visible = True
        Me.trgSeqDocumentos_L01C04.Width = 10
        '
        'trgSeqDocumentos_L02
        '
        Me.trgSeqDocumentos_L02.Columns.Add(Me.trgSeqDocumentos_L02C01)
        Me.trgSeqDocumentos_L02.Columns.Add(Me.trgSeqDocumentos_L02C02)
        Me.trgSeqDocumentos_L02.Columns.Add(Me.trgSeqDocumentos_L02C03)
        '
        'trgSeqDocumentos_L02C01
        '
        Me.trgSeqDocumentos_L02C01.Alignment = PrilaLio.SUGridAlignment.Center
        Me.trgSeqDocumentos_L02C01.ColumnType = PrilaLio.SUGridColumnType.Unbound
        Me.trgSeqDocumentos_L02C01.DataType = PrilaLio.SUGridColumnDataType.Numeric
        Me.trgSeqDocumentos_L02C01.Editable = True
        Me.trgSeqDocumentos_L02C01.FetchAttributes = False
        Me.trgSeqDocumentos_L02C01.Field = ""
        Me.trgSeqDocumentos_L02C01.FontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgSeqDocumentos_L02C01.Header = "Órgão"
        Me.trgSeqDocumentos_L02C01.HeaderAlign = PrilaLio.SUGridAlignment.Center
        Me.trgSeqDocumentos_L02C01.HeaderFontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgSeqDocumentos_L02C01.HelpButton = True
        Me.trgSeqDocumentos_L02C01.HelpContextID = 0
        Me.trgSeqDocumentos_L02C01.LeaveIfEmpty = False
        Me.trgSeqDocumentos_L02C01.LeaveIfZero = False
        Me.trgSeqDocumentos_L02C01.Length = 5
        Me.trgSeqDocumentos_L02C01.Mask = "##"
        Me.trgSeqDocumentos_L02C01.Required = False
        Me.trgSeqDocumentos_L02C01.VListType = PrilaLio.SUGridVListType.Text
        Me.trgSeqDocumentos_L02C01.Visible = True
        Me.trgSeqDocumentos_L02C01.Width = 15
        '
        'trgSeqDocumentos_L02C02
        '
        Me.trgSeqDocumentos_L02C02.Alignment = PrilaLio.SUGridAlignment.Center
        Me.trgSeqDocumentos_L02C02.ColumnType = PrilaLio.SUGridColumnType.Unbound
        Me.trgSeqDocumentos_L02C02.DataType = PrilaLio.SUGridColumnDataType.Numeric
        Me.trgSeqDocumentos_L02C02.Editable = True
        Me.trgSeqDocumentos_L02C02.FetchAttributes = False
        Me.trgSeqDocumentos_L02C02.Field = ""
        Me.trgSeqDocumentos_L02C02.FontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgSeqDocumentos_L02C02.Header = "Vara"
        Me.trgSeqDocumentos_L02C02.HeaderAlign = PrilaLio.SUGridAlignment.Center
        Me.trgSeqDocumentos_L02C02.HeaderFontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgSeqDocumentos_L02C02.HelpButton = True
        Me.trgSeqDocumentos_L02C02.HelpContextID = 0
        Me.trgSeqDocumentos_L02C02.LeaveIfEmpty = False
        Me.trgSeqDocumentos_L02C02.LeaveIfZero = False
        Me.trgSeqDocumentos_L02C02.Length = 5
        Me.trgSeqDocumentos_L02C02.Mask = "##"
        Me.trgSeqDocumentos_L02C02.Required = False
        Me.trgSeqDocumentos_L02C02.VListType = PrilaLio.SUGridVListType.Text
        Me.trgSeqDocumentos_L02C02.Visible = True
        Me.trgSeqDocumentos_L02C02.Width = 15
        '
        'trgSeqDocumentos_L02C03
        '
        Me.trgSeqDocumentos_L02C03.Alignment = PrilaLio.SUGridAlignment.Center
        Me.trgSeqDocumentos_L02C03.ColumnType = PrilaLio.SUGridColumnType.Unbound
        Me.trgSeqDocumentos_L02C03.DataType = PrilaLio.SUGridColumnDataType.Alphanumeric
        Me.trgSeqDocumentos_L02C03.Editable = True
        Me.trgSeqDocumentos_L02C03.FetchAttributes = False
        Me.trgSeqDocumentos_L02C03.Field = ""
        Me.trgSeqDocumentos_L02C03.FontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgSeqDocumentos_L02C03.Header = "Pessoa"
        Me.trgSeqDocumentos_L02C03.HeaderAlign = PrilaLio.SUGridAlignment.Center
        Me.trgSeqDocumentos_L02C03.HeaderFontStyle = PrilaLio.SUGridFontStyle.Normal
        Me.trgSeqDocumentos_L02C03.HelpButton = False
        Me.trgSeqDocumentos_L02C03.HelpContextID = 0
        Me.trgSeqDocumentos_L02C03.LeaveIfEmpty = False
        Me.trgSeqDocumentos_L02C03.LeaveIfZero = False
        Me.trgSeqDocumentos_L02C03.Length = 5
        Me.trgSeqDocumentos_L02C03.Mask = "#"
        Me.trgSeqDocumentos_L02C03.Required = False
        Me.trgSeqDocumentos_L02C03.VListType = PrilaLio.SUGridVListType.Text
        Me.trgSeqDocumentos_L02C03.Visible = True
        Me.trgSeqDocumentos_L02C03.Width = 15
        '
        'OLE1_Placeholder
        '
        Me.OLE1_Placeholder.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.OLE1_Placeholder.Location = New System.Drawing.Point(36, 320)
        Me.OLE1_Placeholder.Name = "OLE1_Placeholder"
        Me.OLE1_Placeholder.Size = New System.Drawing.Size(41, 33)
        '
        'frmConsultaDocAnexado
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.FixedSingle
        Me.ClientSize = New System.Drawing.Size(435, 146)
        Me.ControlBox = False
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(150, 315)
        Me.MaxButton = False
        Me.Name = "frmConsultaDocAnexado"
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "Consulta Documentos Anexados"
        Me.Controls.Add(Me.lstChave)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.trgSeqDocumentos)
        Me.Controls.Add(Me.OLE1_Placeholder)
        CType(Me.trgSeqDocumentos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.trgSeqDocumentos.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents lstChave As PrilaLio.SUListBox
    Public WithEvents Command1 As PrilaLio.SUCommandButton
    Public WithEvents Timer1 As PrilaLio.SUTimer
    Public WithEvents Command2 As PrilaLio.SUCommandButton
    Public WithEvents trgSeqDocumentos As PrilaLio.SUGrid
    Public trgSeqDocumentos_L01 As PrilaLio.SUGridLayout
    Public trgSeqDocumentos_L01C01 As PrilaLio.SUGridColumn
    Public trgSeqDocumentos_L01C02 As PrilaLio.SUGridColumn
    Public trgSeqDocumentos_L01C03 As PrilaLio.SUGridColumn
    Public trgSeqDocumentos_L01C04 As PrilaLio.SUGridColumn
    Public trgSeqDocumentos_L02 As PrilaLio.SUGridLayout
    Public trgSeqDocumentos_L02C01 As PrilaLio.SUGridColumn
    Public trgSeqDocumentos_L02C02 As PrilaLio.SUGridColumn
    Public trgSeqDocumentos_L02C03 As PrilaLio.SUGridColumn
    Public WithEvents OLE1_Placeholder As VBLibrary.VB6Placeholder
End Class
