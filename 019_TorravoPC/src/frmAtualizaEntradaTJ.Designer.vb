<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAtualizaEntradaTJ
#Region "Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()

    End Sub
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        Try
            If Disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(Disposing)
        End Try
    End Sub
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Public WithEvents mskCaminhoArqImportacao As PrilaLio.BravoVex
    Public WithEvents SSFrame1 As VBLibrary.VB6SSFrame
    Public WithEvents lblSituacao As PrilaLio.SULabel
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As PrilaLio.SUButtonBarButton
    Public WithEvents lblMsgEstado As PrilaLio.SULabel
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAtualizaEntradaTJ))
        Me.mskCaminhoArqImportacao = New PrilaLio.BravoVex()
        Me.SSFrame1 = New VBLibrary.VB6SSFrame()
        Me.lblSituacao = New PrilaLio.SULabel()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.sbbButtonBar_B01 = New PrilaLio.SUButtonBarButton()
        Me.sbbButtonBar_B02 = New PrilaLio.SUButtonBarButton()
        Me.sbbButtonBar_B03 = New PrilaLio.SUButtonBarButton()
        Me.lblMsgEstado = New PrilaLio.SULabel()
        CType(Me.mskCaminhoArqImportacao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSFrame1.SuspendLayout()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sbbButtonBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'mskCaminhoArqImportacao
        '
        Me.mskCaminhoArqImportacao.Caption = "Arquivo de Importação:"
        Me.mskCaminhoArqImportacao.CausesValidation = False
        Me.mskCaminhoArqImportacao.ConsiderNullAsZero = False
        Me.mskCaminhoArqImportacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCaminhoArqImportacao.HelpButton = True
        Me.mskCaminhoArqImportacao.Location = New System.Drawing.Point(16, 75)
        Me.mskCaminhoArqImportacao.Name = "mskCaminhoArqImportacao"
        Me.mskCaminhoArqImportacao.Size = New System.Drawing.Size(497, 19)
        Me.mskCaminhoArqImportacao.TabIndex = 0
        Me.mskCaminhoArqImportacao.Text = ""
        '
        'SSFrame1
        '
        Me.SSFrame1.BackColor = System.Drawing.SystemColors.Control
        Me.SSFrame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSFrame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SSFrame1.Location = New System.Drawing.Point(16, 107)
        Me.SSFrame1.Name = "SSFrame1"
        Me.SSFrame1.Size = New System.Drawing.Size(497, 57)
        Me.SSFrame1.TabIndex = 1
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
        Me.lblSituacao.TabIndex = 2
        '
        'sbbButtonBar
        '
        Me.CancelButton = Me.sbbButtonBar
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
        Me.sbbButtonBar_B01.AccessKey = ""
        Me.sbbButtonBar_B01.CausesValidation = True
        Me.sbbButtonBar_B01.Default = False
        Me.sbbButtonBar_B01.Enabled = True
        Me.sbbButtonBar_B01.Name = "sbbButtonBar_B01"
        Me.sbbButtonBar_B01.Picture = CType(resources.GetObject("sbbButtonBar_B01.Picture"), System.Drawing.Image)
        Me.sbbButtonBar_B01.SeparatorAfter = False
        Me.sbbButtonBar_B01.Tag = ""
        Me.sbbButtonBar_B01.Text = "Importa"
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
        Me.sbbButtonBar_B03.AccessKey = "G"
        Me.sbbButtonBar_B03.CausesValidation = True
        Me.sbbButtonBar_B03.Default = True
        Me.sbbButtonBar_B03.Enabled = False
        Me.sbbButtonBar_B03.Name = "sbbButtonBar_B03"
        Me.sbbButtonBar_B03.SeparatorAfter = False
        Me.sbbButtonBar_B03.Tag = ""
        Me.sbbButtonBar_B03.Text = "Grava"
        Me.sbbButtonBar_B03.Visible = True
        '
        'lblMsgEstado
        '
        Me.lblMsgEstado.AutoSize = False
        Me.lblMsgEstado.BackColor = System.Drawing.Color.White
        Me.lblMsgEstado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMsgEstado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMsgEstado.Location = New System.Drawing.Point(15, 48)
        Me.lblMsgEstado.Name = "lblMsgEstado"
        Me.lblMsgEstado.Size = New System.Drawing.Size(501, 13)
        Me.lblMsgEstado.TabIndex = 4
        '
        'frmAtualizaEntradaTJ
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.ClientSize = New System.Drawing.Size(527, 181)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(110, 261)
        Me.MDIChild = True
        Me.MaxButton = False
        Me.Name = "frmAtualizaEntradaTJ"
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "Atualiza Entradas do TJ"
        Me.Controls.Add(Me.mskCaminhoArqImportacao)
        Me.Controls.Add(Me.SSFrame1)
        Me.SSFrame1.Controls.Add(Me.lblSituacao)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.lblMsgEstado)
        Me.Controls.SetChildIndex(Me.sbbButtonBar, 0)
        CType(Me.mskCaminhoArqImportacao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSFrame1.ResumeLayout(False)
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sbbButtonBar.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region

End Class
