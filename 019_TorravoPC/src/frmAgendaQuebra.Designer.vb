<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAgendaQuebra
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

    Public optQuebraPagina As VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)
    Public optClassificacao As VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)
    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAgendaQuebra))
        Me.Frame2 = New PrilaLio.SUFrame()
        Me.optQuebraPagina_001 = New PrilaLio.SUOptionButton()
        Me.optQuebraPagina_000 = New PrilaLio.SUOptionButton()
        Me.Frame1 = New PrilaLio.SUFrame()
        Me.optClassificacao_000 = New PrilaLio.SUOptionButton()
        Me.optClassificacao_001 = New PrilaLio.SUOptionButton()
        Me.cmdCancela = New PrilaLio.SUCommandButton()
        Me.cmdOK = New PrilaLio.SUCommandButton()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(10, 90)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(241, 49)
        Me.Frame2.TabIndex = 5
        Me.Frame2.Text = "Quebra de página"
        '
        'optQuebraPagina_001
        '
        Me.optQuebraPagina_001.BackColor = System.Drawing.SystemColors.Control
        Me.optQuebraPagina_001.Caption = "Não"
        Me.optQuebraPagina_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optQuebraPagina_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optQuebraPagina_001.Location = New System.Drawing.Point(78, 18)
        Me.optQuebraPagina_001.Name = "optQuebraPagina_001"
        Me.optQuebraPagina_001.Size = New System.Drawing.Size(53, 18)
        Me.optQuebraPagina_001.TabIndex = 7
        Me.optQuebraPagina_001.TabStop = True
        Me.optQuebraPagina_001.Value = True
        '
        'optQuebraPagina_000
        '
        Me.optQuebraPagina_000.BackColor = System.Drawing.SystemColors.Control
        Me.optQuebraPagina_000.Caption = "Sim"
        Me.optQuebraPagina_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optQuebraPagina_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optQuebraPagina_000.Location = New System.Drawing.Point(24, 17)
        Me.optQuebraPagina_000.Name = "optQuebraPagina_000"
        Me.optQuebraPagina_000.Size = New System.Drawing.Size(53, 18)
        Me.optQuebraPagina_000.TabIndex = 6
        Me.optQuebraPagina_000.TabStop = True
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(10, 12)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(241, 67)
        Me.Frame1.TabIndex = 2
        Me.Frame1.Text = "Classificação"
        '
        'optClassificacao_000
        '
        Me.optClassificacao_000.BackColor = System.Drawing.SystemColors.Control
        Me.optClassificacao_000.Caption = "Por data"
        Me.optClassificacao_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optClassificacao_000.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optClassificacao_000.Location = New System.Drawing.Point(24, 18)
        Me.optClassificacao_000.Name = "optClassificacao_000"
        Me.optClassificacao_000.Size = New System.Drawing.Size(77, 18)
        Me.optClassificacao_000.TabIndex = 4
        Me.optClassificacao_000.TabStop = True
        Me.optClassificacao_000.Value = True
        '
        'optClassificacao_001
        '
        Me.optClassificacao_001.BackColor = System.Drawing.SystemColors.Control
        Me.optClassificacao_001.Caption = "Por responsável"
        Me.optClassificacao_001.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optClassificacao_001.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optClassificacao_001.Location = New System.Drawing.Point(24, 42)
        Me.optClassificacao_001.Name = "optClassificacao_001"
        Me.optClassificacao_001.Size = New System.Drawing.Size(113, 18)
        Me.optClassificacao_001.TabIndex = 3
        Me.optClassificacao_001.TabStop = True
        '
        'cmdCancela
        '
        Me.cmdCancela.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancela.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancela.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancela.Location = New System.Drawing.Point(168, 156)
        Me.cmdCancela.Name = "cmdCancela"
        Me.cmdCancela.Size = New System.Drawing.Size(81, 21)
        Me.cmdCancela.TabIndex = 1
        Me.cmdCancela.Text = "&Cancela"
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(10, 156)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(81, 21)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "&OK"
        '
        'frmAgendaQuebra
        '
        Me.ClientSize = New System.Drawing.Size(261, 189)
        Me.Location = New System.Drawing.Point(156, 151)
        Me.MaxButton = False
        Me.MinButton = False
        Me.Name = "frmAgendaQuebra"
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "Parâmetros para impressão"
        Me.Controls.Add(Me.Frame2)
        Me.Frame2.Controls.Add(Me.optQuebraPagina_001)
        Me.Frame2.Controls.Add(Me.optQuebraPagina_000)
        Me.Controls.Add(Me.Frame1)
        Me.Frame1.Controls.Add(Me.optClassificacao_000)
        Me.Frame1.Controls.Add(Me.optClassificacao_001)
        Me.Controls.Add(Me.cmdCancela)
        Me.Controls.Add(Me.cmdOK)
        Me.Frame2.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents Frame2 As PrilaLio.SUFrame
    Public WithEvents optQuebraPagina_001 As PrilaLio.SUOptionButton
    Public WithEvents optQuebraPagina_000 As PrilaLio.SUOptionButton
    Public WithEvents Frame1 As PrilaLio.SUFrame
    Public WithEvents optClassificacao_000 As PrilaLio.SUOptionButton
    Public WithEvents optClassificacao_001 As PrilaLio.SUOptionButton
    Public WithEvents cmdCancela As PrilaLio.SUCommandButton
    Public WithEvents cmdOK As PrilaLio.SUCommandButton
End Class
