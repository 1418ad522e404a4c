<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGSucumbPrevXRealizada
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

    'OBSERVAÇÃO: o procedimento a seguir é necessário para o Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SuButtonBarButton1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGSucumbPrevXRealizada))
        Dim SuButtonBarButton2 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Me.mskdtFim = New PrilaLio.BravoVex()
        Me.mskcdAssunto = New PrilaLio.BravoVex()
        Me.mskcdTipoAcao = New PrilaLio.BravoVex()
        Me.mskcdArea = New PrilaLio.BravoVex()
        Me.mskdtInicio = New PrilaLio.BravoVex()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        CType(Me.mskdtFim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdAssunto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdTipoAcao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskcdArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskdtInicio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mskdtFim
        '
        Me.mskdtFim.AutoRedraw = True
        Me.mskdtFim.Caption = "a:"
        Me.mskdtFim.ConsiderNullAsZero = False
        Me.mskdtFim.DataType = PrilaLio.BravoVexDataType.Date
        Me.mskdtFim.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtFim.KeyPreview = True
        Me.mskdtFim.Location = New System.Drawing.Point(159, 51)
        Me.mskdtFim.Mask = "DD/MM/YYYY"
        Me.mskdtFim.Name = "mskdtFim"
        Me.mskdtFim.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskdtFim.Size = New System.Drawing.Size(91, 20)
        Me.mskdtFim.TabIndex = 1
        '
        'mskcdAssunto
        '
        Me.mskcdAssunto.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskcdAssunto.AutoRedraw = True
        Me.mskcdAssunto.Caption = "Assunto:"
        Me.mskcdAssunto.ConsiderNullAsZero = False
        Me.mskcdAssunto.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdAssunto.DescriptionLength = 28
        Me.mskcdAssunto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdAssunto.HelpButton = True
        Me.mskcdAssunto.KeyPreview = True
        Me.mskcdAssunto.Location = New System.Drawing.Point(28, 133)
        Me.mskcdAssunto.Mask = "###"
        Me.mskcdAssunto.Name = "mskcdAssunto"
        Me.mskcdAssunto.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskcdAssunto.Size = New System.Drawing.Size(417, 20)
        Me.mskcdAssunto.TabIndex = 4
        '
        'mskcdTipoAcao
        '
        Me.mskcdTipoAcao.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskcdTipoAcao.AutoRedraw = True
        Me.mskcdTipoAcao.Caption = "Tipo de Ação:"
        Me.mskcdTipoAcao.ConsiderNullAsZero = False
        Me.mskcdTipoAcao.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdTipoAcao.DescriptionLength = 28
        Me.mskcdTipoAcao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdTipoAcao.HelpButton = True
        Me.mskcdTipoAcao.KeyPreview = True
        Me.mskcdTipoAcao.Location = New System.Drawing.Point(4, 107)
        Me.mskcdTipoAcao.Mask = "###"
        Me.mskcdTipoAcao.Name = "mskcdTipoAcao"
        Me.mskcdTipoAcao.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskcdTipoAcao.Size = New System.Drawing.Size(441, 20)
        Me.mskcdTipoAcao.TabIndex = 3
        '
        'mskcdArea
        '
        Me.mskcdArea.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskcdArea.AutoRedraw = True
        Me.mskcdArea.Caption = "Área:"
        Me.mskcdArea.ConsiderNullAsZero = False
        Me.mskcdArea.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskcdArea.DescriptionLength = 28
        Me.mskcdArea.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdArea.HelpButton = True
        Me.mskcdArea.KeyPreview = True
        Me.mskcdArea.Location = New System.Drawing.Point(44, 81)
        Me.mskcdArea.Mask = "###"
        Me.mskcdArea.Name = "mskcdArea"
        Me.mskcdArea.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskcdArea.Size = New System.Drawing.Size(401, 20)
        Me.mskcdArea.TabIndex = 2
        '
        'mskdtInicio
        '
        Me.mskdtInicio.AutoRedraw = True
        Me.mskdtInicio.Caption = "Período:"
        Me.mskdtInicio.ConsiderNullAsZero = False
        Me.mskdtInicio.DataType = PrilaLio.BravoVexDataType.Date
        Me.mskdtInicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskdtInicio.KeyPreview = True
        Me.mskdtInicio.Location = New System.Drawing.Point(28, 51)
        Me.mskdtInicio.Mask = "DD/MM/YYYY"
        Me.mskdtInicio.Name = "mskdtInicio"
        Me.mskdtInicio.Scrollbars = PrilaLio.BravoVexScrollbars.Horizontal
        Me.mskdtInicio.Size = New System.Drawing.Size(126, 20)
        Me.mskdtInicio.TabIndex = 0
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = CType(1, Short)
        Me.sbbButtonBar.AutoRedraw = True
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton1.AccessKey = "G"
        SuButtonBarButton1.Picture = CType(resources.GetObject("SuButtonBarButton1.Picture"), System.Drawing.Image)
        SuButtonBarButton1.Text = "Gráfico"
        SuButtonBarButton2.AccessKey = "L"
        SuButtonBarButton2.CausesValidation = False
        SuButtonBarButton2.[Default] = True
        SuButtonBarButton2.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton2)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(457, 39)
        Me.sbbButtonBar.TabIndex = 5
        '
        'frmGSucumbPrevXRealizada
        '
        Me.BorderStyle = CType(1, Short)
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(457, 170)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.mskdtFim)
        Me.Controls.Add(Me.mskcdAssunto)
        Me.Controls.Add(Me.mskcdTipoAcao)
        Me.Controls.Add(Me.mskcdArea)
        Me.Controls.Add(Me.mskdtInicio)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(57, 100)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmGSucumbPrevXRealizada"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Sucumbência Prevista X Realizada"
        CType(Me.mskdtFim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdAssunto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdTipoAcao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskcdArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskdtInicio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents mskdtFim As PrilaLio.BravoVex
    Public WithEvents mskcdAssunto As PrilaLio.BravoVex
    Public WithEvents mskcdTipoAcao As PrilaLio.BravoVex
    Public WithEvents mskcdArea As PrilaLio.BravoVex
    Public WithEvents mskdtInicio As PrilaLio.BravoVex
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As PrilaLio.SUButtonBarButton
End Class
