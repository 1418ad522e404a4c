Imports VB = Microsoft.VisualBasic
Imports VB6 = VBLibrary

Partial Class frmConsultaProcessos
	Inherits PrilaLio.SUForm
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart5()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsultaProcessos))
		Dim SuGridLayout1 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout
		Dim SuGridColumn2 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
		Dim SuGridColumn24 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
		Dim SuGridColumn25 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
		Dim SuGridColumn26 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
		Dim SuGridLayout2 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout
		Dim SuGridColumn3 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
		Dim SuGridVListItem4 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem
		Dim SuGridVListItem5 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem
		Dim SuGridColumn4 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
		Dim SuGridColumn7 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
		Dim SuGridColumn8 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
		Dim SuGridColumn10 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
		Dim SuGridColumn5 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
		Dim SuGridLayout3 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout
		Dim SuGridColumn11 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
		Dim SuGridColumn12 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
		Dim SuGridColumn13 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
		Dim SuGridVListItem19 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem
		Dim SuGridVListItem20 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem
		Dim SuGridVListItem21 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem
		Dim SuGridVListItem22 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem
		Dim SuGridVListItem23 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem
		Dim SuGridVListItem24 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem
		Dim SuGridVListItem25 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem
		Dim SuGridVListItem26 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem
		Dim SuGridVListItem27 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem
		Dim SuGridVListItem28 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem
		Dim SuGridVListItem29 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem
		Dim SuGridColumn14 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
		Dim SuGridVListItem30 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem
		Dim SuGridVListItem31 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem
		Dim SuGridColumn15 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
		Dim SuGridColumn16 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
		Dim SuGridColumn17 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
		Dim SuGridVListItem32 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem
		Dim SuGridVListItem33 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem
		Dim SuGridLayout4 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout
		Dim SuGridColumn18 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
		Dim SuGridColumn19 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
		Dim SuGridColumn20 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
		Dim SuGridVListItem34 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem
		Dim SuGridVListItem35 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem
		Dim SuGridVListItem36 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem
		Dim SuGridVListItem37 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem
		Dim SuGridVListItem38 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem
		Dim SuGridVListItem39 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem
		Dim SuGridVListItem40 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem
		Dim SuGridVListItem6 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem
		Dim SuGridVListItem7 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem
		Dim SuGridVListItem8 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem
		Dim SuGridVListItem9 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem
		Dim SuGridColumn1 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
		Dim SuGridVListItem1 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem
		Dim SuGridVListItem10 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem
		Dim SuGridColumn6 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
		Dim SuGridColumn9 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
		Dim SuGridColumn81 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
		Dim SuGridVListItem41 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem
		Dim SuGridVListItem42 As PrilaLio.SUGridVListItem = New PrilaLio.SUGridVListItem
		'
		'trgCustasProcesso
		'
		SuGridColumn2.Alignment = PrilaLio.SUGridAlignment.Right
		SuGridColumn2.DataType = PrilaLio.SUGridColumnDataType.Numeric
		SuGridColumn2.Header = "Código"
		SuGridColumn2.HeaderAlign = PrilaLio.SUGridAlignment.Right
		SuGridColumn2.Length = 0
		SuGridColumn2.Mask = "###"
		SuGridColumn2.Scrollbar = PrilaLio.SUGridScrollBar.Never
		SuGridColumn2.VListStyle = PrilaLio.SUGridVListStyle.Text
		SuGridColumn2.Width = 12
		SuGridColumn2.ZeroIsValid = False
		SuGridColumn24.Alignment = PrilaLio.SUGridAlignment.Left
		SuGridColumn24.Header = "Tipo de Custas"
		SuGridColumn24.HeaderAlign = PrilaLio.SUGridAlignment.Left
		SuGridColumn24.Mask = "&&&&&"
		SuGridColumn24.Scrollbar = PrilaLio.SUGridScrollBar.Never
		SuGridColumn24.VListStyle = PrilaLio.SUGridVListStyle.Text
		SuGridColumn24.Width = 50
		SuGridColumn24.ZeroIsValid = False
		SuGridColumn25.DataType = PrilaLio.SUGridColumnDataType.[Date]
		SuGridColumn25.Header = "Data das Custas"
		SuGridColumn25.Length = 0
		SuGridColumn25.Mask = "DD/MM/YYYY"
		SuGridColumn25.Scrollbar = PrilaLio.SUGridScrollBar.Never
		SuGridColumn25.VListStyle = PrilaLio.SUGridVListStyle.Text
		SuGridColumn25.Width = 14
		SuGridColumn25.ZeroIsValid = False
		SuGridColumn26.Alignment = PrilaLio.SUGridAlignment.Right
		SuGridColumn26.DataType = PrilaLio.SUGridColumnDataType.Numeric
		SuGridColumn26.Header = "Valor das Custas"
		SuGridColumn26.HeaderAlign = PrilaLio.SUGridAlignment.Right
		SuGridColumn26.Length = 0
		SuGridColumn26.Mask = "###,###,##0.00"
		SuGridColumn26.Scrollbar = PrilaLio.SUGridScrollBar.Never
		SuGridColumn26.VListStyle = PrilaLio.SUGridVListStyle.Text
		SuGridColumn26.Width = 17
		SuGridColumn26.ZeroIsValid = False
		SuGridLayout1.Columns.Add(SuGridColumn2)
		SuGridLayout1.Columns.Add(SuGridColumn24)
		SuGridLayout1.Columns.Add(SuGridColumn25)
		SuGridLayout1.Columns.Add(SuGridColumn26)
		Me.trgCustasProcesso.Layouts.Add(SuGridLayout1)
		Me.trgCustasProcesso.LineInsertType = PrilaLio.SUGridLineInsertType.[Default]
		Me.trgCustasProcesso.Location = New System.Drawing.Point(48, 24)
		Me.trgCustasProcesso.Name = "trgCustasProcesso"
		Me.trgCustasProcesso.RemoveEmptyRowOnExit = True
		Me.trgCustasProcesso.Size = New System.Drawing.Size(593, 178)
		Me.trgCustasProcesso.TabIndex = 106
		'
		'lblTotalCustas
		'
		Me.lblTotalCustas.BackColor = System.Drawing.SystemColors.Window
		Me.lblTotalCustas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTotalCustas.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblTotalCustas.Location = New System.Drawing.Point(524, 215)
		Me.lblTotalCustas.Name = "lblTotalCustas"
		Me.lblTotalCustas.Size = New System.Drawing.Size(119, 13)
		Me.lblTotalCustas.TabIndex = 108
		Me.lblTotalCustas.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label43
		'
		Me.Label43.BackColor = System.Drawing.SystemColors.Control
		Me.Label43.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
		Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label43.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label43.Location = New System.Drawing.Point(426, 215)
		Me.Label43.Name = "Label43"
		Me.Label43.Size = New System.Drawing.Size(99, 17)
		Me.Label43.TabIndex = 107
		Me.Label43.Text = "Total das Custas:"
		Me.Label43.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'picCompromissos
		'
		Me.picCompromissos.AutoRedraw = True
		Me.picCompromissos.BackColor = System.Drawing.SystemColors.Control
		Me.picCompromissos.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSSolid
		Me.picCompromissos.Controls.Add(Me.trgAgenda)
		Me.picCompromissos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.picCompromissos.ForeColor = System.Drawing.SystemColors.Control
		Me.picCompromissos.Location = New System.Drawing.Point(36, 38)
		Me.picCompromissos.Name = "picCompromissos"
		Me.picCompromissos.Size = New System.Drawing.Size(673, 240)
		Me.picCompromissos.TabIndex = 192
		'
		'trgAgenda
		'
		Me.trgAgenda.AutoRedraw = True
		Me.trgAgenda.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
		Me.trgAgenda.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.trgAgenda.HeaderAlign = PrilaLio.SUGridAlignment.Left
		Me.trgAgenda.HeaderBackColor = System.Drawing.SystemColors.InactiveCaption
		Me.trgAgenda.HeaderFontStyle = PrilaLio.SUGridFontStyle.Bold
		Me.trgAgenda.KeyPreview = True
		SuGridColumn3.Header = "X"
		SuGridColumn3.Mask = "&&&&&"
		SuGridColumn3.Scrollbar = PrilaLio.SUGridScrollBar.Never
		SuGridVListItem4.Data = "0"
		SuGridVListItem4.Picture = CType(resources.GetObject("SuGridVListItem4.Picture"), System.Drawing.Image)
		SuGridVListItem4.Text = ""
		SuGridVListItem5.Data = "-1"
		SuGridVListItem5.Picture = CType(resources.GetObject("SuGridVListItem5.Picture"), System.Drawing.Image)
		SuGridVListItem5.Text = ""
		SuGridColumn3.VList.Add(SuGridVListItem4)
		SuGridColumn3.VList.Add(SuGridVListItem5)
		SuGridColumn3.VListDefault = 1
		SuGridColumn3.VListStyle = PrilaLio.SUGridVListStyle.Translate
		SuGridColumn3.VListTranslate = True
		SuGridColumn3.Width = 2
		SuGridColumn3.ZeroIsValid = False
		SuGridColumn4.Header = "Data"
		SuGridColumn4.Mask = "&&&&&"
		SuGridColumn4.Scrollbar = PrilaLio.SUGridScrollBar.Never
		SuGridColumn4.VListStyle = PrilaLio.SUGridVListStyle.Text
		SuGridColumn4.Width = 10
		SuGridColumn4.ZeroIsValid = False
		SuGridColumn7.Editable = True
		SuGridColumn7.Header = "Hora"
		SuGridColumn7.Mask = "&&&&&"
		SuGridColumn7.Scrollbar = PrilaLio.SUGridScrollBar.Never
		SuGridColumn7.VListStyle = PrilaLio.SUGridVListStyle.Text
		SuGridColumn7.Width = 8
		SuGridColumn7.ZeroIsValid = False
		SuGridColumn8.Alignment = PrilaLio.SUGridAlignment.Left
		SuGridColumn8.Editable = True
		SuGridColumn8.Header = "Compromisso"
		SuGridColumn8.HeaderAlign = PrilaLio.SUGridAlignment.Left
		SuGridColumn8.Mask = "&&&&&"
		SuGridColumn8.Scrollbar = PrilaLio.SUGridScrollBar.Never
		SuGridColumn8.VListStyle = PrilaLio.SUGridVListStyle.Text
		SuGridColumn8.Width = 12
		SuGridColumn8.ZeroIsValid = False
		SuGridColumn10.Alignment = PrilaLio.SUGridAlignment.Left
		SuGridColumn10.Editable = True
		SuGridColumn10.Header = "Tipo"
		SuGridColumn10.HeaderAlign = PrilaLio.SUGridAlignment.Left
		SuGridColumn10.Mask = "&&&&&"
		SuGridColumn10.Scrollbar = PrilaLio.SUGridScrollBar.Never
		SuGridColumn10.VListStyle = PrilaLio.SUGridVListStyle.Text
		SuGridColumn10.Width = 25
		SuGridColumn10.ZeroIsValid = False
		SuGridColumn5.Alignment = PrilaLio.SUGridAlignment.Left
		SuGridColumn5.Editable = True
		SuGridColumn5.Header = "Responsável"
		SuGridColumn5.HeaderAlign = PrilaLio.SUGridAlignment.Left
		SuGridColumn5.Mask = "&&&&&"
		SuGridColumn5.Scrollbar = PrilaLio.SUGridScrollBar.Never
		SuGridColumn5.VListStyle = PrilaLio.SUGridVListStyle.Text
		SuGridColumn5.Width = 35
		SuGridColumn5.ZeroIsValid = False
		SuGridLayout2.Columns.Add(SuGridColumn3)
		SuGridLayout2.Columns.Add(SuGridColumn4)
		SuGridLayout2.Columns.Add(SuGridColumn7)
		SuGridLayout2.Columns.Add(SuGridColumn8)
		SuGridLayout2.Columns.Add(SuGridColumn10)
		SuGridLayout2.Columns.Add(SuGridColumn5)
		Me.trgAgenda.Layouts.Add(SuGridLayout2)
		Me.trgAgenda.LineInsertType = PrilaLio.SUGridLineInsertType.[Default]
		Me.trgAgenda.Location = New System.Drawing.Point(48, 31)
		Me.trgAgenda.Name = "trgAgenda"
		Me.trgAgenda.RemoveEmptyRowOnExit = True
		Me.trgAgenda.Size = New System.Drawing.Size(603, 178)
		Me.trgAgenda.TabIndex = 193
		'
		'picPessoas
		'
		Me.picPessoas.AutoRedraw = True
		Me.picPessoas.BackColor = System.Drawing.SystemColors.Control
		Me.picPessoas.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSSolid
		Me.picPessoas.Controls.Add(Me.trgPessoaClientes)
		Me.picPessoas.Controls.Add(Me.trgPessoaOutras)
		Me.picPessoas.Controls.Add(Me.Label16)
		Me.picPessoas.Controls.Add(Me.Label17)
		Me.picPessoas.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.picPessoas.ForeColor = System.Drawing.SystemColors.Control
		Me.picPessoas.Location = New System.Drawing.Point(31, 0)
		Me.picPessoas.Name = "picPessoas"
		Me.picPessoas.Size = New System.Drawing.Size(700, 240)
		Me.picPessoas.TabIndex = 111
		'
		'trgPessoaClientes
		'
		Me.trgPessoaClientes.AutoRedraw = True
		Me.trgPessoaClientes.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
		Me.trgPessoaClientes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.trgPessoaClientes.HeaderBackColor = System.Drawing.SystemColors.InactiveCaption
		Me.trgPessoaClientes.KeyPreview = True
		SuGridColumn11.DataType = PrilaLio.SUGridColumnDataType.Numeric
		SuGridColumn11.Header = "Código"
		SuGridColumn11.LeaveIfEmpty = True
		SuGridColumn11.LeaveIfZero = True
		SuGridColumn11.Length = 0
		SuGridColumn11.Mask = "#######"
		SuGridColumn11.Scrollbar = PrilaLio.SUGridScrollBar.Never
		SuGridColumn11.VListStyle = PrilaLio.SUGridVListStyle.Text
		SuGridColumn11.Width = 12
		SuGridColumn11.ZeroIsValid = False
		SuGridColumn12.Alignment = PrilaLio.SUGridAlignment.Left
		SuGridColumn12.Header = "Nome da Pessoa"
		SuGridColumn12.HeaderAlign = PrilaLio.SUGridAlignment.Left
		SuGridColumn12.Length = 30
		SuGridColumn12.Mask = "&&&&&"
		SuGridColumn12.Scrollbar = PrilaLio.SUGridScrollBar.Never
		SuGridColumn12.VListStyle = PrilaLio.SUGridVListStyle.Text
		SuGridColumn12.Width = 32
		SuGridColumn12.ZeroIsValid = False
		SuGridColumn13.Alignment = PrilaLio.SUGridAlignment.Left
		SuGridColumn13.Editable = True
		SuGridColumn13.Header = "Tipo de Pessoa"
		SuGridColumn13.HeaderAlign = PrilaLio.SUGridAlignment.Left
		SuGridColumn13.Mask = "&&&&&"
		SuGridColumn13.Scrollbar = PrilaLio.SUGridScrollBar.Never
		SuGridVListItem19.Data = "Autor"
		SuGridVListItem19.Text = ""
		SuGridVListItem20.Data = "Réu"
		SuGridVListItem20.Text = ""
		SuGridVListItem21.Data = "Advogado Autor"
		SuGridVListItem21.Text = ""
		SuGridVListItem22.Data = "Advogado Réu"
		SuGridVListItem22.Text = ""
		SuGridVListItem23.Data = "Testemunha Autor"
		SuGridVListItem23.Text = ""
		SuGridVListItem24.Data = "Testemunha Réu"
		SuGridVListItem24.Text = ""
		SuGridVListItem25.Data = "Informante Autor"
		SuGridVListItem25.Text = ""
		SuGridVListItem26.Data = "Informante Réu"
		SuGridVListItem26.Text = ""
		SuGridVListItem27.Data = "Perito"
		SuGridVListItem27.Text = ""
		SuGridVListItem28.Data = "Assistente Técnico"
		SuGridVListItem28.Text = ""
		SuGridVListItem29.Data = "Oficial de Justiça"
		SuGridVListItem29.Text = ""
		SuGridColumn13.VList.Add(SuGridVListItem19)
		SuGridColumn13.VList.Add(SuGridVListItem20)
		SuGridColumn13.VList.Add(SuGridVListItem21)
		SuGridColumn13.VList.Add(SuGridVListItem22)
		SuGridColumn13.VList.Add(SuGridVListItem23)
		SuGridColumn13.VList.Add(SuGridVListItem24)
		SuGridColumn13.VList.Add(SuGridVListItem25)
		SuGridColumn13.VList.Add(SuGridVListItem26)
		SuGridColumn13.VList.Add(SuGridVListItem27)
		SuGridColumn13.VList.Add(SuGridVListItem28)
		SuGridColumn13.VList.Add(SuGridVListItem29)
		SuGridColumn13.VListDefault = 1
		SuGridColumn13.VListStyle = PrilaLio.SUGridVListStyle.Text
		SuGridColumn13.VListType = PrilaLio.SUGridVListType.Picture
		SuGridColumn13.Width = 17
		SuGridColumn13.ZeroIsValid = False
		SuGridColumn14.Editable = True
		SuGridColumn14.Header = "Principal"
		SuGridColumn14.Length = 1
		SuGridColumn14.Mask = "&&&&&"
		SuGridColumn14.Scrollbar = PrilaLio.SUGridScrollBar.Never
		SuGridVListItem30.Data = "Sim"
		SuGridVListItem30.Text = ""
		SuGridVListItem31.Data = "Não"
		SuGridVListItem31.Text = ""
		SuGridColumn14.VList.Add(SuGridVListItem30)
		SuGridColumn14.VList.Add(SuGridVListItem31)
		SuGridColumn14.VListDefault = 1
		SuGridColumn14.VListStyle = PrilaLio.SUGridVListStyle.Text
		SuGridColumn14.VListType = PrilaLio.SUGridVListType.Picture
		SuGridColumn14.Width = 9
		SuGridColumn14.ZeroIsValid = False
		SuGridColumn15.Alignment = PrilaLio.SUGridAlignment.Left
		SuGridColumn15.Header = "CPF/CNPJ"
		SuGridColumn15.HeaderAlign = PrilaLio.SUGridAlignment.Left
		SuGridColumn15.Length = 15
		SuGridColumn15.Scrollbar = PrilaLio.SUGridScrollBar.Never
		SuGridColumn15.VListStyle = PrilaLio.SUGridVListStyle.Text
		SuGridColumn15.ZeroIsValid = False
		SuGridColumn16.DataType = PrilaLio.SUGridColumnDataType.[Date]
		SuGridColumn16.Header = "Nasc./Abertura"
		SuGridColumn16.Mask = "DD/MM/YYYY"
		SuGridColumn16.Scrollbar = PrilaLio.SUGridScrollBar.Never
		SuGridColumn16.VListStyle = PrilaLio.SUGridVListStyle.Text
		SuGridColumn16.Width = 13
		SuGridColumn16.ZeroIsValid = False
		SuGridColumn17.Header = "E-mail"
		SuGridColumn17.Mask = "&&&&&"
		SuGridColumn17.Scrollbar = PrilaLio.SUGridScrollBar.Never
		SuGridVListItem32.Data = "0"
		SuGridVListItem32.Picture = CType(resources.GetObject("SuGridVListItem19.Picture"), System.Drawing.Image)
		SuGridVListItem32.Text = ""
		SuGridVListItem33.Data = "1"
		SuGridVListItem33.Picture = CType(resources.GetObject("SuGridVListItem20.Picture"), System.Drawing.Image)
		SuGridVListItem33.Text = ""
		SuGridColumn17.VList.Add(SuGridVListItem32)
		SuGridColumn17.VList.Add(SuGridVListItem33)
		SuGridColumn17.VListDefault = 1
		SuGridColumn17.VListStyle = PrilaLio.SUGridVListStyle.Translate
		SuGridColumn17.VListTranslate = True
		SuGridColumn17.Width = 6
		SuGridColumn17.ZeroIsValid = False
		SuGridLayout3.Columns.Add(SuGridColumn11)
		SuGridLayout3.Columns.Add(SuGridColumn12)
		SuGridLayout3.Columns.Add(SuGridColumn13)
		SuGridLayout3.Columns.Add(SuGridColumn14)
		SuGridLayout3.Columns.Add(SuGridColumn15)
		SuGridLayout3.Columns.Add(SuGridColumn16)
		SuGridLayout3.Columns.Add(SuGridColumn17)
		Me.trgPessoaClientes.Layouts.Add(SuGridLayout3)
		Me.trgPessoaClientes.LineInsertType = PrilaLio.SUGridLineInsertType.[Default]
		Me.trgPessoaClientes.Location = New System.Drawing.Point(11, 15)
		Me.trgPessoaClientes.Name = "trgPessoaClientes"
		Me.trgPessoaClientes.RemoveEmptyRowOnExit = True
		Me.trgPessoaClientes.Size = New System.Drawing.Size(675, 70)
		Me.trgPessoaClientes.TabIndex = 187
		'
		'trgPessoaOutras
		'
		Me.trgPessoaOutras.AutoRedraw = True
		Me.trgPessoaOutras.FillStyle = VBLibrary.VBRUN.FillStyleConstants.vbFSSolid
		Me.trgPessoaOutras.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.trgPessoaOutras.HeaderBackColor = System.Drawing.SystemColors.InactiveCaption
		Me.trgPessoaOutras.KeyPreview = True
		SuGridColumn18.DataType = PrilaLio.SUGridColumnDataType.Numeric
		SuGridColumn18.Header = "Código"
		SuGridColumn18.LeaveIfEmpty = True
		SuGridColumn18.LeaveIfZero = True
		SuGridColumn18.Length = 0
		SuGridColumn18.Mask = "#######"
		SuGridColumn18.Scrollbar = PrilaLio.SUGridScrollBar.Never
		SuGridColumn18.VListStyle = PrilaLio.SUGridVListStyle.Text
		SuGridColumn18.Width = 12
		SuGridColumn18.ZeroIsValid = False
		SuGridColumn19.Alignment = PrilaLio.SUGridAlignment.Left
		SuGridColumn19.Header = "Nome da Pessoa"
		SuGridColumn19.HeaderAlign = PrilaLio.SUGridAlignment.Left
		SuGridColumn19.Length = 30
		SuGridColumn19.Mask = "&&&&&"
		SuGridColumn19.Scrollbar = PrilaLio.SUGridScrollBar.Never
		SuGridColumn19.VListStyle = PrilaLio.SUGridVListStyle.Text
		SuGridColumn19.Width = 32
		SuGridColumn19.ZeroIsValid = False
		SuGridColumn20.Alignment = PrilaLio.SUGridAlignment.Left
		SuGridColumn20.Editable = True
		SuGridColumn20.Header = "Tipo de Pessoa"
		SuGridColumn20.HeaderAlign = PrilaLio.SUGridAlignment.Left
		SuGridColumn20.Mask = "&&&&&"
		SuGridColumn20.Scrollbar = PrilaLio.SUGridScrollBar.Never
		SuGridVListItem34.Data = "Autor"
		SuGridVListItem34.Text = ""
		SuGridVListItem35.Data = "Réu"
		SuGridVListItem35.Text = ""
		SuGridVListItem36.Data = "Advogado Autor"
		SuGridVListItem36.Text = ""
		SuGridVListItem37.Data = "Advogado Réu"
		SuGridVListItem37.Text = ""
		SuGridVListItem38.Data = "Testemunha Autor"
		SuGridVListItem38.Text = ""
		SuGridVListItem39.Data = "Testemunha Réu"
		SuGridVListItem39.Text = ""
		SuGridVListItem40.Data = "Informante Autor"
		SuGridVListItem40.Text = ""
		SuGridVListItem6.Data = "Informante Réu"
		SuGridVListItem6.Text = ""
		SuGridVListItem7.Data = "Perito"
		SuGridVListItem7.Text = ""
		SuGridVListItem8.Data = "Assistente Técnico"
		SuGridVListItem8.Text = ""
		SuGridVListItem9.Data = "Oficial de Justiça"
		SuGridVListItem9.Text = ""
		SuGridColumn20.VList.Add(SuGridVListItem34)
		SuGridColumn20.VList.Add(SuGridVListItem35)
		SuGridColumn20.VList.Add(SuGridVListItem36)
		SuGridColumn20.VList.Add(SuGridVListItem37)
		SuGridColumn20.VList.Add(SuGridVListItem38)
		SuGridColumn20.VList.Add(SuGridVListItem39)
		SuGridColumn20.VList.Add(SuGridVListItem40)
		SuGridColumn20.VList.Add(SuGridVListItem6)
		SuGridColumn20.VList.Add(SuGridVListItem7)
		SuGridColumn20.VList.Add(SuGridVListItem8)
		SuGridColumn20.VList.Add(SuGridVListItem9)
		SuGridColumn20.VListDefault = 1
		SuGridColumn20.VListStyle = PrilaLio.SUGridVListStyle.Text
		SuGridColumn20.VListType = PrilaLio.SUGridVListType.Picture
		SuGridColumn20.Width = 17
		SuGridColumn20.ZeroIsValid = False
		SuGridColumn1.Header = "Principal"
		SuGridColumn1.Length = 1
		SuGridColumn1.Mask = "&&&&&"
		SuGridColumn1.Scrollbar = PrilaLio.SUGridScrollBar.Never
		SuGridVListItem1.Data = "Sim"
		SuGridVListItem1.Text = ""
		SuGridVListItem10.Data = "Não"
		SuGridVListItem10.Text = ""
		SuGridColumn1.VList.Add(SuGridVListItem1)
		SuGridColumn1.VList.Add(SuGridVListItem10)
		SuGridColumn1.VListDefault = 1
		SuGridColumn1.VListStyle = PrilaLio.SUGridVListStyle.Text
		SuGridColumn1.VListType = PrilaLio.SUGridVListType.Picture
		SuGridColumn1.Width = 9
		SuGridColumn1.ZeroIsValid = False
		SuGridColumn6.Alignment = PrilaLio.SUGridAlignment.Left
		SuGridColumn6.Header = "CPF/CNPJ"
		SuGridColumn6.HeaderAlign = PrilaLio.SUGridAlignment.Left
		SuGridColumn6.Length = 15
		SuGridColumn6.Scrollbar = PrilaLio.SUGridScrollBar.Never
		SuGridColumn6.VListStyle = PrilaLio.SUGridVListStyle.Text
		SuGridColumn6.ZeroIsValid = False
		SuGridColumn9.DataType = PrilaLio.SUGridColumnDataType.[Date]
		SuGridColumn9.Header = "Nasc./Abertura"
		SuGridColumn9.Mask = "DD/MM/YYYY"
		SuGridColumn9.Scrollbar = PrilaLio.SUGridScrollBar.Never
		SuGridColumn9.VListStyle = PrilaLio.SUGridVListStyle.Text
		SuGridColumn9.Width = 13
		SuGridColumn9.ZeroIsValid = False
		SuGridColumn81.Header = "E-mail"
		SuGridColumn81.Mask = "&&&&&"
		SuGridColumn81.Scrollbar = PrilaLio.SUGridScrollBar.Never
		SuGridVListItem41.Data = "0"
		SuGridVListItem41.Picture = CType(resources.GetObject("SuGridVListItem34.Picture"), System.Drawing.Image)
		SuGridVListItem41.Text = ""
		SuGridVListItem42.Data = "1"
		SuGridVListItem42.Picture = CType(resources.GetObject("SuGridVListItem35.Picture"), System.Drawing.Image)
		SuGridVListItem42.Text = ""
		SuGridColumn81.VList.Add(SuGridVListItem41)
		SuGridColumn81.VList.Add(SuGridVListItem42)
		SuGridColumn81.VListDefault = 1
		SuGridColumn81.VListStyle = PrilaLio.SUGridVListStyle.Translate
		SuGridColumn81.VListTranslate = True
		SuGridColumn81.Width = 6
		SuGridColumn81.ZeroIsValid = False
		SuGridLayout4.Columns.Add(SuGridColumn18)
		SuGridLayout4.Columns.Add(SuGridColumn19)
		SuGridLayout4.Columns.Add(SuGridColumn20)
		SuGridLayout4.Columns.Add(SuGridColumn1)
		SuGridLayout4.Columns.Add(SuGridColumn6)
		SuGridLayout4.Columns.Add(SuGridColumn9)
		SuGridLayout4.Columns.Add(SuGridColumn81)
		Me.trgPessoaOutras.Layouts.Add(SuGridLayout4)
		Me.trgPessoaOutras.LineInsertType = PrilaLio.SUGridLineInsertType.[Default]
		Me.trgPessoaOutras.Location = New System.Drawing.Point(11, 111)
		Me.trgPessoaOutras.Name = "trgPessoaOutras"
		Me.trgPessoaOutras.RemoveEmptyRowOnExit = True
		Me.trgPessoaOutras.Size = New System.Drawing.Size(675, 124)
		Me.trgPessoaOutras.TabIndex = 188
		'
		'Label16
		'
		Me.Label16.BackColor = System.Drawing.SystemColors.Control
		Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label16.Location = New System.Drawing.Point(11, 0)
		Me.Label16.Name = "Label16"
		Me.Label16.Size = New System.Drawing.Size(73, 17)
		Me.Label16.TabIndex = 143
		Me.Label16.Text = "Clientes:"
		'
		'Label17
		'
		Me.Label17.BackColor = System.Drawing.SystemColors.Control
		Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label17.Location = New System.Drawing.Point(11, 96)
		Me.Label17.Name = "Label17"
		Me.Label17.Size = New System.Drawing.Size(113, 17)
		Me.Label17.TabIndex = 142
		Me.Label17.Text = "Outras Pessoas:"
		'
		'lblCdProcessoOrigem
		'
		Me.lblCdProcessoOrigem.BackColor = System.Drawing.SystemColors.Window
		Me.lblCdProcessoOrigem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblCdProcessoOrigem.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblCdProcessoOrigem.Location = New System.Drawing.Point(448, 11)
		Me.lblCdProcessoOrigem.Name = "lblCdProcessoOrigem"
		Me.lblCdProcessoOrigem.Size = New System.Drawing.Size(54, 13)
		Me.lblCdProcessoOrigem.TabIndex = 117
		'
		'Label47
		'
		Me.Label47.BackColor = System.Drawing.SystemColors.Control
		Me.Label47.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
		Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label47.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label47.Location = New System.Drawing.Point(525, 11)
		Me.Label47.Name = "Label47"
		Me.Label47.Size = New System.Drawing.Size(94, 17)
		Me.Label47.TabIndex = 116
		Me.Label47.Text = "Número do Envio:"
		Me.Label47.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'lblCdEnvio
		'
		Me.lblCdEnvio.BackColor = System.Drawing.SystemColors.Window
		Me.lblCdEnvio.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblCdEnvio.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblCdEnvio.Location = New System.Drawing.Point(624, 11)
		Me.lblCdEnvio.Name = "lblCdEnvio"
		Me.lblCdEnvio.Size = New System.Drawing.Size(62, 13)
		Me.lblCdEnvio.TabIndex = 115
		'
		'Label45
		'
		Me.Label45.BackColor = System.Drawing.SystemColors.Control
		Me.Label45.BackStyle = VBLibrary.VB6BackStyleConstants.vbTransparent
		Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label45.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label45.Location = New System.Drawing.Point(518, 27)
		Me.Label45.Name = "Label45"
		Me.Label45.Size = New System.Drawing.Size(101, 17)
		Me.Label45.TabIndex = 114
		Me.Label45.Text = "Situação de Envio:"
		Me.Label45.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'lblInRejeitadoTj
		'
		Me.lblInRejeitadoTj.BackColor = System.Drawing.SystemColors.Window
		Me.lblInRejeitadoTj.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblInRejeitadoTj.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblInRejeitadoTj.Location = New System.Drawing.Point(624, 27)
		Me.lblInRejeitadoTj.Name = "lblInRejeitadoTj"
		Me.lblInRejeitadoTj.Size = New System.Drawing.Size(62, 13)
		Me.lblInRejeitadoTj.TabIndex = 113
		'
		'Label44
		'
		Me.Label44.BackColor = System.Drawing.SystemColors.Control
		Me.Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label44.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label44.Location = New System.Drawing.Point(336, 11)
		Me.Label44.Name = "Label44"
		Me.Label44.Size = New System.Drawing.Size(105, 17)
		Me.Label44.TabIndex = 112
		Me.Label44.Text = "Processo de Origem:"
		Me.Label44.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'picTotais
		'
		Me.picTotais.BackColor = System.Drawing.SystemColors.Control
		Me.picTotais.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbBSSolid
		Me.picTotais.Controls.Add(Me.lblTotalVlRecebida)
		Me.picTotais.Controls.Add(Me.Label13)
		Me.picTotais.Controls.Add(Me.lblTotalVlSucumbCalculada)
		Me.picTotais.Controls.Add(Me.Label11)
		Me.picTotais.Controls.Add(Me.lblTotalVlCausa)
		Me.picTotais.Controls.Add(Me.Label6_000)
		Me.picTotais.Controls.Add(Me.lblTotalProcessos)
		Me.picTotais.Controls.Add(Me.Label1)
		Me.picTotais.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.picTotais.ForeColor = System.Drawing.SystemColors.Control
		Me.picTotais.Location = New System.Drawing.Point(212, 40)
		Me.picTotais.Name = "picTotais"
		Me.picTotais.Size = New System.Drawing.Size(697, 327)
		Me.picTotais.TabIndex = 118
		'
		'lblTotalVlRecebida
		'
		Me.lblTotalVlRecebida.BackColor = System.Drawing.SystemColors.Window
		Me.lblTotalVlRecebida.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
		Me.lblTotalVlRecebida.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTotalVlRecebida.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblTotalVlRecebida.Location = New System.Drawing.Point(376, 221)
		Me.lblTotalVlRecebida.Name = "lblTotalVlRecebida"
		Me.lblTotalVlRecebida.Size = New System.Drawing.Size(129, 19)
		Me.lblTotalVlRecebida.TabIndex = 126
		Me.lblTotalVlRecebida.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label13
		'
		Me.Label13.BackColor = System.Drawing.SystemColors.Control
		Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label13.Location = New System.Drawing.Point(144, 224)
		Me.Label13.Name = "Label13"
		Me.Label13.Size = New System.Drawing.Size(225, 17)
		Me.Label13.TabIndex = 125
		Me.Label13.Text = "Total do Valor da Sucumbência Recebida:"
		Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'lblTotalVlSucumbCalculada
		'
		Me.lblTotalVlSucumbCalculada.BackColor = System.Drawing.SystemColors.Window
		Me.lblTotalVlSucumbCalculada.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
		Me.lblTotalVlSucumbCalculada.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTotalVlSucumbCalculada.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblTotalVlSucumbCalculada.Location = New System.Drawing.Point(376, 181)
		Me.lblTotalVlSucumbCalculada.Name = "lblTotalVlSucumbCalculada"
		Me.lblTotalVlSucumbCalculada.Size = New System.Drawing.Size(129, 19)
		Me.lblTotalVlSucumbCalculada.TabIndex = 124
		Me.lblTotalVlSucumbCalculada.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label11
		'
		Me.Label11.BackColor = System.Drawing.SystemColors.Control
		Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label11.Location = New System.Drawing.Point(144, 184)
		Me.Label11.Name = "Label11"
		Me.Label11.Size = New System.Drawing.Size(225, 17)
		Me.Label11.TabIndex = 123
		Me.Label11.Text = "Total do Valor da Sucumbência Calculada:"
		Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'lblTotalVlCausa
		'
		Me.lblTotalVlCausa.BackColor = System.Drawing.SystemColors.Window
		Me.lblTotalVlCausa.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
		Me.lblTotalVlCausa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTotalVlCausa.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblTotalVlCausa.Location = New System.Drawing.Point(376, 141)
		Me.lblTotalVlCausa.Name = "lblTotalVlCausa"
		Me.lblTotalVlCausa.Size = New System.Drawing.Size(129, 19)
		Me.lblTotalVlCausa.TabIndex = 122
		Me.lblTotalVlCausa.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label6_000
		'
		Me.Label6_000.BackColor = System.Drawing.SystemColors.Control
		Me.Label6_000.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label6_000.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label6_000.Location = New System.Drawing.Point(208, 144)
		Me.Label6_000.Name = "Label6_000"
		Me.Label6_000.Size = New System.Drawing.Size(161, 17)
		Me.Label6_000.TabIndex = 121
		Me.Label6_000.Text = "Total do Valor da Causa:"
		Me.Label6_000.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'lblTotalProcessos
		'
		Me.lblTotalProcessos.BackColor = System.Drawing.SystemColors.Window
		Me.lblTotalProcessos.BorderStyle = VBLibrary.VB6BorderStyleConstants.vbFixedSingle
		Me.lblTotalProcessos.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblTotalProcessos.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblTotalProcessos.Location = New System.Drawing.Point(376, 101)
		Me.lblTotalProcessos.Name = "lblTotalProcessos"
		Me.lblTotalProcessos.Size = New System.Drawing.Size(129, 19)
		Me.lblTotalProcessos.TabIndex = 120
		Me.lblTotalProcessos.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(169, 104)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(200, 17)
		Me.Label1.TabIndex = 119
		Me.Label1.Text = "Quantidade de Processos Selecionados:"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Line1
		'
		Me.Line1.BorderColor = System.Drawing.SystemColors.InactiveCaption
		Me.picArgumentos.Controls.Add(Me.Line1)
		Me.Line1.Name = "Line1"
		Me.Line1.X1 = 7005
		Me.Line1.X2 = 7020
		Me.Line1.Y1 = 120
		Me.Line1.Y2 = 5295
		'
		'Line2
		'
		Me.Line2.BorderColor = System.Drawing.SystemColors.Window
		Me.picArgumentos.Controls.Add(Me.Line2)
		Me.Line2.Name = "Line2"
		Me.Line2.X1 = 7020
		Me.Line2.X2 = 7020
		Me.Line2.Y1 = 120
		Me.Line2.Y2 = 5400
		'
		'cmdA
		'
		Me.cmdA.BackColor = System.Drawing.SystemColors.Control
		Me.cmdA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdA.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdA.Location = New System.Drawing.Point(80, 115)
		Me.cmdA.Name = "cmdA"
		Me.cmdA.Size = New System.Drawing.Size(33, 33)
		Me.cmdA.TabIndex = 138
		Me.cmdA.Text = "&A"
		Me.cmdA.UseVisualStyleBackColor = False
		'
		'cmdS
		'
		Me.cmdS.BackColor = System.Drawing.SystemColors.Control
		Me.cmdS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdS.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdS.Location = New System.Drawing.Point(80, 75)
		Me.cmdS.Name = "cmdS"
		Me.cmdS.Size = New System.Drawing.Size(33, 33)
		Me.cmdS.TabIndex = 137
		Me.cmdS.Text = "&S"
		Me.cmdS.UseVisualStyleBackColor = False
		'
		'cmdN
		'
		Me.cmdN.BackColor = System.Drawing.SystemColors.Control
		Me.cmdN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdN.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdN.Location = New System.Drawing.Point(32, 395)
		Me.cmdN.Name = "cmdN"
		Me.cmdN.Size = New System.Drawing.Size(33, 33)
		Me.cmdN.TabIndex = 60
		Me.cmdN.Text = "&N"
		Me.cmdN.UseVisualStyleBackColor = False
		'
		'cmdU
		'
		Me.cmdU.BackColor = System.Drawing.SystemColors.Control
		Me.cmdU.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdU.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdU.Location = New System.Drawing.Point(32, 355)
		Me.cmdU.Name = "cmdU"
		Me.cmdU.Size = New System.Drawing.Size(33, 33)
		Me.cmdU.TabIndex = 59
		Me.cmdU.Text = "&U"
		Me.cmdU.UseVisualStyleBackColor = False
		'
		'cmdO
		'
		Me.cmdO.BackColor = System.Drawing.SystemColors.Control
		Me.cmdO.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdO.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdO.Location = New System.Drawing.Point(32, 315)
		Me.cmdO.Name = "cmdO"
		Me.cmdO.Size = New System.Drawing.Size(33, 33)
		Me.cmdO.TabIndex = 58
		Me.cmdO.Text = "&O"
		Me.cmdO.UseVisualStyleBackColor = False
		'
		'cmdT
		'
		Me.cmdT.BackColor = System.Drawing.SystemColors.Control
		Me.cmdT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdT.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdT.Location = New System.Drawing.Point(32, 275)
		Me.cmdT.Name = "cmdT"
		Me.cmdT.Size = New System.Drawing.Size(33, 33)
		Me.cmdT.TabIndex = 57
		Me.cmdT.Text = "&T"
		Me.cmdT.UseVisualStyleBackColor = False
		'
		'cmdP
		'
		Me.cmdP.BackColor = System.Drawing.SystemColors.Control
		Me.cmdP.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdP.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdP.Location = New System.Drawing.Point(32, 235)
		Me.cmdP.Name = "cmdP"
		Me.cmdP.Size = New System.Drawing.Size(33, 33)
		Me.cmdP.TabIndex = 56
		Me.cmdP.Text = "&P"
		Me.cmdP.UseVisualStyleBackColor = False
		'
		'cmdD
		'
		Me.cmdD.BackColor = System.Drawing.SystemColors.Control
		Me.cmdD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdD.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdD.Location = New System.Drawing.Point(32, 195)
		Me.cmdD.Name = "cmdD"
		Me.cmdD.Size = New System.Drawing.Size(33, 33)
		Me.cmdD.TabIndex = 55
		Me.cmdD.Text = "&D"
		Me.cmdD.UseVisualStyleBackColor = False
		'
		'cmdC
		'
		Me.cmdC.BackColor = System.Drawing.SystemColors.Control
		Me.cmdC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdC.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdC.Location = New System.Drawing.Point(32, 115)
		Me.cmdC.Name = "cmdC"
		Me.cmdC.Size = New System.Drawing.Size(33, 33)
		Me.cmdC.TabIndex = 54
		Me.cmdC.Text = "&C"
		Me.cmdC.UseVisualStyleBackColor = False
		'
		'cmdR
		'
		Me.cmdR.BackColor = System.Drawing.SystemColors.Control
		Me.cmdR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdR.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdR.Location = New System.Drawing.Point(32, 75)
		Me.cmdR.Name = "cmdR"
		Me.cmdR.Size = New System.Drawing.Size(33, 33)
		Me.cmdR.TabIndex = 53
		Me.cmdR.Text = "&R"
		Me.cmdR.UseVisualStyleBackColor = False

	End Sub
#End Region
End Class
