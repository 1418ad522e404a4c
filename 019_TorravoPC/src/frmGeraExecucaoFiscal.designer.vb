<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGeraExecucaoFiscal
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

    Public WithEvents picTabs As PrilaLio.SUTab
    Public optDisponibilizar As VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)
    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SuGridLayout1 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim SuGridColumn1 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridVListItem3 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGeraExecucaoFiscal))
        Dim SuGridVListItem4 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridColumn2 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn3 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn4 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn5 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuButtonBarButton1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Me.picTabs = New PrilaLio.SUTab()
        Me.picTabs_TabPage0 = New System.Windows.Forms.TabPage()
        Me.picArgumentos = New PrilaLio.SUPictureBox()
        Me.Frame3 = New PrilaLio.SUFrame()
        Me.optDisponibilizar_002 = New PrilaLio.SUOptionButton()
        Me.optDisponibilizar_001 = New PrilaLio.SUOptionButton()
        Me.optDisponibilizar_000 = New PrilaLio.SUOptionButton()
        Me.Frame2 = New PrilaLio.SUFrame()
        Me.mskdtInicial = New PrilaLio.BravoVex()
        Me.mskdtFinal = New PrilaLio.BravoVex()
        Me.Frame1 = New PrilaLio.SUFrame()
        Me.lblMsgEstado = New PrilaLio.SULabel()
        Me.picTabs_TabPage1 = New System.Windows.Forms.TabPage()
        Me.picProcessos = New PrilaLio.SUPictureBox()
        Me.cmbAnoProtocolo = New PrilaLio.SUComboBox()
        Me.prgBarra = New PrilaLio.SUProgressBar()
        Me.cmdGrava = New PrilaLio.SUCommandButton()
        Me.cmdMarcador = New PrilaLio.SUCommandButton()
        Me.trgProcesso = New PrilaLio.SUGrid()
        Me.Label1 = New PrilaLio.SULabel()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        CType(Me.picTabs,System.ComponentModel.ISupportInitialize).BeginInit
        Me.picTabs.SuspendLayout
        Me.picTabs_TabPage0.SuspendLayout
        CType(Me.picArgumentos,System.ComponentModel.ISupportInitialize).BeginInit
        Me.picArgumentos.SuspendLayout
        Me.Frame3.SuspendLayout
        Me.Frame2.SuspendLayout
        CType(Me.mskdtInicial,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.mskdtFinal,System.ComponentModel.ISupportInitialize).BeginInit
        Me.Frame1.SuspendLayout
        Me.picTabs_TabPage1.SuspendLayout
        CType(Me.picProcessos,System.ComponentModel.ISupportInitialize).BeginInit
        Me.picProcessos.SuspendLayout
        CType(Me.trgProcesso,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.sbbButtonBar,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'picTabs
        '
        Me.picTabs.Controls.Add(Me.picTabs_TabPage0)
        Me.picTabs.Controls.Add(Me.picTabs_TabPage1)
        Me.picTabs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.picTabs.ItemSize = New System.Drawing.Size(62, 20)
        Me.picTabs.Location = New System.Drawing.Point(8, 42)
        Me.picTabs.Multiline = true
        Me.picTabs.Name = "picTabs"
        Me.picTabs.SelectedIndex = 0
        Me.picTabs.ShowToolTips = true
        Me.picTabs.Size = New System.Drawing.Size(641, 329)
        Me.picTabs.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.picTabs.Tab = 0
        Me.picTabs.TabCaptionAlignment = System.Drawing.StringAlignment.Center
        Me.picTabs.TabIndex = 11
        Me.picTabs.TabMaxWidth = 0!
        '
        'picTabs_TabPage0
        '
        Me.picTabs_TabPage0.BackColor = System.Drawing.SystemColors.Control
        Me.picTabs_TabPage0.Controls.Add(Me.picArgumentos)
        Me.picTabs_TabPage0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.picTabs_TabPage0.Location = New System.Drawing.Point(4, 24)
        Me.picTabs_TabPage0.Name = "picTabs_TabPage0"
        Me.picTabs_TabPage0.Size = New System.Drawing.Size(633, 301)
        Me.picTabs_TabPage0.TabIndex = 0
        Me.picTabs_TabPage0.Text = "Argumentos de Consulta"
        '
        'picArgumentos
        '
        Me.picArgumentos.BackColor = System.Drawing.SystemColors.Control
        Me.picArgumentos.BorderStyle = 1
        Me.picArgumentos.Controls.Add(Me.Frame3)
        Me.picArgumentos.Controls.Add(Me.Frame2)
        Me.picArgumentos.Controls.Add(Me.Frame1)
        Me.picArgumentos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.picArgumentos.ForeColor = System.Drawing.SystemColors.Control
        Me.picArgumentos.Location = New System.Drawing.Point(4, 4)
        Me.picArgumentos.Name = "picArgumentos"
        Me.picArgumentos.Size = New System.Drawing.Size(625, 297)
        Me.picArgumentos.TabIndex = 12
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.optDisponibilizar_002)
        Me.Frame3.Controls.Add(Me.optDisponibilizar_001)
        Me.Frame3.Controls.Add(Me.optDisponibilizar_000)
        Me.Frame3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(8, 152)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Size = New System.Drawing.Size(613, 89)
        Me.Frame3.TabIndex = 17
        Me.Frame3.TabStop = false
        Me.Frame3.Text = "Disponibilizar"
        '
        'optDisponibilizar_002
        '
        Me.optDisponibilizar_002.BackColor = System.Drawing.SystemColors.Control
        Me.optDisponibilizar_002.Checked = true
        Me.optDisponibilizar_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.optDisponibilizar_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDisponibilizar_002.Location = New System.Drawing.Point(32, 60)
        Me.optDisponibilizar_002.Name = "optDisponibilizar_002"
        Me.optDisponibilizar_002.Size = New System.Drawing.Size(435, 18)
        Me.optDisponibilizar_002.TabIndex = 8
        Me.optDisponibilizar_002.TabStop = true
        Me.optDisponibilizar_002.Text = "Processos em Ambos os Status"
        Me.optDisponibilizar_002.UseVisualStyleBackColor = false
        '
        'optDisponibilizar_001
        '
        Me.optDisponibilizar_001.BackColor = System.Drawing.SystemColors.Control
        Me.optDisponibilizar_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.optDisponibilizar_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDisponibilizar_001.Location = New System.Drawing.Point(32, 40)
        Me.optDisponibilizar_001.Name = "optDisponibilizar_001"
        Me.optDisponibilizar_001.Size = New System.Drawing.Size(435, 18)
        Me.optDisponibilizar_001.TabIndex = 3
        Me.optDisponibilizar_001.TabStop = true
        Me.optDisponibilizar_001.Text = "Apenas os Processos com Status ""Disponível para Envio"""
        Me.optDisponibilizar_001.UseVisualStyleBackColor = false
        '
        'optDisponibilizar_000
        '
        Me.optDisponibilizar_000.BackColor = System.Drawing.SystemColors.Control
        Me.optDisponibilizar_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.optDisponibilizar_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optDisponibilizar_000.Location = New System.Drawing.Point(32, 20)
        Me.optDisponibilizar_000.Name = "optDisponibilizar_000"
        Me.optDisponibilizar_000.Size = New System.Drawing.Size(435, 18)
        Me.optDisponibilizar_000.TabIndex = 2
        Me.optDisponibilizar_000.TabStop = true
        Me.optDisponibilizar_000.Text = "Apenas os Processos com Status ""Rejeitados na Geração do Arquivo"""
        Me.optDisponibilizar_000.UseVisualStyleBackColor = false
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.mskdtInicial)
        Me.Frame2.Controls.Add(Me.mskdtFinal)
        Me.Frame2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(8, 72)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(613, 73)
        Me.Frame2.TabIndex = 14
        Me.Frame2.TabStop = false
        Me.Frame2.Text = "Processos Incluídos no Período"
        '
        'mskdtInicial
        '
        Me.mskdtInicial.AutoRedraw = true
        Me.mskdtInicial.Caption = "De:"
        Me.mskdtInicial.ConsiderNullAsZero = false
        Me.mskdtInicial.DataType = PrilaLio.BravoVexDataType.[Date]
        Me.mskdtInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mskdtInicial.KeyPreview = true
        Me.mskdtInicial.Location = New System.Drawing.Point(28, 32)
        Me.mskdtInicial.Mask = "DD/MM/YYYY"
        Me.mskdtInicial.Name = "mskdtInicial"
        Me.mskdtInicial.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskdtInicial.Size = New System.Drawing.Size(99, 20)
        Me.mskdtInicial.TabIndex = 0
        '
        'mskdtFinal
        '
        Me.mskdtFinal.AutoRedraw = true
        Me.mskdtFinal.Caption = "Até:"
        Me.mskdtFinal.ConsiderNullAsZero = false
        Me.mskdtFinal.DataType = PrilaLio.BravoVexDataType.[Date]
        Me.mskdtFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.mskdtFinal.KeyPreview = true
        Me.mskdtFinal.Location = New System.Drawing.Point(138, 32)
        Me.mskdtFinal.Mask = "DD/MM/YYYY"
        Me.mskdtFinal.Name = "mskdtFinal"
        Me.mskdtFinal.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskdtFinal.Size = New System.Drawing.Size(99, 20)
        Me.mskdtFinal.TabIndex = 1
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.lblMsgEstado)
        Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(8, 8)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(613, 57)
        Me.Frame1.TabIndex = 13
        Me.Frame1.TabStop = false
        Me.Frame1.Text = "Layout"
        '
        'lblMsgEstado
        '
        Me.lblMsgEstado.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblMsgEstado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.lblMsgEstado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMsgEstado.Location = New System.Drawing.Point(16, 21)
        Me.lblMsgEstado.Name = "lblMsgEstado"
        Me.lblMsgEstado.Size = New System.Drawing.Size(585, 25)
        Me.lblMsgEstado.TabIndex = 16
        '
        'picTabs_TabPage1
        '
        Me.picTabs_TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.picTabs_TabPage1.Controls.Add(Me.picProcessos)
        Me.picTabs_TabPage1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.picTabs_TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.picTabs_TabPage1.Name = "picTabs_TabPage1"
        Me.picTabs_TabPage1.Size = New System.Drawing.Size(633, 301)
        Me.picTabs_TabPage1.TabIndex = 1
        Me.picTabs_TabPage1.Text = "Processos Disponíveis para Geração do Arquivo"
        '
        'picProcessos
        '
        Me.picProcessos.BackColor = System.Drawing.SystemColors.Control
        Me.picProcessos.BorderStyle = 1
        Me.picProcessos.Controls.Add(Me.cmbAnoProtocolo)
        Me.picProcessos.Controls.Add(Me.prgBarra)
        Me.picProcessos.Controls.Add(Me.cmdGrava)
        Me.picProcessos.Controls.Add(Me.cmdMarcador)
        Me.picProcessos.Controls.Add(Me.trgProcesso)
        Me.picProcessos.Controls.Add(Me.Label1)
        Me.picProcessos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.picProcessos.ForeColor = System.Drawing.SystemColors.Control
        Me.picProcessos.Location = New System.Drawing.Point(4, 4)
        Me.picProcessos.Name = "picProcessos"
        Me.picProcessos.Size = New System.Drawing.Size(633, 297)
        Me.picProcessos.TabIndex = 15
        '
        'cmbAnoProtocolo
        '
        Me.cmbAnoProtocolo.DataFormatValues = "0°@°0°@°True°@°False°@°°@°0°@°0"
        Me.cmbAnoProtocolo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAnoProtocolo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.cmbAnoProtocolo.Location = New System.Drawing.Point(174, 20)
        Me.cmbAnoProtocolo.Locked6 = true
        Me.cmbAnoProtocolo.Name = "cmbAnoProtocolo"
        Me.cmbAnoProtocolo.Size = New System.Drawing.Size(56, 21)
        Me.cmbAnoProtocolo.TabIndex = 4
        '
        'prgBarra
        '
        Me.prgBarra.Align = 0
        Me.prgBarra.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.prgBarra.Location = New System.Drawing.Point(8, 264)
        Me.prgBarra.Name = "prgBarra"
        Me.prgBarra.Size = New System.Drawing.Size(617, 25)
        Me.prgBarra.TabIndex = 9
        '
        'cmdGrava
        '
        Me.cmdGrava.BackColor = System.Drawing.SystemColors.Control
        Me.cmdGrava.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.cmdGrava.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdGrava.Location = New System.Drawing.Point(194, 233)
        Me.cmdGrava.Name = "cmdGrava"
        Me.cmdGrava.Size = New System.Drawing.Size(431, 25)
        Me.cmdGrava.TabIndex = 7
        Me.cmdGrava.Text = "&Gerar o Arquivo"
        Me.cmdGrava.UseVisualStyleBackColor = false
        '
        'cmdMarcador
        '
        Me.cmdMarcador.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMarcador.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.cmdMarcador.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMarcador.Location = New System.Drawing.Point(8, 233)
        Me.cmdMarcador.Name = "cmdMarcador"
        Me.cmdMarcador.Size = New System.Drawing.Size(177, 25)
        Me.cmdMarcador.TabIndex = 6
        Me.cmdMarcador.Text = "Marcar &Todos os Processos"
        Me.cmdMarcador.UseVisualStyleBackColor = false
        '
        'trgProcesso
        '
        Me.trgProcesso.AutoRedraw = true
        Me.trgProcesso.Editable = true
        Me.trgProcesso.FillStyle = 0
        Me.trgProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.trgProcesso.HeaderBackColor = System.Drawing.SystemColors.InactiveCaption
        Me.trgProcesso.KeyPreview = true
        SuGridColumn1.Editable = true
        SuGridColumn1.Header = "X"
        SuGridColumn1.LeaveIfEmpty = true
        SuGridColumn1.Length = 3
        SuGridColumn1.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridVListItem3.Data = "0"
        SuGridVListItem3.Picture = CType(resources.GetObject("SuGridVListItem1.Picture"),System.Drawing.Image)
        SuGridVListItem3.Text = ""
        SuGridVListItem4.Data = "-1"
        SuGridVListItem4.Picture = CType(resources.GetObject("SuGridVListItem2.Picture"),System.Drawing.Image)
        SuGridVListItem4.Text = ""
        SuGridColumn1.VList.Add(SuGridVListItem3)
        SuGridColumn1.VList.Add(SuGridVListItem4)
        SuGridColumn1.VListCycle = true
        SuGridColumn1.VListDefault = 1
        SuGridColumn1.VListStyle = 80
        SuGridColumn1.VListTranslate = true
        SuGridColumn1.Width = 3
        SuGridColumn1.ZeroIsValid = false
        SuGridColumn2.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SuGridColumn2.Header = "Código"
        SuGridColumn2.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn2.VListStyle = 0
        SuGridColumn2.Width = 10
        SuGridColumn2.ZeroIsValid = false
        SuGridColumn3.Header = "Data de Inclusão"
        SuGridColumn3.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn3.VListStyle = 0
        SuGridColumn3.Width = 16
        SuGridColumn3.ZeroIsValid = false
        SuGridColumn4.Header = "Status"
        SuGridColumn4.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn4.VListStyle = 0
        SuGridColumn4.Width = 35
        SuGridColumn4.ZeroIsValid = false
        SuGridColumn5.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn5.Header = "Réu"
        SuGridColumn5.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SuGridColumn5.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn5.VListStyle = 0
        SuGridColumn5.Width = 25
        SuGridColumn5.ZeroIsValid = false
        SuGridLayout1.Columns.Add(SuGridColumn1)
        SuGridLayout1.Columns.Add(SuGridColumn2)
        SuGridLayout1.Columns.Add(SuGridColumn3)
        SuGridLayout1.Columns.Add(SuGridColumn4)
        SuGridLayout1.Columns.Add(SuGridColumn5)
        Me.trgProcesso.Layouts.Add(SuGridLayout1)
        Me.trgProcesso.LineInsertType = PrilaLio.SUGridLineInsertType.TabOnly
        Me.trgProcesso.Location = New System.Drawing.Point(9, 60)
        Me.trgProcesso.Name = "trgProcesso"
        Me.trgProcesso.RemoveEmptyRowOnExit = true
        Me.trgProcesso.Size = New System.Drawing.Size(617, 160)
        Me.trgProcesso.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(3, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(165, 15)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Ano do Protocolo de Exportação:"
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = 1
        Me.sbbButtonBar.AutoRedraw = true
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton1.AccessKey = "L"
        SuButtonBarButton1.CausesValidation = false
        SuButtonBarButton1.Default = true
        SuButtonBarButton1.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.sbbButtonBar.KeyPreview = true
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(660, 39)
        Me.sbbButtonBar.TabIndex = 10
        '
        'frmGeraExecucaoFiscal
        '
        Me.BorderStyle = 1
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(660, 384)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.picTabs)
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.KeyPreview = true
        Me.Location = New System.Drawing.Point(338, 244)
        Me.MaxButton = false
        Me.MDIChild = true
        Me.Name = "frmGeraExecucaoFiscal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Gera Movimento para TJ"
        CType(Me.picTabs,System.ComponentModel.ISupportInitialize).EndInit
        Me.picTabs.ResumeLayout(false)
        Me.picTabs_TabPage0.ResumeLayout(false)
        CType(Me.picArgumentos,System.ComponentModel.ISupportInitialize).EndInit
        Me.picArgumentos.ResumeLayout(false)
        Me.Frame3.ResumeLayout(false)
        Me.Frame2.ResumeLayout(false)
        CType(Me.mskdtInicial,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.mskdtFinal,System.ComponentModel.ISupportInitialize).EndInit
        Me.Frame1.ResumeLayout(false)
        Me.picTabs_TabPage1.ResumeLayout(false)
        CType(Me.picProcessos,System.ComponentModel.ISupportInitialize).EndInit
        Me.picProcessos.ResumeLayout(false)
        CType(Me.trgProcesso,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.sbbButtonBar,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)

