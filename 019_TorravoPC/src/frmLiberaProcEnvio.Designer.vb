<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLiberaProcEnvio
    Inherits PrilaLio.SUForm

    'Descartar substituições de formulário para limpar a lista de componentes.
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
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        Label1 = New VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)(New PrilaLio.SULabel() {Me.Label1_004, Me.Label1_005, Me.Label1_006, Me.Label1_007})
        MyBase.ObjectIsInitializing = False
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public Label1 As VBLibrary.VB6ControlArray(Of PrilaLio.SULabel)
    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SuButtonBarButton1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton2 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLiberaProcEnvio))
        Dim SuButtonBarButton3 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuGridLayout1 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim SuGridColumn1 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridVListItem1 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem2 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridColumn2 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn3 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn4 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Me.msknrEnvio = New PrilaLio.BravoVex()
        Me.cmdMarcador = New PrilaLio.SUCommandButton()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.trgProcesso = New PrilaLio.SUGrid()
        Me.Label1_004 = New PrilaLio.SULabel()
        Me.lblProcInicial = New PrilaLio.SULabel()
        Me.Label1_005 = New PrilaLio.SULabel()
        Me.lblProcFinal = New PrilaLio.SULabel()
        Me.Label1_006 = New PrilaLio.SULabel()
        Me.lblDtEnvio = New PrilaLio.SULabel()
        Me.Label1_007 = New PrilaLio.SULabel()
        Me.lblQuantProcessos = New PrilaLio.SULabel()
        Me.lblPesquisa = New PrilaLio.SULabel()
        CType(Me.msknrEnvio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgProcesso, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'msknrEnvio
        '
        Me.msknrEnvio.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.msknrEnvio.AutoRedraw = True
        Me.msknrEnvio.Caption = "Número do Envio:"
        Me.msknrEnvio.ConsiderNullAsZero = False
        Me.msknrEnvio.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.msknrEnvio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknrEnvio.HelpButton = True
        Me.msknrEnvio.KeyPreview = True
        Me.msknrEnvio.Location = New System.Drawing.Point(47, 51)
        Me.msknrEnvio.Mask = "#######"
        Me.msknrEnvio.Name = "msknrEnvio"
        Me.msknrEnvio.Scrollbars = CType(4, PrilaLio.BravoVexScrollbars)
        Me.msknrEnvio.Size = New System.Drawing.Size(178, 20)
        Me.msknrEnvio.TabIndex = 0
        '
        'cmdMarcador
        '
        Me.cmdMarcador.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMarcador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMarcador.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMarcador.Location = New System.Drawing.Point(13, 395)
        Me.cmdMarcador.Name = "cmdMarcador"
        Me.cmdMarcador.Size = New System.Drawing.Size(617, 25)
        Me.cmdMarcador.TabIndex = 6
        Me.cmdMarcador.Text = "&Marcar todos os processos"
        Me.cmdMarcador.UseVisualStyleBackColor = False
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.AutoRedraw = True
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton1.AccessKey = "G"
        SuButtonBarButton1.Default = True
        SuButtonBarButton1.Text = "Grava"
        SuButtonBarButton1.Visible = False
        SuButtonBarButton2.Picture = CType(resources.GetObject("SuButtonBarButton2.Picture"), System.Drawing.Image)
        SuButtonBarButton2.Text = "Libera"
        SuButtonBarButton3.AccessKey = "L"
        SuButtonBarButton3.CausesValidation = False
        SuButtonBarButton3.Default = True
        SuButtonBarButton3.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton3)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(641, 39)
        Me.sbbButtonBar.TabIndex = 1
        '
        'trgProcesso
        '
        Me.trgProcesso.AutoRedraw = True
        Me.trgProcesso.Editable = True
        Me.trgProcesso.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgProcesso.HeaderBackColor = System.Drawing.SystemColors.InactiveCaption
        Me.trgProcesso.KeyPreview = True
        SuGridColumn1.Editable = True
        SuGridColumn1.Header = "X"
        SuGridColumn1.LeaveIfEmpty = True
        SuGridColumn1.Length = 3
        SuGridColumn1.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridVListItem1.Data = "0"
        SuGridVListItem1.Picture = CType(resources.GetObject("SuGridVListItem1.Picture"), System.Drawing.Image)
        SuGridVListItem1.Text = ""
        SuGridVListItem2.Data = "-1"
        SuGridVListItem2.Picture = CType(resources.GetObject("SuGridVListItem2.Picture"), System.Drawing.Image)
        SuGridVListItem2.Text = ""
        SuGridColumn1.VList.Add(SuGridVListItem1)
        SuGridColumn1.VList.Add(SuGridVListItem2)
        SuGridColumn1.VListCycle = True
        SuGridColumn1.VListDefault = 1
        SuGridColumn1.VListStyle = 80
        SuGridColumn1.VListTranslate = True
        SuGridColumn1.Width = 3
        SuGridColumn1.ZeroIsValid = False
        SuGridColumn2.Editable = True
        SuGridColumn2.Header = "Código"
        SuGridColumn2.Mask = "&&&&&"
        SuGridColumn2.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn2.VListStyle = 0
        SuGridColumn2.ZeroIsValid = False
        SuGridColumn3.Editable = True
        SuGridColumn3.Header = "Assunto"
        SuGridColumn3.Mask = "&&&&&"
        SuGridColumn3.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn3.VListStyle = 0
        SuGridColumn3.Width = 30
        SuGridColumn3.ZeroIsValid = False
        SuGridColumn4.Editable = True
        SuGridColumn4.Header = "Réu"
        SuGridColumn4.Mask = "&&&&&"
        SuGridColumn4.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn4.VListStyle = 0
        SuGridColumn4.ZeroIsValid = False
        SuGridLayout1.Columns.Add(SuGridColumn1)
        SuGridLayout1.Columns.Add(SuGridColumn2)
        SuGridLayout1.Columns.Add(SuGridColumn3)
        SuGridLayout1.Columns.Add(SuGridColumn4)
        Me.trgProcesso.Layouts.Add(SuGridLayout1)
        Me.trgProcesso.LineInsertType = PrilaLio.SUGridLineInsertType.[Default]
        Me.trgProcesso.Location = New System.Drawing.Point(13, 195)
        Me.trgProcesso.Name = "trgProcesso"
        Me.trgProcesso.RemoveEmptyRowOnExit = True
        Me.trgProcesso.Size = New System.Drawing.Size(617, 202)
        Me.trgProcesso.TabIndex = 7
        '
        'Label1_004
        '
        Me.Label1_004.BackColor = System.Drawing.SystemColors.Control
        Me.Label1_004.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_004.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_004.Location = New System.Drawing.Point(10, 75)
        Me.Label1_004.Name = "Label1_004"
        Me.Label1_004.Size = New System.Drawing.Size(125, 13)
        Me.Label1_004.TabIndex = 2
        Me.Label1_004.Text = "Processo Inicial:"
        Me.Label1_004.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblProcInicial
        '
        Me.lblProcInicial.BackColor = System.Drawing.Color.White
        Me.lblProcInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProcInicial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblProcInicial.Location = New System.Drawing.Point(143, 75)
        Me.lblProcInicial.Name = "lblProcInicial"
        Me.lblProcInicial.Size = New System.Drawing.Size(97, 13)
        Me.lblProcInicial.TabIndex = 3
        '
        'Label1_005
        '
        Me.Label1_005.BackColor = System.Drawing.SystemColors.Control
        Me.Label1_005.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_005.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_005.Location = New System.Drawing.Point(10, 99)
        Me.Label1_005.Name = "Label1_005"
        Me.Label1_005.Size = New System.Drawing.Size(125, 13)
        Me.Label1_005.TabIndex = 4
        Me.Label1_005.Text = "Processo Final:"
        Me.Label1_005.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblProcFinal
        '
        Me.lblProcFinal.BackColor = System.Drawing.Color.White
        Me.lblProcFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProcFinal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblProcFinal.Location = New System.Drawing.Point(143, 99)
        Me.lblProcFinal.Name = "lblProcFinal"
        Me.lblProcFinal.Size = New System.Drawing.Size(97, 13)
        Me.lblProcFinal.TabIndex = 5
        '
        'Label1_006
        '
        Me.Label1_006.BackColor = System.Drawing.SystemColors.Control
        Me.Label1_006.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_006.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_006.Location = New System.Drawing.Point(10, 123)
        Me.Label1_006.Name = "Label1_006"
        Me.Label1_006.Size = New System.Drawing.Size(125, 13)
        Me.Label1_006.TabIndex = 12
        Me.Label1_006.Text = "Data do Envio:"
        Me.Label1_006.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDtEnvio
        '
        Me.lblDtEnvio.BackColor = System.Drawing.Color.White
        Me.lblDtEnvio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDtEnvio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDtEnvio.Location = New System.Drawing.Point(143, 123)
        Me.lblDtEnvio.Name = "lblDtEnvio"
        Me.lblDtEnvio.Size = New System.Drawing.Size(97, 13)
        Me.lblDtEnvio.TabIndex = 11
        '
        'Label1_007
        '
        Me.Label1_007.BackColor = System.Drawing.SystemColors.Control
        Me.Label1_007.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_007.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_007.Location = New System.Drawing.Point(0, 147)
        Me.Label1_007.Name = "Label1_007"
        Me.Label1_007.Size = New System.Drawing.Size(135, 13)
        Me.Label1_007.TabIndex = 10
        Me.Label1_007.Text = "Quantidade de Processos:"
        Me.Label1_007.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblQuantProcessos
        '
        Me.lblQuantProcessos.BackColor = System.Drawing.Color.White
        Me.lblQuantProcessos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQuantProcessos.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblQuantProcessos.Location = New System.Drawing.Point(143, 147)
        Me.lblQuantProcessos.Name = "lblQuantProcessos"
        Me.lblQuantProcessos.Size = New System.Drawing.Size(97, 13)
        Me.lblQuantProcessos.TabIndex = 9
        '
        'lblPesquisa
        '
        Me.lblPesquisa.BackColor = System.Drawing.SystemColors.Window
        Me.lblPesquisa.BorderStyle = VBLibrary.VB6BorderStyleConstants.vb6FixedSingle
        Me.lblPesquisa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPesquisa.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPesquisa.Location = New System.Drawing.Point(13, 173)
        Me.lblPesquisa.Name = "lblPesquisa"
        Me.lblPesquisa.Size = New System.Drawing.Size(617, 18)
        Me.lblPesquisa.TabIndex = 8
        Me.lblPesquisa.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmLiberaProcEnvio
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(641, 430)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.msknrEnvio)
        Me.Controls.Add(Me.cmdMarcador)
        Me.Controls.Add(Me.trgProcesso)
        Me.Controls.Add(Me.Label1_004)
        Me.Controls.Add(Me.lblProcInicial)
        Me.Controls.Add(Me.Label1_005)
        Me.Controls.Add(Me.lblProcFinal)
        Me.Controls.Add(Me.Label1_006)
        Me.Controls.Add(Me.lblDtEnvio)
        Me.Controls.Add(Me.Label1_007)
        Me.Controls.Add(Me.lblQuantProcessos)
        Me.Controls.Add(Me.lblPesquisa)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(54, 79)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmLiberaProcEnvio"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Libera Processos para Reenvio ao TJ"
        CType(Me.msknrEnvio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgProcesso, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents msknrEnvio As PrilaLio.BravoVex
    Public WithEvents cmdMarcador As PrilaLio.SUCommandButton
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As PrilaLio.SUButtonBarButton
    Public WithEvents trgProcesso As PrilaLio.SUGrid
    Public trgProcesso_L01 As PrilaLio.SUGridLayout
    Public trgProcesso_L01C01 As PrilaLio.SUGridColumn
    Public trgProcesso_L01C01V01 As PrilaLio.SUGridVListItem
    Public trgProcesso_L01C01V02 As PrilaLio.SUGridVListItem
    Public trgProcesso_L01C02 As PrilaLio.SUGridColumn
    Public trgProcesso_L01C03 As PrilaLio.SUGridColumn
    Public trgProcesso_L01C04 As PrilaLio.SUGridColumn
    Public WithEvents Label1_004 As PrilaLio.SULabel
    Public WithEvents lblProcInicial As PrilaLio.SULabel
    Public WithEvents Label1_005 As PrilaLio.SULabel
    Public WithEvents lblProcFinal As PrilaLio.SULabel
    Public WithEvents Label1_006 As PrilaLio.SULabel
    Public WithEvents lblDtEnvio As PrilaLio.SULabel
    Public WithEvents Label1_007 As PrilaLio.SULabel
    Public WithEvents lblQuantProcessos As PrilaLio.SULabel
    Public WithEvents lblPesquisa As PrilaLio.SULabel
End Class
