<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAnexoPetIntermediaria
    Inherits PrilaLio.SUForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        ObjectIsInitializing = True
        InitializeComponent()
        ObjectIsInitializing = False
    End Sub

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

    Public WithEvents cmd As PrilaLio.SUCommonDialog
    Public WithEvents trgAnexos As PrilaLio.SUGrid
    Public trgAnexos_L01 As PrilaLio.SUGridLayout
    Public trgAnexos_L01C01 As PrilaLio.SUGridColumn
    Public trgAnexos_L01C02 As PrilaLio.SUGridColumn
    Public trgAnexos_L01C03 As PrilaLio.SUGridColumn
    Public trgAnexos_L01C03V01 As PrilaLio.SUGridVListItem
    Public WithEvents cmdAnexar As PrilaLio.SUCommandButton
    Public WithEvents cbotpDocumento As PrilaLio.SUComboBox
    Public WithEvents msknmArquivo As PrilaLio.BravoVex
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B04 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B05 As PrilaLio.SUButtonBarButton
    Public WithEvents lbltpDocumento As PrilaLio.SULabel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim GridLayout1 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim SuGridColumn1 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn2 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn3 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridVListItem1 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAnexoPetIntermediaria))
        Dim SuButtonBarButton1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton2 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton3 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton4 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton5 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Me.cmd = New PrilaLio.SUCommonDialog()
        Me.trgAnexos = New PrilaLio.SUGrid()
        Me.cmdAnexar = New PrilaLio.SUCommandButton()
        Me.cbotpDocumento = New PrilaLio.SUComboBox()
        Me.msknmArquivo = New PrilaLio.BravoVex()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.lbltpDocumento = New PrilaLio.SULabel()
        CType(Me.trgAnexos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.msknmArquivo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmd
        '
        Me.cmd.ColorDialog = Nothing
        Me.cmd.FontDialog = Nothing
        Me.cmd.FontSize = 8.0!
        Me.cmd.Name = "cmd"
        Me.cmd.Name6 = "cmd"
        Me.cmd.OpenFileDialog = Nothing
        Me.cmd.ParentForm = Me
        Me.cmd.PrintDialog = Nothing
        Me.cmd.SaveFileDialog = Nothing
        '
        'trgAnexos
        '
        Me.trgAnexos.AutoRedraw = True
        Me.trgAnexos.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgAnexos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgAnexos.KeyPreview = True
        SuGridColumn1.Alignment = PrilaLio.SUGridAlignment.Center
        SuGridColumn1.Editable = True
        SuGridColumn1.Header = "Tipo Documento"
        SuGridColumn1.HeaderAlign = PrilaLio.SUGridAlignment.Center
        SuGridColumn1.Mask = "&&&&&"
        SuGridColumn1.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn1.VListStyle = PrilaLio.SUGridVListStyle.Text
        SuGridColumn1.Width = 20
        SuGridColumn1.ZeroIsValid = False
        SuGridColumn2.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn2.Editable = True
        SuGridColumn2.Header = "Arquivo"
        SuGridColumn2.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SuGridColumn2.Mask = "&&&&&"
        SuGridColumn2.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn2.VListStyle = PrilaLio.SUGridVListStyle.Text
        SuGridColumn2.Width = 55
        SuGridColumn2.ZeroIsValid = False
        SuGridColumn3.Editable = True
        SuGridColumn3.Mask = "&&&&&"
        SuGridColumn3.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridVListItem1.Data = "1"
        SuGridVListItem1.Picture = CType(resources.GetObject("SuGridVListItem1.Picture"), System.Drawing.Image)
        SuGridVListItem1.Text = ""
        SuGridColumn3.VList.Add(SuGridVListItem1)
        SuGridColumn3.VListDefault = 1
        SuGridColumn3.VListStyle = PrilaLio.SUGridVListStyle.Translate
        SuGridColumn3.VListTranslate = True
        SuGridColumn3.Width = 2
        SuGridColumn3.ZeroIsValid = False
        GridLayout1.Columns.Add(SuGridColumn1)
        GridLayout1.Columns.Add(SuGridColumn2)
        GridLayout1.Columns.Add(SuGridColumn3)
        Me.trgAnexos.Layouts.Add(GridLayout1)
        Me.trgAnexos.Location = New System.Drawing.Point(8, 96)
        Me.trgAnexos.Name = "trgAnexos"
        Me.trgAnexos.Size = New System.Drawing.Size(513, 70)
        Me.trgAnexos.TabIndex = 3
        Me.trgAnexos.UserLayout = False
        '
        'cmdAnexar
        '
        Me.cmdAnexar.BackColor = System.Drawing.SystemColors.Control
        Me.cmdAnexar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAnexar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdAnexar.Location = New System.Drawing.Point(432, 68)
        Me.cmdAnexar.Name = "cmdAnexar"
        Me.cmdAnexar.Size = New System.Drawing.Size(89, 21)
        Me.cmdAnexar.TabIndex = 2
        Me.cmdAnexar.Text = "Anexar"
        Me.cmdAnexar.UseVisualStyleBackColor = False
        '
        'cbotpDocumento
        '
        Me.cbotpDocumento.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbotpDocumento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbotpDocumento.Location = New System.Drawing.Point(104, 68)
        Me.cbotpDocumento.Locked6 = True
        Me.cbotpDocumento.Name = "cbotpDocumento"
        Me.cbotpDocumento.Size = New System.Drawing.Size(177, 21)
        Me.cbotpDocumento.TabIndex = 1
        '
        'msknmArquivo
        '
        Me.msknmArquivo.AutoRedraw = True
        Me.msknmArquivo.Caption = "Arquivo:"
        Me.msknmArquivo.ConsiderNullAsZero = False
        Me.msknmArquivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknmArquivo.HelpButton = True
        Me.msknmArquivo.KeyPreview = True
        Me.msknmArquivo.Location = New System.Drawing.Point(56, 44)
        Me.msknmArquivo.MaxLength = 32767
        Me.msknmArquivo.Name = "msknmArquivo"
        Me.msknmArquivo.Size = New System.Drawing.Size(349, 20)
        Me.msknmArquivo.TabIndex = 0
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.AutoRedraw = True
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton1.AccessKey = "G"
        SuButtonBarButton1.Default = True
        SuButtonBarButton1.Enabled = False
        SuButtonBarButton1.Text = "Grava"
        SuButtonBarButton2.AccessKey = "E"
        SuButtonBarButton2.CausesValidation = False
        SuButtonBarButton2.Default = True
        SuButtonBarButton2.Enabled = False
        SuButtonBarButton2.Text = "Exclui"
        SuButtonBarButton3.AccessKey = "L"
        SuButtonBarButton3.CausesValidation = False
        SuButtonBarButton3.Default = True
        SuButtonBarButton3.Text = "Limpa"
        SuButtonBarButton4.AccessKey = "C"
        SuButtonBarButton4.Default = True
        SuButtonBarButton4.Enabled = False
        SuButtonBarButton4.Text = "Consulta"
        SuButtonBarButton5.AccessKey = "I"
        SuButtonBarButton5.Default = True
        SuButtonBarButton5.Enabled = False
        SuButtonBarButton5.Text = "Imprime"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton3)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton4)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton5)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(529, 39)
        Me.sbbButtonBar.TabIndex = 4
        '
        'lbltpDocumento
        '
        Me.lbltpDocumento.BackColor = System.Drawing.SystemColors.Control
        Me.lbltpDocumento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbltpDocumento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbltpDocumento.Location = New System.Drawing.Point(8, 72)
        Me.lbltpDocumento.Name = "lbltpDocumento"
        Me.lbltpDocumento.Size = New System.Drawing.Size(89, 13)
        Me.lbltpDocumento.TabIndex = 5
        Me.lbltpDocumento.Text = "Tipo Documento:"
        Me.lbltpDocumento.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmAnexoPetIntermediaria
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(529, 172)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.trgAnexos)
        Me.Controls.Add(Me.cmdAnexar)
        Me.Controls.Add(Me.cbotpDocumento)
        Me.Controls.Add(Me.msknmArquivo)
        Me.Controls.Add(Me.lbltpDocumento)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(621, 538)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.MinButton = False
        Me.MinimizeBox = False
        Me.Name = "frmAnexoPetIntermediaria"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Anexos - Petição Intermediária"
        CType(Me.trgAnexos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.msknmArquivo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
