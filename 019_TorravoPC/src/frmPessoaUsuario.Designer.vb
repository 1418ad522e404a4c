Imports VBLibrary

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPessoaUsuario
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
    'Pode ser modificado usando o Windows Form Designer.  Não o modifique
    'usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim sbbButtonBar_Button1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim sbbButtonBar_Button2 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim sbbButtonBar_Button3 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.mskcdUsuario = New PrilaLio.BravoVex()
        Me.mskcdPessoa = New PrilaLio.BravoVex()
        Me.lblnmUsuario = New PrilaLio.SULabel()
        Me.lblNmPessoa = New PrilaLio.SULabel()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdUsuario, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdPessoa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        sbbButtonBar_Button1.AccessKey = "G"
        sbbButtonBar_Button1.Default = True
        sbbButtonBar_Button1.Enabled = False
        sbbButtonBar_Button1.Text = "Grava"
        sbbButtonBar_Button2.AccessKey = "E"
        sbbButtonBar_Button2.CausesValidation = False
        sbbButtonBar_Button2.Default = True
        sbbButtonBar_Button2.Enabled = False
        sbbButtonBar_Button2.Text = "Exclui"
        sbbButtonBar_Button3.AccessKey = "L"
        sbbButtonBar_Button3.CausesValidation = False
        sbbButtonBar_Button3.Default = True
        sbbButtonBar_Button3.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_Button1)
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_Button2)
        Me.sbbButtonBar.Buttons.Add(sbbButtonBar_Button3)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(422, 39)
        Me.sbbButtonBar.TabIndex = 2
        '
        'mskcdUsuario
        '
        Me.mskcdUsuario.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskcdUsuario.Caption = "Usuário:"
        Me.mskcdUsuario.ConsiderNullAsZero = False
        Me.mskcdUsuario.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdUsuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdUsuario.HelpButton = True
        Me.mskcdUsuario.KeyPreview = True
        Me.mskcdUsuario.Location = New System.Drawing.Point(21, 74)
        Me.mskcdUsuario.Mask = "########"
        Me.mskcdUsuario.Name = "mskcdUsuario"
        Me.mskcdUsuario.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskcdUsuario.Size = New System.Drawing.Size(140, 20)
        Me.mskcdUsuario.TabIndex = 1
        '
        'mskcdPessoa
        '
        Me.mskcdPessoa.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskcdPessoa.Caption = "Pessoa:"
        Me.mskcdPessoa.ConsiderNullAsZero = False
        Me.mskcdPessoa.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdPessoa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdPessoa.HelpButton = True
        Me.mskcdPessoa.KeyPreview = True
        Me.mskcdPessoa.Location = New System.Drawing.Point(21, 50)
        Me.mskcdPessoa.Mask = "########"
        Me.mskcdPessoa.Name = "mskcdPessoa"
        Me.mskcdPessoa.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskcdPessoa.Size = New System.Drawing.Size(140, 20)
        Me.mskcdPessoa.TabIndex = 0
        '
        'lblnmUsuario
        '
        Me.lblnmUsuario.BackColor = System.Drawing.SystemColors.Window
        Me.lblnmUsuario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnmUsuario.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnmUsuario.Location = New System.Drawing.Point(167, 74)
        Me.lblnmUsuario.Name = "lblnmUsuario"
        Me.lblnmUsuario.Size = New System.Drawing.Size(233, 13)
        Me.lblnmUsuario.TabIndex = 3
        '
        'lblNmPessoa
        '
        Me.lblNmPessoa.BackColor = System.Drawing.SystemColors.Window
        Me.lblNmPessoa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNmPessoa.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNmPessoa.Location = New System.Drawing.Point(167, 50)
        Me.lblNmPessoa.Name = "lblNmPessoa"
        Me.lblNmPessoa.Size = New System.Drawing.Size(233, 13)
        Me.lblNmPessoa.TabIndex = 4
        '
        'frmPessoaUsuario
        '
        Me.BorderStyle = VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(422, 106)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.mskcdUsuario)
        Me.Controls.Add(Me.mskcdPessoa)
        Me.Controls.Add(Me.lblnmUsuario)
        Me.Controls.Add(Me.lblNmPessoa)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(103, 175)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmPessoaUsuario"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Vincula Pessoa x Usuário"
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdUsuario, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdPessoa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As PrilaLio.SUButtonBarButton
    Public WithEvents mskcdUsuario As PrilaLio.BravoVex
    Public WithEvents mskcdPessoa As PrilaLio.BravoVex
    Public WithEvents lblnmUsuario As PrilaLio.SULabel
    Public WithEvents lblNmPessoa As PrilaLio.SULabel
End Class
