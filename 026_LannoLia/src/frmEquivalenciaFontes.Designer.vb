<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEquivalenciaFontes
    Inherits PrilaLio.SUForm
    Implements ISUFormControlado(Of clrEquivalenciaFontes)

#Region "Controlador"

    Private glfControlador As clrEquivalenciaFontes
    Public ReadOnly Property Controlador() As clrEquivalenciaFontes Implements ISUFormControlado(Of clrEquivalenciaFontes).Controlador
        Get
            If glfControlador Is Nothing Then glfControlador = CriaAssociaControlador()

            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrEquivalenciaFontes Implements ISUFormControlado(Of clrEquivalenciaFontes).CriaAssociaControlador
        Return New clrEquivalenciaFontes(Me) With {.msknmImpressora = Me.msknmImpressora, _
                                                   .sbbButtonBar = Me.sbbButtonBar, _
                                                   .grdFontes = Me.grdFontes, _
                                                   .dlgFontes = Me.dlgFontes}

    End Function

#End Region

#Region " Form generated code "

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        Me.InitializeComponents()

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        Try
            If Disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(Disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEquivalenciaFontes))
        Dim SUGridLayout1 As PrilaLio.SUGridLayout = New PrilaLio.SUGridLayout
        Dim SUGridColumn1 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
        Dim SUGridColumn2 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
        Dim SUGridColumn3 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
        Dim SUGridColumn4 As PrilaLio.SUGridColumn = New PrilaLio.SUGridColumn
        Dim SUButtonBarButton1 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Dim SUButtonBarButton2 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Dim SUButtonBarButton3 As PrilaLio.SUButtonBarButton = New PrilaLio.SUButtonBarButton
        Me.dlgFontes = New PrilaLio.SUCommonDialog
        Me.grdFontes = New PrilaLio.SUGrid
        Me.msknmImpressora = New PrilaLio.BravoVex
        Me.sbbButtonBar = New PrilaLio.SUButtonBar
        CType(Me.grdFontes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grdFontes.SuspendLayout()
        CType(Me.msknmImpressora, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sbbButtonBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'dlgFontes
        '
        Me.dlgFontes.Name = "dlgFontes"
        Me.dlgFontes.Name6 = "dlgFontes"
        Me.dlgFontes.ParentForm = Me
        '
        'grdFontes
        '
        Me.grdFontes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdFontes.HeaderBackColor = System.Drawing.SystemColors.Control
        Me.grdFontes.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdFontes.Layouts.Add(SUGridLayout1)
        Me.grdFontes.Location = New System.Drawing.Point(12, 64)
        Me.grdFontes.MarqueeStyle = PrilaLio.SUGridMarqueeStyle.WholeRowDotted
        Me.grdFontes.Name = "grdFontes"
        Me.grdFontes.SelectedBackColor = System.Drawing.SystemColors.Highlight
        Me.grdFontes.SelectedForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdFontes.Size = New System.Drawing.Size(497, 124)
        Me.grdFontes.TabIndex = 2
        Me.grdFontes.UserLayout = False
        SUGridLayout1.Columns.Add(SUGridColumn1)
        SUGridLayout1.Columns.Add(SUGridColumn2)
        SUGridLayout1.Columns.Add(SUGridColumn3)
        SUGridLayout1.Columns.Add(SUGridColumn4)
        '
        'SUGridColumn1
        '
        SUGridColumn1.Alignment = PrilaLio.SUGridAlignment.LeftAlign
        SUGridColumn1.ColumnType = PrilaLio.SUGridColumnType.TextColumn
        SUGridColumn1.DataType = PrilaLio.SUGridColumnDataType.CHARACTER_
        SUGridColumn1.Editable = False
        SUGridColumn1.FetchAttributes = False
        SUGridColumn1.Field = ""
        SUGridColumn1.FontStyle = PrilaLio.SUGridFontStyle.REGULAR
        SUGridColumn1.Header = "Fonte atual"
        SUGridColumn1.HeaderAlign = PrilaLio.SUGridAlignment.LeftAlign
        SUGridColumn1.HeaderFontStyle = PrilaLio.SUGridFontStyle.REGULAR
        SUGridColumn1.HelpButton = False
        SUGridColumn1.HelpContextID = 0
        SUGridColumn1.LeaveIfEmpty = False
        SUGridColumn1.LeaveIfZero = False
        SUGridColumn1.Length = 5
        SUGridColumn1.Mask = ""
        SUGridColumn1.Required = False
        SUGridColumn1.VListType = PrilaLio.SUGridVListType.None_
        SUGridColumn1.Visible = True
        SUGridColumn1.Width = 28
        '
        'SUGridColumn2
        '
        SUGridColumn2.Alignment = PrilaLio.SUGridAlignment.RightAlign
        SUGridColumn2.ColumnType = PrilaLio.SUGridColumnType.TextColumn
        SUGridColumn2.DataType = PrilaLio.SUGridColumnDataType.CHARACTER_
        SUGridColumn2.Editable = False
        SUGridColumn2.FetchAttributes = False
        SUGridColumn2.Field = ""
        SUGridColumn2.FontStyle = PrilaLio.SUGridFontStyle.REGULAR
        SUGridColumn2.Header = "Tamanho"
        SUGridColumn2.HeaderAlign = PrilaLio.SUGridAlignment.RightAlign
        SUGridColumn2.HeaderFontStyle = PrilaLio.SUGridFontStyle.REGULAR
        SUGridColumn2.HelpButton = False
        SUGridColumn2.HelpContextID = 0
        SUGridColumn2.LeaveIfEmpty = False
        SUGridColumn2.LeaveIfZero = False
        SUGridColumn2.Length = 5
        SUGridColumn2.Mask = ""
        SUGridColumn2.Required = False
        SUGridColumn2.VListType = PrilaLio.SUGridVListType.None_
        SUGridColumn2.Visible = True
        SUGridColumn2.Width = 10
        '
        'SUGridColumn3
        '
        SUGridColumn3.Alignment = PrilaLio.SUGridAlignment.LeftAlign
        SUGridColumn3.ColumnType = PrilaLio.SUGridColumnType.TextColumn
        SUGridColumn3.DataType = PrilaLio.SUGridColumnDataType.CHARACTER_
        SUGridColumn3.Editable = False
        SUGridColumn3.FetchAttributes = False
        SUGridColumn3.Field = ""
        SUGridColumn3.FontStyle = PrilaLio.SUGridFontStyle.REGULAR
        SUGridColumn3.Header = "Trocar pela Fonte"
        SUGridColumn3.HeaderAlign = PrilaLio.SUGridAlignment.LeftAlign
        SUGridColumn3.HeaderFontStyle = PrilaLio.SUGridFontStyle.REGULAR
        SUGridColumn3.HelpButton = True
        SUGridColumn3.HelpContextID = 0
        SUGridColumn3.LeaveIfEmpty = False
        SUGridColumn3.LeaveIfZero = False
        SUGridColumn3.Length = 28
        SUGridColumn3.Mask = ""
        SUGridColumn3.Required = False
        SUGridColumn3.VListType = PrilaLio.SUGridVListType.None_
        SUGridColumn3.Visible = True
        SUGridColumn3.Width = 28
        '
        'SUGridColumn4
        '
        SUGridColumn4.Alignment = PrilaLio.SUGridAlignment.RightAlign
        SUGridColumn4.ColumnType = PrilaLio.SUGridColumnType.TextColumn
        SUGridColumn4.DataType = PrilaLio.SUGridColumnDataType.CHARACTER_
        SUGridColumn4.Editable = False
        SUGridColumn4.FetchAttributes = False
        SUGridColumn4.Field = ""
        SUGridColumn4.FontStyle = PrilaLio.SUGridFontStyle.REGULAR
        SUGridColumn4.Header = "Tamanho"
        SUGridColumn4.HeaderAlign = PrilaLio.SUGridAlignment.RightAlign
        SUGridColumn4.HeaderFontStyle = PrilaLio.SUGridFontStyle.REGULAR
        SUGridColumn4.HelpButton = False
        SUGridColumn4.HelpContextID = 0
        SUGridColumn4.LeaveIfEmpty = False
        SUGridColumn4.LeaveIfZero = False
        SUGridColumn4.Length = 5
        SUGridColumn4.Mask = ""
        SUGridColumn4.Required = False
        SUGridColumn4.VListType = PrilaLio.SUGridVListType.None_
        SUGridColumn4.Visible = True
        SUGridColumn4.Width = 10
        '
        'msknmImpressora
        '
        Me.msknmImpressora.Caption = "Impressora:"
        Me.msknmImpressora.ConsiderNullAsZero = False
        Me.msknmImpressora.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msknmImpressora.HelpContextID = 990080001
        Me.msknmImpressora.Location = New System.Drawing.Point(8, 40)
        Me.msknmImpressora.Locked6 = True
        Me.msknmImpressora.Name = "msknmImpressora"
        Me.msknmImpressora.SelectionMode = PrilaLio.BravoVexSelectionMode.alAllText
        Me.msknmImpressora.Size = New System.Drawing.Size(501, 19)
        Me.msknmImpressora.TabIndex = 0
        Me.msknmImpressora.Text = ""
        '
        'sbbButtonBar
        '
        Me.CancelButton = Me.sbbButtonBar
        Me.sbbButtonBar.Align = VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton1)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton2)
        Me.sbbButtonBar.Buttons.Add(SUButtonBarButton3)
        Me.sbbButtonBar.CausesValidation = False
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(519, 39)
        Me.sbbButtonBar.TabIndex = 1
        SUButtonBarButton1.AccessKey = "G"
        SUButtonBarButton1.CausesValidation = True
        SUButtonBarButton1.Default = True
        SUButtonBarButton1.Enabled = False
        SUButtonBarButton1.Name = "sbbButtonBar_B01"
        SUButtonBarButton1.SeparatorAfter = False
        SUButtonBarButton1.Tag = ""
        SUButtonBarButton1.Text = "Grava"
        SUButtonBarButton1.Visible = True
        SUButtonBarButton2.AccessKey = "E"
        SUButtonBarButton2.CausesValidation = False
        SUButtonBarButton2.Default = True
        SUButtonBarButton2.Enabled = False
        SUButtonBarButton2.Name = "sbbButtonBar_B02"
        SUButtonBarButton2.SeparatorAfter = False
        SUButtonBarButton2.Tag = ""
        SUButtonBarButton2.Text = "Exclui"
        SUButtonBarButton2.Visible = True
        SUButtonBarButton3.AccessKey = "L"
        SUButtonBarButton3.CausesValidation = False
        SUButtonBarButton3.Default = True
        SUButtonBarButton3.Enabled = True
        SUButtonBarButton3.Name = "sbbButtonBar_B03"
        SUButtonBarButton3.SeparatorAfter = False
        SUButtonBarButton3.Tag = ""
        SUButtonBarButton3.Text = "Limpa"
        SUButtonBarButton3.Visible = True
        '
        'frmEquivalenciaFontes
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.ClientSize = New System.Drawing.Size(519, 197)
        Me.HelpContextID = 990080000
        Me.Icon = Nothing
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(187, 203)
        Me.MaxButton = False
        Me.MinButton = False
        Me.Name = "frmEquivalenciaFontes"
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Text = "Equivalência de Fontes"
        Me.Controls.Add(Me.grdFontes)
        Me.Controls.Add(Me.msknmImpressora)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.SetChildIndex(Me.sbbButtonBar, 0)
        CType(Me.grdFontes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grdFontes.ResumeLayout(False)
        CType(Me.msknmImpressora, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sbbButtonBar.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents dlgFontes As PrilaLio.SUCommonDialog
    Public WithEvents grdFontes As PrilaLio.SUGrid
    Public WithEvents msknmImpressora As PrilaLio.BravoVex
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
#End Region

End Class
