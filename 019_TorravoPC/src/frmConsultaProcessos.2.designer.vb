Partial Class frmConsultaProcessos
    Inherits PrilaLio.SUForm

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsultaProcessos))
        Dim SUGridLayout6 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim SUGridColumn53 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SUGridVListItem7 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SUGridColumn54 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SUGridVListItem8 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SUGridColumn55 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SUGridVListItem9 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem()
        Dim SUGridColumn56 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SUGridColumn57 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SUGridColumn58 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SUGridColumn59 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SUGridColumn60 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SUGridColumn61 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SUGridColumn62 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SUGridLayout7 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout()
        Dim SUGridColumn63 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SUGridColumn64 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SUGridColumn65 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SUGridColumn66 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SUGridColumn67 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SUGridColumn68 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SUGridColumn69 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SUGridColumn70 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SUGridColumn71 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Dim SUGridColumn72 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn()
        Me.SSPanel1.PictureBackgroundStyle = VBLibrary.Threed.Constants_PictureBackgroundStyle.PictureBackgroundStyleMaskedOnPictureBackground
        Me.SSPanel1.Size = New System.Drawing.Size(412, 19)
        Me.SSPanel1.TabIndex = 215
        Me.SSPanel1.Text = " Detalhamento da Juntada"
        Me.SSPanel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'trgProcessosJuntados
        '
        Me.trgProcessosJuntados.AutoRedraw = True
        Me.trgProcessosJuntados.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgProcessosJuntados.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgProcessosJuntados.HeaderBackColor = System.Drawing.SystemColors.InactiveCaption
        Me.trgProcessosJuntados.HelpContextID = 42
        Me.trgProcessosJuntados.KeyPreview = True
        SUGridColumn53.Alignment = PrilaLio.SUGridAlignment.Left
        SUGridColumn53.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SUGridColumn53.Header = "Tipo de Juntada"
        SUGridColumn53.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SUGridColumn53.Length = 0
        SUGridColumn53.Mask = "#########"
        SUGridColumn53.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SUGridVListItem7.Data = Global.Microsoft.VisualBasic.ChrW(78)
        SUGridVListItem7.Text = "N"
        SUGridColumn53.VList.Add(SUGridVListItem7)
        SUGridColumn53.VListDefault = 1
        SUGridColumn53.VListStyle = 0
        SUGridColumn53.Width = 25
        SUGridColumn53.ZeroIsValid = False
        SUGridColumn54.Header = "Data da Juntada"
        SUGridColumn54.Length = 10
        SUGridColumn54.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SUGridVListItem8.Data = Global.Microsoft.VisualBasic.ChrW(65)
        SUGridVListItem8.Text = "A"
        SUGridColumn54.VList.Add(SUGridVListItem8)
        SUGridColumn54.VListDefault = 1
        SUGridColumn54.VListStyle = 0
        SUGridColumn54.Width = 18
        SUGridColumn54.ZeroIsValid = False
        SUGridColumn55.Alignment = PrilaLio.SUGridAlignment.Right
        SUGridColumn55.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SUGridColumn55.Header = "Processo"
        SUGridColumn55.HeaderAlign = PrilaLio.SUGridAlignment.Right
        SUGridColumn55.Length = 0
        SUGridColumn55.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SUGridVListItem9.Data = Global.Microsoft.VisualBasic.ChrW(65)
        SUGridVListItem9.Text = "N"
        SUGridColumn55.VList.Add(SUGridVListItem9)
        SUGridColumn55.VListDefault = 1
        SUGridColumn55.VListStyle = 0
        SUGridColumn55.Width = 8
        SUGridColumn55.ZeroIsValid = False
        SUGridColumn56.Alignment = PrilaLio.SUGridAlignment.Left
        SUGridColumn56.Header = "Número da Distribuição"
        SUGridColumn56.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SUGridColumn56.Length = 50
        SUGridColumn56.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SUGridColumn56.VListStyle = 0
        SUGridColumn56.Width = 25
        SUGridColumn56.ZeroIsValid = False
        SUGridColumn57.Alignment = PrilaLio.SUGridAlignment.Left
        SUGridColumn57.Header = "Fase"
        SUGridColumn57.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SUGridColumn57.Length = 30
        SUGridColumn57.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SUGridColumn57.ToolTipText = "Fase"
        SUGridColumn57.ToolTipType = PrilaLio.SUGridToolTipType.Text
        SUGridColumn57.VListStyle = 0
        SUGridColumn57.Width = 20
        SUGridColumn57.ZeroIsValid = False
        SUGridColumn58.Alignment = PrilaLio.SUGridAlignment.Left
        SUGridColumn58.Editable = True
        SUGridColumn58.Header = "Área"
        SUGridColumn58.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SUGridColumn58.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SUGridColumn58.ToolTipText = "Área"
        SUGridColumn58.ToolTipType = PrilaLio.SUGridToolTipType.Text
        SUGridColumn58.VListStyle = 0
        SUGridColumn58.Width = 20
        SUGridColumn58.ZeroIsValid = False
        SUGridColumn59.Alignment = PrilaLio.SUGridAlignment.Left
        SUGridColumn59.Header = "Tipo de Ação"
        SUGridColumn59.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SUGridColumn59.Length = 30
        SUGridColumn59.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SUGridColumn59.ToolTipText = "Tipo de Ação"
        SUGridColumn59.ToolTipType = PrilaLio.SUGridToolTipType.Text
        SUGridColumn59.VListStyle = 0
        SUGridColumn59.Width = 20
        SUGridColumn59.ZeroIsValid = False
        SUGridColumn60.Alignment = PrilaLio.SUGridAlignment.Left
        SUGridColumn60.Header = "Assunto"
        SUGridColumn60.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SUGridColumn60.Length = 30
        SUGridColumn60.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SUGridColumn60.ToolTipText = "Assunto"
        SUGridColumn60.ToolTipType = PrilaLio.SUGridToolTipType.Text
        SUGridColumn60.VListStyle = 0
        SUGridColumn60.Width = 20
        SUGridColumn60.ZeroIsValid = False
        SUGridColumn61.Alignment = PrilaLio.SUGridAlignment.Left
        SUGridColumn61.Editable = True
        SUGridColumn61.Header = "Autor"
        SUGridColumn61.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SUGridColumn61.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SUGridColumn61.ToolTipText = "Autor"
        SUGridColumn61.ToolTipType = PrilaLio.SUGridToolTipType.Text
        SUGridColumn61.VListStyle = 0
        SUGridColumn61.Width = 40
        SUGridColumn61.ZeroIsValid = False
        SUGridColumn62.Alignment = PrilaLio.SUGridAlignment.Left
        SUGridColumn62.Editable = True
        SUGridColumn62.Header = "Réu"
        SUGridColumn62.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SUGridColumn62.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SUGridColumn62.ToolTipText = "Réu"
        SUGridColumn62.ToolTipType = PrilaLio.SUGridToolTipType.Text
        SUGridColumn62.VListStyle = 0
        SUGridColumn62.Width = 40
        SUGridColumn62.ZeroIsValid = False
        SUGridLayout6.Columns.Add(SUGridColumn53)
        SUGridLayout6.Columns.Add(SUGridColumn54)
        SUGridLayout6.Columns.Add(SUGridColumn55)
        SUGridLayout6.Columns.Add(SUGridColumn56)
        SUGridLayout6.Columns.Add(SUGridColumn57)
        SUGridLayout6.Columns.Add(SUGridColumn58)
        SUGridLayout6.Columns.Add(SUGridColumn59)
        SUGridLayout6.Columns.Add(SUGridColumn60)
        SUGridLayout6.Columns.Add(SUGridColumn61)
        SUGridLayout6.Columns.Add(SUGridColumn62)
        Me.trgProcessosJuntados.Layouts.Add(SUGridLayout6)
        Me.trgProcessosJuntados.LineInsertType = PrilaLio.SUGridLineInsertType.[Default]
        Me.trgProcessosJuntados.Location = New System.Drawing.Point(4, 22)
        Me.trgProcessosJuntados.Name = "trgProcessosJuntados"
        Me.trgProcessosJuntados.RemoveEmptyRowOnExit = True
        Me.trgProcessosJuntados.Size = New System.Drawing.Size(412, 124)
        Me.trgProcessosJuntados.TabIndex = 217
        '
        'picTabsInterna
        '
        Me.picTabsInterna.AutoRedraw = True
        Me.picTabsInterna.BackColor = System.Drawing.SystemColors.Control
        Me.picTabsInterna.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.picTabsInterna.Controls.Add(Me.picCertidoes)
        Me.picTabsInterna.Controls.Add(Me.picAndamentos)
        Me.picTabsInterna.Controls.Add(Me.picDadosGerais)
        Me.picTabsInterna.Controls.Add(Me.picObservacoes)
        Me.picTabsInterna.Controls.Add(Me.picCustas)
        Me.picTabsInterna.Controls.Add(Me.picCompromissos)
        Me.picTabsInterna.Controls.Add(Me.picPessoas)
        Me.picTabsInterna.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picTabsInterna.ForeColor = System.Drawing.SystemColors.Control
        Me.picTabsInterna.Location = New System.Drawing.Point(4, 60)
        Me.picTabsInterna.Name = "picTabsInterna"
        Me.picTabsInterna.Size = New System.Drawing.Size(717, 273)
        Me.picTabsInterna.TabIndex = 63
        '
        'picCertidoes
        '
        Me.picCertidoes.AutoRedraw = True
        Me.picCertidoes.BackColor = System.Drawing.SystemColors.Control
        Me.picCertidoes.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.picCertidoes.Controls.Add(Me.trgCertidao)
        Me.picCertidoes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picCertidoes.ForeColor = System.Drawing.SystemColors.Control
        Me.picCertidoes.Location = New System.Drawing.Point(-448, 244)
        Me.picCertidoes.Name = "picCertidoes"
        Me.picCertidoes.Size = New System.Drawing.Size(700, 240)
        Me.picCertidoes.TabIndex = 109
        '
        'trgCertidao
        '
        Me.trgCertidao.AutoRedraw = True
        Me.trgCertidao.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
        Me.trgCertidao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.trgCertidao.HeaderBackColor = System.Drawing.SystemColors.InactiveCaption
        Me.trgCertidao.HelpContextID = 520
        Me.trgCertidao.KeyPreview = True
        SUGridColumn63.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SUGridColumn63.Header = "Ano"
        SUGridColumn63.Length = 0
        SUGridColumn63.Mask = "####"
        SUGridColumn63.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SUGridColumn63.VListStyle = 0
        SUGridColumn63.Width = 6
        SUGridColumn63.ZeroIsValid = False
        SUGridColumn64.Alignment = PrilaLio.SUGridAlignment.Right
        SUGridColumn64.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SUGridColumn64.Header = "Núm. da Certidão"
        SUGridColumn64.HeaderAlign = PrilaLio.SUGridAlignment.Right
        SUGridColumn64.LeaveIfEmpty = True
        SUGridColumn64.LeaveIfZero = True
        SUGridColumn64.Length = 0
        SUGridColumn64.Mask = "#######"
        SUGridColumn64.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SUGridColumn64.VListStyle = 0
        SUGridColumn64.ZeroIsValid = False
        SUGridColumn65.Alignment = PrilaLio.SUGridAlignment.Right
        SUGridColumn65.Editable = True
        SUGridColumn65.Header = "Núm. do Cadastro"
        SUGridColumn65.HeaderAlign = PrilaLio.SUGridAlignment.Right
        SUGridColumn65.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SUGridColumn65.Visible = False
        SUGridColumn65.VListStyle = 0
        SUGridColumn65.Width = 16
        SUGridColumn65.ZeroIsValid = False
        SUGridColumn66.DataType = PrilaLio.SUGridColumnDataType.[Date]
        SUGridColumn66.Header = "Data de Emissão"
        SUGridColumn66.Mask = "DD/MM/YYYY"
        SUGridColumn66.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SUGridColumn66.VListStyle = 0
        SUGridColumn66.Width = 14
        SUGridColumn66.ZeroIsValid = False
        SUGridColumn67.Alignment = PrilaLio.SUGridAlignment.Left
        SUGridColumn67.Header = "Nome da Pessoa"
        SUGridColumn67.HeaderAlign = PrilaLio.SUGridAlignment.Left
        SUGridColumn67.Length = 30
        SUGridColumn67.Mask = "&&&&&"
        SUGridColumn67.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SUGridColumn67.VListStyle = 0
        SUGridColumn67.Width = 30
        SUGridColumn67.ZeroIsValid = False
        SUGridColumn68.Alignment = PrilaLio.SUGridAlignment.Right
        SUGridColumn68.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SUGridColumn68.Header = "Valor Original"
        SUGridColumn68.HeaderAlign = PrilaLio.SUGridAlignment.Right
        SUGridColumn68.Length = 0
        SUGridColumn68.Mask = "###,###,##0.00"
        SUGridColumn68.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SUGridColumn68.VListStyle = 0
        SUGridColumn68.Width = 14
        SUGridColumn68.ZeroIsValid = False
        SUGridColumn69.Alignment = PrilaLio.SUGridAlignment.Right
        SUGridColumn69.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SUGridColumn69.Header = "Valor Juro"
        SUGridColumn69.HeaderAlign = PrilaLio.SUGridAlignment.Right
        SUGridColumn69.Length = 0
        SUGridColumn69.Mask = "###,###,##0.00"
        SUGridColumn69.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SUGridColumn69.VListStyle = 0
        SUGridColumn69.Width = 14
        SUGridColumn69.ZeroIsValid = False
        SUGridColumn70.Alignment = PrilaLio.SUGridAlignment.Right
        SUGridColumn70.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SUGridColumn70.Header = "Valor Multa"
        SUGridColumn70.HeaderAlign = PrilaLio.SUGridAlignment.Right
        SUGridColumn70.Length = 0
        SUGridColumn70.Mask = "###,###,##0.00"
        SUGridColumn70.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SUGridColumn70.VListStyle = 0
        SUGridColumn70.Width = 14
        SUGridColumn70.ZeroIsValid = False
        SUGridColumn71.Alignment = PrilaLio.SUGridAlignment.Right
        SUGridColumn71.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SUGridColumn71.Header = "Valor Correção"
        SUGridColumn71.HeaderAlign = PrilaLio.SUGridAlignment.Right
        SUGridColumn71.Length = 0
        SUGridColumn71.Mask = "###,###,##0.00"
        SUGridColumn71.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SUGridColumn71.VListStyle = 0
        SUGridColumn71.ZeroIsValid = False
        SUGridColumn72.Alignment = PrilaLio.SUGridAlignment.Right
        SUGridColumn72.DataType = PrilaLio.SUGridColumnDataType.Numeric
        SUGridColumn72.Header = "Valor Corrigido"
        SUGridColumn72.HeaderAlign = PrilaLio.SUGridAlignment.Right
        SUGridColumn72.Length = 0
        SUGridColumn72.Mask = "###,###,##0.00"
        SUGridColumn72.Scrollbar = PrilaLio.SUGridScrollBar.Never
        SUGridColumn72.VListStyle = 0
        SUGridColumn72.Width = 14
        SUGridColumn72.ZeroIsValid = False
        SUGridLayout7.Columns.Add(SUGridColumn63)
        SUGridLayout7.Columns.Add(SUGridColumn64)
        SUGridLayout7.Columns.Add(SUGridColumn65)
        SUGridLayout7.Columns.Add(SUGridColumn66)
        SUGridLayout7.Columns.Add(SUGridColumn67)
        SUGridLayout7.Columns.Add(SUGridColumn68)
        SUGridLayout7.Columns.Add(SUGridColumn69)
        SUGridLayout7.Columns.Add(SUGridColumn70)
        SUGridLayout7.Columns.Add(SUGridColumn71)
        SUGridLayout7.Columns.Add(SUGridColumn72)
        Me.trgCertidao.Layouts.Add(SUGridLayout7)
        Me.trgCertidao.LineInsertType = PrilaLio.SUGridLineInsertType.[Default]
        Me.trgCertidao.Location = New System.Drawing.Point(12, 14)
        Me.trgCertidao.Name = "trgCertidao"
        Me.trgCertidao.RemoveEmptyRowOnExit = True
        Me.trgCertidao.Size = New System.Drawing.Size(666, 196)
        Me.trgCertidao.TabIndex = 110
        '
        'picAndamentos
        '
        Me.picAndamentos.AutoRedraw = True
        Me.picAndamentos.BackColor = System.Drawing.SystemColors.Control
        Me.picAndamentos.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.picAndamentos.Controls.Add(Me.picTabsInternaAndamentos)
        Me.picAndamentos.Controls.Add(Me.cmdPrimeiraSequencia)
        Me.picAndamentos.Controls.Add(Me.cmdUltimaSequencia)
        Me.picAndamentos.Controls.Add(Me.cmdSequenciaAnterior)
        Me.picAndamentos.Controls.Add(Me.cmdSequenciaPosterior)
        Me.picAndamentos.Controls.Add(Me.lblPrazoFase)
        Me.picAndamentos.Controls.Add(Me.Label52)
        Me.picAndamentos.Controls.Add(Me.lblDtTermino)
        Me.picAndamentos.Controls.Add(Me.Label53)
        Me.picAndamentos.Controls.Add(Me.lblDtInicio)
        Me.picAndamentos.Controls.Add(Me.Label54)
        Me.picAndamentos.Controls.Add(Me.lblFaseAndamento)
        Me.picAndamentos.Controls.Add(Me.Label55)
        Me.picAndamentos.Controls.Add(Me.lblNrSequencia)
        Me.picAndamentos.Controls.Add(Me.Label2_002)
        Me.picAndamentos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picAndamentos.ForeColor = System.Drawing.SystemColors.Control
        Me.picAndamentos.Location = New System.Drawing.Point(41, 227)
        Me.picAndamentos.Name = "picAndamentos"
        Me.picAndamentos.Size = New System.Drawing.Size(700, 241)
        Me.picAndamentos.TabIndex = 104
        '
        'picTabsInternaAndamentos
        '
        Me.picTabsInternaAndamentos.AutoRedraw = True
        Me.picTabsInternaAndamentos.BackColor = System.Drawing.SystemColors.Control
        Me.picTabsInternaAndamentos.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.picTabsInternaAndamentos.Controls.Add(Me.picAndamentosDescFase)
        Me.picTabsInternaAndamentos.Controls.Add(Me.picAndamentosObsFase)
        Me.picTabsInternaAndamentos.Controls.Add(Me.picAndamentosDadosGerais)
        Me.picTabsInternaAndamentos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picTabsInternaAndamentos.ForeColor = System.Drawing.SystemColors.Control
        Me.picTabsInternaAndamentos.Location = New System.Drawing.Point(30, 26)
        Me.picTabsInternaAndamentos.Name = "picTabsInternaAndamentos"
        Me.picTabsInternaAndamentos.Size = New System.Drawing.Size(693, 193)
        Me.picTabsInternaAndamentos.TabIndex = 160
        '
        'picAndamentosDescFase
        '
        Me.picAndamentosDescFase.BackColor = System.Drawing.SystemColors.Control
        Me.picAndamentosDescFase.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.picAndamentosDescFase.Controls.Add(Me.mskDescFase)
        Me.picAndamentosDescFase.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picAndamentosDescFase.ForeColor = System.Drawing.SystemColors.Control
        Me.picAndamentosDescFase.Location = New System.Drawing.Point(55, 44)
        Me.picAndamentosDescFase.Name = "picAndamentosDescFase"
        Me.picAndamentosDescFase.Size = New System.Drawing.Size(673, 150)
        Me.picAndamentosDescFase.TabIndex = 163
        '
        'mskDescFase
        '
        Me.mskDescFase.BackColor = System.Drawing.SystemColors.Control
        Me.mskDescFase.ConsiderNullAsZero = False
        Me.mskDescFase.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskDescFase.KeyPreview = True
        Me.mskDescFase.Location = New System.Drawing.Point(8, 16)
        Me.mskDescFase.Locked6 = True
        Me.mskDescFase.MaxLength = 4000
        Me.mskDescFase.MultiLine = True
        Me.mskDescFase.Name = "mskDescFase"
        Me.mskDescFase.Size = New System.Drawing.Size(660, 125)
        Me.mskDescFase.TabIndex = 164
        '
        'picAndamentosObsFase
        '
        Me.picAndamentosObsFase.BackColor = System.Drawing.SystemColors.Control
        Me.picAndamentosObsFase.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.picAndamentosObsFase.Controls.Add(Me.mskObsFase)
        Me.picAndamentosObsFase.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picAndamentosObsFase.ForeColor = System.Drawing.SystemColors.Control
        Me.picAndamentosObsFase.Location = New System.Drawing.Point(24, 14)
        Me.picAndamentosObsFase.Name = "picAndamentosObsFase"
        Me.picAndamentosObsFase.Size = New System.Drawing.Size(673, 150)
        Me.picAndamentosObsFase.TabIndex = 161
        '
        'mskObsFase
        '
        Me.mskObsFase.BackColor = System.Drawing.SystemColors.Control
        Me.mskObsFase.ConsiderNullAsZero = False
        Me.mskObsFase.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskObsFase.KeyPreview = True
        Me.mskObsFase.Location = New System.Drawing.Point(8, 16)
        Me.mskObsFase.Locked6 = True
        Me.mskObsFase.MaxLength = 1000
        Me.mskObsFase.MultiLine = True
        Me.mskObsFase.Name = "mskObsFase"
        Me.mskObsFase.Size = New System.Drawing.Size(660, 125)
        Me.mskObsFase.TabIndex = 162
        '
        'picAndamentosDadosGerais
        '
        Me.picAndamentosDadosGerais.BackColor = System.Drawing.SystemColors.Control
        Me.picAndamentosDadosGerais.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.picAndamentosDadosGerais.Controls.Add(Me.Label64)
        Me.picAndamentosDadosGerais.Controls.Add(Me.lblTipoAto)
        Me.picAndamentosDadosGerais.Controls.Add(Me.lbldtAtoJuiz)
        Me.picAndamentosDadosGerais.Controls.Add(Me.Label18)
        Me.picAndamentosDadosGerais.Controls.Add(Me.Label48)
        Me.picAndamentosDadosGerais.Controls.Add(Me.Label51)
        Me.picAndamentosDadosGerais.Controls.Add(Me.lblDestinoRemessa)
        Me.picAndamentosDadosGerais.Controls.Add(Me.lblSetorServentia)
        Me.picAndamentosDadosGerais.Controls.Add(Me.Label49)
        Me.picAndamentosDadosGerais.Controls.Add(Me.Label56)
        Me.picAndamentosDadosGerais.Controls.Add(Me.Label58)
        Me.picAndamentosDadosGerais.Controls.Add(Me.Label59)
        Me.picAndamentosDadosGerais.Controls.Add(Me.lblNrMaco)
        Me.picAndamentosDadosGerais.Controls.Add(Me.lblTipoArquivamento)
        Me.picAndamentosDadosGerais.Controls.Add(Me.lblDtPublicacao)
        Me.picAndamentosDadosGerais.Controls.Add(Me.lblnrflsDiario)
        Me.picAndamentosDadosGerais.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picAndamentosDadosGerais.ForeColor = System.Drawing.SystemColors.Control
        Me.picAndamentosDadosGerais.Location = New System.Drawing.Point(146, 82)
        Me.picAndamentosDadosGerais.Name = "picAndamentosDadosGerais"
        Me.picAndamentosDadosGerais.Size = New System.Drawing.Size(673, 150)
        Me.picAndamentosDadosGerais.TabIndex = 165
        '
        'Label64
        '
        Me.Label64.BackColor = System.Drawing.SystemColors.Control
        Me.Label64.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label64.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label64.Location = New System.Drawing.Point(-32, 95)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(179, 17)
        Me.Label64.TabIndex = 181
        Me.Label64.Text = "Tipo do Ato:"
        Me.Label64.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblTipoAto
        '
        Me.lblTipoAto.BackColor = System.Drawing.Color.White
        Me.lblTipoAto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoAto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTipoAto.Location = New System.Drawing.Point(152, 95)
        Me.lblTipoAto.Name = "lblTipoAto"
        Me.lblTipoAto.Size = New System.Drawing.Size(137, 13)
        Me.lblTipoAto.TabIndex = 180
        '
        'lbldtAtoJuiz
        '
        Me.lbldtAtoJuiz.BackColor = System.Drawing.Color.White
        Me.lbldtAtoJuiz.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldtAtoJuiz.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbldtAtoJuiz.Location = New System.Drawing.Point(152, 59)
        Me.lbldtAtoJuiz.Name = "lbldtAtoJuiz"
        Me.lbldtAtoJuiz.Size = New System.Drawing.Size(73, 13)
        Me.lbldtAtoJuiz.TabIndex = 179
        Me.lbldtAtoJuiz.Text = "99/99/9999"
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.SystemColors.Control
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(-32, 59)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(179, 17)
        Me.Label18.TabIndex = 178
        Me.Label18.Text = "Data do Ato do Juiz:"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label48
        '
        Me.Label48.BackColor = System.Drawing.SystemColors.Control
        Me.Label48.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label48.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label48.Location = New System.Drawing.Point(-32, 5)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(179, 17)
        Me.Label48.TabIndex = 177
        Me.Label48.Text = "Setor de Serventia:"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label51
        '
        Me.Label51.BackColor = System.Drawing.SystemColors.Control
        Me.Label51.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label51.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label51.Location = New System.Drawing.Point(-32, 23)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(179, 17)
        Me.Label51.TabIndex = 176
        Me.Label51.Text = "Destino Remessa:"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDestinoRemessa
        '
        Me.lblDestinoRemessa.BackColor = System.Drawing.Color.White
        Me.lblDestinoRemessa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDestinoRemessa.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDestinoRemessa.Location = New System.Drawing.Point(152, 23)
        Me.lblDestinoRemessa.Name = "lblDestinoRemessa"
        Me.lblDestinoRemessa.Size = New System.Drawing.Size(529, 13)
        Me.lblDestinoRemessa.TabIndex = 175
        '
        'lblSetorServentia
        '
        Me.lblSetorServentia.BackColor = System.Drawing.Color.White
        Me.lblSetorServentia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSetorServentia.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSetorServentia.Location = New System.Drawing.Point(152, 5)
        Me.lblSetorServentia.Name = "lblSetorServentia"
        Me.lblSetorServentia.Size = New System.Drawing.Size(529, 13)
        Me.lblSetorServentia.TabIndex = 174
        '
        'Label49
        '
        Me.Label49.BackColor = System.Drawing.SystemColors.Control
        Me.Label49.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label49.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label49.Location = New System.Drawing.Point(-32, 113)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(179, 17)
        Me.Label49.TabIndex = 173
        Me.Label49.Text = "Data de Publicação:"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label56
        '
        Me.Label56.BackColor = System.Drawing.SystemColors.Control
        Me.Label56.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label56.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label56.Location = New System.Drawing.Point(-32, 133)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(179, 17)
        Me.Label56.TabIndex = 172
        Me.Label56.Text = "Nr. da Folha no Diário Oficial:"
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label58
        '
        Me.Label58.BackColor = System.Drawing.SystemColors.Control
        Me.Label58.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label58.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label58.Location = New System.Drawing.Point(-32, 77)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(179, 17)
        Me.Label58.TabIndex = 171
        Me.Label58.Text = "Tipo de Arquivamento:"
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label59
        '
        Me.Label59.BackColor = System.Drawing.SystemColors.Control
        Me.Label59.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label59.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label59.Location = New System.Drawing.Point(-32, 41)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(179, 17)
        Me.Label59.TabIndex = 170
        Me.Label59.Text = "Número do Maço:"
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblNrMaco
        '
        Me.lblNrMaco.BackColor = System.Drawing.Color.White
        Me.lblNrMaco.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNrMaco.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNrMaco.Location = New System.Drawing.Point(152, 41)
        Me.lblNrMaco.Name = "lblNrMaco"
        Me.lblNrMaco.Size = New System.Drawing.Size(33, 13)
        Me.lblNrMaco.TabIndex = 169
        Me.lblNrMaco.Text = "9999"
        '
        'lblTipoArquivamento
        '
        Me.lblTipoArquivamento.BackColor = System.Drawing.Color.White
        Me.lblTipoArquivamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoArquivamento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTipoArquivamento.Location = New System.Drawing.Point(152, 77)
        Me.lblTipoArquivamento.Name = "lblTipoArquivamento"
        Me.lblTipoArquivamento.Size = New System.Drawing.Size(137, 13)
        Me.lblTipoArquivamento.TabIndex = 168
        '
        'lblDtPublicacao
        '
        Me.lblDtPublicacao.BackColor = System.Drawing.Color.White
        Me.lblDtPublicacao.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDtPublicacao.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDtPublicacao.Location = New System.Drawing.Point(152, 113)
        Me.lblDtPublicacao.Name = "lblDtPublicacao"
        Me.lblDtPublicacao.Size = New System.Drawing.Size(73, 13)
        Me.lblDtPublicacao.TabIndex = 167
        Me.lblDtPublicacao.Text = "99/99/9999"
        '
        'lblnrflsDiario
        '
        Me.lblnrflsDiario.BackColor = System.Drawing.Color.White
        Me.lblnrflsDiario.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblnrflsDiario.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblnrflsDiario.Location = New System.Drawing.Point(152, 133)
        Me.lblnrflsDiario.Name = "lblnrflsDiario"
        Me.lblnrflsDiario.Size = New System.Drawing.Size(33, 13)
        Me.lblnrflsDiario.TabIndex = 166
        Me.lblnrflsDiario.Text = "9999"
        '
        'cmdPrimeiraSequencia
        '
        Me.cmdPrimeiraSequencia.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPrimeiraSequencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPrimeiraSequencia.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrimeiraSequencia.Image = CType(resources.GetObject("cmdPrimeiraSequencia.Image"), System.Drawing.Image)
        Me.cmdPrimeiraSequencia.Location = New System.Drawing.Point(144, 8)
        Me.cmdPrimeiraSequencia.Name = "cmdPrimeiraSequencia"
        Me.cmdPrimeiraSequencia.Picture = CType(resources.GetObject("cmdPrimeiraSequencia.Picture"), System.Drawing.Image)
        Me.cmdPrimeiraSequencia.Size = New System.Drawing.Size(17, 21)
        Me.cmdPrimeiraSequencia.Style = VBLibrary.VBRUN.ButtonConstants.vbButtonGraphical
        Me.cmdPrimeiraSequencia.TabIndex = 149
        Me.cmdPrimeiraSequencia.TabStop = False
        Me.cmdPrimeiraSequencia.UseMaskColor = True
        Me.cmdPrimeiraSequencia.UseVisualStyleBackColor = False
        '
        'cmdUltimaSequencia
        '
        Me.cmdUltimaSequencia.BackColor = System.Drawing.SystemColors.Control
        Me.cmdUltimaSequencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdUltimaSequencia.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdUltimaSequencia.Image = CType(resources.GetObject("cmdUltimaSequencia.Image"), System.Drawing.Image)
        Me.cmdUltimaSequencia.Location = New System.Drawing.Point(195, 8)
        Me.cmdUltimaSequencia.Name = "cmdUltimaSequencia"
        Me.cmdUltimaSequencia.Picture = CType(resources.GetObject("cmdUltimaSequencia.Picture"), System.Drawing.Image)
        Me.cmdUltimaSequencia.Size = New System.Drawing.Size(17, 21)
        Me.cmdUltimaSequencia.Style = VBLibrary.VBRUN.ButtonConstants.vbButtonGraphical
        Me.cmdUltimaSequencia.TabIndex = 148
        Me.cmdUltimaSequencia.TabStop = False
        Me.cmdUltimaSequencia.UseMaskColor = True
        Me.cmdUltimaSequencia.UseVisualStyleBackColor = False
        '
        'cmdSequenciaAnterior
        '
        Me.cmdSequenciaAnterior.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSequenciaAnterior.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSequenciaAnterior.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSequenciaAnterior.Image = CType(resources.GetObject("cmdSequenciaAnterior.Image"), System.Drawing.Image)
        Me.cmdSequenciaAnterior.Location = New System.Drawing.Point(161, 8)
        Me.cmdSequenciaAnterior.Name = "cmdSequenciaAnterior"
        Me.cmdSequenciaAnterior.Picture = CType(resources.GetObject("cmdSequenciaAnterior.Picture"), System.Drawing.Image)
        Me.cmdSequenciaAnterior.Size = New System.Drawing.Size(17, 21)
        Me.cmdSequenciaAnterior.Style = VBLibrary.VBRUN.ButtonConstants.vbButtonGraphical
        Me.cmdSequenciaAnterior.TabIndex = 147
        Me.cmdSequenciaAnterior.TabStop = False
        Me.cmdSequenciaAnterior.UseMaskColor = True
        Me.cmdSequenciaAnterior.UseVisualStyleBackColor = False
        '
        'cmdSequenciaPosterior
        '
        Me.cmdSequenciaPosterior.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSequenciaPosterior.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSequenciaPosterior.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSequenciaPosterior.Image = CType(resources.GetObject("cmdSequenciaPosterior.Image"), System.Drawing.Image)
        Me.cmdSequenciaPosterior.Location = New System.Drawing.Point(178, 8)
        Me.cmdSequenciaPosterior.Name = "cmdSequenciaPosterior"
        Me.cmdSequenciaPosterior.Picture = CType(resources.GetObject("cmdSequenciaPosterior.Picture"), System.Drawing.Image)
        Me.cmdSequenciaPosterior.Size = New System.Drawing.Size(17, 21)
        Me.cmdSequenciaPosterior.Style = VBLibrary.VBRUN.ButtonConstants.vbButtonGraphical
        Me.cmdSequenciaPosterior.TabIndex = 146
        Me.cmdSequenciaPosterior.TabStop = False
        Me.cmdSequenciaPosterior.UseMaskColor = True
        Me.cmdSequenciaPosterior.UseVisualStyleBackColor = False
        '
        'lblPrazoFase
        '
        Me.lblPrazoFase.BackColor = System.Drawing.SystemColors.Window
        Me.lblPrazoFase.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrazoFase.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrazoFase.Location = New System.Drawing.Point(616, 8)
        Me.lblPrazoFase.Name = "lblPrazoFase"
        Me.lblPrazoFase.Size = New System.Drawing.Size(35, 13)
        Me.lblPrazoFase.TabIndex = 159
        Me.lblPrazoFase.Text = "9999"
        '
        'Label52
        '
        Me.Label52.BackColor = System.Drawing.SystemColors.Control
        Me.Label52.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label52.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label52.Location = New System.Drawing.Point(528, 8)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(83, 17)
        Me.Label52.TabIndex = 158
        Me.Label52.Text = "Prazo da Fase:"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDtTermino
        '
        Me.lblDtTermino.BackColor = System.Drawing.Color.White
        Me.lblDtTermino.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDtTermino.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDtTermino.Location = New System.Drawing.Point(440, 8)
        Me.lblDtTermino.Name = "lblDtTermino"
        Me.lblDtTermino.Size = New System.Drawing.Size(73, 13)
        Me.lblDtTermino.TabIndex = 157
        Me.lblDtTermino.Text = "99/99/9999"
        '
        'Label53
        '
        Me.Label53.BackColor = System.Drawing.SystemColors.Control
        Me.Label53.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label53.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label53.Location = New System.Drawing.Point(381, 8)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(54, 17)
        Me.Label53.TabIndex = 156
        Me.Label53.Text = "Término:"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblDtInicio
        '
        Me.lblDtInicio.BackColor = System.Drawing.Color.White
        Me.lblDtInicio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDtInicio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDtInicio.Location = New System.Drawing.Point(288, 8)
        Me.lblDtInicio.Name = "lblDtInicio"
        Me.lblDtInicio.Size = New System.Drawing.Size(73, 13)
        Me.lblDtInicio.TabIndex = 155
        Me.lblDtInicio.Text = "99/99/9999"
        '
        'Label54
        '
        Me.Label54.BackColor = System.Drawing.SystemColors.Control
        Me.Label54.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label54.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label54.Location = New System.Drawing.Point(240, 8)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(43, 17)
        Me.Label54.TabIndex = 154
        Me.Label54.Text = "Início:"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblFaseAndamento
        '
        Me.lblFaseAndamento.BackColor = System.Drawing.Color.White
        Me.lblFaseAndamento.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFaseAndamento.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFaseAndamento.Location = New System.Drawing.Point(112, 32)
        Me.lblFaseAndamento.Name = "lblFaseAndamento"
        Me.lblFaseAndamento.Size = New System.Drawing.Size(313, 13)
        Me.lblFaseAndamento.TabIndex = 153
        '
        'Label55
        '
        Me.Label55.BackColor = System.Drawing.SystemColors.Control
        Me.Label55.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label55.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label55.Location = New System.Drawing.Point(11, 32)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(96, 17)
        Me.Label55.TabIndex = 152
        Me.Label55.Text = "Fase do Processo:"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblNrSequencia
        '
        Me.lblNrSequencia.BackColor = System.Drawing.SystemColors.Window
        Me.lblNrSequencia.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNrSequencia.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNrSequencia.Location = New System.Drawing.Point(112, 13)
        Me.lblNrSequencia.Name = "lblNrSequencia"
        Me.lblNrSequencia.Size = New System.Drawing.Size(27, 13)
        Me.lblNrSequencia.TabIndex = 151
        Me.lblNrSequencia.Text = "999"
        '
        'Label2_002
        '
        Me.Label2_002.BackColor = System.Drawing.SystemColors.Control
        Me.Label2_002.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
        Me.Label2_002.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2_002.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2_002.Location = New System.Drawing.Point(-9, 13)
        Me.Label2_002.Name = "Label2_002"
        Me.Label2_002.Size = New System.Drawing.Size(115, 13)
        Me.Label2_002.TabIndex = 150
        Me.Label2_002.Text = "Seqüência:"
        Me.Label2_002.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'picDadosGerais
        '
        Me.picDadosGerais.AutoRedraw = True
        Me.picDadosGerais.BackColor = System.Drawing.SystemColors.Control
        Me.picDadosGerais.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
        Me.picDadosGerais.Controls.Add(Me.frmSAJ)
        Me.picDadosGerais.Controls.Add(Me.picEmailVara)
        Me.picDadosGerais.Controls.Add(Me.picEmailHabilitado)
        Me.picDadosGerais.Controls.Add(Me.picSiteHabilitado)
        Me.picDadosGerais.Controls.Add(Me.lblProbabilidadePerda)
        Me.picDadosGerais.Controls.Add(Me.Label71)
        Me.picDadosGerais.Controls.Add(Me.lblValorEstimado)
        Me.picDadosGerais.Controls.Add(Me.Label70)
        Me.picDadosGerais.Controls.Add(Me.lblValorPedidoCausa)
        Me.picDadosGerais.Controls.Add(Me.Label68)
        Me.picDadosGerais.Controls.Add(Me.lblJulgamento)
        Me.picDadosGerais.Controls.Add(Me.Label57)
        Me.picDadosGerais.Controls.Add(Me.lblNivelInstancia)
        Me.picDadosGerais.Controls.Add(Me.Label63)
        Me.picDadosGerais.Controls.Add(Me.Label19)
        Me.picDadosGerais.Controls.Add(Me.Label25)
        Me.picDadosGerais.Controls.Add(Me.Label26_000)
        Me.picDadosGerais.Controls.Add(Me.Label27)
        Me.picDadosGerais.Controls.Add(Me.Label28)
        Me.picDadosGerais.Controls.Add(Me.Label29)
        Me.picDadosGerais.Controls.Add(Me.Label30)
        Me.picDadosGerais.Controls.Add(Me.Label31)
    End Sub

End Class
