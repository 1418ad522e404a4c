<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPathDatabase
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPathDatabase))
        Me.cmdOK = New PrilaLio.SUCommandButton()
        Me.cmdCancela = New PrilaLio.SUCommandButton()
        Me.dirDiretorio = New PrilaLio.SUDirListBox()
        Me.drvUnidade = New PrilaLio.SUDriveListBox()
        Me.lblNmBanco = New PrilaLio.SULabel()
        Me.Label3 = New PrilaLio.SULabel()
        Me.Label2 = New PrilaLio.SULabel()
        Me.Label1 = New PrilaLio.SULabel()
        CType(Me.dirDiretorio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.drvUnidade, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.AcceptButton = Me.cmdOK
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(175, 391)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(91, 25)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = "&OK"
        '
        'cmdCancela
        '
        Me.CancelButton = Me.cmdCancela
        Me.cmdCancela.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancela.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancela.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancela.Location = New System.Drawing.Point(266, 391)
        Me.cmdCancela.Name = "cmdCancela"
        Me.cmdCancela.Size = New System.Drawing.Size(93, 25)
        Me.cmdCancela.TabIndex = 4
        Me.cmdCancela.Text = "&Cancela"
        '
        'dirDiretorio
        '
        Me.dirDiretorio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dirDiretorio.HelpContextID = 30049
        Me.dirDiretorio.Location = New System.Drawing.Point(8, 44)
        Me.dirDiretorio.Name = "dirDiretorio"
        Me.dirDiretorio.Size = New System.Drawing.Size(351, 291)
        Me.dirDiretorio.TabIndex = 1
        '
        'drvUnidade
        '
        Me.drvUnidade.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.drvUnidade.HelpContextID = 30050
        Me.drvUnidade.Location = New System.Drawing.Point(8, 362)
        Me.drvUnidade.Name = "drvUnidade"
        Me.drvUnidade.Size = New System.Drawing.Size(351, 21)
        Me.drvUnidade.TabIndex = 2
        '
        'lblNmBanco
        '
        Me.lblNmBanco.Alignment = VBLibrary.VBRUN.AlignmentConstants.vbRightJustify
        Me.lblNmBanco.AutoSize = False
        Me.lblNmBanco.BackColor = System.Drawing.SystemColors.Control
        Me.lblNmBanco.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNmBanco.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblNmBanco.Location = New System.Drawing.Point(129, 25)
        Me.lblNmBanco.Name = "lblNmBanco"
        Me.lblNmBanco.Size = New System.Drawing.Size(231, 15)
        Me.lblNmBanco.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(7, 343)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Unidade:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(7, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Diretório:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(7, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(300, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Informe a localização do banco de dados utilizado pelo sistema."
        '
        'frmPathDatabase
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedDouble
        Me.ClientSize = New System.Drawing.Size(368, 424)
        Me.ControlBox = False
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpContextID = 30012
        Me.Icon = Nothing
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(428, 159)
        Me.MaxButton = False
        Me.MinButton = False
        Me.Name = "frmPathDatabase"
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "Caminho do Banco de Dados"
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancela)
        Me.Controls.Add(Me.dirDiretorio)
        Me.Controls.Add(Me.drvUnidade)
        Me.Controls.Add(Me.lblNmBanco)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        CType(Me.dirDiretorio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.drvUnidade, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents cmdOK As PrilaLio.SUCommandButton
    Public WithEvents cmdCancela As PrilaLio.SUCommandButton
    Public WithEvents dirDiretorio As PrilaLio.SUDirListBox
    Public WithEvents drvUnidade As PrilaLio.SUDriveListBox
    Public WithEvents lblNmBanco As PrilaLio.SULabel
    Public WithEvents Label3 As PrilaLio.SULabel
    Public WithEvents Label2 As PrilaLio.SULabel
    Public WithEvents Label1 As PrilaLio.SULabel
End Class