End Sub
    Public WithEvents picTabs_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents picArgumentos As PrilaLio.SUPictureBox
    Public WithEvents Frame3 As PrilaLio.SUFrame
    Public WithEvents optDisponibilizar_002 As PrilaLio.SUOptionButton
    Public WithEvents optDisponibilizar_001 As PrilaLio.SUOptionButton
    Public WithEvents optDisponibilizar_000 As PrilaLio.SUOptionButton
    Public WithEvents Frame2 As PrilaLio.SUFrame
    Public WithEvents mskdtInicial As PrilaLio.BravoVex
    Public WithEvents mskdtFinal As PrilaLio.BravoVex
    Public WithEvents Frame1 As PrilaLio.SUFrame
    Public WithEvents lblMsgEstado As PrilaLio.SULabel
    Public WithEvents picTabs_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents picProcessos As PrilaLio.SUPictureBox
    Public WithEvents cmbAnoProtocolo As PrilaLio.SUComboBox
    Public WithEvents prgBarra As PrilaLio.SUProgressBar
    Public WithEvents cmdGrava As PrilaLio.SUCommandButton
    Public WithEvents cmdMarcador As PrilaLio.SUCommandButton
    Public WithEvents trgProcesso As PrilaLio.SUGrid
    Public trgProcesso_L01 As PrilaLio.SUGridLayout
    Public trgProcesso_L01C01 As PrilaLio.SUGridColumn
    Public trgProcesso_L01C01V01 As PrilaLio.SUGridVListItem
    Public trgProcesso_L01C01V02 As PrilaLio.SUGridVListItem
    Public trgProcesso_L01C02 As PrilaLio.SUGridColumn
    Public trgProcesso_L01C03 As PrilaLio.SUGridColumn
    Public trgProcesso_L01C04 As PrilaLio.SUGridColumn
    Public trgProcesso_L01C05 As PrilaLio.SUGridColumn
    Public WithEvents Label1 As PrilaLio.SULabel
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
End Class
