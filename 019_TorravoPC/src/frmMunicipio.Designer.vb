<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMunicipio
    Inherits PrilaLio.SUForm

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMunicipio))
        Me.mskcdMunicipio = New PrilaLio.BravoVex()
        Me.mskcdMunTJ = New PrilaLio.BravoVex()
        Me.mskdsMunicipio = New PrilaLio.BravoVex()
        Me.msksguf = New PrilaLio.BravoVex()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.sbbButtonBar_B01 = New PrilaLio.SUButtonBarButton()
        Me.sbbButtonBar_B02 = New PrilaLio.SUButtonBarButton()
        Me.sbbButtonBar_B03 = New PrilaLio.SUButtonBarButton()
        Me.lbldsUF = New PrilaLio.SULabel()
        CType(Me.mskcdMunicipio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdMunTJ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdsMunicipio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msksguf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sbbButtonBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'mskcdMunicipio
        '
        Me.mskcdMunicipio.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskcdMunicipio.Caption = "Código:"
        Me.mskcdMunicipio.ConsiderNullAsZero = False
        Me.mskcdMunicipio.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdMunicipio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMunicipio.HelpButton = True
        Me.mskcdMunicipio.Location = New System.Drawing.Point(36, 43)
        Me.mskcdMunicipio.Mask = "#######"
        Me.mskcdMunicipio.Name = "mskcdMunicipio"
        Me.mskcdMunicipio.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskcdMunicipio.Size = New System.Drawing.Size(125, 19)
        Me.mskcdMunicipio.TabIndex = 0
        Me.mskcdMunicipio.Text = ""
        '
        'mskcdMunTJ
        '
        Me.mskcdMunTJ.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskcdMunTJ.Caption = "Código TJ:"
        Me.mskcdMunTJ.ConsiderNullAsZero = False
        Me.mskcdMunTJ.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdMunTJ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdMunTJ.Location = New System.Drawing.Point(20, 115)
        Me.mskcdMunTJ.Mask = "#####"
        Me.mskcdMunTJ.Name = "mskcdMunTJ"
        Me.mskcdMunTJ.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskcdMunTJ.Size = New System.Drawing.Size(107, 19)
        Me.mskcdMunTJ.TabIndex = 3
        Me.mskcdMunTJ.Text = ""
        '
        'mskdsMunicipio
        '
        Me.mskdsMunicipio.Caption = "Município:"
        Me.mskdsMunicipio.ConsiderNullAsZero = False
        Me.mskdsMunicipio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdsMunicipio.Location = New System.Drawing.Point(20, 67)
        Me.mskdsMunicipio.MaxLength = 50
        Me.mskdsMunicipio.Name = "mskdsMunicipio"
        Me.mskdsMunicipio.Size = New System.Drawing.Size(437, 19)
        Me.mskdsMunicipio.TabIndex = 1
        Me.mskdsMunicipio.Text = ""
        '
        'msksguf
        '
        Me.msksguf.Caption = "UF:"
        Me.msksguf.ConsiderNullAsZero = False
        Me.msksguf.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msksguf.HelpButton = True
        Me.msksguf.Location = New System.Drawing.Point(52, 91)
        Me.msksguf.MaxLength = 2
        Me.msksguf.Name = "msksguf"
        Me.msksguf.Size = New System.Drawing.Size(77, 19)
        Me.msksguf.TabIndex = 2
        Me.msksguf.Text = ""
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
        Me.sbbButtonBar.Size = New System.Drawing.Size(504, 39)
        Me.sbbButtonBar.TabIndex = 4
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
        'lbldsUF
        '
        Me.lbldsUF.AutoSize = False
        Me.lbldsUF.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lbldsUF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsUF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsUF.Location = New System.Drawing.Point(135, 94)
        Me.lbldsUF.Name = "lbldsUF"
        Me.lbldsUF.Size = New System.Drawing.Size(361, 13)
        Me.lbldsUF.TabIndex = 5
        '
        'frmMunicipio
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.ClientSize = New System.Drawing.Size(504, 141)
        Me.ForeColor = System.Drawing.Color.Gray
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(52, 174)
        Me.MDIChild = True
        Me.MaxButton = False
        Me.Name = "frmMunicipio"
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "Município"
        Me.Controls.Add(Me.mskcdMunicipio)
        Me.Controls.Add(Me.mskcdMunTJ)
        Me.Controls.Add(Me.mskdsMunicipio)
        Me.Controls.Add(Me.msksguf)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.lbldsUF)
        Me.Controls.SetChildIndex(Me.sbbButtonBar, 0)
        CType(Me.mskcdMunicipio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdMunTJ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdsMunicipio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msksguf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sbbButtonBar.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents mskcdMunicipio As PrilaLio.BravoVex
    Public WithEvents mskcdMunTJ As PrilaLio.BravoVex
    Public WithEvents mskdsMunicipio As PrilaLio.BravoVex
    Public WithEvents msksguf As PrilaLio.BravoVex
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As PrilaLio.SUButtonBarButton
    Public WithEvents lbldsUF As PrilaLio.SULabel
End Class
