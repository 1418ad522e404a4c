Imports VBLibrary
Imports VBLibrary.Events

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
<System.Diagnostics.DebuggerDisplay("[{ToString(),nq}] {Name,nq}.Text = {Text}")>
<System.ComponentModel.DefaultEvent("ButtonClick")>
<System.ComponentModel.Designer(GetType(BravoVexDesigner))>
<System.Runtime.InteropServices.ProgId("bravoVex.ocxMask")>
<System.Drawing.ToolboxBitmap(GetType(System.Windows.Forms.TextBox))>
<System.ComponentModel.ToolboxItem(True)>
<VB6ObjectAttribute("bravoVex.ocxMask", TranslateProperties:="Locked=Locked6", TranslateEvents:="ClickButton=ButtonClick", Priority:=10)>
Partial Public Class BravoVex
    Inherits PrilaLio.SUUserControl
    Implements ISUMask

    Public Event ButtonClick As VB6EventHandler
    Public Event Change As VB6EventHandler
    Public Shadows Event Click As VB6EventHandler
    Public Shadows Event DblClick As VB6EventHandler
    Public Shadows Event KeyDown As VB6KeyEventHandler
    Public Shadows Event KeyPress As VB6KeyPressEventHandler
    Public Shadows Event KeyUp As VB6KeyEventHandler

    Private m_caption As String = ""
    Private m_dataType As BravoVexDataType
    Private m_description As String = ""
    Private m_descriptionLength As Integer
    Private m_descriptionSpace As Integer
    Private m_deslocamentoBorda As Short = 30
    Private m_disableCaptionDescription As Boolean = True
    Private m_helpButton As Boolean
    Private m_ignoreChange As Boolean
    Private m_mask As String = ""
    Private m_maskNumerica As Boolean
    Private m_required As Boolean
    Private m_settings As BravoVexSettings
    Private m_sign As Boolean
    Private m_stringCase As BravoVexStringCase = BravoVexStringCase.None
    Private m_text As String = ""
    Private m_thousandDelimiter As Boolean
    Private m_version As BravoVexButton = BravoVexButton.LookUp

    Private Shared ReadOnly s_CharWidths As Integer() = {75, 150, 75, 75, 75, 75, 75, 75, 75, 600, 0, 75, 75, 0, 75, 75, 75, 75, 75, 75, 75, 75, 75, 75, 75, 75, 75, 75, 0, 0, 0, 0, 45, 45, 75, 105, 90, 120, 90, 30, 45, 45, 60, 90, 45, 45, 45, 75, 90, 90, 90, 90, 90, 90, 90, 90, 90, 90, 45, 45, 90, 90, 90, 90, 165, 105, 105, 105, 120, 105, 90, 120, 120, 45, 75, 105, 90, 135, 120, 120, 105, 120, 120, 105, 105, 120, 105, 165, 105, 105, 105, 45, 75, 45, 90, 90, 45, 90, 90, 90, 90, 90, 45, 90, 90, 30, 30, 90, 30, 120, 90, 90, 90, 90, 45, 75, 45, 90, 90, 120, 75, 75, 75, 60, 30, 60, 105, 45, 90, 0, 45, 45, 45, 45, 45, 45, 45, 45, 45, 45, 45, 0, 45, 0, 0, 45, 45, 45, 45, 45, 45, 45, 45, 45, 45, 45, 45, 0, 45, 45, 45, 45, 90, 90, 90, 90, 30, 90, 45, 135, 60, 90, 90, 45, 120, 90, 60, 90, 45, 45, 45, 90, 90, 45, 45, 45, 60, 90, 120, 120, 120, 90, 105, 105, 105, 105, 105, 105, 150, 105, 105, 105, 105, 105, 45, 45, 45, 45, 120, 120, 120, 120, 120, 120, 120, 90, 120, 120, 120, 120, 120, 105, 105, 90, 90, 90, 90, 90, 90, 90, 150, 90, 90, 90, 90, 90, 30, 60, 60, 60, 90, 90, 90, 90, 90, 90, 90, 90, 90, 90, 90, 90, 90, 75, 90, 75}
    Private Shared ReadOnly s_context As New BravoVexContext()
    Private Shared s_settings As New BravoVexSettings()

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub InitializeComponents()
        ObjectIsInitializing = True
        InitializeComponent()
        ObjectIsInitializing = False
    End Sub

    'BravoVex overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private WithEvents cmdHelpButton As PrilaLio.SUFocuslessButton
    Private WithEvents txtNormal As PrilaLio.SUTextBox
    Private WithEvents lblDescription As SULabel
    Private WithEvents lblCaption As SULabel
    Private WithEvents tttRequires As System.Windows.Forms.ToolTip

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.cmdHelpButton = New PrilaLio.SUFocuslessButton()
        Me.txtNormal = New PrilaLio.SUTextBox()
        Me.lblDescription = New PrilaLio.SULabel()
        Me.lblCaption = New PrilaLio.SULabel()
        Me.tttRequires = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdHelpButton
        '
        Me.cmdHelpButton.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.cmdHelpButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmdHelpButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdHelpButton.Location = New System.Drawing.Point(95, 0)
        Me.cmdHelpButton.Name = "cmdHelpButton"
        Me.cmdHelpButton.Size = New System.Drawing.Size(19, 19)
        Me.cmdHelpButton.Style = VBRUN.ButtonConstants.vbButtonGraphical
        Me.cmdHelpButton.TabIndex = 3
        Me.cmdHelpButton.TabStop = False
        Me.cmdHelpButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdHelpButton.UseVisualStyleBackColor = False
        '
        'txtNormal
        '
        Me.txtNormal.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNormal.Location = New System.Drawing.Point(58, 0)
        Me.txtNormal.Name = "txtNormal"
        Me.txtNormal.ScrollBars = VBRUN.ScrollBarConstants.vbVertical
        Me.txtNormal.Size = New System.Drawing.Size(37, 20)
        Me.txtNormal.TabIndex = 0
        '
        'lblDescription
        '
        Me.lblDescription.Appearance = VB6AppearanceConstants.[Flat]
        Me.lblDescription.BackColor = System.Drawing.SystemColors.Control
        Me.lblDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescription.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDescription.Location = New System.Drawing.Point(120, 3)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(63, 15)
        Me.lblDescription.TabIndex = 2
        Me.lblDescription.Text = "lblDescription"
        Me.lblDescription.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblDescription.UseMnemonic = False
        Me.lblDescription.Visible = False
        '
        'lblCaption
        '
        Me.lblCaption.BackColor = System.Drawing.SystemColors.Control
        Me.lblCaption.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCaption.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCaption.Location = New System.Drawing.Point(3, 3)
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.Size = New System.Drawing.Size(53, 15)
        Me.lblCaption.TabIndex = 1
        Me.lblCaption.Text = "lblCaption"
        Me.lblCaption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblCaption.Visible = False
        '
        'tttRequires
        '
        Me.tttRequires.Active = False
        Me.tttRequires.AutomaticDelay = 0
        Me.tttRequires.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Warning
        Me.tttRequires.ToolTipTitle = "Aviso"
        '
        'BravoVex
        '
        Me.Controls.Add(Me.cmdHelpButton)
        Me.Controls.Add(Me.txtNormal)
        Me.Controls.Add(Me.lblCaption)
        Me.Controls.Add(Me.lblDescription)
        Me.KeyPreview = True
        Me.Name = "BravoVex"
        Me.Size = New System.Drawing.Size(188, 25)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
