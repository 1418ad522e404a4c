<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Global.VBLibrary.VB6ObjectAttribute("dorsaBex.frmCopiaSeguranca")> _
Partial Class frmCopiaSeguranca
#Region "Código gerado pelo Windows Form Designer "
	Inherits PrilaLio.SUForm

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
	
	'Código exigido pelo Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public WithEvents txtNomeArquivo As PrilaLio.BravoVex
	Public WithEvents txtServico As PrilaLio.BravoVex
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
	Public WithEvents panAviso As PrilaLio.SUPictureBox
	Public WithEvents cmdMensagem As PrilaLio.SUCommandButton
	Public WithEvents Label7 As PrilaLio.SULabel
	Public WithEvents Label6 As PrilaLio.SULabel
	Public WithEvents Label5 As PrilaLio.SULabel
	Public WithEvents Label3 As PrilaLio.SULabel
    Public WithEvents Label4 As PrilaLio.SULabel
	Public WithEvents panMensagem As PrilaLio.SUPictureBox
    Public WithEvents lblMensagem As PrilaLio.SULabel
    Public WithEvents lstArquivos As PrilaLio.SUListBox
	Public WithEvents panCaminho As PrilaLio.SUPictureBox
    Public WithEvents dirDestino As PrilaLio.SUDirListBox
    Public WithEvents drvDestino As PrilaLio.SUDriveListBox
	Public WithEvents Label2 As PrilaLio.SULabel
	Public WithEvents Label1 As PrilaLio.SULabel
	Public WithEvents panOrigemDestino As PrilaLio.SUPictureBox
    Public WithEvents lblOrigemDestino As PrilaLio.SULabel
	'OBSERVAÇÃO: O procedimento a seguir é exigido pelo
	'Windows Form Designer
	'Pode ser modificado usando o Windows Form Designer.  
	'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCopiaSeguranca))
        Dim SUButtonBarButton1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton2 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton3 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Me.txtNomeArquivo = New PrilaLio.BravoVex()
        Me.txtServico = New PrilaLio.BravoVex()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.panAviso = New PrilaLio.SUPictureBox()
        Me.cmdMensagem = New PrilaLio.SUCommandButton()
        Me.Label7 = New PrilaLio.SULabel()
        Me.Label6 = New PrilaLio.SULabel()
        Me.Label5 = New PrilaLio.SULabel()
        Me.Label3 = New PrilaLio.SULabel()
        Me.Label4 = New PrilaLio.SULabel()
        Me.panMensagem = New PrilaLio.SUPictureBox()
        Me.lblMensagem = New PrilaLio.SULabel()
        Me.lstArquivos = New PrilaLio.SUListBox()
        Me.panCaminho = New PrilaLio.SUPictureBox()
        Me.dirDestino = New PrilaLio.SUDirListBox()
        Me.drvDestino = New PrilaLio.SUDriveListBox()
        Me.Label2 = New PrilaLio.SULabel()
        Me.Label1 = New PrilaLio.SULabel()
        Me.panOrigemDestino = New PrilaLio.SUPictureBox()
        Me.lblOrigemDestino = New PrilaLio.SULabel()
        CType(Me.txtNomeArquivo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtServico, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sbbButtonBar.SuspendLayout()
        CType(Me.panAviso, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panAviso.SuspendLayout()
        CType(Me.panMensagem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMensagem.SuspendLayout()
        CType(Me.panCaminho, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panCaminho.SuspendLayout()
        CType(Me.dirDestino, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.drvDestino, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panOrigemDestino, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panOrigemDestino.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtNomeArquivo
        '
        Me.txtNomeArquivo.Appearance = PrilaLio.BravoVexAppearance.sum3D
        Me.txtNomeArquivo.BackColor = System.Drawing.SystemColors.Info
        Me.txtNomeArquivo.ConsiderNullAsZero = False
        Me.txtNomeArquivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNomeArquivo.Location = New System.Drawing.Point(116, 384)
        Me.txtNomeArquivo.Name = "txtNomeArquivo"
        Me.txtNomeArquivo.Size = New System.Drawing.Size(93, 19)
        Me.txtNomeArquivo.TabIndex = 16
        Me.txtNomeArquivo.TabStop = False
        Me.txtNomeArquivo.Text = ""
        '
        'txtServico
        '
        Me.txtServico.Appearance = PrilaLio.BravoVexAppearance.sum3D
        Me.txtServico.BackColor = System.Drawing.SystemColors.Info
        Me.txtServico.ConsiderNullAsZero = False
        Me.txtServico.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtServico.Location = New System.Drawing.Point(12, 384)
        Me.txtServico.Name = "txtServico"
        Me.txtServico.Size = New System.Drawing.Size(93, 19)
        Me.txtServico.TabIndex = 15
        Me.txtServico.TabStop = False
        Me.txtServico.Text = ""
        '
        'sbbButtonBar
        '
        Me.CancelButton = Me.sbbButtonBar
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        SUButtonBarButton1.AccessKey = "R"
        SUButtonBarButton1.CausesValidation = False
        SUButtonBarButton1.Default = False
        SUButtonBarButton1.Enabled = True
        SUButtonBarButton1.Name = "sbbButtonBar_B01"
        SUButtonBarButton1.Picture = CType(resources.GetObject("sbbButtonBar_B01.Picture"), System.Drawing.Image)
        SUButtonBarButton1.SeparatorAfter = False
        SUButtonBarButton1.Tag = ""
        SUButtonBarButton1.Text = "Restaura"
        SUButtonBarButton1.Visible = True
        SUButtonBarButton2.AccessKey = "V"
        SUButtonBarButton2.CausesValidation = False
        SUButtonBarButton2.Default = False
        SUButtonBarButton2.Enabled = True
        SUButtonBarButton2.Name = "sbbButtonBar_B02"
        SUButtonBarButton2.Picture = CType(resources.GetObject("sbbButtonBar_B02.Picture"), System.Drawing.Image)
        SUButtonBarButton2.SeparatorAfter = False
        SUButtonBarButton2.Tag = ""
        SUButtonBarButton2.Text = "Verifica"
        SUButtonBarButton2.Visible = True
        SUButtonBarButton3.AccessKey = "S"
        SUButtonBarButton3.CausesValidation = False
        SUButtonBarButton3.Default = False
        SUButtonBarButton3.Enabled = True
        SUButtonBarButton3.Name = "sbbButtonBar_B03"
        SUButtonBarButton3.Picture = CType(resources.GetObject("sbbButtonBar_B03.Picture"), System.Drawing.Image)
        SUButtonBarButton3.SeparatorAfter = False
        SUButtonBarButton3.Tag = ""
        SUButtonBarButton3.Text = "Salva"
        SUButtonBarButton3.Visible = True
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton3)
        Me.sbbButtonBar.CausesValidation = False
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(305, 39)
        Me.sbbButtonBar.TabIndex = 17
        '
        'panAviso
        '
        Me.panAviso.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.panAviso.BackColor = System.Drawing.SystemColors.Control
        Me.panAviso.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.panAviso.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.panAviso.Controls.Add(Me.cmdMensagem)
        Me.panAviso.Controls.Add(Me.Label7)
        Me.panAviso.Controls.Add(Me.Label6)
        Me.panAviso.Controls.Add(Me.Label5)
        Me.panAviso.Controls.Add(Me.Label3)
        Me.panAviso.Controls.Add(Me.Label4)
        Me.panAviso.Enabled = False
        Me.panAviso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panAviso.Location = New System.Drawing.Point(316, 172)
        Me.panAviso.Name = "panAviso"
        Me.panAviso.Size = New System.Drawing.Size(309, 247)
        Me.panAviso.TabIndex = 2
        Me.panAviso.Visible = False
        '
        'cmdMensagem
        '
        Me.cmdMensagem.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMensagem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdMensagem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMensagem.HelpContextID = 30804
        Me.cmdMensagem.Location = New System.Drawing.Point(204, 212)
        Me.cmdMensagem.Name = "cmdMensagem"
        Me.cmdMensagem.Size = New System.Drawing.Size(89, 25)
        Me.cmdMensagem.Style = VBLibrary.VBRUN.ButtonConstants.vbButtonGraphical
        Me.cmdMensagem.TabIndex = 2
        Me.cmdMensagem.Text = "&OK"
        '
        'Label7
        '
        Me.Label7.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbCenter
        Me.Label7.AutoSize = False
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(128, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 13)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "ATENÇÃO"
        '
        'Label6
        '
        Me.Label6.AutoSize = False
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(8, 40)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(285, 29)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "     Os dados atuais contidos no winchester serão perdidos. "
        '
        'Label5
        '
        Me.Label5.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbCenter
        Me.Label5.AutoSize = False
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(14, 64)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(285, 57)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Por medida de segurança, antes de efetuar a RESTAURAÇÃO da base de dados, você de" & _
            "verá gerar no mínimo 2 (duas) cópias de segurança (backup) desses dados."
        '
        'Label3
        '
        Me.Label3.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbCenter
        Me.Label3.AutoSize = False
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(11, 160)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(289, 41)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Essas duas cópias deverão ser efetuadas em destinos (diretório ou disquetes) dife" & _
            "rentes daqueles onde normalmente são efetuados os salvamentos diários."
        '
        'Label4
        '
        Me.Label4.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbCenter
        Me.Label4.AutoSize = False
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(114, 140)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(81, 17)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "IMPORTANTE"
        '
        'panMensagem
        '
        Me.panMensagem.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.panMensagem.BackColor = System.Drawing.SystemColors.Control
        Me.panMensagem.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.panMensagem.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.panMensagem.Controls.Add(Me.lblMensagem)
        Me.panMensagem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panMensagem.Location = New System.Drawing.Point(4, 212)
        Me.panMensagem.Name = "panMensagem"
        Me.panMensagem.Size = New System.Drawing.Size(297, 33)
        Me.panMensagem.TabIndex = 8
        '
        'lblMensagem
        '
        Me.lblMensagem.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbCenter
        Me.lblMensagem.AutoSize = False
        Me.lblMensagem.BackColor = System.Drawing.SystemColors.Control
        Me.lblMensagem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMensagem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMensagem.Location = New System.Drawing.Point(0, 8)
        Me.lblMensagem.Name = "lblMensagem"
        Me.lblMensagem.Size = New System.Drawing.Size(289, 17)
        Me.lblMensagem.TabIndex = 18
        '
        'lstArquivos
        '
        Me.lstArquivos.BackColor = VBLibrary.VB6Support.FromOleColor6(12640511)
        Me.lstArquivos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstArquivos.Location = New System.Drawing.Point(12, 408)
        Me.lstArquivos.Name = "lstArquivos"
        Me.lstArquivos.Size = New System.Drawing.Size(197, 17)
        Me.lstArquivos.TabIndex = 7
        Me.lstArquivos.TabStop = False
        Me.lstArquivos.Visible = False
        '
        'panCaminho
        '
        Me.panCaminho.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.panCaminho.BackColor = System.Drawing.SystemColors.Control
        Me.panCaminho.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.panCaminho.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.panCaminho.Controls.Add(Me.dirDestino)
        Me.panCaminho.Controls.Add(Me.drvDestino)
        Me.panCaminho.Controls.Add(Me.Label2)
        Me.panCaminho.Controls.Add(Me.Label1)
        Me.panCaminho.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panCaminho.Location = New System.Drawing.Point(4, 60)
        Me.panCaminho.Name = "panCaminho"
        Me.panCaminho.Size = New System.Drawing.Size(297, 149)
        Me.panCaminho.TabIndex = 0
        '
        'dirDestino
        '
        Me.dirDestino.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dirDestino.Location = New System.Drawing.Point(52, 36)
        Me.dirDestino.Name = "dirDestino"
        Me.dirDestino.Size = New System.Drawing.Size(237, 96)
        Me.dirDestino.TabIndex = 1
        '
        'drvDestino
        '
        Me.drvDestino.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.drvDestino.HelpContextID = 30800
        Me.drvDestino.Location = New System.Drawing.Point(52, 8)
        Me.drvDestino.Name = "drvDestino"
        Me.drvDestino.Size = New System.Drawing.Size(237, 21)
        Me.drvDestino.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.Label2.AutoSize = False
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(4, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Diretório:"
        '
        'Label1
        '
        Me.Label1.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.Label1.AutoSize = False
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(16, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(33, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Drive:"
        '
        'panOrigemDestino
        '
        Me.panOrigemDestino.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.panOrigemDestino.BackColor = System.Drawing.SystemColors.Control
        Me.panOrigemDestino.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.panOrigemDestino.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.panOrigemDestino.Controls.Add(Me.lblOrigemDestino)
        Me.panOrigemDestino.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panOrigemDestino.Location = New System.Drawing.Point(4, 40)
        Me.panOrigemDestino.Name = "panOrigemDestino"
        Me.panOrigemDestino.Size = New System.Drawing.Size(297, 17)
        Me.panOrigemDestino.TabIndex = 3
        '
        'lblOrigemDestino
        '
        Me.lblOrigemDestino.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbCenter
        Me.lblOrigemDestino.AutoSize = False
        Me.lblOrigemDestino.BackColor = System.Drawing.SystemColors.Control
        Me.lblOrigemDestino.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOrigemDestino.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOrigemDestino.Location = New System.Drawing.Point(8, 0)
        Me.lblOrigemDestino.Name = "lblOrigemDestino"
        Me.lblOrigemDestino.Size = New System.Drawing.Size(273, 17)
        Me.lblOrigemDestino.TabIndex = 19
        '
        'frmCopiaSeguranca
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedDialog
        Me.ClientSize = New System.Drawing.Size(305, 250)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = Nothing
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(418, 199)
        Me.MaxButton = False
        Me.MinButton = False
        Me.Name = "frmCopiaSeguranca"
        Me.ShowInTaskbar = False
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Controls.Add(Me.txtNomeArquivo)
        Me.Controls.Add(Me.txtServico)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.panAviso)
        Me.Controls.Add(Me.panMensagem)
        Me.Controls.Add(Me.lstArquivos)
        Me.Controls.Add(Me.panCaminho)
        Me.Controls.Add(Me.panOrigemDestino)
        Me.Controls.SetChildIndex(Me.sbbButtonBar, 0)
        CType(Me.txtNomeArquivo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtServico, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sbbButtonBar.ResumeLayout(False)
        CType(Me.panAviso, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panAviso.ResumeLayout(False)
        CType(Me.panMensagem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMensagem.ResumeLayout(False)
        CType(Me.panCaminho, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panCaminho.ResumeLayout(False)
        CType(Me.dirDestino, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.drvDestino, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panOrigemDestino, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panOrigemDestino.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
