Imports PrilaLio
Imports VBLibrary.MSFlexGridLib
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Global.VBLibrary.VB6ObjectAttribute("dorsaBex.frmMontaMenus")> _
Partial Class frmMontaMenus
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMontaMenus))
        Me.lstMenu = New PrilaLio.SUListBox()
        Me.lstTagMenu = New PrilaLio.SUListBox()
        Me.grdPermissões = New VBLibrary.VB6MSFlexGrid()
        CType(Me.grdPermissões, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lstMenu
        '
        Me.lstMenu.Appearance = VBLibrary.VB6AppearanceConstants.vb6Flat
        Me.lstMenu.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstMenu.Location = New System.Drawing.Point(5, 216)
        Me.lstMenu.Name = "lstMenu"
        Me.lstMenu.Size = New System.Drawing.Size(257, 132)
        Me.lstMenu.TabIndex = 2
        Me.lstMenu.Visible = False
        '
        'lstTagMenu
        '
        Me.lstTagMenu.Appearance = VBLibrary.VB6AppearanceConstants.vb6Flat
        Me.lstTagMenu.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstTagMenu.Location = New System.Drawing.Point(273, 216)
        Me.lstTagMenu.Name = "lstTagMenu"
        Me.lstTagMenu.Size = New System.Drawing.Size(256, 132)
        Me.lstTagMenu.TabIndex = 1
        Me.lstTagMenu.Visible = False
        '
        'grdPermissões
        '
        Me.grdPermissões.BackColor = System.Drawing.SystemColors.Window
        Me.grdPermissões.Cols = 6
        Me.grdPermissões.FixedCols = 0
        Me.grdPermissões.FixedRows = 0
        Me.grdPermissões.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdPermissões.HelpContextID = 990030000
        Me.grdPermissões.HighLight = VBLibrary.MSFlexGridLib.HighLightSettings.flexHighlightNever
        Me.grdPermissões.Location = New System.Drawing.Point(6, 6)
        Me.grdPermissões.Name = "grdPermissões"
        Me.grdPermissões.Rows = 1
        Me.grdPermissões.Size = New System.Drawing.Size(523, 205)
        Me.grdPermissões.TabIndex = 0
        '
        'frmMontaMenus
        '
        Me.BorderStyle = VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedDouble
        Me.ClientSize = New System.Drawing.Size(535, 355)
        Me.Enabled = False
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpContextID = 990030000
        Me.Icon = Nothing
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(291, 207)
        Me.MaxButton = False
        Me.MinButton = False
        Me.Name = "frmMontaMenus"
        Me.StartUpPosition = VBLibrary.VBRUN.StartUpPositionConstants.vbStartUpManual
        Me.Tag = "                                                                                                                                                  "
        Me.Text = "Permissões de Acesso"
        Me.Controls.Add(Me.lstMenu)
        Me.Controls.Add(Me.lstTagMenu)
        Me.Controls.Add(Me.grdPermissões)
        CType(Me.grdPermissões, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents lstMenu As SUListBox
    Public WithEvents lstTagMenu As SUListBox
    Public WithEvents grdPermissões As VBLibrary.VB6MSFlexGrid
End Class
