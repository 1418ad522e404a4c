<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGeraCustasTaxasTJ
    Inherits PrilaLio.SUForm

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGeraCustasTaxasTJ))
        Me.chkRegerarArquivo = New PrilaLio.SUCheckBox()
        Me.SSFrame1 = New VBLibrary.VB6SSFrame()
        Me.lblSituacao = New PrilaLio.SULabel()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.sbbButtonBar_B01 = New PrilaLio.SUButtonBarButton()
        Me.sbbButtonBar_B02 = New PrilaLio.SUButtonBarButton()
        Me.sbbButtonBar_B03 = New PrilaLio.SUButtonBarButton()
        Me.mskCaminhoGeracao = New PrilaLio.BravoVex()
        Me.mskdtRegeracao = New PrilaLio.BravoVex()
        Me.cmdialog = New PrilaLio.SUCommonDialog()
        Me.SSFrame1.SuspendLayout()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sbbButtonBar.SuspendLayout()
        CType(Me.mskCaminhoGeracao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtRegeracao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkRegerarArquivo
        '
        Me.chkRegerarArquivo.BackColor = System.Drawing.SystemColors.Control
        Me.chkRegerarArquivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRegerarArquivo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkRegerarArquivo.Location = New System.Drawing.Point(112, 83)
        Me.chkRegerarArquivo.Name = "chkRegerarArquivo"
        Me.chkRegerarArquivo.Size = New System.Drawing.Size(139, 18)
        Me.chkRegerarArquivo.TabIndex = 1
        Me.chkRegerarArquivo.Text = "Regeração do Arquivo"
        '
        'SSFrame1
        '
        Me.SSFrame1.BackColor = System.Drawing.SystemColors.Control
        Me.SSFrame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSFrame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SSFrame1.Location = New System.Drawing.Point(16, 138)
        Me.SSFrame1.Name = "SSFrame1"
        Me.SSFrame1.Size = New System.Drawing.Size(497, 54)
        Me.SSFrame1.TabIndex = 4
        '
        'lblSituacao
        '
        Me.lblSituacao.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbCenter
        Me.lblSituacao.AutoSize = False
        Me.lblSituacao.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblSituacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSituacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSituacao.Location = New System.Drawing.Point(24, 24)
        Me.lblSituacao.Name = "lblSituacao"
        Me.lblSituacao.Size = New System.Drawing.Size(449, 17)
        Me.lblSituacao.TabIndex = 5
        Me.CancelButton = Me.sbbButtonBar
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.Buttons.Add(Me.sbbButtonBar_B01)
        Me.sbbButtonBar.Buttons.Add(Me.sbbButtonBar_B02)
        Me.sbbButtonBar.Buttons.Add(Me.sbbButtonBar_B03)
        Me.sbbButtonBar.CausesValidation = False
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(527, 39)
        Me.sbbButtonBar.TabIndex = 3
        '
        'sbbButtonBar_B01
        '
        Me.sbbButtonBar_B01.AccessKey = "E"
        Me.sbbButtonBar_B01.CausesValidation = True
        Me.sbbButtonBar_B01.Default = False
        Me.sbbButtonBar_B01.Enabled = True
        Me.sbbButtonBar_B01.Name = "sbbButtonBar_B01"
        Me.sbbButtonBar_B01.Picture = CType(resources.GetObject("sbbButtonBar_B01.Picture"), System.Drawing.Image)
        Me.sbbButtonBar_B01.SeparatorAfter = False
        Me.sbbButtonBar_B01.Tag = ""
        Me.sbbButtonBar_B01.Text = "Exporta"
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
        'sbbButtonBar_B03
        '
        Me.sbbButtonBar_B03.AccessKey = ""
        Me.sbbButtonBar_B03.CausesValidation = True
        Me.sbbButtonBar_B03.Default = True
        Me.sbbButtonBar_B03.Enabled = False
        Me.sbbButtonBar_B03.Name = "sbbButtonBar_B03"
        Me.sbbButtonBar_B03.SeparatorAfter = False
        Me.sbbButtonBar_B03.Tag = ""
        Me.sbbButtonBar_B03.Text = "Grava"
        Me.sbbButtonBar_B03.Visible = True
        '
        'mskCaminhoGeracao
        '
        Me.mskCaminhoGeracao.Caption = "Caminho:"
        Me.mskCaminhoGeracao.ConsiderNullAsZero = False
        Me.mskCaminhoGeracao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCaminhoGeracao.HelpButton = True
        Me.mskCaminhoGeracao.Location = New System.Drawing.Point(59, 54)
        Me.mskCaminhoGeracao.Name = "mskCaminhoGeracao"
        Me.mskCaminhoGeracao.Size = New System.Drawing.Size(454, 19)
        Me.mskCaminhoGeracao.TabIndex = 0
        Me.mskCaminhoGeracao.Text = ""
        '
        'mskdtRegeracao
        '
        Me.mskdtRegeracao.Caption = "Data de Geração:"
        Me.mskdtRegeracao.ConsiderNullAsZero = False
        Me.mskdtRegeracao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtRegeracao.HelpButton = True
        Me.mskdtRegeracao.Location = New System.Drawing.Point(16, 108)
        Me.mskdtRegeracao.Name = "mskdtRegeracao"
        Me.mskdtRegeracao.Size = New System.Drawing.Size(335, 19)
        Me.mskdtRegeracao.TabIndex = 2
        Me.mskdtRegeracao.Text = ""
        '
        'cmdialog
        '
        Me.cmdialog.Name = "cmdialog"
        Me.cmdialog.Name6 = "cmdialog"
        Me.cmdialog.ParentForm = Me
        Me.cmdialog.PrinterDefault = False
        '
        'frmGeraCustasTaxasTJ
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.ClientSize = New System.Drawing.Size(527, 201)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(162, 197)
        Me.MDIChild = True
        Me.MaxButton = False
        Me.Name = "frmGeraCustasTaxasTJ"
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "Gera Custas e Taxas pagas ao TJ"
        Me.Controls.Add(Me.chkRegerarArquivo)
        Me.Controls.Add(Me.SSFrame1)
        Me.SSFrame1.Controls.Add(Me.lblSituacao)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.mskCaminhoGeracao)
        Me.Controls.Add(Me.mskdtRegeracao)
        Me.Controls.SetChildIndex(Me.sbbButtonBar, 0)
        Me.SSFrame1.ResumeLayout(False)
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sbbButtonBar.ResumeLayout(False)
        CType(Me.mskCaminhoGeracao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtRegeracao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents chkRegerarArquivo As PrilaLio.SUCheckBox
    Public WithEvents SSFrame1 As VBLibrary.VB6SSFrame
    Public WithEvents lblSituacao As PrilaLio.SULabel
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As PrilaLio.SUButtonBarButton
    Public WithEvents mskCaminhoGeracao As PrilaLio.BravoVex
    Public WithEvents mskdtRegeracao As PrilaLio.BravoVex
    Public WithEvents cmdialog As PrilaLio.SUCommonDialog
End Class
