<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRelTabelasLocalizacao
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
        Dim SbbButton1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SbbButton2 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRelTabelasLocalizacao))
        Me.mskcdMunicipio = New PrilaLio.BravoVex()
        Me.fra = New PrilaLio.SUFrame()
        Me.optClassificacao_000 = New PrilaLio.SUOptionButton()
        Me.optClassificacao_001 = New PrilaLio.SUOptionButton()
        Me.cboTabelasLocalizacao = New PrilaLio.SUComboBox()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.lbldsMunicipio = New PrilaLio.SULabel()
        Me.Label1 = New PrilaLio.SULabel()
        CType(Me.mskcdMunicipio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fra.SuspendLayout()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mskcdMunicipio
        '
        Me.mskcdMunicipio.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskcdMunicipio.AutoRedraw = True
        Me.mskcdMunicipio.Caption = "Município:"
        Me.mskcdMunicipio.ConsiderNullAsZero = False
        Me.mskcdMunicipio.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdMunicipio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMunicipio.HelpButton = True
        Me.mskcdMunicipio.KeyPreview = True
        Me.mskcdMunicipio.Location = New System.Drawing.Point(12, 75)
        Me.mskcdMunicipio.Mask = "#######"
        Me.mskcdMunicipio.Name = "mskcdMunicipio"
        Me.mskcdMunicipio.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskcdMunicipio.Size = New System.Drawing.Size(137, 20)
        Me.mskcdMunicipio.TabIndex = 1
        '
        'fra
        '
        Me.fra.BackColor = System.Drawing.SystemColors.Control
        Me.fra.Controls.Add(Me.optClassificacao_000)
        Me.fra.Controls.Add(Me.optClassificacao_001)
        Me.fra.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fra.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fra.Location = New System.Drawing.Point(30, 102)
        Me.fra.Name = "fra"
        Me.fra.Size = New System.Drawing.Size(369, 49)
        Me.fra.TabIndex = 4
        Me.fra.TabStop = False
        Me.fra.Text = "Classificação"
        '
        'optClassificacao_000
        '
        Me.optClassificacao_000.BackColor = System.Drawing.SystemColors.Control
        Me.optClassificacao_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optClassificacao_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optClassificacao_000.Location = New System.Drawing.Point(40, 24)
        Me.optClassificacao_000.Name = "optClassificacao_000"
        Me.optClassificacao_000.Size = New System.Drawing.Size(91, 18)
        Me.optClassificacao_000.TabIndex = 2
        Me.optClassificacao_000.TabStop = True
        Me.optClassificacao_000.Text = "Alfabética"
        Me.optClassificacao_000.UseVisualStyleBackColor = False
        '
        'optClassificacao_001
        '
        Me.optClassificacao_001.BackColor = System.Drawing.SystemColors.Control
        Me.optClassificacao_001.Checked = True
        Me.optClassificacao_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optClassificacao_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optClassificacao_001.Location = New System.Drawing.Point(248, 24)
        Me.optClassificacao_001.Name = "optClassificacao_001"
        Me.optClassificacao_001.Size = New System.Drawing.Size(99, 18)
        Me.optClassificacao_001.TabIndex = 3
        Me.optClassificacao_001.TabStop = True
        Me.optClassificacao_001.Text = "Numérica"
        Me.optClassificacao_001.UseVisualStyleBackColor = False
        '
        'cboTabelasLocalizacao
        '
        Me.cboTabelasLocalizacao.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTabelasLocalizacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboTabelasLocalizacao.Location = New System.Drawing.Point(72, 51)
        Me.cboTabelasLocalizacao.Locked6 = True
        Me.cboTabelasLocalizacao.Name = "cboTabelasLocalizacao"
        Me.cboTabelasLocalizacao.Size = New System.Drawing.Size(233, 21)
        Me.cboTabelasLocalizacao.Sorted = True
        Me.cboTabelasLocalizacao.TabIndex = 0
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.AutoRedraw = True
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SbbButton1.AccessKey = "I"
        SbbButton1.Default = True
        SbbButton1.Text = "Imprime"
        SbbButton2.AccessKey = "L"
        SbbButton2.CausesValidation = False
        SbbButton2.Default = True
        SbbButton2.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SbbButton1)
        Me.sbbButtonBar.Buttons.Add(SbbButton2)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(561, 39)
        Me.sbbButtonBar.TabIndex = 5
        '
        'lbldsMunicipio
        '
        Me.lbldsMunicipio.BackColor = System.Drawing.SystemColors.Window
        Me.lbldsMunicipio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsMunicipio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsMunicipio.Location = New System.Drawing.Point(156, 78)
        Me.lbldsMunicipio.Name = "lbldsMunicipio"
        Me.lbldsMunicipio.Size = New System.Drawing.Size(393, 13)
        Me.lbldsMunicipio.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(24, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Tabela:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmRelTabelasLocalizacao
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(561, 158)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.mskcdMunicipio)
        Me.Controls.Add(Me.fra)
        Me.Controls.Add(Me.cboTabelasLocalizacao)
        Me.Controls.Add(Me.lbldsMunicipio)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(76, 90)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmRelTabelasLocalizacao"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Localização"
        CType(Me.mskcdMunicipio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fra.ResumeLayout(False)
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents mskcdMunicipio As PrilaLio.BravoVex
    Public WithEvents fra As PrilaLio.SUFrame
    Public WithEvents optClassificacao_000 As PrilaLio.SUOptionButton
    Public WithEvents optClassificacao_001 As PrilaLio.SUOptionButton
    Public WithEvents cboTabelasLocalizacao As PrilaLio.SUComboBox
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As PrilaLio.SUButtonBarButton
    Public WithEvents lbldsMunicipio As PrilaLio.SULabel
    Public WithEvents Label1 As PrilaLio.SULabel
End Class
