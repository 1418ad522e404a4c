<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustasProcesso
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        Try
            If Disposing Then
                If Not components Is Nothing Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(Disposing)
        End Try
    End Sub
    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As PrilaLio.SUButtonBarButton
    Public WithEvents trgCustasProcesso As PrilaLio.SUGrid
    'NOTE: The following declaration(s) are required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify using the code editor.
    Public trgCustasProcesso_L01 As PrilaLio.SUGridLayout
    Public trgCustasProcesso_L01C01 As PrilaLio.SUGridColumn
    Public trgCustasProcesso_L01C02 As PrilaLio.SUGridColumn
    Public trgCustasProcesso_L01C03 As PrilaLio.SUGridColumn
    Public trgCustasProcesso_L01C04 As PrilaLio.SUGridColumn
    Public WithEvents mskProcesso As PrilaLio.BravoVex
    Public WithEvents Label8 As PrilaLio.SULabel
    Public WithEvents Label7 As PrilaLio.SULabel
    Public WithEvents Label5 As PrilaLio.SULabel
    Public WithEvents lblnrDistribuicao As PrilaLio.SULabel
    Public WithEvents Label2 As PrilaLio.SULabel
    Public WithEvents lblnmReu As PrilaLio.SULabel
    Public WithEvents Label19 As PrilaLio.SULabel
    Public WithEvents lblnmAutor As PrilaLio.SULabel
    Public WithEvents Label16 As PrilaLio.SULabel
    Public WithEvents lbldsAssunto As PrilaLio.SULabel
    Public WithEvents lbldsTipo As PrilaLio.SULabel
    Public WithEvents lbldsArea As PrilaLio.SULabel
    Public WithEvents lblTotalCustas As PrilaLio.SULabel
    Public WithEvents Label3 As PrilaLio.SULabel
    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.  
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim SUButtonBarButton1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Dim SUButtonBarButton2 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Dim SUButtonBarButton3 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Dim SUGridLayout1 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout
        Dim SUGridColumn1 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
        Dim SUGridColumn2 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
        Dim SUGridColumn3 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
        Dim SUGridColumn4 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCustasProcesso))
        Me.sbbButtonBar = New PrilaLio.SUButtonBar
        Me.trgCustasProcesso = New PrilaLio.SUGrid
        Me.mskProcesso = New PrilaLio.BravoVex
        Me.Label8 = New PrilaLio.SULabel
        Me.Label7 = New PrilaLio.SULabel
        Me.Label5 = New PrilaLio.SULabel
        Me.lblnrDistribuicao = New PrilaLio.SULabel
        Me.Label2 = New PrilaLio.SULabel
        Me.lblnmReu = New PrilaLio.SULabel
        Me.Label19 = New PrilaLio.SULabel
        Me.lblnmAutor = New PrilaLio.SULabel
        Me.Label16 = New PrilaLio.SULabel
        Me.lbldsAssunto = New PrilaLio.SULabel
        Me.lbldsTipo = New PrilaLio.SULabel
        Me.lbldsArea = New PrilaLio.SULabel
        Me.lblTotalCustas = New PrilaLio.SULabel
        Me.Label3 = New PrilaLio.SULabel
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trgCustasProcesso, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskProcesso, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SUButtonBarButton1.AccessKey = "G"
        SUButtonBarButton1.Default = True
        SUButtonBarButton1.Enabled = False
        SUButtonBarButton1.Text = "Grava"
        SUButtonBarButton2.AccessKey = "E"
        SUButtonBarButton2.CausesValidation = False
        SUButtonBarButton2.Default = True
        SUButtonBarButton2.Enabled = False
        SUButtonBarButton2.Text = "Exclui"
        SUButtonBarButton3.AccessKey = "L"
        SUButtonBarButton3.CausesValidation = False
        SUButtonBarButton3.Default = True
        SUButtonBarButton3.Text = "Limpa"
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton3)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(543, 39)
        Me.sbbButtonBar.TabIndex = 0
        '
        'trgCustasProcesso
        '
        Me.trgCustasProcesso.AutoRedraw = True
        Me.trgCustasProcesso.Editable = True
        Me.trgCustasProcesso.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgCustasProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgCustasProcesso.HeaderBackColor = System.Drawing.SystemColors.InactiveCaption
        Me.trgCustasProcesso.KeyPreview = True
        SUGridColumn1.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SUGridColumn1.Editable = True
        SUGridColumn1.Header = "Código"
        SUGridColumn1.HelpButton = True
        SUGridColumn1.LeaveIfEmpty = True
        SUGridColumn1.LeaveIfZero = True
        SUGridColumn1.Length = 3
        SUGridColumn1.Mask = "###"
        SUGridColumn1.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SUGridColumn1.VListStyle = 0
        SUGridColumn1.Width = 10
        SUGridColumn1.ZeroIsValid = False
        SUGridColumn2.Alignment = PrilaLio.SUGridAlignment.Left
        SUGridColumn2.Header = "Tipo de Custas"
        SUGridColumn2.Mask = "&&&&&"
        SUGridColumn2.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SUGridColumn2.VListStyle = 0
        SUGridColumn2.Width = 40
        SUGridColumn2.ZeroIsValid = False
        SUGridColumn3.DataType = PrilaLio.SUGridColumnDataType.Date
        SUGridColumn3.Editable = True
        SUGridColumn3.Header = "Data"
        SUGridColumn3.Mask = "DD/MM/YYYY"
        SUGridColumn3.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SUGridColumn3.VListStyle = 0
        SUGridColumn3.Width = 10
        SUGridColumn3.ZeroIsValid = False
        SUGridColumn4.Alignment = PrilaLio.SUGridAlignment.Right
        SUGridColumn4.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SUGridColumn4.Editable = True
        SUGridColumn4.Header = "Valor das Custas"
        SUGridColumn4.Length = 14
        SUGridColumn4.Mask = "###,###,##0.00"
        SUGridColumn4.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SUGridColumn4.VListStyle = 0
        SUGridColumn4.Width = 18
        SUGridColumn4.ZeroIsValid = False
        SUGridLayout1.Columns.Add(SUGridColumn1)
        SUGridLayout1.Columns.Add(SUGridColumn2)
        SUGridLayout1.Columns.Add(SUGridColumn3)
        SUGridLayout1.Columns.Add(SUGridColumn4)
        Me.trgCustasProcesso.Layouts.Add(SUGridLayout1)
        Me.trgCustasProcesso.LineInsertType = PrilaLio.SUGridLineInsertType.[Default]
        Me.trgCustasProcesso.Location = New System.Drawing.Point(8, 211)
        Me.trgCustasProcesso.Name = "trgCustasProcesso"
        Me.trgCustasProcesso.RemoveEmptyRowOnExit = True
        Me.trgCustasProcesso.Size = New System.Drawing.Size(525, 142)
        Me.trgCustasProcesso.TabIndex = 2
        '
        'mskProcesso
        '
        Me.mskProcesso.Caption = "Processo:"
        Me.mskProcesso.ConsiderNullAsZero = False
        Me.mskProcesso.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskProcesso.HelpButton = True
        Me.mskProcesso.KeyPreview = True
        Me.mskProcesso.Location = New System.Drawing.Point(67, 48)
        Me.mskProcesso.MaxLength = 25
        Me.mskProcesso.Name = "mskProcesso"
        Me.mskProcesso.Size = New System.Drawing.Size(243, 20)
        Me.mskProcesso.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.BackStyle = VBLibrary.VB6BackStyleConstants.Transparent
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(24, 132)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(97, 13)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "Assunto:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.BackStyle = VBLibrary.VB6BackStyleConstants.Transparent
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(24, 113)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(97, 13)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "Tipo:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.BackStyle = VBLibrary.VB6BackStyleConstants.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(24, 94)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(97, 13)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Área:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblnrDistribuicao
        '
        Me.lblnrDistribuicao.BackColor = System.Drawing.Color.White
        Me.lblnrDistribuicao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnrDistribuicao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnrDistribuicao.Location = New System.Drawing.Point(128, 75)
        Me.lblnrDistribuicao.Name = "lblnrDistribuicao"
        Me.lblnrDistribuicao.Size = New System.Drawing.Size(403, 13)
        Me.lblnrDistribuicao.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.BackStyle = VBLibrary.VB6BackStyleConstants.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(0, 75)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(121, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Número da Distribuição:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblnmReu
        '
        Me.lblnmReu.BackColor = System.Drawing.Color.White
        Me.lblnmReu.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnmReu.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnmReu.Location = New System.Drawing.Point(128, 183)
        Me.lblnmReu.Name = "lblnmReu"
        Me.lblnmReu.Size = New System.Drawing.Size(401, 13)
        Me.lblnmReu.TabIndex = 16
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.SystemColors.Control
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(24, 183)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(97, 17)
        Me.Label19.TabIndex = 15
        Me.Label19.Text = "Réu:"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblnmAutor
        '
        Me.lblnmAutor.BackColor = System.Drawing.Color.White
        Me.lblnmAutor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnmAutor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnmAutor.Location = New System.Drawing.Point(128, 164)
        Me.lblnmAutor.Name = "lblnmAutor"
        Me.lblnmAutor.Size = New System.Drawing.Size(401, 13)
        Me.lblnmAutor.TabIndex = 14
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(24, 163)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(97, 17)
        Me.Label16.TabIndex = 13
        Me.Label16.Text = "Autor:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lbldsAssunto
        '
        Me.lbldsAssunto.BackColor = System.Drawing.Color.White
        Me.lbldsAssunto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsAssunto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsAssunto.Location = New System.Drawing.Point(128, 133)
        Me.lbldsAssunto.Name = "lbldsAssunto"
        Me.lbldsAssunto.Size = New System.Drawing.Size(401, 27)
        Me.lbldsAssunto.TabIndex = 12
        '
        'lbldsTipo
        '
        Me.lbldsTipo.BackColor = System.Drawing.Color.White
        Me.lbldsTipo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsTipo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsTipo.Location = New System.Drawing.Point(128, 113)
        Me.lbldsTipo.Name = "lbldsTipo"
        Me.lbldsTipo.Size = New System.Drawing.Size(401, 13)
        Me.lbldsTipo.TabIndex = 11
        '
        'lbldsArea
        '
        Me.lbldsArea.BackColor = System.Drawing.Color.White
        Me.lbldsArea.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldsArea.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldsArea.Location = New System.Drawing.Point(128, 94)
        Me.lbldsArea.Name = "lbldsArea"
        Me.lbldsArea.Size = New System.Drawing.Size(401, 13)
        Me.lbldsArea.TabIndex = 10
        '
        'lblTotalCustas
        '
        Me.lblTotalCustas.BackColor = System.Drawing.SystemColors.Window
        Me.lblTotalCustas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalCustas.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTotalCustas.Location = New System.Drawing.Point(424, 359)
        Me.lblTotalCustas.Name = "lblTotalCustas"
        Me.lblTotalCustas.Size = New System.Drawing.Size(107, 13)
        Me.lblTotalCustas.TabIndex = 9
        Me.lblTotalCustas.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.BackStyle = VBLibrary.VB6BackStyleConstants.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(333, 358)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(89, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Total das Custas:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmCustasProcesso
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(543, 377)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.trgCustasProcesso)
        Me.Controls.Add(Me.mskProcesso)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblnrDistribuicao)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblnmReu)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.lblnmAutor)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.lbldsAssunto)
        Me.Controls.Add(Me.lbldsTipo)
        Me.Controls.Add(Me.lbldsArea)
        Me.Controls.Add(Me.lblTotalCustas)
        Me.Controls.Add(Me.Label3)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(229, 166)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmCustasProcesso"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Custas do Processo"
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trgCustasProcesso, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskProcesso, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
