<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGProcessosPorTipoAcao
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
    Public optSelecao As VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)
    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado utilizando o Windows Form Designer. 
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim SuButtonBarButton1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGProcessosPorTipoAcao))
        Dim SuButtonBarButton2 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Me.lstTipoAcao = New PrilaLio.SUListBox
        Me.mskDtFim = New PrilaLio.BravoVex
        Me.mskDtInicio = New PrilaLio.BravoVex
        Me.chTodos = New PrilaLio.SUCheckBox
        Me.sbbButtonBar = New PrilaLio.SUButtonBar
        Me.mskCdArea = New PrilaLio.BravoVex
        Me.SSPanel1 = New PrilaLio.SUPictureBox
        Me.optSelecao_001 = New PrilaLio.SUOptionButton
        Me.optSelecao_000 = New PrilaLio.SUOptionButton
        Me.Label1 = New PrilaLio.SULabel
        Me.lblArea = New PrilaLio.SULabel
        Me.Label2 = New PrilaLio.SULabel
        CType(Me.mskDtFim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskDtInicio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskCdArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SSPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstTipoAcao
        '
        Me.lstTipoAcao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstTipoAcao.Location = New System.Drawing.Point(120, 151)
        Me.lstTipoAcao.Name = "lstTipoAcao"
        Me.lstTipoAcao.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lstTipoAcao.Size = New System.Drawing.Size(224, 95)
        Me.lstTipoAcao.Sorted = True
        Me.lstTipoAcao.TabIndex = 6
        '
        'mskDtFim
        '
        Me.mskDtFim.AutoRedraw = True
        Me.mskDtFim.Caption = "a:"
        Me.mskDtFim.ConsiderNullAsZero = False
        Me.mskDtFim.DataType = PrilaLio.BravoVexDataType.[Date]
        Me.mskDtFim.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDtFim.KeyPreview = True
        Me.mskDtFim.Location = New System.Drawing.Point(198, 51)
        Me.mskDtFim.Mask = "DD/MM/YYYY"
        Me.mskDtFim.Name = "mskDtFim"
        Me.mskDtFim.Scrollbars = PrilaLio.BravoVexScrollbars.Vertical
        Me.mskDtFim.Size = New System.Drawing.Size(93, 21)
        Me.mskDtFim.TabIndex = 1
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
        Me.mskDtInicio.Scrollbars = PrilaLio.BravoVexScrollbars.Vertical
        Me.mskDtInicio.Size = New System.Drawing.Size(125, 21)
        Me.mskDtInicio.TabIndex = 0
        '
        'chTodos
        '
        Me.chTodos.BackColor = System.Drawing.SystemColors.Control
        Me.chTodos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chTodos.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chTodos.Location = New System.Drawing.Point(120, 126)
        Me.chTodos.Name = "chTodos"
        Me.chTodos.Size = New System.Drawing.Size(221, 21)
        Me.chTodos.TabIndex = 5
        Me.chTodos.Text = "&Seleciona Todo os Tipos de Ação"
        Me.chTodos.UseVisualStyleBackColor = False
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.AutoRedraw = True
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton1.AccessKey = "G"
        SuButtonBarButton1.Picture = CType(resources.GetObject("SuButtonBarButton1.Picture"), System.Drawing.Image)
        SuButtonBarButton1.Text = "Gráfico"
        SuButtonBarButton2.AccessKey = "L"
        SuButtonBarButton2.CausesValidation = False
        SuButtonBarButton2.Default = True
        SuButtonBarButton2.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton2)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(497, 39)
        Me.sbbButtonBar.TabIndex = 7
        '
        'mskCdArea
        '
        Me.mskCdArea.Alignment = PrilaLio.BravoVexAlignment.Right
        Me.mskCdArea.AutoRedraw = True
        Me.mskCdArea.Caption = "Área:"
        Me.mskCdArea.ConsiderNullAsZero = False
        Me.mskCdArea.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskCdArea.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskCdArea.HelpButton = True
        Me.mskCdArea.KeyPreview = True
        Me.mskCdArea.Location = New System.Drawing.Point(84, 78)
        Me.mskCdArea.Mask = "###"
        Me.mskCdArea.Name = "mskCdArea"
        Me.mskCdArea.Scrollbars = PrilaLio.BravoVexScrollbars.Vertical
        Me.mskCdArea.Size = New System.Drawing.Size(85, 20)
        Me.mskCdArea.TabIndex = 2
        '
        'SSPanel1
        '
        Me.SSPanel1.BackColor = System.Drawing.SystemColors.Control
        Me.SSPanel1.BorderStyle = VBLibrary.VB6BorderStyleConstants.None
        Me.SSPanel1.Controls.Add(Me.optSelecao_001)
        Me.SSPanel1.Controls.Add(Me.optSelecao_000)
        Me.SSPanel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSPanel1.ForeColor = System.Drawing.SystemColors.Control
        Me.SSPanel1.Location = New System.Drawing.Point(120, 101)
        Me.SSPanel1.Name = "SSPanel1"
        Me.SSPanel1.Size = New System.Drawing.Size(377, 25)
        Me.SSPanel1.TabIndex = 8
        '
        'optSelecao_001
        '
        Me.optSelecao_001.BackColor = System.Drawing.SystemColors.Control
        Me.optSelecao_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSelecao_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSelecao_001.Location = New System.Drawing.Point(176, 3)
        Me.optSelecao_001.Name = "optSelecao_001"
        Me.optSelecao_001.Size = New System.Drawing.Size(203, 18)
        Me.optSelecao_001.TabIndex = 4
        Me.optSelecao_001.TabStop = True
        Me.optSelecao_001.Text = "Pelo Valor da Causa dos Processos"
        Me.optSelecao_001.UseVisualStyleBackColor = False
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
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(0, 104)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(121, 17)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Forma de Composição:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblArea
        '
        Me.lblArea.BackColor = System.Drawing.Color.White
        Me.lblArea.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArea.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblArea.Location = New System.Drawing.Point(176, 78)
        Me.lblArea.Name = "lblArea"
        Me.lblArea.Size = New System.Drawing.Size(313, 13)
        Me.lblArea.TabIndex = 10
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.BackStyle = VBLibrary.VB6BackStyleConstants.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(42, 151)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(79, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Tipos de Ação:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmGProcessosPorTipoAcao
        '
        Me.AutoRedraw = True
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(497, 257)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.lstTipoAcao)
        Me.Controls.Add(Me.mskDtFim)
        Me.Controls.Add(Me.mskDtInicio)
        Me.Controls.Add(Me.chTodos)
        Me.Controls.Add(Me.mskCdArea)
        Me.Controls.Add(Me.SSPanel1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblArea)
        Me.Controls.Add(Me.Label2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(25, 31)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmGProcessosPorTipoAcao"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Processos por Tipo de Ação"
        CType(Me.mskDtFim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskDtInicio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskCdArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SSPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents lstTipoAcao As PrilaLio.SUListBox
    Public WithEvents mskDtFim As PrilaLio.BravoVex
    Public WithEvents mskDtInicio As PrilaLio.BravoVex
    Public WithEvents chTodos As PrilaLio.SUCheckBox
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As PrilaLio.SUButtonBarButton
    Public WithEvents mskCdArea As PrilaLio.BravoVex
    Public WithEvents SSPanel1 As PrilaLio.SUPictureBox
    Public WithEvents optSelecao_001 As PrilaLio.SUOptionButton
    Public WithEvents optSelecao_000 As PrilaLio.SUOptionButton
    Public WithEvents Label1 As PrilaLio.SULabel
    Public WithEvents lblArea As PrilaLio.SULabel
    Public WithEvents Label2 As PrilaLio.SULabel
End Class
