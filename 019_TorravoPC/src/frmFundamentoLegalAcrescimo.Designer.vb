<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFundamentoLegalAcrescimo
#Region "Windows Form Designer generated code "
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		Try
			If Disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(Disposing)
		End Try
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFundamentoLegalAcrescimo))
		Me.fraFundamentoLegal = New PrilaLio.SUFrame
		Me.mskdsFatoGeradorJuros = New PrilaLio.BravoVex
		Me.mskdsFatoGeradorMulta = New PrilaLio.BravoVex
		Me.mskdsFatoGeradorCorrecao = New PrilaLio.BravoVex
		Me.mskdtLancamento = New PrilaLio.BravoVex
		Me.sbbButtonBar = New PrilaLio.SUButtonBar
		Me.sbbButtonBar_B01 = New PrilaLio.SUButtonBarButton
		Me.sbbButtonBar_B02 = New PrilaLio.SUButtonBarButton
		Me.sbbButtonBar_B03 = New PrilaLio.SUButtonBarButton
		Me.fraFundamentoLegal.SuspendLayout()
		CType(Me.mskdsFatoGeradorJuros, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.mskdsFatoGeradorMulta, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.mskdsFatoGeradorCorrecao, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.mskdtLancamento, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.sbbButtonBar.SuspendLayout()
		Me.SuspendLayout()
		Me.fraFundamentoLegal.BackColor = System.Drawing.SystemColors.Control
		Me.fraFundamentoLegal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraFundamentoLegal.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fraFundamentoLegal.Location = New System.Drawing.Point(8, 80)
		Me.fraFundamentoLegal.Name = "fraFundamentoLegal"
		Me.fraFundamentoLegal.Size = New System.Drawing.Size(425, 137)
		Me.fraFundamentoLegal.TabIndex = 5
		Me.fraFundamentoLegal.Text = "Fundamento Legal"
		Me.mskdsFatoGeradorJuros.Caption = "Juros:"
		Me.mskdsFatoGeradorJuros.ConsiderNullAsZero = False
		Me.mskdsFatoGeradorJuros.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.mskdsFatoGeradorJuros.Location = New System.Drawing.Point(28, 97)
		Me.mskdsFatoGeradorJuros.MultiLine = True
		Me.mskdsFatoGeradorJuros.Name = "mskdsFatoGeradorJuros"
		Me.mskdsFatoGeradorJuros.Size = New System.Drawing.Size(381, 33)
		Me.mskdsFatoGeradorJuros.TabIndex = 3
		Me.mskdsFatoGeradorJuros.Text = ""
		Me.mskdsFatoGeradorMulta.Caption = "Multa:"
		Me.mskdsFatoGeradorMulta.ConsiderNullAsZero = False
		Me.mskdsFatoGeradorMulta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.mskdsFatoGeradorMulta.Location = New System.Drawing.Point(24, 60)
		Me.mskdsFatoGeradorMulta.MultiLine = True
		Me.mskdsFatoGeradorMulta.Name = "mskdsFatoGeradorMulta"
		Me.mskdsFatoGeradorMulta.Size = New System.Drawing.Size(385, 33)
		Me.mskdsFatoGeradorMulta.TabIndex = 2
		Me.mskdsFatoGeradorMulta.Text = ""
		Me.mskdsFatoGeradorCorrecao.Caption = "Correção:"
		Me.mskdsFatoGeradorCorrecao.ConsiderNullAsZero = False
		Me.mskdsFatoGeradorCorrecao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.mskdsFatoGeradorCorrecao.Location = New System.Drawing.Point(8, 24)
		Me.mskdsFatoGeradorCorrecao.MultiLine = True
		Me.mskdsFatoGeradorCorrecao.Name = "mskdsFatoGeradorCorrecao"
		Me.mskdsFatoGeradorCorrecao.Size = New System.Drawing.Size(401, 33)
		Me.mskdsFatoGeradorCorrecao.TabIndex = 1
		Me.mskdsFatoGeradorCorrecao.Text = ""
		Me.mskdtLancamento.Caption = "Lançados Até:"
		Me.mskdtLancamento.ConsiderNullAsZero = False
		Me.mskdtLancamento.DataType = PrilaLio.BravoVexDataType.Date
		Me.mskdtLancamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.mskdtLancamento.HelpButton = True
		Me.mskdtLancamento.Location = New System.Drawing.Point(36, 50)
		Me.mskdtLancamento.Mask = "DD/MM/YYYY"
		Me.mskdtLancamento.Name = "mskdtLancamento"
		Me.mskdtLancamento.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
		Me.mskdtLancamento.Size = New System.Drawing.Size(177, 19)
		Me.mskdtLancamento.TabIndex = 0
		Me.mskdtLancamento.Text = ""
		Me.CancelButton = Me.sbbButtonBar
		Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
		Me.sbbButtonBar.Buttons.Add(Me.sbbButtonBar_B01)
		Me.sbbButtonBar.Buttons.Add(Me.sbbButtonBar_B02)
		Me.sbbButtonBar.Buttons.Add(Me.sbbButtonBar_B03)
		Me.sbbButtonBar.CausesValidation = False
		Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
		Me.sbbButtonBar.Name = "sbbButtonBar"
		Me.sbbButtonBar.Size = New System.Drawing.Size(440, 39)
		Me.sbbButtonBar.TabIndex = 4
		Me.sbbButtonBar_B01.AccessKey = "G"
		Me.sbbButtonBar_B01.CausesValidation = True
		Me.sbbButtonBar_B01.Default = True
		Me.sbbButtonBar_B01.Enabled = False
		Me.sbbButtonBar_B01.Name = "sbbButtonBar_B01"
		Me.sbbButtonBar_B01.SeparatorAfter = False
		Me.sbbButtonBar_B01.Tag = ""
		Me.sbbButtonBar_B01.Text = "Grava"
		Me.sbbButtonBar_B01.Visible = True
		Me.sbbButtonBar_B02.AccessKey = "E"
		Me.sbbButtonBar_B02.CausesValidation = False
		Me.sbbButtonBar_B02.Default = True
		Me.sbbButtonBar_B02.Enabled = False
		Me.sbbButtonBar_B02.Name = "sbbButtonBar_B02"
		Me.sbbButtonBar_B02.SeparatorAfter = False
		Me.sbbButtonBar_B02.Tag = ""
		Me.sbbButtonBar_B02.Text = "Exclui"
		Me.sbbButtonBar_B02.Visible = True
		Me.sbbButtonBar_B03.AccessKey = "L"
		Me.sbbButtonBar_B03.CausesValidation = False
		Me.sbbButtonBar_B03.Default = True
		Me.sbbButtonBar_B03.Enabled = True
		Me.sbbButtonBar_B03.Name = "sbbButtonBar_B03"
		Me.sbbButtonBar_B03.SeparatorAfter = False
		Me.sbbButtonBar_B03.Tag = ""
		Me.sbbButtonBar_B03.Text = "Limpa"
		Me.sbbButtonBar_B03.Visible = True
		Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
		Me.ClientSize = New System.Drawing.Size(440, 224)
		Me.ForeColor = System.Drawing.Color.Gray
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(90, 224)
		Me.MDIChild = True
		Me.MaxButton = False
		Me.Name = "frmFundamentoLegalAcrescimo"
		Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
		Me.Text = "Fundamento Legal - Acréscimo"
		Me.Controls.Add(Me.fraFundamentoLegal)
		Me.fraFundamentoLegal.Controls.Add(Me.mskdsFatoGeradorJuros)
		Me.fraFundamentoLegal.Controls.Add(Me.mskdsFatoGeradorMulta)
		Me.fraFundamentoLegal.Controls.Add(Me.mskdsFatoGeradorCorrecao)
		Me.Controls.Add(Me.mskdtLancamento)
		Me.Controls.Add(Me.sbbButtonBar)
		Me.Controls.SetChildIndex(Me.sbbButtonBar, 0)
		Me.fraFundamentoLegal.ResumeLayout(False)
		CType(Me.mskdsFatoGeradorJuros, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.mskdsFatoGeradorMulta, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.mskdsFatoGeradorCorrecao, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.mskdtLancamento, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
		Me.sbbButtonBar.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Public WithEvents fraFundamentoLegal As PrilaLio.SUFrame
	Public WithEvents mskdsFatoGeradorJuros As PrilaLio.BravoVex
	Public WithEvents mskdsFatoGeradorMulta As PrilaLio.BravoVex
	Public WithEvents mskdsFatoGeradorCorrecao As PrilaLio.BravoVex
	Public WithEvents mskdtLancamento As PrilaLio.BravoVex
	Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
	Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
	Public WithEvents sbbButtonBar_B02 As PrilaLio.SUButtonBarButton
	Public WithEvents sbbButtonBar_B03 As PrilaLio.SUButtonBarButton
#End Region
End Class
