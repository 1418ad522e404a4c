<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssunto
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAssunto))
        Me.mskdsAssunto = New PrilaLio.BravoVex()
        Me.mskCdAssunto = New PrilaLio.BravoVex()
        Me.mskCdTipoAcao = New PrilaLio.BravoVex()
        Me.mskcdArea = New PrilaLio.BravoVex()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.sbbButtonBar_B01 = New PrilaLio.SUButtonBarButton()
        Me.sbbButtonBar_B02 = New PrilaLio.SUButtonBarButton()
        Me.sbbButtonBar_B03 = New PrilaLio.SUButtonBarButton()
        Me.mskcdAssuntoSAJ = New PrilaLio.BravoVex()
        CType(Me.mskdsAssunto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCdAssunto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCdTipoAcao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sbbButtonBar.SuspendLayout()
        CType(Me.mskcdAssuntoSAJ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mskdsAssunto
        '
        Me.mskdsAssunto.Caption = "Descrição:"
        Me.mskdsAssunto.ConsiderNullAsZero = False
        Me.mskdsAssunto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdsAssunto.Location = New System.Drawing.Point(26, 115)
        Me.mskdsAssunto.MaxLength = 100
        Me.mskdsAssunto.MultiLine = True
        Me.mskdsAssunto.Name = "mskdsAssunto"
        Me.mskdsAssunto.Size = New System.Drawing.Size(509, 35)
        Me.mskdsAssunto.TabIndex = 3
        Me.mskdsAssunto.Text = ""
        '
        'mskCdAssunto
        '
        Me.mskCdAssunto.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskCdAssunto.Caption = "Assunto:"
        Me.mskCdAssunto.ConsiderNullAsZero = False
        Me.mskCdAssunto.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskCdAssunto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdAssunto.HelpButton = True
        Me.mskCdAssunto.Location = New System.Drawing.Point(34, 91)
        Me.mskCdAssunto.Mask = "###"
        Me.mskCdAssunto.Name = "mskCdAssunto"
        Me.mskCdAssunto.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskCdAssunto.Size = New System.Drawing.Size(101, 19)
        Me.mskCdAssunto.TabIndex = 2
        Me.mskCdAssunto.Text = ""
        '
        'mskCdTipoAcao
        '
        Me.mskCdTipoAcao.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskCdTipoAcao.Caption = "Tipo de Ação:"
        Me.mskCdTipoAcao.ConsiderNullAsZero = False
        Me.mskCdTipoAcao.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskCdTipoAcao.DescriptionLength = 35
        Me.mskCdTipoAcao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdTipoAcao.HelpButton = True
        Me.mskCdTipoAcao.Location = New System.Drawing.Point(10, 67)
        Me.mskCdTipoAcao.Mask = "###"
        Me.mskCdTipoAcao.Name = "mskCdTipoAcao"
        Me.mskCdTipoAcao.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskCdTipoAcao.Size = New System.Drawing.Size(518, 19)
        Me.mskCdTipoAcao.TabIndex = 1
        Me.mskCdTipoAcao.Text = ""
        '
        'mskcdArea
        '
        Me.mskcdArea.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskcdArea.Caption = "Área:"
        Me.mskcdArea.ConsiderNullAsZero = False
        Me.mskcdArea.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdArea.DescriptionLength = 35
        Me.mskcdArea.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdArea.HelpButton = True
        Me.mskcdArea.Location = New System.Drawing.Point(50, 43)
        Me.mskcdArea.Mask = "###"
        Me.mskcdArea.Name = "mskcdArea"
        Me.mskcdArea.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskcdArea.Size = New System.Drawing.Size(478, 19)
        Me.mskcdArea.TabIndex = 0
        Me.mskcdArea.Text = ""
        '
        'sbbButtonBar
        '
        Me.CancelButton = Me.sbbButtonBar
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.Buttons.Add(Me.sbbButtonBar_B01)
        Me.sbbButtonBar.Buttons.Add(Me.sbbButtonBar_B02)
        Me.sbbButtonBar.Buttons.Add(Me.sbbButtonBar_B03)
        Me.sbbButtonBar.CausesValidation = False
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(548, 39)
        Me.sbbButtonBar.TabIndex = 5
        '
        'sbbButtonBar_B01
        '
        Me.sbbButtonBar_B01.AccessKey = "G"
        Me.sbbButtonBar_B01.CausesValidation = True
        Me.sbbButtonBar_B01.Default = True
        Me.sbbButtonBar_B01.Enabled = False
        Me.sbbButtonBar_B01.Name = "sbbButtonBar_B01"
        Me.sbbButtonBar_B01.SeparatorAfter = False
        Me.sbbButtonBar_B01.Tag = ""
        Me.sbbButtonBar_B01.Text = "Grava"
        Me.sbbButtonBar_B01.Visible = True
        '
        'sbbButtonBar_B02
        '
        Me.sbbButtonBar_B02.AccessKey = "E"
        Me.sbbButtonBar_B02.CausesValidation = False
        Me.sbbButtonBar_B02.Default = True
        Me.sbbButtonBar_B02.Enabled = False
        Me.sbbButtonBar_B02.Name = "sbbButtonBar_B02"
        Me.sbbButtonBar_B02.SeparatorAfter = False
        Me.sbbButtonBar_B02.Tag = ""
        Me.sbbButtonBar_B02.Text = "Exclui"
        Me.sbbButtonBar_B02.Visible = True
        '
        'sbbButtonBar_B03
        '
        Me.sbbButtonBar_B03.AccessKey = "L"
        Me.sbbButtonBar_B03.CausesValidation = False
        Me.sbbButtonBar_B03.Default = True
        Me.sbbButtonBar_B03.Enabled = True
        Me.sbbButtonBar_B03.Name = "sbbButtonBar_B03"
        Me.sbbButtonBar_B03.SeparatorAfter = False
        Me.sbbButtonBar_B03.Tag = ""
        Me.sbbButtonBar_B03.Text = "Limpa"
        Me.sbbButtonBar_B03.Visible = True
        '
        'mskcdAssuntoSAJ
        '
        Me.mskcdAssuntoSAJ.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskcdAssuntoSAJ.Caption = "Código TJ:"
        Me.mskcdAssuntoSAJ.ConsiderNullAsZero = False
        Me.mskcdAssuntoSAJ.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdAssuntoSAJ.DescriptionLength = 33
        Me.mskcdAssuntoSAJ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAssuntoSAJ.HelpButton = True
        Me.mskcdAssuntoSAJ.Location = New System.Drawing.Point(26, 156)
        Me.mskcdAssuntoSAJ.Mask = "#######0"
        Me.mskcdAssuntoSAJ.Name = "mskcdAssuntoSAJ"
        Me.mskcdAssuntoSAJ.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskcdAssuntoSAJ.Size = New System.Drawing.Size(513, 19)
        Me.mskcdAssuntoSAJ.TabIndex = 4
        Me.mskcdAssuntoSAJ.Text = ""
        '
        'frmAssunto
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.ClientSize = New System.Drawing.Size(548, 183)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(64, 140)
        Me.MDIChild = True
        Me.MaxButton = False
        Me.Name = "frmAssunto"
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "Assunto"
        Me.Controls.Add(Me.mskdsAssunto)
        Me.Controls.Add(Me.mskCdAssunto)
        Me.Controls.Add(Me.mskCdTipoAcao)
        Me.Controls.Add(Me.mskcdArea)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.mskcdAssuntoSAJ)
        Me.Controls.SetChildIndex(Me.sbbButtonBar, 0)
        CType(Me.mskdsAssunto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCdAssunto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCdTipoAcao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sbbButtonBar.ResumeLayout(False)
        CType(Me.mskcdAssuntoSAJ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents mskdsAssunto As PrilaLio.BravoVex
    Public WithEvents mskCdAssunto As PrilaLio.BravoVex
    Public WithEvents mskCdTipoAcao As PrilaLio.BravoVex
    Public WithEvents mskcdArea As PrilaLio.BravoVex
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As PrilaLio.SUButtonBarButton
    Public WithEvents mskcdAssuntoSAJ As PrilaLio.BravoVex
End Class
