<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGProcessosPorArea
    Inherits PrilaLio.SUForm
#Region "Windows Form Designer generated code "
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SuButtonBarButton3 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGProcessosPorArea))
        Dim SuButtonBarButton4 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Me.mskdtFim = New PrilaLio.BravoVex
        Me.mskDtInicio = New PrilaLio.BravoVex
        Me.SSPanel1 = New PrilaLio.SUPictureBox
        Me.optSelecao_000 = New PrilaLio.SUOptionButton
        Me.optSelecao_001 = New PrilaLio.SUOptionButton
        Me.lstArea = New PrilaLio.SUListBox
        Me.chTodos = New PrilaLio.SUCheckBox
        Me.sbbButtonBar = New PrilaLio.SUButtonBar
        Me.Label1 = New PrilaLio.SULabel
        Me.Label2 = New PrilaLio.SULabel
        CType(Me.mskdtFim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDtInicio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SSPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSPanel1.SuspendLayout()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mskdtFim
        '
        Me.mskdtFim.AutoRedraw = True
        Me.mskdtFim.Caption = "a:"
        Me.mskdtFim.ConsiderNullAsZero = False
        Me.mskdtFim.DataType = PrilaLio.BravoVexDataType.[Date]
        Me.mskdtFim.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtFim.KeyPreview = True
        Me.mskdtFim.Location = New System.Drawing.Point(198, 51)
        Me.mskdtFim.Mask = "DD/MM/YYYY"
        Me.mskdtFim.Name = "mskdtFim"
        Me.mskdtFim.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskdtFim.Size = New System.Drawing.Size(92, 20)
        Me.mskdtFim.TabIndex = 1
        '
        'mskDtInicio
        '
        Me.mskDtInicio.AutoRedraw = True
        Me.mskDtInicio.Caption = "Período:"
        Me.mskDtInicio.ConsiderNullAsZero = False
        Me.mskDtInicio.DataType = PrilaLio.BravoVexDataType.[Date]
        Me.mskDtInicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDtInicio.KeyPreview = True
        Me.mskDtInicio.Location = New System.Drawing.Point(68, 51)
        Me.mskDtInicio.Mask = "DD/MM/YYYY"
        Me.mskDtInicio.Name = "mskDtInicio"
        Me.mskDtInicio.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskDtInicio.Size = New System.Drawing.Size(124, 20)
        Me.mskDtInicio.TabIndex = 0
        '
        'SSPanel1
        '
        Me.SSPanel1.BackColor = System.Drawing.SystemColors.Control
        Me.SSPanel1.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSNone
        Me.SSPanel1.Controls.Add(Me.optSelecao_000)
        Me.SSPanel1.Controls.Add(Me.optSelecao_001)
        Me.SSPanel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSPanel1.ForeColor = System.Drawing.SystemColors.Control
        Me.SSPanel1.Location = New System.Drawing.Point(120, 75)
        Me.SSPanel1.Name = "SSPanel1"
        Me.SSPanel1.Size = New System.Drawing.Size(361, 25)
        Me.SSPanel1.TabIndex = 2
        '
        'optSelecao_000
        '
        Me.optSelecao_000.BackColor = System.Drawing.SystemColors.Control
        Me.optSelecao_000.Checked = True
        Me.optSelecao_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSelecao_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSelecao_000.Location = New System.Drawing.Point(0, 3)
        Me.optSelecao_000.Name = "optSelecao_000"
        Me.optSelecao_000.Size = New System.Drawing.Size(171, 18)
        Me.optSelecao_000.TabIndex = 3
        Me.optSelecao_000.TabStop = True
        Me.optSelecao_000.Text = "Em Quantidade de Processos"
        Me.optSelecao_000.UseVisualStyleBackColor = False
        '
        'optSelecao_001
        '
        Me.optSelecao_001.BackColor = System.Drawing.SystemColors.Control
        Me.optSelecao_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSelecao_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSelecao_001.Location = New System.Drawing.Point(174, 3)
        Me.optSelecao_001.Name = "optSelecao_001"
        Me.optSelecao_001.Size = New System.Drawing.Size(203, 18)
        Me.optSelecao_001.TabIndex = 4
        Me.optSelecao_001.TabStop = True
        Me.optSelecao_001.Text = "Pelo Valor da Causa dos Processos"
        Me.optSelecao_001.UseVisualStyleBackColor = False
        '
        'lstArea
        '
        Me.lstArea.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstArea.Location = New System.Drawing.Point(120, 128)
        Me.lstArea.Name = "lstArea"
        Me.lstArea.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstArea.Size = New System.Drawing.Size(224, 95)
        Me.lstArea.Sorted = True
        Me.lstArea.TabIndex = 6
        '
        'chTodos
        '
        Me.chTodos.BackColor = System.Drawing.SystemColors.Control
        Me.chTodos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chTodos.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chTodos.Location = New System.Drawing.Point(120, 99)
        Me.chTodos.Name = "chTodos"
        Me.chTodos.Size = New System.Drawing.Size(224, 21)
        Me.chTodos.TabIndex = 5
        Me.chTodos.Text = "Seleciona Todas as Áreas"
        Me.chTodos.UseVisualStyleBackColor = False
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.AutoRedraw = True
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton3.AccessKey = "G"
        SuButtonBarButton3.Picture = CType(resources.GetObject("SuButtonBarButton3.Picture"), System.Drawing.Image)
        SuButtonBarButton3.Text = "Gráfico"
        SuButtonBarButton4.AccessKey = "L"
        SuButtonBarButton4.CausesValidation = False
        SuButtonBarButton4.[Default] = True
        SuButtonBarButton4.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton3)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton4)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(497, 39)
        Me.sbbButtonBar.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(0, 78)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 17)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Forma de Composição:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(83, 128)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(37, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Áreas:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmGProcessosPorArea
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(497, 230)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.mskdtFim)
        Me.Controls.Add(Me.mskDtInicio)
        Me.Controls.Add(Me.SSPanel1)
        Me.Controls.Add(Me.lstArea)
        Me.Controls.Add(Me.chTodos)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(36, 221)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmGProcessosPorArea"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Processos por Área"
        CType(Me.mskdtFim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDtInicio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SSPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSPanel1.ResumeLayout(False)
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents mskdtFim As PrilaLio.BravoVex
    Public WithEvents mskDtInicio As PrilaLio.BravoVex
    Public WithEvents SSPanel1 As PrilaLio.SUPictureBox
    Public WithEvents optSelecao_000 As PrilaLio.SUOptionButton
    Public WithEvents optSelecao_001 As PrilaLio.SUOptionButton
    Public optSelecao As VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)
    Public WithEvents lstArea As PrilaLio.SUListBox
    Public WithEvents chTodos As PrilaLio.SUCheckBox
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As PrilaLio.SUButtonBarButton
    Public WithEvents Label1 As PrilaLio.SULabel
    Public WithEvents Label2 As PrilaLio.SULabel
#End Region
End Class
