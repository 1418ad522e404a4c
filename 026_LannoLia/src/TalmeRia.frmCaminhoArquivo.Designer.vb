Imports PrilaLio
Imports System.Windows.Forms
Imports VBLibrary

<VBLibrary.VB6Object("dorsaBex.frmCaminhoArquivo")> _
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCaminhoArquivo
    Inherits PrilaLio.SUForm
#Region "Windows Form Designer generated code "
    'This call is required by the Windows Form Designer.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponents()
        'Add any initialization after the InitializeComponent() call.

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        InitializeComponent()
        Me.ObjectIsInitializing = False
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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

    Public WithEvents cmdCancela As SUCommandButton
    Public WithEvents filArquivo As SUFileListBox
    Public WithEvents cmdOK As SUCommandButton
    Public WithEvents dirDiretorio As SUDirListBox
    Public WithEvents drvUnidade As SUDriveListBox
    Public WithEvents lblArquivo As SULabel
    Public WithEvents lblNmArquivo As SULabel
    Public WithEvents lblUnidade As SULabel
    Public WithEvents lblDiretorio As SULabel
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.cmdCancela = New PrilaLio.SUCommandButton()
        Me.filArquivo = New PrilaLio.SUFileListBox()
        Me.cmdOK = New PrilaLio.SUCommandButton()
        Me.dirDiretorio = New PrilaLio.SUDirListBox()
        Me.drvUnidade = New PrilaLio.SUDriveListBox()
        Me.lblArquivo = New PrilaLio.SULabel()
        Me.lblNmArquivo = New PrilaLio.SULabel()
        Me.lblUnidade = New PrilaLio.SULabel()
        Me.lblDiretorio = New PrilaLio.SULabel()
        CType(Me.filArquivo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dirDiretorio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.drvUnidade, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdCancela
        '
        Me.CancelButton = Me.cmdCancela
        Me.cmdCancela.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancela.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancela.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancela.Location = New System.Drawing.Point(510, 330)
        Me.cmdCancela.Name = "cmdCancela"
        Me.cmdCancela.Size = New System.Drawing.Size(78, 25)
        Me.cmdCancela.TabIndex = 5
        Me.cmdCancela.Text = "&Cancela"
        '
        'filArquivo
        '
        Me.filArquivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.filArquivo.HelpContextID = 990170001
        Me.filArquivo.Location = New System.Drawing.Point(300, 19)
        Me.filArquivo.Name = "filArquivo"
        Me.filArquivo.Size = New System.Drawing.Size(289, 305)
        Me.filArquivo.System = True
        Me.filArquivo.TabIndex = 2
        '
        'cmdOK
        '
        Me.AcceptButton = Me.cmdOK
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(432, 330)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(78, 25)
        Me.cmdOK.TabIndex = 4
        Me.cmdOK.Text = "&OK"
        '
        'dirDiretorio
        '
        Me.dirDiretorio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dirDiretorio.HelpContextID = 990170002
        Me.dirDiretorio.Location = New System.Drawing.Point(8, 20)
        Me.dirDiretorio.Name = "dirDiretorio"
        Me.dirDiretorio.Size = New System.Drawing.Size(285, 261)
        Me.dirDiretorio.TabIndex = 1
        '
        'drvUnidade
        '
        Me.drvUnidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.drvUnidade.HelpContextID = 990170003
        Me.drvUnidade.Location = New System.Drawing.Point(8, 304)
        Me.drvUnidade.Name = "drvUnidade"
        Me.drvUnidade.Size = New System.Drawing.Size(285, 21)
        Me.drvUnidade.TabIndex = 3
        '
        'lblArquivo
        '
        Me.lblArquivo.AutoSize = True
        Me.lblArquivo.BackColor = System.Drawing.SystemColors.Control
        Me.lblArquivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArquivo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblArquivo.Location = New System.Drawing.Point(332, 2)
        Me.lblArquivo.Name = "lblArquivo"
        Me.lblArquivo.Size = New System.Drawing.Size(39, 13)
        Me.lblArquivo.TabIndex = 0
        Me.lblArquivo.Text = "Arquivo:"
        '
        'lblNmArquivo
        '
        Me.lblNmArquivo.AutoSize = False
        Me.lblNmArquivo.BackColor = System.Drawing.SystemColors.Control
        Me.lblNmArquivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNmArquivo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNmArquivo.Location = New System.Drawing.Point(8, 334)
        Me.lblNmArquivo.Name = "lblNmArquivo"
        Me.lblNmArquivo.Size = New System.Drawing.Size(285, 17)
        Me.lblNmArquivo.TabIndex = 8
        '
        'lblUnidade
        '
        Me.lblUnidade.AutoSize = True
        Me.lblUnidade.BackColor = System.Drawing.SystemColors.Control
        Me.lblUnidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnidade.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUnidade.Location = New System.Drawing.Point(10, 290)
        Me.lblUnidade.Name = "lblUnidade"
        Me.lblUnidade.Size = New System.Drawing.Size(43, 13)
        Me.lblUnidade.TabIndex = 7
        Me.lblUnidade.Text = "Unidade:"
        '
        'lblDiretorio
        '
        Me.lblDiretorio.AutoSize = True
        Me.lblDiretorio.BackColor = System.Drawing.SystemColors.Control
        Me.lblDiretorio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDiretorio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDiretorio.Location = New System.Drawing.Point(10, 2)
        Me.lblDiretorio.Name = "lblDiretorio"
        Me.lblDiretorio.Size = New System.Drawing.Size(42, 13)
        Me.lblDiretorio.TabIndex = 6
        Me.lblDiretorio.Text = "Diretório:"
        '
        'frmCaminhoArquivo
        '
        Me.BorderStyle = VBRUN.FormBorderStyleConstants.vbFixedDouble
        Me.ClientSize = New System.Drawing.Size(600, 362)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpContextID = 990170000
        Me.Location = New System.Drawing.Point(372, 210)
        Me.MaxButton = False
        Me.MinButton = False
        Me.Name = "frmCaminhoArquivo"
        Me.ShowInTaskbar = False
        Me.StartUpPosition = VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "Localização do Arquivo"
        Me.Controls.Add(Me.cmdCancela)
        Me.Controls.Add(Me.filArquivo)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.dirDiretorio)
        Me.Controls.Add(Me.drvUnidade)
        Me.Controls.Add(Me.lblArquivo)
        Me.Controls.Add(Me.lblNmArquivo)
        Me.Controls.Add(Me.lblUnidade)
        Me.Controls.Add(Me.lblDiretorio)
        CType(Me.filArquivo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dirDiretorio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.drvUnidade, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
