<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustomizacaoAgenda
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
        Dim SuButtonBarButton1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton2 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim SuButtonBarButton3 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCustomizacaoAgenda))
        Dim SuGridLayout1 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim SuGridColumn1 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn2 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn3 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridLayout2 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim SuGridColumn4 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn5 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridColumn6 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SuGridVListItem4 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SuGridVListItem5 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.Frame2 = New PrilaLio.SUFrame()
        Me.trgAgendasDisponiveis = New PrilaLio.SUGrid()
        Me.cmbSelecionaAgenda = New PrilaLio.SUComboBox()
        Me.Frame1 = New PrilaLio.SUFrame()
        Me.trgDisponibilizaAgenda = New PrilaLio.SUGrid()
        Me.cmbAgendaInicio = New PrilaLio.SUComboBox()
        Me.mskqtdAgendaVer = New PrilaLio.BravoVex()
        Me.mskHrAlerta = New PrilaLio.BravoVex()
        Me.Label4 = New PrilaLio.SULabel()
        Me.Label5 = New PrilaLio.SULabel()
        Me.lblnmPessoa = New PrilaLio.SULabel()
        Me.Label3 = New PrilaLio.SULabel()
        Me.Label1 = New PrilaLio.SULabel()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame2.SuspendLayout()
        CType(Me.trgAgendasDisponiveis, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame1.SuspendLayout()
        CType(Me.trgDisponibilizaAgenda, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskqtdAgendaVer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mskHrAlerta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'sbbButtonBar
        '
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.AutoRedraw = True
        Me.sbbButtonBar.BackColor = System.Drawing.SystemColors.Control
        SuButtonBarButton1.AccessKey = "G"
        SuButtonBarButton1.[Default] = True
        SuButtonBarButton1.Enabled = False
        SuButtonBarButton1.Text = "Grava"
        SuButtonBarButton2.AccessKey = "E"
        SuButtonBarButton2.CausesValidation = False
        SuButtonBarButton2.[Default] = True
        SuButtonBarButton2.Enabled = False
        SuButtonBarButton2.Text = "Exclui"
        SuButtonBarButton3.AccessKey = "R"
        SuButtonBarButton3.CausesValidation = False
        SuButtonBarButton3.Picture = CType(resources.GetObject("SuButtonBarButton3.Picture"), System.Drawing.Image)
        SuButtonBarButton3.Text = "Restaura"
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SuButtonBarButton3)
        Me.sbbButtonBar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbbButtonBar.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.KeyPreview = True
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(434, 39)
        Me.sbbButtonBar.TabIndex = 6
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.trgAgendasDisponiveis)
        Me.Frame2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(7, 251)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Size = New System.Drawing.Size(417, 129)
        Me.Frame2.TabIndex = 7
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Agendas que Estou Autorizado a Consultar"
        '
        'trgAgendasDisponiveis
        '
        Me.trgAgendasDisponiveis.AutoRedraw = True
        Me.trgAgendasDisponiveis.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgAgendasDisponiveis.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgAgendasDisponiveis.HeaderBackColor = System.Drawing.SystemColors.InactiveCaption
        Me.trgAgendasDisponiveis.KeyPreview = True
        SuGridColumn1.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SuGridColumn1.Editable = True
        SuGridColumn1.Header = "Código"
        SuGridColumn1.LeaveIfEmpty = True
        SuGridColumn1.Length = 7
        SuGridColumn1.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn1.VListStyle = 0
        SuGridColumn1.Width = 11
        SuGridColumn1.ZeroIsValid = False
        SuGridColumn2.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn2.Header = "Nome"
        SuGridColumn2.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SuGridColumn2.Length = 11
        SuGridColumn2.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn2.VListStyle = 0
        SuGridColumn2.Width = 41
        SuGridColumn2.ZeroIsValid = False
        SuGridColumn3.Editable = True
        SuGridColumn3.Header = "Manutenção"
        SuGridColumn3.Mask = "&&&&&"
        SuGridColumn3.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn3.VListStyle = 0
        SuGridColumn3.Width = 10
        SuGridColumn3.ZeroIsValid = False
        SuGridLayout1.Columns.Add(SuGridColumn1)
        SuGridLayout1.Columns.Add(SuGridColumn2)
        SuGridLayout1.Columns.Add(SuGridColumn3)
        Me.trgAgendasDisponiveis.Layouts.Add(SuGridLayout1)
        Me.trgAgendasDisponiveis.LineInsertType = PrilaLio.SUGridLineInsertType.[Default]
        Me.trgAgendasDisponiveis.Location = New System.Drawing.Point(8, 24)
        Me.trgAgendasDisponiveis.Name = "trgAgendasDisponiveis"
        Me.trgAgendasDisponiveis.RemoveEmptyRowOnExit = True
        Me.trgAgendasDisponiveis.Size = New System.Drawing.Size(396, 88)
        Me.trgAgendasDisponiveis.TabIndex = 5
        '
        'cmbSelecionaAgenda
        '
        Me.cmbSelecionaAgenda.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSelecionaAgenda.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSelecionaAgenda.Location = New System.Drawing.Point(100, 86)
        Me.cmbSelecionaAgenda.Locked6 = True
        Me.cmbSelecionaAgenda.Name = "cmbSelecionaAgenda"
        Me.cmbSelecionaAgenda.Size = New System.Drawing.Size(65, 21)
        Me.cmbSelecionaAgenda.TabIndex = 2
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.trgDisponibilizaAgenda)
        Me.Frame1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(8, 115)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Size = New System.Drawing.Size(417, 129)
        Me.Frame1.TabIndex = 12
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Pessoas Autorizadas a Consultar Minha Agenda"
        '
        'trgDisponibilizaAgenda
        '
        Me.trgDisponibilizaAgenda.AutoRedraw = True
        Me.trgDisponibilizaAgenda.Editable = True
        Me.trgDisponibilizaAgenda.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgDisponibilizaAgenda.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgDisponibilizaAgenda.HeaderBackColor = System.Drawing.SystemColors.InactiveCaption
        Me.trgDisponibilizaAgenda.KeyPreview = True
        SuGridColumn4.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SuGridColumn4.Editable = True
        SuGridColumn4.Header = "Código"
        SuGridColumn4.HelpButton = True
        SuGridColumn4.LeaveIfEmpty = True
        SuGridColumn4.LeaveIfZero = True
        SuGridColumn4.Length = 7
        SuGridColumn4.Mask = "#######"
        SuGridColumn4.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn4.VListStyle = 0
        SuGridColumn4.Width = 11
        SuGridColumn4.ZeroIsValid = False
        SuGridColumn5.Alignment = PrilaLio.SUGridAlignment.Left
        SuGridColumn5.Header = "Nome"
        SuGridColumn5.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SuGridColumn5.Length = 11
        SuGridColumn5.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridColumn5.VListStyle = 0
        SuGridColumn5.Width = 41
        SuGridColumn5.ZeroIsValid = False
        SuGridColumn6.Editable = True
        SuGridColumn6.Header = "Manutenção"
        SuGridColumn6.Mask = "&&&&&"
        SuGridColumn6.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SuGridVListItem4.Data = "Não"
        SuGridVListItem4.Text = ""
        SuGridVListItem5.Data = "Sim"
        SuGridVListItem5.Text = ""
        SuGridColumn6.VList.Add(SuGridVListItem4)
        SuGridColumn6.VList.Add(SuGridVListItem5)
        SuGridColumn6.VListDefault = 1
        SuGridColumn6.VListStyle = 1
        SuGridColumn6.VListType = PrilaLio.SUGridVListType.Combo
        SuGridColumn6.Width = 10
        SuGridColumn6.ZeroIsValid = False
        SuGridLayout2.Columns.Add(SuGridColumn4)
        SuGridLayout2.Columns.Add(SuGridColumn5)
        SuGridLayout2.Columns.Add(SuGridColumn6)
        Me.trgDisponibilizaAgenda.Layouts.Add(SuGridLayout2)
        Me.trgDisponibilizaAgenda.LineInsertType = PrilaLio.SUGridLineInsertType.[Default]
        Me.trgDisponibilizaAgenda.Location = New System.Drawing.Point(8, 24)
        Me.trgDisponibilizaAgenda.Name = "trgDisponibilizaAgenda"
        Me.trgDisponibilizaAgenda.RemoveEmptyRowOnExit = True
        Me.trgDisponibilizaAgenda.Size = New System.Drawing.Size(396, 88)
        Me.trgDisponibilizaAgenda.TabIndex = 4
        '
        'cmbAgendaInicio
        '
        Me.cmbAgendaInicio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAgendaInicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAgendaInicio.Location = New System.Drawing.Point(100, 62)
        Me.cmbAgendaInicio.Locked6 = True
        Me.cmbAgendaInicio.Name = "cmbAgendaInicio"
        Me.cmbAgendaInicio.Size = New System.Drawing.Size(65, 21)
        Me.cmbAgendaInicio.TabIndex = 0
        '
        'mskqtdAgendaVer
        '
        Me.mskqtdAgendaVer.Alignment = PrilaLio.BravoVexAlignment.Left
        Me.mskqtdAgendaVer.AutoRedraw = True
        Me.mskqtdAgendaVer.Caption = "Quantidade de Dias Visualizados:"
        Me.mskqtdAgendaVer.ConsiderNullAsZero = False
        Me.mskqtdAgendaVer.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.mskqtdAgendaVer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskqtdAgendaVer.KeyPreview = True
        Me.mskqtdAgendaVer.Location = New System.Drawing.Point(172, 64)
        Me.mskqtdAgendaVer.Mask = "###"
        Me.mskqtdAgendaVer.Name = "mskqtdAgendaVer"
        Me.mskqtdAgendaVer.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskqtdAgendaVer.Size = New System.Drawing.Size(198, 20)
        Me.mskqtdAgendaVer.TabIndex = 1
        '
        'mskHrAlerta
        '
        Me.mskHrAlerta.AutoRedraw = True
        Me.mskHrAlerta.Caption = "Alerta com Antecedência de:"
        Me.mskHrAlerta.ConsiderNullAsZero = False
        Me.mskHrAlerta.DataType = PrilaLio.BravoVexDataType.Hour
        Me.mskHrAlerta.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskHrAlerta.KeyPreview = True
        Me.mskHrAlerta.Location = New System.Drawing.Point(191, 88)
        Me.mskHrAlerta.Mask = "HH:MM"
        Me.mskHrAlerta.Name = "mskHrAlerta"
        Me.mskHrAlerta.Scrollbars = PrilaLio.BravoVexScrollbars.None
        Me.mskHrAlerta.Size = New System.Drawing.Size(192, 20)
        Me.mskHrAlerta.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(386, 91)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(33, 17)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "hh:mm"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.BackStyle = VBLibrary.VB6BackStyleConstants.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(4, 91)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(97, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Seleciona Agenda:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblnmPessoa
        '
        Me.lblnmPessoa.BackColor = System.Drawing.SystemColors.Window
        Me.lblnmPessoa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnmPessoa.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnmPessoa.Location = New System.Drawing.Point(101, 45)
        Me.lblnmPessoa.Name = "lblnmPessoa"
        Me.lblnmPessoa.Size = New System.Drawing.Size(209, 13)
        Me.lblnmPessoa.TabIndex = 11
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.BackStyle = VBLibrary.VB6BackStyleConstants.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(57, 47)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 13)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Pessoa:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.BackStyle = VBLibrary.VB6BackStyleConstants.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(24, 68)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Agenda Início:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmCustomizacaoAgenda
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.CancelButton = Me.sbbButtonBar
        Me.ClientSize = New System.Drawing.Size(434, 388)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.cmbSelecionaAgenda)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.cmbAgendaInicio)
        Me.Controls.Add(Me.mskqtdAgendaVer)
        Me.Controls.Add(Me.mskHrAlerta)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblnmPessoa)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(130, 111)
        Me.MaxButton = False
        Me.MDIChild = True
        Me.Name = "frmCustomizacaoAgenda"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Customização da Agenda"
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame2.ResumeLayout(False)
        CType(Me.trgAgendasDisponiveis, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame1.ResumeLayout(False)
        CType(Me.trgDisponibilizaAgenda, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskqtdAgendaVer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mskHrAlerta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As PrilaLio.SUButtonBarButton
    Public WithEvents Frame2 As PrilaLio.SUFrame
    Public WithEvents trgAgendasDisponiveis As PrilaLio.SUGrid
    Public trgAgendasDisponiveis_L01 As PrilaLio.SUGridLayout
    Public trgAgendasDisponiveis_L01C01 As PrilaLio.SUGridColumn
    Public trgAgendasDisponiveis_L01C02 As PrilaLio.SUGridColumn
    Public trgAgendasDisponiveis_L01C03 As PrilaLio.SUGridColumn
    Public WithEvents cmbSelecionaAgenda As PrilaLio.SUComboBox
    Public WithEvents Frame1 As PrilaLio.SUFrame
    Public WithEvents trgDisponibilizaAgenda As PrilaLio.SUGrid
    Public trgDisponibilizaAgenda_L01 As PrilaLio.SUGridLayout
    Public trgDisponibilizaAgenda_L01C01 As PrilaLio.SUGridColumn
    Public trgDisponibilizaAgenda_L01C02 As PrilaLio.SUGridColumn
    Public trgDisponibilizaAgenda_L01C03 As PrilaLio.SUGridColumn
    Public trgDisponibilizaAgenda_L01C03V01 As PrilaLio.SUGridVListItem
    Public trgDisponibilizaAgenda_L01C03V02 As PrilaLio.SUGridVListItem
    Public WithEvents cmbAgendaInicio As PrilaLio.SUComboBox
    Public WithEvents mskqtdAgendaVer As PrilaLio.BravoVex
    Public WithEvents mskHrAlerta As PrilaLio.BravoVex
    Public WithEvents Label4 As PrilaLio.SULabel
    Public WithEvents Label5 As PrilaLio.SULabel
    Public WithEvents lblnmPessoa As PrilaLio.SULabel
    Public WithEvents Label3 As PrilaLio.SULabel
    Public WithEvents Label1 As PrilaLio.SULabel
End Class
