<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTpDiversaPetIntermediaria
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTpDiversaPetIntermediaria))
        Me.msktpDiversa = New PrilaLio.BravoVex()
        Me.sbbButtonBar = New PrilaLio.SUButtonBar()
        Me.sbbButtonBar_B01 = New PrilaLio.SUButtonBarButton()
        Me.sbbButtonBar_B02 = New PrilaLio.SUButtonBarButton()
        Me.sbbButtonBar_B03 = New PrilaLio.SUButtonBarButton()
        Me.sbbButtonBar_B04 = New PrilaLio.SUButtonBarButton()
        Me.sbbButtonBar_B05 = New PrilaLio.SUButtonBarButton()
        Me.mskcdPetInt = New PrilaLio.BravoVex()
        CType(Me.msktpDiversa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sbbButtonBar.SuspendLayout()
        CType(Me.mskcdPetInt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'msktpDiversa
        '
        Me.msktpDiversa.Caption = "Tipo Diversa:"
        Me.msktpDiversa.ConsiderNullAsZero = False
        Me.msktpDiversa.DataType = PrilaLio.BravoVexDataType.Numeric
        Me.msktpDiversa.DescriptionLength = 22
        Me.msktpDiversa.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.msktpDiversa.HelpButton = True
        Me.msktpDiversa.Location = New System.Drawing.Point(48, 44)
        Me.msktpDiversa.Mask = "#####"
        Me.msktpDiversa.Name = "msktpDiversa"
        Me.msktpDiversa.Size = New System.Drawing.Size(377, 19)
        Me.msktpDiversa.TabIndex = 0
        Me.msktpDiversa.Text = ""
        '
        'sbbButtonBar
        '
        Me.CancelButton = Me.sbbButtonBar
        Me.sbbButtonBar.Align = Global.VBLibrary.VBRUN.AlignConstants.vbAlignTop
        Me.sbbButtonBar.Buttons.Add(Me.sbbButtonBar_B01)
        Me.sbbButtonBar.Buttons.Add(Me.sbbButtonBar_B02)
        Me.sbbButtonBar.Buttons.Add(Me.sbbButtonBar_B03)
        Me.sbbButtonBar.Buttons.Add(Me.sbbButtonBar_B04)
        Me.sbbButtonBar.Buttons.Add(Me.sbbButtonBar_B05)
        Me.sbbButtonBar.CausesValidation = False
        Me.sbbButtonBar.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbbButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.sbbButtonBar.Name = "sbbButtonBar"
        Me.sbbButtonBar.Size = New System.Drawing.Size(439, 39)
        Me.sbbButtonBar.TabIndex = 2
        '
        'sbbButtonBar_B01
        '
        Me.sbbButtonBar_B01.AccessKey = "G"
        Me.sbbButtonBar_B01.CausesValidation = True
        Me.sbbButtonBar_B01.Default = True
        Me.sbbButtonBar_B01.Enabled = False
        Me.sbbButtonBar_B01.Name = "sbbButtonBar_B01"
        Me.sbbButtonBar_B01.SeparatorAfter = False
        Me.sbbButtonBar_B01.Tag = ""
        Me.sbbButtonBar_B01.Text = "Grava"
        Me.sbbButtonBar_B01.Visible = True
        '
        'sbbButtonBar_B02
        '
        Me.sbbButtonBar_B02.AccessKey = "E"
        Me.sbbButtonBar_B02.CausesValidation = False
        Me.sbbButtonBar_B02.Default = True
        Me.sbbButtonBar_B02.Enabled = False
        Me.sbbButtonBar_B02.Name = "sbbButtonBar_B02"
        Me.sbbButtonBar_B02.SeparatorAfter = False
        Me.sbbButtonBar_B02.Tag = ""
        Me.sbbButtonBar_B02.Text = "Exclui"
        Me.sbbButtonBar_B02.Visible = True
        '
        'sbbButtonBar_B03
        '
        Me.sbbButtonBar_B03.AccessKey = "L"
        Me.sbbButtonBar_B03.CausesValidation = False
        Me.sbbButtonBar_B03.Default = True
        Me.sbbButtonBar_B03.Enabled = True
        Me.sbbButtonBar_B03.Name = "sbbButtonBar_B03"
        Me.sbbButtonBar_B03.SeparatorAfter = False
        Me.sbbButtonBar_B03.Tag = ""
        Me.sbbButtonBar_B03.Text = "Limpa"
        Me.sbbButtonBar_B03.Visible = True
        '
        'sbbButtonBar_B04
        '
        Me.sbbButtonBar_B04.AccessKey = "C"
        Me.sbbButtonBar_B04.CausesValidation = True
        Me.sbbButtonBar_B04.Default = True
        Me.sbbButtonBar_B04.Enabled = False
        Me.sbbButtonBar_B04.Name = "sbbButtonBar_B04"
        Me.sbbButtonBar_B04.SeparatorAfter = False
        Me.sbbButtonBar_B04.Tag = ""
        Me.sbbButtonBar_B04.Text = "Consulta"
        Me.sbbButtonBar_B04.Visible = True
        '
        'sbbButtonBar_B05
        '
        Me.sbbButtonBar_B05.AccessKey = "I"
        Me.sbbButtonBar_B05.CausesValidation = True
        Me.sbbButtonBar_B05.Default = True
        Me.sbbButtonBar_B05.Enabled = False
        Me.sbbButtonBar_B05.Name = "sbbButtonBar_B05"
        Me.sbbButtonBar_B05.SeparatorAfter = False
        Me.sbbButtonBar_B05.Tag = ""
        Me.sbbButtonBar_B05.Text = "Imprime"
        Me.sbbButtonBar_B05.Visible = True
        '
        'mskcdPetInt
        '
        Me.mskcdPetInt.Caption = "Petição Intermediária:"
        Me.mskcdPetInt.ConsiderNullAsZero = False
        Me.mskcdPetInt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mskcdPetInt.HelpButton = True
        Me.mskcdPetInt.Location = New System.Drawing.Point(8, 68)
        Me.mskcdPetInt.MaxLength = 255
        Me.mskcdPetInt.Name = "mskcdPetInt"
        Me.mskcdPetInt.Size = New System.Drawing.Size(417, 19)
        Me.mskcdPetInt.TabIndex = 1
        Me.mskcdPetInt.Text = ""
        '
        'frmTpDiversaPetIntermediaria
        '
        Me.BorderStyle = Global.VBLibrary.VBRUN.FormBorderStyleConstants.vbFixedSingle
        Me.ClientSize = New System.Drawing.Size(439, 93)
        Me.HelpContextID = 100095000
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(486, 403)
        Me.MDIChild = True
        Me.MaxButton = False
        Me.MinButton = False
        Me.Name = "frmTpDiversaPetIntermediaria"
        Me.StartUpPosition = Global.VBLibrary.VBRUN.StartUpPositionConstants.vbManual
        Me.Text = "Tipos Diversas - Petição Intermediária"
        Me.Controls.Add(Me.msktpDiversa)
        Me.Controls.Add(Me.sbbButtonBar)
        Me.Controls.Add(Me.mskcdPetInt)
        Me.Controls.SetChildIndex(Me.sbbButtonBar, 0)
        CType(Me.msktpDiversa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbbButtonBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sbbButtonBar.ResumeLayout(False)
        CType(Me.mskcdPetInt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

End Sub
    Public WithEvents msktpDiversa As PrilaLio.BravoVex
    Public WithEvents sbbButtonBar As PrilaLio.SUButtonBar
    Public WithEvents sbbButtonBar_B01 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B02 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B03 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B04 As PrilaLio.SUButtonBarButton
    Public WithEvents sbbButtonBar_B05 As PrilaLio.SUButtonBarButton
    Public WithEvents mskcdPetInt As PrilaLio.BravoVex
End Class
