<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImprDoctosIniciais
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

    'NOTA: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim utbButtonBarB01 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim utbButtonBarB02 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImprDoctosIniciais))
        Me.cmbEmitirpara = New PrilaLio.SUComboBox()
        Me.mskCdFormulario = New PrilaLio.BravoVex()
        Me.mskCdTipoFormulario = New PrilaLio.BravoVex()
        Me.cmbVara = New PrilaLio.SUComboBox()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.mskNrEnvio = New PrilaLio.BravoVex()
        Me.mskcdProcessoInicial = New PrilaLio.BravoVex()
        Me.mskcdProcessoFinal = New PrilaLio.BravoVex()
        Me.Label6 = New PrilaLio.SULabel()
        Me.Label2 = New PrilaLio.SULabel()
        Me.lblQuantProcessos = New PrilaLio.SULabel()
        Me.Label1_007 = New PrilaLio.SULabel()
        Me.lblDtEnvio = New PrilaLio.SULabel()
        Me.Label1_006 = New PrilaLio.SULabel()
        Me.lblProcFinal = New PrilaLio.SULabel()
        Me.Label1_005 = New PrilaLio.SULabel()
        Me.lblProcInicial = New PrilaLio.SULabel()
        Me.Label1_004 = New PrilaLio.SULabel()
        Me.Label7 = New PrilaLio.SULabel()
        Me.lblTipoEditor = New PrilaLio.SULabel()
        Me.lblTipoFormulario = New PrilaLio.SULabel()
        Me.lblFormulario = New PrilaLio.SULabel()
        CType(Me.mskCdFormulario, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCdTipoFormulario, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNrEnvio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdProcessoInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdProcessoFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmbEmitirpara
        '
        Me.cmbEmitirpara.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEmitirpara.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbEmitirpara.Location = New System.Drawing.Point(147, 167)
        Me.cmbEmitirpara.Locked6 = True
        Me.cmbEmitirpara.Name = "cmbEmitirpara"
        Me.cmbEmitirpara.Size = New System.Drawing.Size(177, 21)
        Me.cmbEmitirpara.TabIndex = 4
        '
        'mskCdFormulario
        '
        Me.mskCdFormulario.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskCdFormulario.AutoRedraw = True
        Me.mskCdFormulario.Caption = "Código do Formulário:"
        Me.mskCdFormulario.ConsiderNullAsZero = False
        Me.mskCdFormulario.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskCdFormulario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdFormulario.HelpButton = True
        Me.mskCdFormulario.KeyPreview = True
        Me.mskCdFormulario.Location = New System.Drawing.Point(35, 67)
        Me.mskCdFormulario.Mask = "######"
        Me.mskCdFormulario.Name = "mskCdFormulario"
        Me.mskCdFormulario.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskCdFormulario.Size = New System.Drawing.Size(185, 20)
        Me.mskCdFormulario.TabIndex = 1
        '
        'mskCdTipoFormulario
        '
        Me.mskCdTipoFormulario.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskCdTipoFormulario.AutoRedraw = True
        Me.mskCdTipoFormulario.Caption = "Tipo de Formulário:"
        Me.mskCdTipoFormulario.ConsiderNullAsZero = False
        Me.mskCdTipoFormulario.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskCdTipoFormulario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdTipoFormulario.HelpButton = True
        Me.mskCdTipoFormulario.KeyPreview = True
        Me.mskCdTipoFormulario.Location = New System.Drawing.Point(47, 43)
        Me.mskCdTipoFormulario.Mask = "####"
        Me.mskCdTipoFormulario.Name = "mskCdTipoFormulario"
        Me.mskCdTipoFormulario.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskCdTipoFormulario.Size = New System.Drawing.Size(157, 20)
        Me.mskCdTipoFormulario.TabIndex = 0
        '
        'cmbVara
        '
        Me.cmbVara.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVara.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbVara.Location = New System.Drawing.Point(147, 139)
        Me.cmbVara.Locked6 = True
        Me.cmbVara.Name = "cmbVara"
        Me.cmbVara.Size = New System.Drawing.Size(177, 21)
        Me.cmbVara.TabIndex = 3
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.AutoRedraw = True
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        utbButtonBarB01.AccessKey = "I"
        utbButtonBarB01.Default = True
        utbButtonBarB01.Text = "Imprime"
        utbButtonBarB02.AccessKey = "L"
        utbButtonBarB02.CausesValidation = False
        utbButtonBarB02.Default = True
        utbButtonBarB02.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(utbButtonBarB01)
        Me.sbbButtonBar.Buttons.Add(utbButtonBarB02)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(589, 39)
        Me.sbbButtonBar.TabIndex = 7
        '
        'mskNrEnvio
        '
        Me.mskNrEnvio.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskNrEnvio.AutoRedraw = True
        Me.mskNrEnvio.Caption = "Número do Envio:"
        Me.mskNrEnvio.ConsiderNullAsZero = False
        Me.mskNrEnvio.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskNrEnvio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNrEnvio.HelpButton = True
        Me.mskNrEnvio.KeyPreview = True
        Me.mskNrEnvio.Location = New System.Drawing.Point(51, 115)
        Me.mskNrEnvio.Mask = "####"
        Me.mskNrEnvio.Name = "mskNrEnvio"
        Me.mskNrEnvio.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskNrEnvio.Size = New System.Drawing.Size(153, 20)
        Me.mskNrEnvio.TabIndex = 2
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
        Me.mskcdProcessoInicial.Location = New System.Drawing.Point(59, 194)
        Me.mskcdProcessoInicial.Mask = "#######"
        Me.mskcdProcessoInicial.Name = "mskcdProcessoInicial"
        Me.mskcdProcessoInicial.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskcdProcessoInicial.Size = New System.Drawing.Size(166, 20)
        Me.mskcdProcessoInicial.TabIndex = 5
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
        Me.mskcdProcessoFinal.Location = New System.Drawing.Point(243, 194)
        Me.mskcdProcessoFinal.Mask = "#######"
        Me.mskcdProcessoFinal.Name = "mskcdProcessoFinal"
        Me.mskcdProcessoFinal.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskcdProcessoFinal.Size = New System.Drawing.Size(158, 20)
        Me.mskcdProcessoFinal.TabIndex = 6
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(87, 169)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 13)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Emitir para:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(114, 141)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Vara:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblQuantProcessos
        '
        Me.lblQuantProcessos.BackColor = System.Drawing.Color.White
        Me.lblQuantProcessos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQuantProcessos.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblQuantProcessos.Location = New System.Drawing.Point(147, 295)
        Me.lblQuantProcessos.Name = "lblQuantProcessos"
        Me.lblQuantProcessos.Size = New System.Drawing.Size(97, 13)
        Me.lblQuantProcessos.TabIndex = 21
        '
        'Label1_007
        '
        Me.Label1_007.AutoSize = True
        Me.Label1_007.BackColor = System.Drawing.SystemColors.Control
        Me.Label1_007.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_007.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_007.Location = New System.Drawing.Point(14, 295)
        Me.Label1_007.Name = "Label1_007"
        Me.Label1_007.Size = New System.Drawing.Size(132, 13)
        Me.Label1_007.TabIndex = 20
        Me.Label1_007.Text = "Quantidade de Processos:"
        Me.Label1_007.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDtEnvio
        '
        Me.lblDtEnvio.BackColor = System.Drawing.Color.White
        Me.lblDtEnvio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDtEnvio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDtEnvio.Location = New System.Drawing.Point(147, 271)
        Me.lblDtEnvio.Name = "lblDtEnvio"
        Me.lblDtEnvio.Size = New System.Drawing.Size(97, 13)
        Me.lblDtEnvio.TabIndex = 19
        '
        'Label1_006
        '
        Me.Label1_006.AutoSize = True
        Me.Label1_006.BackColor = System.Drawing.SystemColors.Control
        Me.Label1_006.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_006.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_006.Location = New System.Drawing.Point(68, 271)
        Me.Label1_006.Name = "Label1_006"
        Me.Label1_006.Size = New System.Drawing.Size(78, 13)
        Me.Label1_006.TabIndex = 18
        Me.Label1_006.Text = "Data do Envio:"
        Me.Label1_006.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblProcFinal
        '
        Me.lblProcFinal.BackColor = System.Drawing.Color.White
        Me.lblProcFinal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProcFinal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblProcFinal.Location = New System.Drawing.Point(147, 247)
        Me.lblProcFinal.Name = "lblProcFinal"
        Me.lblProcFinal.Size = New System.Drawing.Size(97, 13)
        Me.lblProcFinal.TabIndex = 17
        '
        'Label1_005
        '
        Me.Label1_005.AutoSize = True
        Me.Label1_005.BackColor = System.Drawing.SystemColors.Control
        Me.Label1_005.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_005.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_005.Location = New System.Drawing.Point(67, 247)
        Me.Label1_005.Name = "Label1_005"
        Me.Label1_005.Size = New System.Drawing.Size(79, 13)
        Me.Label1_005.TabIndex = 16
        Me.Label1_005.Text = "Processo Final:"
        Me.Label1_005.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblProcInicial
        '
        Me.lblProcInicial.BackColor = System.Drawing.Color.White
        Me.lblProcInicial.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProcInicial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblProcInicial.Location = New System.Drawing.Point(147, 223)
        Me.lblProcInicial.Name = "lblProcInicial"
        Me.lblProcInicial.Size = New System.Drawing.Size(97, 13)
        Me.lblProcInicial.TabIndex = 15
        '
        'Label1_004
        '
        Me.Label1_004.AutoSize = True
        Me.Label1_004.BackColor = System.Drawing.SystemColors.Control
        Me.Label1_004.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1_004.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1_004.Location = New System.Drawing.Point(62, 223)
        Me.Label1_004.Name = "Label1_004"
        Me.Label1_004.Size = New System.Drawing.Size(84, 13)
        Me.Label1_004.TabIndex = 14
        Me.Label1_004.Text = "Processo Inicial:"
        Me.Label1_004.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(67, 93)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Editor Utilizado:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTipoEditor
        '
        Me.lblTipoEditor.BackColor = System.Drawing.Color.White
        Me.lblTipoEditor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoEditor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTipoEditor.Location = New System.Drawing.Point(147, 93)
        Me.lblTipoEditor.Name = "lblTipoEditor"
        Me.lblTipoEditor.Size = New System.Drawing.Size(301, 13)
        Me.lblTipoEditor.TabIndex = 12
        '
        'lblTipoFormulario
        '
        Me.lblTipoFormulario.BackColor = System.Drawing.Color.White
        Me.lblTipoFormulario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoFormulario.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTipoFormulario.Location = New System.Drawing.Point(210, 45)
        Me.lblTipoFormulario.Name = "lblTipoFormulario"
        Me.lblTipoFormulario.Size = New System.Drawing.Size(365, 13)
        Me.lblTipoFormulario.TabIndex = 11
        '
        'lblFormulario
        '
        Me.lblFormulario.BackColor = System.Drawing.Color.White
        Me.lblFormulario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormulario.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFormulario.Location = New System.Drawing.Point(224, 70)
        Me.lblFormulario.Name = "lblFormulario"
        Me.lblFormulario.Size = New System.Drawing.Size(357, 13)
        Me.lblFormulario.TabIndex = 10
        '
        'frmImprDoctosIniciais
        '
        Me.BorderStyle = VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(589, 317)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.cmbEmitirpara)
        Me.Controls.Add(Me.mskCdFormulario)
        Me.Controls.Add(Me.mskCdTipoFormulario)
        Me.Controls.Add(Me.cmbVara)
        Me.Controls.Add(Me.mskNrEnvio)
        Me.Controls.Add(Me.mskcdProcessoInicial)
        Me.Controls.Add(Me.mskcdProcessoFinal)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblQuantProcessos)
        Me.Controls.Add(Me.Label1_007)
        Me.Controls.Add(Me.lblDtEnvio)
        Me.Controls.Add(Me.Label1_006)
        Me.Controls.Add(Me.lblProcFinal)
        Me.Controls.Add(Me.Label1_005)
        Me.Controls.Add(Me.lblProcInicial)
        Me.Controls.Add(Me.Label1_004)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lblTipoEditor)
        Me.Controls.Add(Me.lblTipoFormulario)
        Me.Controls.Add(Me.lblFormulario)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(111, 161)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmImprDoctosIniciais"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Emite Documentos Iniciais"
        CType(Me.mskCdFormulario, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCdTipoFormulario, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNrEnvio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdProcessoInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdProcessoFinal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents cmbEmitirpara As PrilaLio.SUComboBox
    Public WithEvents mskCdFormulario As PrilaLio.BravoVex
    Public WithEvents mskCdTipoFormulario As PrilaLio.BravoVex
    Public WithEvents cmbVara As PrilaLio.SUComboBox
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As PrilaLio.SUButtonBarButton
    Public WithEvents mskNrEnvio As PrilaLio.BravoVex
    Public WithEvents mskcdProcessoInicial As PrilaLio.BravoVex
    Public WithEvents mskcdProcessoFinal As PrilaLio.BravoVex
    Public WithEvents Label6 As PrilaLio.SULabel
    Public WithEvents Label2 As PrilaLio.SULabel
    Public WithEvents lblQuantProcessos As PrilaLio.SULabel
    Public WithEvents Label1_007 As PrilaLio.SULabel
    Public WithEvents lblDtEnvio As PrilaLio.SULabel
    Public WithEvents Label1_006 As PrilaLio.SULabel
    Public WithEvents lblProcFinal As PrilaLio.SULabel
    Public WithEvents Label1_005 As PrilaLio.SULabel
    Public WithEvents lblProcInicial As PrilaLio.SULabel
    Public WithEvents Label1_004 As PrilaLio.SULabel
    Public WithEvents Label7 As PrilaLio.SULabel
    Public WithEvents lblTipoEditor As PrilaLio.SULabel
    Public WithEvents lblTipoFormulario As PrilaLio.SULabel
    Public WithEvents lblFormulario As PrilaLio.SULabel
End Class
