<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGeracaoProcessosEmLoteResultado
    Inherits PrilaLio.SUForm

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

    'Exigido pelo "Windows Form Designer"
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo "Windows Form Designer"
    'Pode ser modificado usando o "Windows Form Designer".  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SUGridLayout1 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim SUGridColumn1 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGeracaoProcessosEmLoteResultado))
        Me.fraCDAsImportadas = New System.Windows.Forms.GroupBox()
        Me.tgrCDAsImportadas = New PrilaLio.SUGrid()
        Me.fraOcorrencias = New System.Windows.Forms.GroupBox()
        Me.lblOcorrenciaFalha = New System.Windows.Forms.Label()
        Me.lblOcorrenciaSucesso = New System.Windows.Forms.Label()
        Me.fraCDAsImportadas.SuspendLayout
        CType(Me.tgrCDAsImportadas,System.ComponentModel.ISupportInitialize).BeginInit
        Me.fraOcorrencias.SuspendLayout
        Me.SuspendLayout
        '
        'fraCDAsImportadas
        '
        Me.fraCDAsImportadas.Controls.Add(Me.tgrCDAsImportadas)
        Me.fraCDAsImportadas.Location = New System.Drawing.Point(12, 12)
        Me.fraCDAsImportadas.Name = "fraCDAsImportadas"
        Me.fraCDAsImportadas.Size = New System.Drawing.Size(331, 246)
        Me.fraCDAsImportadas.TabIndex = 75
        Me.fraCDAsImportadas.TabStop = false
        Me.fraCDAsImportadas.Text = "Certidões de Dívida Ativa"
        '
        'tgrCDAsImportadas
        '
        Me.tgrCDAsImportadas.AutoRedraw = true
        Me.tgrCDAsImportadas.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.tgrCDAsImportadas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0,Byte))
        Me.tgrCDAsImportadas.KeyPreview = true
        SUGridColumn1.Alignment = PrilaLio.SUGridAlignment.Left
        SUGridColumn1.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SUGridColumn1.Length = 0
        SUGridColumn1.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SUGridColumn1.VListStyle = 0
        SUGridColumn1.ZeroIsValid = false
        SUGridLayout1.Columns.Add(SUGridColumn1)
        Me.tgrCDAsImportadas.Layouts.Add(SUGridLayout1)
        Me.tgrCDAsImportadas.LineInsertType = PrilaLio.SUGridLineInsertType.TabOnly
        Me.tgrCDAsImportadas.Location = New System.Drawing.Point(0, 14)
        Me.tgrCDAsImportadas.Name = "tgrCDAsImportadas"
        Me.tgrCDAsImportadas.Size = New System.Drawing.Size(330, 232)
        Me.tgrCDAsImportadas.TabIndex = 16
        '
        'fraOcorrencias
        '
        Me.fraOcorrencias.Controls.Add(Me.lblOcorrenciaFalha)
        Me.fraOcorrencias.Controls.Add(Me.lblOcorrenciaSucesso)
        Me.fraOcorrencias.Location = New System.Drawing.Point(12, 264)
        Me.fraOcorrencias.Name = "fraOcorrencias"
        Me.fraOcorrencias.Size = New System.Drawing.Size(331, 58)
        Me.fraOcorrencias.TabIndex = 76
        Me.fraOcorrencias.TabStop = false
        Me.fraOcorrencias.Text = "Ocorrências"
        '
        'lblOcorrenciaFalha
        '
        Me.lblOcorrenciaFalha.AutoSize = true
        Me.lblOcorrenciaFalha.Location = New System.Drawing.Point(6, 37)
        Me.lblOcorrenciaFalha.Name = "lblOcorrenciaFalha"
        Me.lblOcorrenciaFalha.Size = New System.Drawing.Size(288, 13)
        Me.lblOcorrenciaFalha.TabIndex = 1
        Me.lblOcorrenciaFalha.Text = "Processos com falha: (descrição alterada no método Limpa)"
        '
        'lblOcorrenciaSucesso
        '
        Me.lblOcorrenciaSucesso.AutoSize = true
        Me.lblOcorrenciaSucesso.Location = New System.Drawing.Point(6, 18)
        Me.lblOcorrenciaSucesso.Name = "lblOcorrenciaSucesso"
        Me.lblOcorrenciaSucesso.Size = New System.Drawing.Size(345, 13)
        Me.lblOcorrenciaSucesso.TabIndex = 0
        Me.lblOcorrenciaSucesso.Text = "Processos gerados com sucesso: (descrição alterada no método Limpa)"
        '
        'frmGeracaoProcessosEmLoteResultado
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.ClientSize = New System.Drawing.Size(355, 330)
        Me.Controls.Add(Me.fraCDAsImportadas)
        Me.Controls.Add(Me.fraOcorrencias)
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.MaxButton = false
        Me.MinButton = false
        Me.MinimizeBox = false
        Me.Name = "frmGeracaoProcessosEmLoteResultado"
        Me.Text = "Geração de Processos em Lote"
        Me.fraCDAsImportadas.ResumeLayout(false)
        CType(Me.tgrCDAsImportadas,System.ComponentModel.ISupportInitialize).EndInit
        Me.fraOcorrencias.ResumeLayout(false)
        Me.fraOcorrencias.PerformLayout
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents fraCDAsImportadas As System.Windows.Forms.GroupBox
    Public WithEvents tgrCDAsImportadas As PrilaLio.SUGrid
    Friend WithEvents fraOcorrencias As System.Windows.Forms.GroupBox
    Friend WithEvents lblOcorrenciaFalha As System.Windows.Forms.Label
    Friend WithEvents lblOcorrenciaSucesso As System.Windows.Forms.Label
End Class
