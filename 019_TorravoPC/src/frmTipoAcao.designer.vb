<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTipoAcao
    Inherits PrilaLio.SUForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents mskdsTipoAcao As PrilaLio.BravoVex
    Public WithEvents mskdssucumbencia As PrilaLio.BravoVex
    Public WithEvents mskCdTipo As PrilaLio.BravoVex
    Public WithEvents mskCdArea As PrilaLio.BravoVex
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As PrilaLio.SUButtonBarButton
    Public WithEvents mskcdClasseSAJ As PrilaLio.BravoVex
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        ObjectIsInitializing = True : InitializeComponent() : ObjectIsInitializing = False
    End Sub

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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTipoAcao))
        Me.mskdsTipoAcao = New PrilaLio.BravoVex()
        Me.mskdssucumbencia = New PrilaLio.BravoVex()
        Me.mskCdTipo = New PrilaLio.BravoVex()
        Me.mskCdArea = New PrilaLio.BravoVex()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.sbbButtonBar_B01 = New PrilaLio.SUButtonBarButton()
        Me.sbbButtonBar_B02 = New PrilaLio.SUButtonBarButton()
        Me.sbbButtonBar_B03 = New PrilaLio.SUButtonBarButton()
        Me.mskcdClasseSAJ = New PrilaLio.BravoVex()
        CType(Me.mskdsTipoAcao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdssucumbencia, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCdTipo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCdArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sbbButtonBar.SuspendLayout()
        CType(Me.mskcdClasseSAJ, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mskdsTipoAcao
        '
        Me.mskdsTipoAcao.Caption = "Descrição:"
        Me.mskdsTipoAcao.ConsiderNullAsZero = False
        Me.mskdsTipoAcao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdsTipoAcao.Location = New System.Drawing.Point(36, 91)
        Me.mskdsTipoAcao.MaxLength = 50
        Me.mskdsTipoAcao.Name = "mskdsTipoAcao"
        Me.mskdsTipoAcao.Size = New System.Drawing.Size(461, 19)
        Me.mskdsTipoAcao.TabIndex = 2
        Me.mskdsTipoAcao.Text = ""
        '
        'mskdssucumbencia
        '
        Me.mskdssucumbencia.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskdssucumbencia.Caption = "% Sucumbência:"
        Me.mskdssucumbencia.ConsiderNullAsZero = False
        Me.mskdssucumbencia.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskdssucumbencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdssucumbencia.Location = New System.Drawing.Point(8, 115)
        Me.mskdssucumbencia.Mask = "##"
        Me.mskdssucumbencia.Name = "mskdssucumbencia"
        Me.mskdssucumbencia.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskdssucumbencia.Size = New System.Drawing.Size(113, 19)
        Me.mskdssucumbencia.TabIndex = 3
        Me.mskdssucumbencia.Text = ""
        '
        'mskCdTipo
        '
        Me.mskCdTipo.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskCdTipo.Caption = "Código:"
        Me.mskCdTipo.ConsiderNullAsZero = False
        Me.mskCdTipo.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskCdTipo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdTipo.HelpButton = True
        Me.mskCdTipo.Location = New System.Drawing.Point(52, 67)
        Me.mskCdTipo.Mask = "###"
        Me.mskCdTipo.Name = "mskCdTipo"
        Me.mskCdTipo.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskCdTipo.Size = New System.Drawing.Size(93, 19)
        Me.mskCdTipo.TabIndex = 1
        Me.mskCdTipo.Text = ""
        '
        'mskCdArea
        '
        Me.mskCdArea.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskCdArea.Caption = "Área:"
        Me.mskCdArea.ConsiderNullAsZero = False
        Me.mskCdArea.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskCdArea.DescriptionLength = 30
        Me.mskCdArea.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdArea.HelpButton = True
        Me.mskCdArea.Location = New System.Drawing.Point(60, 43)
        Me.mskCdArea.Mask = "###"
        Me.mskCdArea.Name = "mskCdArea"
        Me.mskCdArea.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskCdArea.Size = New System.Drawing.Size(423, 19)
        Me.mskCdArea.TabIndex = 0
        Me.mskCdArea.Text = ""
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
        Me.sbbButtonBar.Size = New System.Drawing.Size(527, 39)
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
        'mskcdClasseSAJ
        '
        Me.mskcdClasseSAJ.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskcdClasseSAJ.Caption = "Código TJ:"
        Me.mskcdClasseSAJ.ConsiderNullAsZero = False
        Me.mskcdClasseSAJ.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdClasseSAJ.DescriptionLength = 30
        Me.mskcdClasseSAJ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdClasseSAJ.HelpButton = True
        Me.mskcdClasseSAJ.Location = New System.Drawing.Point(36, 140)
        Me.mskcdClasseSAJ.Mask = "#######0"
        Me.mskcdClasseSAJ.Name = "mskcdClasseSAJ"
        Me.mskcdClasseSAJ.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskcdClasseSAJ.Size = New System.Drawing.Size(483, 19)
        Me.mskcdClasseSAJ.TabIndex = 4
        Me.mskcdClasseSAJ.Text = ""
        '
        'frmTipoAcao
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.ClientSize = New System.Drawing.Size(527, 164)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(122, 172)
        Me.MDIChild = True
        Me.MaxButton = False
        Me.Name = "frmTipoAcao"
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "Tipo de Ação"
        Me.Controls.Add(Me.mskdsTipoAcao)
        Me.Controls.Add(Me.mskdssucumbencia)
        Me.Controls.Add(Me.mskCdTipo)
        Me.Controls.Add(Me.mskCdArea)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.mskcdClasseSAJ)
        Me.Controls.SetChildIndex(Me.sbbButtonBar, 0)
        CType(Me.mskdsTipoAcao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdssucumbencia, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCdTipo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCdArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sbbButtonBar.ResumeLayout(False)
        CType(Me.mskcdClasseSAJ, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
