<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelCustasProcesso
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

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
     Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim sbbButtonBar_B01 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim sbbButtonBar_B02 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRelCustasProcesso))
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.fra = New PrilaLio.SUFrame()
        Me.panOrdem = New PrilaLio.SUPictureBox()
        Me.optIntervaloOrdem_001 = New PrilaLio.SUOptionButton()
        Me.optIntervaloOrdem_000 = New PrilaLio.SUOptionButton()
        Me.panPor = New PrilaLio.SUPictureBox()
        Me.optIntervaloPor_001 = New PrilaLio.SUOptionButton()
        Me.optIntervaloPor_000 = New PrilaLio.SUOptionButton()
        Me.Label7 = New PrilaLio.SULabel()
        Me.Label9 = New PrilaLio.SULabel()
        Me.mskcdProcessoInicial = New PrilaLio.BravoVex()
        Me.SSPanel2 = New PrilaLio.SUPictureBox()
        Me.optTipoRelatorio_001 = New PrilaLio.SUOptionButton()
        Me.optTipoRelatorio_000 = New PrilaLio.SUOptionButton()
        Me.SSPanel1 = New PrilaLio.SUPictureBox()
        Me.optListar_000 = New PrilaLio.SUOptionButton()
        Me.optListar_001 = New PrilaLio.SUOptionButton()
        Me.mskcdProcessoFinal = New PrilaLio.BravoVex()
        Me.mskVlCustasIni = New PrilaLio.BravoVex()
        Me.mskvlCustasFin = New PrilaLio.BravoVex()
        Me.Label2 = New PrilaLio.SULabel()
        Me.Label19 = New PrilaLio.SULabel()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fra.SuspendLayout()
        CType(Me.panOrdem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panOrdem.SuspendLayout()
        CType(Me.panPor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panPor.SuspendLayout()
        CType(Me.mskcdProcessoInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SSPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSPanel2.SuspendLayout()
        CType(Me.SSPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSPanel1.SuspendLayout()
        CType(Me.mskcdProcessoFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskVlCustasIni, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskvlCustasFin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.AutoRedraw = True
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        sbbButtonBar_B01.AccessKey = "I"
        sbbButtonBar_B01.Default = True
        sbbButtonBar_B01.Enabled = False
        sbbButtonBar_B01.Text = "Imprime"
        sbbButtonBar_B02.AccessKey = "L"
        sbbButtonBar_B02.CausesValidation = False
        sbbButtonBar_B02.Default = True
        sbbButtonBar_B02.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_B01)
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_B02)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(427, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'fra
        '
        Me.fra.BackColor = System.Drawing.SystemColors.Control
        Me.fra.Controls.Add(Me.panOrdem)
        Me.fra.Controls.Add(Me.panPor)
        Me.fra.Controls.Add(Me.Label7)
        Me.fra.Controls.Add(Me.Label9)
        Me.fra.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fra.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fra.Location = New System.Drawing.Point(51, 102)
        Me.fra.Name = "fra"
        Me.fra.Size = New System.Drawing.Size(321, 81)
        Me.fra.TabIndex = 5
        Me.fra.TabStop = False
        Me.fra.Text = "Classificação"
        '
        'panOrdem
        '
        Me.panOrdem.BackColor = System.Drawing.SystemColors.Control
        Me.panOrdem.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.panOrdem.Controls.Add(Me.optIntervaloOrdem_001)
        Me.panOrdem.Controls.Add(Me.optIntervaloOrdem_000)
        Me.panOrdem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panOrdem.ForeColor = System.Drawing.SystemColors.Control
        Me.panOrdem.Location = New System.Drawing.Point(48, 51)
        Me.panOrdem.Name = "panOrdem"
        Me.panOrdem.Size = New System.Drawing.Size(261, 20)
        Me.panOrdem.TabIndex = 3
        '
        'optIntervaloOrdem_001
        '
        Me.optIntervaloOrdem_001.BackColor = System.Drawing.SystemColors.Control
        Me.optIntervaloOrdem_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optIntervaloOrdem_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIntervaloOrdem_001.Location = New System.Drawing.Point(152, 4)
        Me.optIntervaloOrdem_001.Name = "optIntervaloOrdem_001"
        Me.optIntervaloOrdem_001.Size = New System.Drawing.Size(99, 18)
        Me.optIntervaloOrdem_001.TabIndex = 1
        Me.optIntervaloOrdem_001.TabStop = True
        Me.optIntervaloOrdem_001.Text = "Descendente"
        Me.optIntervaloOrdem_001.UseVisualStyleBackColor = False
        '
        'optIntervaloOrdem_000
        '
        Me.optIntervaloOrdem_000.BackColor = System.Drawing.SystemColors.Control
        Me.optIntervaloOrdem_000.Checked = True
        Me.optIntervaloOrdem_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optIntervaloOrdem_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIntervaloOrdem_000.Location = New System.Drawing.Point(8, 4)
        Me.optIntervaloOrdem_000.Name = "optIntervaloOrdem_000"
        Me.optIntervaloOrdem_000.Size = New System.Drawing.Size(91, 18)
        Me.optIntervaloOrdem_000.TabIndex = 0
        Me.optIntervaloOrdem_000.TabStop = True
        Me.optIntervaloOrdem_000.Text = "Ascendente"
        Me.optIntervaloOrdem_000.UseVisualStyleBackColor = False
        '
        'panPor
        '
        Me.panPor.BackColor = System.Drawing.SystemColors.Control
        Me.panPor.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.panPor.Controls.Add(Me.optIntervaloPor_001)
        Me.panPor.Controls.Add(Me.optIntervaloPor_000)
        Me.panPor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panPor.ForeColor = System.Drawing.SystemColors.Control
        Me.panPor.Location = New System.Drawing.Point(48, 23)
        Me.panPor.Name = "panPor"
        Me.panPor.Size = New System.Drawing.Size(261, 20)
        Me.panPor.TabIndex = 1
        '
        'optIntervaloPor_001
        '
        Me.optIntervaloPor_001.BackColor = System.Drawing.SystemColors.Control
        Me.optIntervaloPor_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optIntervaloPor_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIntervaloPor_001.Location = New System.Drawing.Point(152, 2)
        Me.optIntervaloPor_001.Name = "optIntervaloPor_001"
        Me.optIntervaloPor_001.Size = New System.Drawing.Size(115, 18)
        Me.optIntervaloPor_001.TabIndex = 1
        Me.optIntervaloPor_001.TabStop = True
        Me.optIntervaloPor_001.Text = "Valor das Custas"
        Me.optIntervaloPor_001.UseVisualStyleBackColor = False
        '
        'optIntervaloPor_000
        '
        Me.optIntervaloPor_000.BackColor = System.Drawing.SystemColors.Control
        Me.optIntervaloPor_000.Checked = True
        Me.optIntervaloPor_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optIntervaloPor_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optIntervaloPor_000.Location = New System.Drawing.Point(8, 2)
        Me.optIntervaloPor_000.Name = "optIntervaloPor_000"
        Me.optIntervaloPor_000.Size = New System.Drawing.Size(139, 18)
        Me.optIntervaloPor_000.TabIndex = 0
        Me.optIntervaloPor_000.TabStop = True
        Me.optIntervaloPor_000.Text = "Código do Processo"
        Me.optIntervaloPor_000.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(9, 54)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 13)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "Ordem:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(24, 27)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(26, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Por:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'mskcdProcessoInicial
        '
        Me.mskcdProcessoInicial.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskcdProcessoInicial.AutoRedraw = True
        Me.mskcdProcessoInicial.Caption = "Processo Inicial:"
        Me.mskcdProcessoInicial.ConsiderNullAsZero = False
        Me.mskcdProcessoInicial.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdProcessoInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdProcessoInicial.HelpButton = True
        Me.mskcdProcessoInicial.KeyPreview = True
        Me.mskcdProcessoInicial.Location = New System.Drawing.Point(19, 48)
        Me.mskcdProcessoInicial.Mask = "#######"
        Me.mskcdProcessoInicial.Name = "mskcdProcessoInicial"
        Me.mskcdProcessoInicial.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskcdProcessoInicial.Size = New System.Drawing.Size(167, 20)
        Me.mskcdProcessoInicial.TabIndex = 1
        '
        'SSPanel2
        '
        Me.SSPanel2.BackColor = System.Drawing.SystemColors.Control
        Me.SSPanel2.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.SSPanel2.Controls.Add(Me.optTipoRelatorio_001)
        Me.SSPanel2.Controls.Add(Me.optTipoRelatorio_000)
        Me.SSPanel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSPanel2.ForeColor = System.Drawing.SystemColors.Control
        Me.SSPanel2.Location = New System.Drawing.Point(107, 189)
        Me.SSPanel2.Name = "SSPanel2"
        Me.SSPanel2.Size = New System.Drawing.Size(305, 20)
        Me.SSPanel2.TabIndex = 7
        '
        'optTipoRelatorio_001
        '
        Me.optTipoRelatorio_001.BackColor = System.Drawing.SystemColors.Control
        Me.optTipoRelatorio_001.Checked = True
        Me.optTipoRelatorio_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTipoRelatorio_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTipoRelatorio_001.Location = New System.Drawing.Point(144, 0)
        Me.optTipoRelatorio_001.Name = "optTipoRelatorio_001"
        Me.optTipoRelatorio_001.Size = New System.Drawing.Size(83, 18)
        Me.optTipoRelatorio_001.TabIndex = 1
        Me.optTipoRelatorio_001.TabStop = True
        Me.optTipoRelatorio_001.Text = "Sintético"
        Me.optTipoRelatorio_001.UseVisualStyleBackColor = False
        '
        'optTipoRelatorio_000
        '
        Me.optTipoRelatorio_000.BackColor = System.Drawing.SystemColors.Control
        Me.optTipoRelatorio_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optTipoRelatorio_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTipoRelatorio_000.Location = New System.Drawing.Point(0, 0)
        Me.optTipoRelatorio_000.Name = "optTipoRelatorio_000"
        Me.optTipoRelatorio_000.Size = New System.Drawing.Size(83, 18)
        Me.optTipoRelatorio_000.TabIndex = 0
        Me.optTipoRelatorio_000.TabStop = True
        Me.optTipoRelatorio_000.Text = "Analítico"
        Me.optTipoRelatorio_000.UseVisualStyleBackColor = False
        '
        'SSPanel1
        '
        Me.SSPanel1.BackColor = System.Drawing.SystemColors.Control
        Me.SSPanel1.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.SSPanel1.Controls.Add(Me.optListar_000)
        Me.SSPanel1.Controls.Add(Me.optListar_001)
        Me.SSPanel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSPanel1.ForeColor = System.Drawing.SystemColors.Control
        Me.SSPanel1.Location = New System.Drawing.Point(107, 214)
        Me.SSPanel1.Name = "SSPanel1"
        Me.SSPanel1.Size = New System.Drawing.Size(297, 20)
        Me.SSPanel1.TabIndex = 9
        '
        'optListar_000
        '
        Me.optListar_000.BackColor = System.Drawing.SystemColors.Control
        Me.optListar_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optListar_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optListar_000.Location = New System.Drawing.Point(0, 0)
        Me.optListar_000.Name = "optListar_000"
        Me.optListar_000.Size = New System.Drawing.Size(139, 18)
        Me.optListar_000.TabIndex = 0
        Me.optListar_000.TabStop = True
        Me.optListar_000.Text = "Réu/Apelado Principal"
        Me.optListar_000.UseVisualStyleBackColor = False
        '
        'optListar_001
        '
        Me.optListar_001.BackColor = System.Drawing.SystemColors.Control
        Me.optListar_001.Checked = True
        Me.optListar_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optListar_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optListar_001.Location = New System.Drawing.Point(144, 0)
        Me.optListar_001.Name = "optListar_001"
        Me.optListar_001.Size = New System.Drawing.Size(155, 18)
        Me.optListar_001.TabIndex = 1
        Me.optListar_001.TabStop = True
        Me.optListar_001.Text = "Autor/Apelante Principal"
        Me.optListar_001.UseVisualStyleBackColor = False
        '
        'mskcdProcessoFinal
        '
        Me.mskcdProcessoFinal.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskcdProcessoFinal.AutoRedraw = True
        Me.mskcdProcessoFinal.Caption = "Processo Final:"
        Me.mskcdProcessoFinal.ConsiderNullAsZero = False
        Me.mskcdProcessoFinal.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdProcessoFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdProcessoFinal.HelpButton = True
        Me.mskcdProcessoFinal.KeyPreview = True
        Me.mskcdProcessoFinal.Location = New System.Drawing.Point(224, 48)
        Me.mskcdProcessoFinal.Mask = "#######"
        Me.mskcdProcessoFinal.Name = "mskcdProcessoFinal"
        Me.mskcdProcessoFinal.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskcdProcessoFinal.Size = New System.Drawing.Size(158, 20)
        Me.mskcdProcessoFinal.TabIndex = 2
        '
        'mskVlCustasIni
        '
        Me.mskVlCustasIni.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskVlCustasIni.AutoRedraw = True
        Me.mskVlCustasIni.Caption = "Valor Custas Inicial:"
        Me.mskVlCustasIni.ConsiderNullAsZero = False
        Me.mskVlCustasIni.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskVlCustasIni.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskVlCustasIni.KeyPreview = True
        Me.mskVlCustasIni.Location = New System.Drawing.Point(7, 75)
        Me.mskVlCustasIni.Mask = "#########,00"
        Me.mskVlCustasIni.Name = "mskVlCustasIni"
        Me.mskVlCustasIni.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskVlCustasIni.Size = New System.Drawing.Size(189, 20)
        Me.mskVlCustasIni.TabIndex = 3
        '
        'mskvlCustasFin
        '
        Me.mskvlCustasFin.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskvlCustasFin.AutoRedraw = True
        Me.mskvlCustasFin.Caption = "Valor Custas Final:"
        Me.mskvlCustasFin.ConsiderNullAsZero = False
        Me.mskvlCustasFin.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskvlCustasFin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskvlCustasFin.KeyPreview = True
        Me.mskvlCustasFin.Location = New System.Drawing.Point(208, 75)
        Me.mskvlCustasFin.Mask = "#########,00"
        Me.mskvlCustasFin.Name = "mskvlCustasFin"
        Me.mskvlCustasFin.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskvlCustasFin.Size = New System.Drawing.Size(185, 20)
        Me.mskvlCustasFin.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(16, 189)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(91, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Tipo de Relatório:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.SystemColors.Control
        Me.Label19.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(72, 214)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(35, 13)
        Me.Label19.TabIndex = 8
        Me.Label19.Text = "Listar:"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmRelCustasProcesso
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(427, 241)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.fra)
        Me.Controls.Add(Me.mskcdProcessoInicial)
        Me.Controls.Add(Me.SSPanel2)
        Me.Controls.Add(Me.SSPanel1)
        Me.Controls.Add(Me.mskcdProcessoFinal)
        Me.Controls.Add(Me.mskVlCustasIni)
        Me.Controls.Add(Me.mskvlCustasFin)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label19)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(120, 162)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmRelCustasProcesso"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Custas por Processo"
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fra.ResumeLayout(False)
        Me.fra.PerformLayout()
        CType(Me.panOrdem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panOrdem.ResumeLayout(False)
        CType(Me.panPor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panPor.ResumeLayout(False)
        CType(Me.mskcdProcessoInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SSPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSPanel2.ResumeLayout(False)
        CType(Me.SSPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSPanel1.ResumeLayout(False)
        CType(Me.mskcdProcessoFinal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskVlCustasIni, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskvlCustasFin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public optIntervaloOrdem As VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)
    Public optIntervaloPor As VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)
    Public optTipoRelatorio As VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)
    Public optListar As VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As PrilaLio.SUButtonBarButton
    Public WithEvents fra As PrilaLio.SUFrame
    Public WithEvents panOrdem As PrilaLio.SUPictureBox
    Public WithEvents optIntervaloOrdem_001 As PrilaLio.SUOptionButton
    Public WithEvents optIntervaloOrdem_000 As PrilaLio.SUOptionButton
    Public WithEvents panPor As PrilaLio.SUPictureBox
    Public WithEvents optIntervaloPor_001 As PrilaLio.SUOptionButton
    Public WithEvents optIntervaloPor_000 As PrilaLio.SUOptionButton
    Public WithEvents Label7 As PrilaLio.SULabel
    Public WithEvents Label9 As PrilaLio.SULabel
    Public WithEvents mskcdProcessoInicial As PrilaLio.BravoVex
    Public WithEvents SSPanel2 As PrilaLio.SUPictureBox
    Public WithEvents optTipoRelatorio_001 As PrilaLio.SUOptionButton
    Public WithEvents optTipoRelatorio_000 As PrilaLio.SUOptionButton
    Public WithEvents SSPanel1 As PrilaLio.SUPictureBox
    Public WithEvents optListar_000 As PrilaLio.SUOptionButton
    Public WithEvents optListar_001 As PrilaLio.SUOptionButton
    Public WithEvents mskcdProcessoFinal As PrilaLio.BravoVex
    Public WithEvents mskVlCustasIni As PrilaLio.BravoVex
    Public WithEvents mskvlCustasFin As PrilaLio.BravoVex
    Public WithEvents Label2 As PrilaLio.SULabel
    Public WithEvents Label19 As PrilaLio.SULabel
End Class
