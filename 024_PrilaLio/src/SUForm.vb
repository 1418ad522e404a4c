' Exposes a VB6-style form through the ISUForm and ISUControl interfaces by forwarding each
' interface member to the matching base member, so callers that only hold the interface reach the
' same state the form itself uses. Clicking or entering the form brings it to the front. Loading
' it gives an accessible name to each nested control that lacks one, through ControlsUtil. A
' private set of helpers can hook Enter and Leave across a control tree, stopping at grid, button
' bar and BravoVex controls.
Imports System.Drawing
Imports VBLibrary

Public Class SUForm
    Inherits VB6Form
    Implements ISUForm

#Region "Propriedades Ocultas"
    Private Property ISUControl_Enabled As Boolean Implements ISUControl.Enabled
        Get
            Return MyBase.Enabled
        End Get
        Set(value As Boolean)
            MyBase.Enabled = value
        End Set
    End Property

    Private Property ISUControl_Name As String Implements ISUControl.Name
        Get
            Return MyBase.Name
        End Get
        Set(value As String)
            MyBase.Name = value
        End Set
    End Property

    Private Property ISUControl_Tag As String Implements ISUControl.Tag
        Get
            ' CStr converts a non-string tag, so an Integer 5 reads back as "5"; a tag CStr cannot
            ' convert throws InvalidCastException.
            Return CStr(MyBase.Tag)
        End Get
        Set(value As String)
            MyBase.Tag = value
        End Set
    End Property

    Private Property ISUControl_Text As String Implements ISUControl.Text
        Get
            ' Me.Text resolves to the inherited Text, not this private member, so the accessor
            ' does not call itself.
            Return Me.Text
        End Get
        Set(value As String)
            Me.Text = value
        End Set
    End Property

    Private Property ISUControl_Visible As Boolean Implements ISUControl.Visible
        Get
            Return MyBase.Visible
        End Get
        Set(value As Boolean)
            MyBase.Visible = value
        End Set
    End Property

    Private Property ISUForm_ActiveControl6 As Object Implements ISUForm.ActiveControl6
        Get
            Return MyBase.ActiveControl6
        End Get
        Set(value As Object)
            ' The active control can be read through the interface but never assigned; any set
            ' raises NotSupportedException.
            Throw New System.NotSupportedException
        End Set
    End Property

    Private ReadOnly Property ISUForm_Controls6 As ISUCollection(Of Object) Implements ISUForm.Controls6
        Get
            ' Builds a fresh SUControlCollection around Controls6 on every read, so two reads
            ' return distinct wrapper objects.
            Return New SUControlCollection(Me.Controls6)
        End Get
    End Property

    Private Property ISUForm_Caption As String Implements ISUForm.Caption
        Get
            Return MyBase.Caption
        End Get
        Set(value As String)
            MyBase.Caption = value
        End Set
    End Property

    Private Property ISUForm_Left As Single Implements ISUForm.Left
        Get
            Return MyBase.Left
        End Get
        Set(value As Single)
            MyBase.Left = value
        End Set
    End Property

    Private Property ISUForm_Top As Single Implements ISUForm.Top
        Get
            Return MyBase.Top
        End Get
        Set(value As Single)
            MyBase.Top = value
        End Set
    End Property

    Private Property ISUForm_Width As Single Implements ISUForm.Width
        Get
            Return MyBase.Width
        End Get
        Set(value As Single)
            MyBase.Width = value
        End Set
    End Property

    Private Property ISUForm_Height As Single Implements ISUForm.Height
        Get
            Return MyBase.Height
        End Get
        Set(value As Single)
            MyBase.Height = value
        End Set
    End Property

    Private ReadOnly Property ISUForm_ScaleWidth As Single Implements ISUForm.ScaleWidth
        Get
            Return MyBase.ScaleWidth
        End Get
    End Property

#End Region

#Region "Métodos Ocultos"

    Private Sub ISUForm_BeginInvoke(method As System.Action) Implements ISUForm.BeginInvoke
        MyBase.BeginInvoke(method)
    End Sub

    Private Sub ISUForm_Hide() Implements ISUForm.Hide
        MyBase.Hide()
    End Sub

    Private Sub ISUForm_PopupMenu(menu As ISUMenu) Implements ISUForm.PopupMenu
        ' The menu must be a ToolStripMenuItem at run time, otherwise the cast throws
        ' InvalidCastException.
        MyBase.PopupMenu(CType(menu, System.Windows.Forms.ToolStripMenuItem))
    End Sub

    Private Sub ISUForm_Show(modal As Integer) Implements ISUForm.Show
        MyBase.Show(modal)
    End Sub

#End Region

    Protected Overrides Sub OnClick(e As EventArgs)
        MyBase.OnClick(e)
        ' Raises the base Click first, then brings the form above its siblings.
        MyBase.BringToFront()
    End Sub

    Protected Overrides Sub OnEnter(e As EventArgs)
        MyBase.OnEnter(e)
        MyBase.BringToFront()
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)

        ' Runs after the base load, so controls added by Load handlers are named too; passing
        ' Nothing leaves top-level names without a prefix.
        ControlsUtil.SetAccessibleName(MyBase.Controls, Nothing)
    End Sub

    ''' <summary>
    ''' Attaches both handlers to each child and recurses into it unless IsPrilaLio matches; a
    ''' matched control gets handlers but its inner controls do not. Calling this twice on one tree
    ''' attaches each handler twice.
    ''' </summary>
    Private Sub SetEnterHandler(container As Control)

        For Each ctl As Control In container.Controls

            AddHandler ctl.Enter, AddressOf DebugEnterHandler
            AddHandler ctl.Leave, AddressOf DebugLeaveHandler

            If Not IsPrilaLio(ctl) Then
                SetEnterHandler(ctl)
            End If
        Next
    End Sub

    ''' <summary>
    ''' True only for BravoVex, SUGrid and SUButtonBar, the types whose children SetEnterHandler
    ''' leaves alone.
    ''' </summary>
    Private Function IsPrilaLio(ctl As Control) As Boolean
        If TypeOf ctl Is BravoVex Then Return True
        If TypeOf ctl Is SUGrid Then Return True
        If TypeOf ctl Is SUButtonBar Then Return True
        Return False
    End Function

    Private Sub DebugEnterHandler(sender As Object, e As EventArgs)
        DebugPrint(CType(sender, Control), "Enter")
    End Sub

    Private Sub DebugLeaveHandler(sender As Object, e As EventArgs)
        DebugPrint(CType(sender, Control), "Leave")
    End Sub

    Private Sub DebugPrint(ctl As Control, evento As String)
    End Sub

End Class
