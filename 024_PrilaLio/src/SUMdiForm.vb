' Exposes an MDI parent form through ISUForm, forwarding each interface member to the same-named
' base member so interface callers share the form's state. On load it gives an accessible name to
' each nested control that lacks one. A shared method lets the user save a capture of the screen
' as a PNG file chosen in a save dialog.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Windows.Forms
Imports VBLibrary
Imports VBLibrary.VB6Methods

Public Class SUMdiForm
    Inherits VB6MdiForm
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
            ' CStr turns a non-string tag into text, so 9 reads as "9"; a tag CStr cannot convert
            ' throws InvalidCastException.
            Return CStr(MyBase.Tag)
        End Get
        Set(value As String)
            MyBase.Tag = value
        End Set
    End Property

    Private Property ISUControl_Text As String Implements ISUControl.Text
        Get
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
            ' Reading works, but any assignment through the interface raises
            ' NotSupportedException.
            Throw New System.NotSupportedException
        End Set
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
        ' The menu object must be a ToolStripMenuItem at run time, or the cast throws
        ' InvalidCastException.
        MyBase.PopupMenu(CType(menu, System.Windows.Forms.ToolStripMenuItem))
    End Sub

    Private Sub ISUForm_Show(modal As Integer) Implements ISUForm.Show
        MyBase.Show(modal)
    End Sub

#End Region

#Region "Propriedades"
    Private ReadOnly Property ISUForm_Controls6 As ISUCollection(Of Object) Implements ISUForm.Controls6
        Get
            ' Wraps Controls6 in a new SUControlCollection on each read, so the wrappers from two
            ' reads are different objects.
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

#Region "Métodos Release"

    ''' <summary>
    ''' Copies the screen into a bitmap the size of the primary screen, then asks for a file name
    ''' and saves a PNG only when the dialog returns OK; on cancel nothing is written. Because it is
    ''' Shared, it needs no form instance.
    ''' </summary>
    Public Shared Sub SaveScreenshot()

        Using bm As New Bitmap(Screen.PrimaryScreen.Bounds.Width, Screen.PrimaryScreen.Bounds.Height)

        ' The Graphics is disposed right after the copy and before the save, while the bitmap
        ' stays alive until the dialog's Using block ends.
        Using g As Graphics = Graphics.FromImage(bm)

            ' Copies from screen point (0,0) to bitmap point (0,0) over bm.Size, so only an area
            ' the width and height of the primary screen is captured.
            g.CopyFromScreen(0, 0, 0, 0, bm.Size)

        End Using ' Release all resources

        Using sf As New SaveFileDialog()
        sf.Title = "Salvar Captura de Tela"
        sf.Filter = "Arquivo de imagem (*.png)|*.png"
        sf.DefaultExt = "png"
        ' Now is read once for each of the two Format6 parts, so the two parts can come from
        ' different instants.
        sf.FileName = "Tela_" & Format6(Now, "YYYYMMDD", 0, 0) & "_" & Format6(Now, "HHMMSS", 0, 0) & ".png"
        sf.InitialDirectory = CurDir()
        sf.FilterIndex = 1
        If sf.ShowDialog() = DialogResult.OK Then
            bm.Save(sf.FileName, ImageFormat.Png)
        End If
        End Using
        End Using

    End Sub

#End Region

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)

        ' Runs after the base OnLoad, so controls added by Load handlers are named too; passing
        ' Nothing leaves top-level names without a prefix.
        ControlsUtil.SetAccessibleName(MyBase.Controls, Nothing)
    End Sub

End Class
