<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmGeradorScript
    Inherits PrilaLio.SUForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        InitializeComponent()
        Me.ObjectIsInitializing = False
    End Sub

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGeradorScript))
        Dim SUButtonBarButton1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SUButtonBarButton2 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Me.mskArquivo = New PrilaLio.BravoVex()
        Me.optArquivo = New PrilaLio.SUOptionButton()
        Me.optScript = New PrilaLio.SUOptionButton()
        Me.cboDatabase = New PrilaLio.SUComboBox()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.mskScript = New PrilaLio.BravoVex()
        Me.mskDescricao = New PrilaLio.BravoVex()
        Me.lblAutor = New PrilaLio.SULabel()
        Me.Label2 = New PrilaLio.SULabel()
        Me.Label1 = New PrilaLio.SULabel()
        CType(Me.mskArquivo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sbbButtonBar.SuspendLayout()
        CType(Me.mskScript, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDescricao, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mskArquivo
        '
        Me.mskArquivo.ConsiderNullAsZero = False
        Me.mskArquivo.Enabled = False
        Me.mskArquivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskArquivo.HelpButton = True
        Me.mskArquivo.Location = New System.Drawing.Point(368, 94)
        Me.mskArquivo.Locked6 = True
        Me.mskArquivo.Name = "mskArquivo"
        Me.mskArquivo.Size = New System.Drawing.Size(329, 19)
        Me.mskArquivo.TabIndex = 4
        Me.mskArquivo.Text = ""
        Me.mskArquivo.Version = PrilaLio.BravoVexButton.alHelpButton
        '
        'optArquivo
        '
        Me.optArquivo.BackColor = System.Drawing.SystemColors.Control
        Me.optArquivo.Caption = "Arquivo"
        Me.optArquivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optArquivo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optArquivo.Location = New System.Drawing.Point(292, 94)
        Me.optArquivo.Name = "optArquivo"
        Me.optArquivo.Size = New System.Drawing.Size(65, 19)
        Me.optArquivo.TabIndex = 3
        Me.optArquivo.TabStop = True
        '
        'optScript
        '
        Me.optScript.BackColor = System.Drawing.SystemColors.Control
        Me.optScript.Caption = "Script"
        Me.optScript.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optScript.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optScript.Location = New System.Drawing.Point(224, 94)
        Me.optScript.Name = "optScript"
        Me.optScript.Size = New System.Drawing.Size(57, 19)
        Me.optScript.TabIndex = 2
        Me.optScript.TabStop = True
        Me.optScript.Value = True
        '
        'cboDatabase
        '
        Me.cboDatabase.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboDatabase.Location = New System.Drawing.Point(112, 92)
        Me.cboDatabase.Name = "cboDatabase"
        Me.cboDatabase.Size = New System.Drawing.Size(101, 21)
        Me.cboDatabase.Style = VBLibrary.VBRUN.ComboBoxConstants.vbComboDropdownList
        Me.cboDatabase.TabIndex = 1
        '
        'sbbButtonBar
        '
        Me.CancelButton = Me.sbbButtonBar
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton2)
        Me.sbbButtonBar.CausesValidation = False
        Me.sbbButtonBar.ClosingMessage = False
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(705, 39)
        Me.sbbButtonBar.TabIndex = 6
        SUButtonBarButton1.AccessKey = "G"
        SUButtonBarButton1.CausesValidation = True
        SUButtonBarButton1.Default = True
        SUButtonBarButton1.Enabled = True
        SUButtonBarButton1.Name = "sbbButtonBar_B01"
        SUButtonBarButton1.SeparatorAfter = False
        SUButtonBarButton1.Tag = ""
        SUButtonBarButton1.Text = "Grava"
        SUButtonBarButton1.Visible = True
        SUButtonBarButton2.AccessKey = "A"
        SUButtonBarButton2.CausesValidation = False
        SUButtonBarButton2.Default = False
        SUButtonBarButton2.Enabled = True
        SUButtonBarButton2.Name = "sbbButtonBar_B02"
        SUButtonBarButton2.Picture = CType(resources.GetObject("sbbButtonBar_B02.Picture"), System.Drawing.Image)
        SUButtonBarButton2.SeparatorAfter = False
        SUButtonBarButton2.Tag = ""
        SUButtonBarButton2.Text = "Abre"
        SUButtonBarButton2.Visible = True
        '
        'mskScript
        '
        Me.mskScript.ConsiderNullAsZero = False
        Me.mskScript.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskScript.Location = New System.Drawing.Point(8, 120)
        Me.mskScript.MultiLine = True
        Me.mskScript.Name = "mskScript"
        Me.mskScript.Size = New System.Drawing.Size(689, 363)
        Me.mskScript.TabIndex = 5
        Me.mskScript.Text = ""
        '
        'mskDescricao
        '
        Me.mskDescricao.Caption = "Descrição:"
        Me.mskDescricao.ConsiderNullAsZero = False
        Me.mskDescricao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDescricao.Location = New System.Drawing.Point(52, 68)
        Me.mskDescricao.Name = "mskDescricao"
        Me.mskDescricao.Size = New System.Drawing.Size(645, 19)
        Me.mskDescricao.TabIndex = 0
        Me.mskDescricao.Text = ""
        '
        'lblAutor
        '
        Me.lblAutor.AutoSize = False
        Me.lblAutor.BackColor = System.Drawing.SystemColors.Control
        Me.lblAutor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAutor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAutor.Location = New System.Drawing.Point(116, 48)
        Me.lblAutor.Name = "lblAutor"
        Me.lblAutor.Size = New System.Drawing.Size(437, 13)
        Me.lblAutor.TabIndex = 9
        '
        'Label2
        '
        Me.Label2.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.Label2.AutoSize = False
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(12, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(93, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Autor:"
        '
        'Label1
        '
        Me.Label1.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.Label1.AutoSize = False
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(12, 96)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(93, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Banco de dados:"
        '
        'frmGeradorScript
        '
        Me.AutoRedraw = True
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.ClientSize = New System.Drawing.Size(705, 492)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(271, 161)
        Me.MaxButton = False
        Me.MinButton = False
        Me.Name = "frmGeradorScript"
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "Gerador de Script"
        Me.Controls.Add(Me.mskArquivo)
        Me.Controls.Add(Me.optArquivo)
        Me.Controls.Add(Me.optScript)
        Me.Controls.Add(Me.cboDatabase)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.mskScript)
        Me.Controls.Add(Me.mskDescricao)
        Me.Controls.Add(Me.lblAutor)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.SetChildIndex(Me.sbbButtonBar, 0)
        CType(Me.mskArquivo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sbbButtonBar.ResumeLayout(False)
        CType(Me.mskScript, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDescricao, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents mskArquivo As PrilaLio.BravoVex
    Public WithEvents optArquivo As PrilaLio.SUOptionButton
    Public WithEvents optScript As PrilaLio.SUOptionButton
    Public WithEvents cboDatabase As PrilaLio.SUComboBox
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents mskScript As PrilaLio.BravoVex
    Public WithEvents mskDescricao As PrilaLio.BravoVex
    Public WithEvents lblAutor As PrilaLio.SULabel
    Public WithEvents Label2 As PrilaLio.SULabel
    Public WithEvents Label1 As PrilaLio.SULabel
End Class
