<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportacaoPeticaoResultado
    Inherits PrilaLio.SUForm

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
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
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SUGridLayout1 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim SUGridColumn1 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImportacaoPeticaoResultado))
        Me.fraProcessosImportados = New System.Windows.Forms.GroupBox()
        Me.tgrProcessosImportadas = New PrilaLio.SUGrid()
        Me.fraOcorrencias = New System.Windows.Forms.GroupBox()
        Me.lblOcorrenciaFalha = New System.Windows.Forms.Label()
        Me.lblOcorrenciaSucesso = New System.Windows.Forms.Label()
        Me.fraProcessosImportados.SuspendLayout()
        CType(Me.tgrProcessosImportadas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraOcorrencias.SuspendLayout()
        Me.SuspendLayout()
        '
        'fraProcessosImportados
        '
        Me.fraProcessosImportados.Controls.Add(Me.tgrProcessosImportadas)
        Me.fraProcessosImportados.Location = New System.Drawing.Point(10, 8)
        Me.fraProcessosImportados.Name = "fraProcessosImportados"
        Me.fraProcessosImportados.Size = New System.Drawing.Size(515, 246)
        Me.fraProcessosImportados.TabIndex = 73
        Me.fraProcessosImportados.TabStop = False
        Me.fraProcessosImportados.Text = "Processos"
        '
        'tgrProcessosImportadas
        '
        Me.tgrProcessosImportadas.AutoRedraw = True
        Me.tgrProcessosImportadas.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.tgrProcessosImportadas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tgrProcessosImportadas.KeyPreview = True
        SUGridColumn1.Alignment = PrilaLio.SUGridAlignment.Left
        SUGridColumn1.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SUGridColumn1.Length = 0
        SUGridColumn1.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SUGridColumn1.VListStyle = 0
        SUGridColumn1.ZeroIsValid = False
        SUGridLayout1.Columns.Add(SUGridColumn1)
        Me.tgrProcessosImportadas.Layouts.Add(SUGridLayout1)
        Me.tgrProcessosImportadas.LineInsertType = PrilaLio.SUGridLineInsertType.TabOnly
        Me.tgrProcessosImportadas.Location = New System.Drawing.Point(0, 14)
        Me.tgrProcessosImportadas.Name = "tgrProcessosImportadas"
        Me.tgrProcessosImportadas.Size = New System.Drawing.Size(515, 232)
        Me.tgrProcessosImportadas.TabIndex = 16
        '
        'fraOcorrencias
        '
        Me.fraOcorrencias.Controls.Add(Me.lblOcorrenciaFalha)
        Me.fraOcorrencias.Controls.Add(Me.lblOcorrenciaSucesso)
        Me.fraOcorrencias.Location = New System.Drawing.Point(10, 260)
        Me.fraOcorrencias.Name = "fraOcorrencias"
        Me.fraOcorrencias.Size = New System.Drawing.Size(515, 58)
        Me.fraOcorrencias.TabIndex = 74
        Me.fraOcorrencias.TabStop = False
        Me.fraOcorrencias.Text = "Ocorrências"
        '
        'lblOcorrenciaFalha
        '
        Me.lblOcorrenciaFalha.AutoSize = True
        Me.lblOcorrenciaFalha.Location = New System.Drawing.Point(6, 37)
        Me.lblOcorrenciaFalha.Name = "lblOcorrenciaFalha"
        Me.lblOcorrenciaFalha.Size = New System.Drawing.Size(288, 13)
        Me.lblOcorrenciaFalha.TabIndex = 1
        Me.lblOcorrenciaFalha.Text = "Processos com falha: (descrição alterada no método Limpa)"
        '
        'lblOcorrenciaSucesso
        '
        Me.lblOcorrenciaSucesso.AutoSize = True
        Me.lblOcorrenciaSucesso.Location = New System.Drawing.Point(6, 18)
        Me.lblOcorrenciaSucesso.Name = "lblOcorrenciaSucesso"
        Me.lblOcorrenciaSucesso.Size = New System.Drawing.Size(358, 13)
        Me.lblOcorrenciaSucesso.TabIndex = 0
        Me.lblOcorrenciaSucesso.Text = "Processos importados com sucesso: (descrição alterada no método Limpa)"
        '
        'frmImportacaoPeticaoResultado
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.fbsFixedDialog
        Me.ClientSize = New System.Drawing.Size(534, 324)
        Me.Controls.Add(Me.fraOcorrencias)
        Me.Controls.Add(Me.fraProcessosImportados)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "frmImportacaoPeticaoResultado"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Processos - Importação"
        Me.fraProcessosImportados.ResumeLayout(False)
        CType(Me.tgrProcessosImportadas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraOcorrencias.ResumeLayout(False)
        Me.fraOcorrencias.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#Region "Controles"
    Friend WithEvents fraProcessosImportados As System.Windows.Forms.GroupBox
    Public WithEvents tgrProcessosImportadas As PrilaLio.SUGrid
    Friend WithEvents fraOcorrencias As System.Windows.Forms.GroupBox
    Friend WithEvents lblOcorrenciaFalha As System.Windows.Forms.Label
    Friend WithEvents lblOcorrenciaSucesso As System.Windows.Forms.Label
#End Region
End Class
