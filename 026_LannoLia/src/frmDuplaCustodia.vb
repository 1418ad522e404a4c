' Wraps a clrDuplaCustodia controller that does the form's real work. The controller is created
' once, on first use of Controlador, and given references to the form's title label, grid, button
' bar, user-group menu and imgTrueGrid. Load, button-bar and grid events are then forwarded
' unchanged to controller methods of the same names.
Partial Friend Class frmDuplaCustodia
    Implements ISUFormControlado(Of clrDuplaCustodia)

    Private glfControlador As clrDuplaCustodia
    Public ReadOnly Property Controlador As clrDuplaCustodia Implements LannoLia.ISUFormControlado(Of clrDuplaCustodia).Controlador
        Get
            ' Caches the controller so that all handlers share one instance, whichever event fires
            ' first.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrDuplaCustodia Implements ISUFormControlado(Of clrDuplaCustodia).CriaAssociaControlador
        ' The controller gets the form itself first; the control fields below are set only after
        ' its constructor returns, so they are still unset while it runs.
        CriaAssociaControlador = New clrDuplaCustodia(Me)
        With CriaAssociaControlador
            .lblTituloMenu = lblTituloMenu
            .trgDuplaCustodia = trgDuplaCustodia
            .sbbButtonBar = sbbButtonBar
            .mnuGrupoUsuarios = mnuGrupoUsuarios
            .imgTrueGrid = imgTrueGrid
        End With
    End Function

    Private Sub Form_Load() Handles MyBase.Load
        Controlador.Form_Load()
    End Sub

    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Controlador.sbbButtonBar_Grava()
    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    Private Sub trgDuplaCustodia_ButtonClick() Handles trgDuplaCustodia.ButtonClick
        Controlador.trgDuplaCustodia_ButtonClick()
    End Sub

    Private Sub trgDuplaCustodia_ClickExt(ByVal Row As Integer, ByVal Col As Short, ByVal Botao As Short) Handles trgDuplaCustodia.ClickExt
        Controlador.trgDuplaCustodia_ClickExt(Row, Col, Botao)
    End Sub

    ''' <summary>
    ''' FgColor, BgColor and FontStyle are passed ByRef, so the values the controller sets reach the
    ''' grid.
    ''' </summary>
    Private Sub trgDuplaCustodia_FetchAttributes(ByVal Status As PrilaLio.SUGridCellStatusFlags, ByVal Split As Short, ByVal Row As Integer, ByVal Col As Short, ByRef FgColor As Integer, ByRef BgColor As Integer, ByRef FontStyle As PrilaLio.SUGridFontStyle) Handles trgDuplaCustodia.FetchAttributes
        Controlador.trgDuplaCustodia_FetchAttributes(Status, Split, Row, Col, FgColor, BgColor, FontStyle)
    End Sub

    ''' <summary>
    ''' wPicture is passed ByRef, so the image the controller chooses is the one the grid draws.
    ''' </summary>
    Private Sub trgDuplaCustodia_FetchPicture(ByVal Row As Integer, ByVal Col As Short, ByRef wPicture As System.Drawing.Image) Handles trgDuplaCustodia.FetchPicture
        Controlador.trgDuplaCustodia_FetchPicture(Row, Col, wPicture)
    End Sub

    Private Sub trgDuplaCustodia_RowChange() Handles trgDuplaCustodia.RowChange
        Controlador.trgDuplaCustodia_RowChange()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub
End Class
