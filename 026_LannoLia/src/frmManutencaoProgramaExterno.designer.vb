<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmManutencaoProgramaExterno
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

    'OBSERVAÇÃO: O procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container

        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmManutencaoProgramaExterno))
        Dim SUButtonBarButton11 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Dim SUButtonBarButton12 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Dim SUButtonBarButton13 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Me.chkDescriptografado = New PrilaLio.SUCheckBox
        Me.chkParametrosSistema = New PrilaLio.SUCheckBox
        Me.sbbButtonBar = New PrilaLio.SUButtonBar
        Me.dlgBuscaPasta = New PrilaLio.SUCommonDialog
        Me.mskCodigo = New PrilaLio.BravoVex
        Me.mskNome = New PrilaLio.BravoVex
        Me.mskLinhaComando = New PrilaLio.BravoVex
        Me.MenuStrip1 = New PrilaLio.SUMainMenu
        Me.mnuProgramasExternos = New PrilaLio.SUMenu
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sbbButtonBar.SuspendLayout()
        CType(Me.mskCodigo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskNome, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskLinhaComando, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkDescriptografado
        '
        Me.chkDescriptografado.BackColor = System.Drawing.SystemColors.Control
        Me.chkDescriptografado.Enabled = False
        Me.chkDescriptografado.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDescriptografado.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDescriptografado.Location = New System.Drawing.Point(112, 180)
        Me.chkDescriptografado.Name = "chkDescriptografado"
        Me.chkDescriptografado.Size = New System.Drawing.Size(233, 17)
        Me.chkDescriptografado.TabIndex = 5
        Me.chkDescriptografado.Text = "Não criptografa os parâmetros repassados"
        '
        'chkParametrosSistema
        '
        Me.chkParametrosSistema.BackColor = System.Drawing.SystemColors.Control
        Me.chkParametrosSistema.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkParametrosSistema.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkParametrosSistema.Location = New System.Drawing.Point(112, 156)
        Me.chkParametrosSistema.Name = "chkParametrosSistema"
        Me.chkParametrosSistema.Size = New System.Drawing.Size(233, 17)
        Me.chkParametrosSistema.TabIndex = 4
        Me.chkParametrosSistema.Text = "Repassa parâmetros do sistema"
        '
        'sbbButtonBar
        '
        Me.CancelButton = Me.sbbButtonBar
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton11)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton12)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton13)
        Me.sbbButtonBar.CausesValidation = False
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.HelpContextID = 990290000
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 24)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(388, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'SUButtonBarButton11
        '
        SUButtonBarButton11.AccessKey = "G"
        SUButtonBarButton11.CausesValidation = True
        SUButtonBarButton11.Default = True
        SUButtonBarButton11.Enabled = False
        SUButtonBarButton11.Name = "sbbButtonBar_B01"
        SUButtonBarButton11.SeparatorAfter = False
        SUButtonBarButton11.Tag = ""
        SUButtonBarButton11.Text = "Grava"
        SUButtonBarButton11.Visible = True
        '
        'SUButtonBarButton12
        '
        SUButtonBarButton12.AccessKey = "E"
        SUButtonBarButton12.CausesValidation = False
        SUButtonBarButton12.Default = True
        SUButtonBarButton12.Enabled = False
        SUButtonBarButton12.Name = "sbbButtonBar_B02"
        SUButtonBarButton12.SeparatorAfter = False
        SUButtonBarButton12.Tag = ""
        SUButtonBarButton12.Text = "Exclui"
        SUButtonBarButton12.Visible = True
        '
        'SUButtonBarButton13
        '
        SUButtonBarButton13.AccessKey = "L"
        SUButtonBarButton13.CausesValidation = False
        SUButtonBarButton13.Default = True
        SUButtonBarButton13.Enabled = True
        SUButtonBarButton13.Name = "sbbButtonBar_B03"
        SUButtonBarButton13.SeparatorAfter = False
        SUButtonBarButton13.Tag = ""
        SUButtonBarButton13.Text = "Limpa"
        SUButtonBarButton13.Visible = True
        '
        'dlgBuscaPasta
        '
        Me.dlgBuscaPasta.Name = "dlgBuscaPasta"
        Me.dlgBuscaPasta.Name6 = "dlgBuscaPasta"
        Me.dlgBuscaPasta.ParentForm = Me
        '
        'mskCodigo
        '
        Me.mskCodigo.BackColor = System.Drawing.SystemColors.Control
        Me.mskCodigo.Caption = "Código:"
        Me.mskCodigo.ConsiderNullAsZero = False
        Me.mskCodigo.DataType = PrilaLio.BravoVexDataType.Integer
        Me.mskCodigo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCodigo.HelpContextID = 990290001
        Me.mskCodigo.Location = New System.Drawing.Point(68, 72)
        Me.mskCodigo.Locked6 = True
        Me.mskCodigo.Mask = "###0"
        Me.mskCodigo.Name = "mskCodigo"
        Me.mskCodigo.Size = New System.Drawing.Size(78, 19)
        Me.mskCodigo.TabIndex = 1
        Me.mskCodigo.TabStop = False
        Me.mskCodigo.Text = ""
        '
        'mskNome
        '
        Me.mskNome.Caption = "Nome do aplicativo:"
        Me.mskNome.ConsiderNullAsZero = False
        Me.mskNome.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskNome.HelpContextID = 990290002
        Me.mskNome.Location = New System.Drawing.Point(8, 99)
        Me.mskNome.MaxLength = 100
        Me.mskNome.Name = "mskNome"
        Me.mskNome.Size = New System.Drawing.Size(367, 19)
        Me.mskNome.TabIndex = 2
        Me.mskNome.Text = ""
        '
        'mskLinhaComando
        '
        Me.mskLinhaComando.Caption = "Linha de comando:"
        Me.mskLinhaComando.ConsiderNullAsZero = False
        Me.mskLinhaComando.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskLinhaComando.HelpButton = True
        Me.mskLinhaComando.HelpContextID = 990290003
        Me.mskLinhaComando.Location = New System.Drawing.Point(12, 126)
        Me.mskLinhaComando.MaxLength = 255
        Me.mskLinhaComando.Name = "mskLinhaComando"
        Me.mskLinhaComando.Size = New System.Drawing.Size(364, 19)
        Me.mskLinhaComando.TabIndex = 3
        Me.mskLinhaComando.Text = ""
        Me.mskLinhaComando.Version = PrilaLio.BravoVexButton.Reticencias
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'mnuProgramasExternos
        '
        Me.mnuProgramasExternos.Caption = "ProgramasExternos"
        Me.mnuProgramasExternos.Enabled = False
        Me.mnuProgramasExternos.Name = "mnuProgramasExternos"
        Me.mnuProgramasExternos.Tag = "ProgramasExternos"
        Me.mnuProgramasExternos.Visible = False
        '
        'frmManutencaoProgramaExterno
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedDouble
        Me.ClientSize = New System.Drawing.Size(388, 206)
        Me.HelpContextID = 990290000
        Me.Icon = Nothing
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(210, 224)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaxButton = False
        Me.MinButton = False
        Me.Name = "frmManutencaoProgramaExterno"
        Me.ShowInTaskbar = False
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "frmManutencaoProgramaExterno"
        Me.Controls.Add(Me.chkDescriptografado)
        Me.Controls.Add(Me.chkParametrosSistema)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.mskCodigo)
        Me.Controls.Add(Me.mskNome)
        Me.Controls.Add(Me.mskLinhaComando)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MenuStrip1.Items.Add(Me.mnuProgramasExternos)
        Me.Controls.SetChildIndex(Me.MenuStrip1, 0)
        Me.Controls.SetChildIndex(Me.sbbButtonBar, 0)
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sbbButtonBar.ResumeLayout(False)
        CType(Me.mskCodigo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskNome, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskLinhaComando, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents chkDescriptografado As PrilaLio.SUCheckBox
    Public WithEvents chkParametrosSistema As PrilaLio.SUCheckBox
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents dlgBuscaPasta As PrilaLio.SUCommonDialog
    Public WithEvents mskCodigo As PrilaLio.BravoVex
    Public WithEvents mskNome As PrilaLio.BravoVex
    Public WithEvents mskLinhaComando As PrilaLio.BravoVex
    Public WithEvents MenuStrip1 As PrilaLio.SUMainMenu
    Public WithEvents mnuProgramasExternos As PrilaLio.SUMenu
End Class
