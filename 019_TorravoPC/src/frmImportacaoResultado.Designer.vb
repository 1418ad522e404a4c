<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportacaoResultado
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
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SUGridLayout1 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim SUGridColumn1 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImportacaoResultado))
        Me.fraCDAsImportadas = New System.Windows.Forms.GroupBox()
        Me.tgrCDAsImportadas = New PrilaLio.SUGrid()
        Me.fraOcorrencias = New System.Windows.Forms.GroupBox()
        Me.lblOcorrenciaFalha = New System.Windows.Forms.Label()
        Me.lblOcorrenciaSucesso = New System.Windows.Forms.Label()
        Me.fraCDAsImportadas.SuspendLayout()
        CType(Me.tgrCDAsImportadas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraOcorrencias.SuspendLayout()
        Me.SuspendLayout()
        '
        'fraCDAsImportadas
        '
        Me.fraCDAsImportadas.Controls.Add(Me.tgrCDAsImportadas)
        Me.fraCDAsImportadas.Location = New System.Drawing.Point(10, 8)
        Me.fraCDAsImportadas.Name = "fraCDAsImportadas"
        Me.fraCDAsImportadas.Size = New System.Drawing.Size(627, 246)
        Me.fraCDAsImportadas.TabIndex = 73
        Me.fraCDAsImportadas.TabStop = False
        Me.fraCDAsImportadas.Text = "Certidões de Dívida Ativa"
        '
        'tgrCDAsImportadas
        '
        Me.tgrCDAsImportadas.AutoRedraw = True
        Me.tgrCDAsImportadas.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.tgrCDAsImportadas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tgrCDAsImportadas.KeyPreview = True
        SUGridColumn1.Alignment = PrilaLio.SUGridAlignment.Left
        SUGridColumn1.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SUGridColumn1.Length = 0
        SUGridColumn1.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SUGridColumn1.VListStyle = 0
        SUGridColumn1.ZeroIsValid = False
        SUGridLayout1.Columns.Add(SUGridColumn1)
        Me.tgrCDAsImportadas.Layouts.Add(SUGridLayout1)
        Me.tgrCDAsImportadas.LineInsertType = PrilaLio.SUGridLineInsertType.[Default]
        Me.tgrCDAsImportadas.Location = New System.Drawing.Point(0, 14)
        Me.tgrCDAsImportadas.Name = "tgrCDAsImportadas"
        Me.tgrCDAsImportadas.Size = New System.Drawing.Size(621, 232)
        Me.tgrCDAsImportadas.TabIndex = 16
        '
        'fraOcorrencias
        '
        Me.fraOcorrencias.Controls.Add(Me.lblOcorrenciaFalha)
        Me.fraOcorrencias.Controls.Add(Me.lblOcorrenciaSucesso)
        Me.fraOcorrencias.Location = New System.Drawing.Point(10, 260)
        Me.fraOcorrencias.Name = "fraOcorrencias"
        Me.fraOcorrencias.Size = New System.Drawing.Size(627, 58)
        Me.fraOcorrencias.TabIndex = 74
        Me.fraOcorrencias.TabStop = False
        Me.fraOcorrencias.Text = "Ocorrências"
        '
        'lblOcorrenciaFalha
        '
        Me.lblOcorrenciaFalha.AutoSize = True
        Me.lblOcorrenciaFalha.Location = New System.Drawing.Point(6, 37)
        Me.lblOcorrenciaFalha.Name = "lblOcorrenciaFalha"
        Me.lblOcorrenciaFalha.Size = New System.Drawing.Size(423, 13)
        Me.lblOcorrenciaFalha.TabIndex = 1
        Me.lblOcorrenciaFalha.Text = "Certidões de Dívida Ativa processadas com falha: (descrição alterada no método Li" & _
    "mpa)"
        '
        'lblOcorrenciaSucesso
        '
        Me.lblOcorrenciaSucesso.AutoSize = True
        Me.lblOcorrenciaSucesso.Location = New System.Drawing.Point(6, 18)
        Me.lblOcorrenciaSucesso.Name = "lblOcorrenciaSucesso"
        Me.lblOcorrenciaSucesso.Size = New System.Drawing.Size(439, 13)
        Me.lblOcorrenciaSucesso.TabIndex = 0
        Me.lblOcorrenciaSucesso.Text = "Certidões de Dívida Ativa processadas com sucesso: (descrição alterada no método " & _
    "Limpa)"
        '
        'frmImportacaoResultado
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedDialog
        Me.ClientSize = New System.Drawing.Size(642, 324)
        Me.Controls.Add(Me.fraOcorrencias)
        Me.Controls.Add(Me.fraCDAsImportadas)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "frmImportacaoResultado"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Certidão de Dívida Ativa - Importação"
        Me.fraCDAsImportadas.ResumeLayout(False)
        CType(Me.tgrCDAsImportadas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraOcorrencias.ResumeLayout(False)
        Me.fraOcorrencias.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents fraCDAsImportadas As System.Windows.Forms.GroupBox
    Public WithEvents tgrCDAsImportadas As PrilaLio.SUGrid
    Friend WithEvents fraOcorrencias As System.Windows.Forms.GroupBox
    Friend WithEvents lblOcorrenciaFalha As System.Windows.Forms.Label
    Friend WithEvents lblOcorrenciaSucesso As System.Windows.Forms.Label
End Class
