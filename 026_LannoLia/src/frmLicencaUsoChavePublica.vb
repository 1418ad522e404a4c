' Acts as a thin view that forwards its load, paint, unload, key, field and button-bar events to a
' lazily created clrLicencaUsoChavePublica controller. The controller is built once with
' references to the form's masked fields, button bar and file dialog, so all field logic runs
' through those shared control references. The form itself handles only Escape, closing and
' on-screen centering. Closing by the user or by Escape hides the form rather than unloading it.
Imports VBLibrary

Friend Class frmLicencaUsoChavePublica
    Implements ISUFormControlado(Of clrLicencaUsoChavePublica)

#Region " Construtor "

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

#End Region

#Region " Controlador "

    '---------------------------------------------------------------------------------------
    ' Controlador
    ' Data Criação: 01/09/2005
    ' Breve Descrição: Propriedade para retornar o controlador do Forms.
    '---------------------------------------------------------------------------------------
    Private glfControlador As clrLicencaUsoChavePublica

    ''' <summary>
    ''' Whichever handler first reads this property creates the controller. Every later event reuses
    ''' that same instance, so any state the controller keeps lasts for the life of the form.
    ''' </summary>
    Public ReadOnly Property Controlador() As clrLicencaUsoChavePublica Implements ISUFormControlado(Of clrLicencaUsoChavePublica).Controlador
        Get
            If glfControlador Is Nothing Then
                glfControlador = Me.CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property

    Public Function CriaAssociaControlador() As clrLicencaUsoChavePublica Implements ISUFormControlado(Of clrLicencaUsoChavePublica).CriaAssociaControlador
        ' The controller receives the form and the same control instances the form shows, not
        ' copies. A control the controller needs must be added to this initializer. Calling this
        ' function directly builds a second controller that is never stored in glfControlador.
        Return New clrLicencaUsoChavePublica(Me) With {.sbbButtonBar = Me.sbbButtonBar, .mskNmPrefeitura = Me.mskNmPrefeitura, .mskNrSerie = Me.mskNrSerie, .mskNrUsuarios = Me.mskNrUsuarios, .mskDtExpiracao = Me.mskDtExpiracao, .mskArquivoLicenca = Me.mskArquivoLicenca, .dlgNomeArquivo = Me.dlgNomeArquivo}
    End Function

#End Region

#Region " Form "

#Region " Métodos Sobreescritos - Form "

    '---------------------------------------------------------------------------------------
    ' Procedure		: Form_KeyPress
    ' Date			: 12/11/2002
    ' Purpose		: Forçar um SETFOCUS para aplicar as validações de campo
    '---------------------------------------------------------------------------------------
    Private Sub Form_KeyPress(ByRef KeyAscii As Short) Handles MyBase.KeyPress
        ' On Escape, supVoltaCampo runs on the button bar before the form hides. Hide keeps the
        ' form instance and its controller alive for later reuse.
        Try
            ' verifica se foi acionado o <ESC>
            If KeyAscii = System.Windows.Forms.Keys.Escape Then
                Call supVoltaCampo(sbbButtonBar)
                Me.Hide()
            End If
        Catch ex As System.Exception
            ' Errors go to supTrataErro with Err. If it returns True, Stop breaks into the
            ' debugger.
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Private Sub Form_Load() Handles MyBase.Load
        Controlador.Form_Load()
    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure				: Form_Paint
    ' Creation Date	: 09/21/2001
    ' Purpose       :   Executa o método "Form_Paint" do Controlador
    '---------------------------------------------------------------------------------------
    Private Sub Form_Paint() Handles MyBase.Paint
        Controlador.Form_Paint()
    End Sub

    Private Sub Form_QueryUnload(ByRef Cancel As Short,
        ByRef UnloadMode As Short) Handles MyBase.QueryUnload
        ' Tag records how the close was requested: "Hide" when the close does not come from code,
        ' such as the user closing the window, and "Unload" only when code unloads the form.
        Try
            ' verifica se o form pode ser fechado
            If UnloadMode <> VBRUN.QueryUnloadConstants.vbFormCode Then
                Me.Tag = "Hide"
                Hide()
            Else
                Me.Tag = "Unload"
            End If
        Catch ex As System.Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Private Sub Form_Resize() Handles MyBase.Resize
        Try
            ' centraliza o form
            Me.Top = ((VisualBasic6_Support.Screen6.Height - Me.Height) / 2)
            Me.Left = ((VisualBasic6_Support.Screen6.Width - Me.Width) / 2)
        Catch ex As System.Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Private Sub Form_Unload(ByRef Cancel As Short) Handles MyBase.Unload
        ' Cancel is passed ByRef, so the controller can change the value the unload sees.
        Controlador.Form_Unload(Cancel)
    End Sub

#End Region

#End Region

#Region " Botões "

#Region " Métodos sobreescritos - Botões "

    ''' <summary>
    ''' The button on the file field and leaving that field are both handled entirely by the
    ''' controller.
    ''' </summary>
    Private Sub mskArquivoLicenca_ButtonClick() Handles mskArquivoLicenca.ButtonClick
        Controlador.mskArquivoLicenca_ButtonClick()
    End Sub

    Private Sub mskArquivoLicenca_Leave() Handles mskArquivoLicenca.Leave
        Controlador.mskArquivoLicenca_Leave()
    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure				: sbbButtonBar_Grava
    ' Creation Date	: 02/04/2002
    ' Purpose       :   Executa o método "sbbButtonBar_Grava" do Controlador
    '---------------------------------------------------------------------------------------
    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        ' Grava and Limpa on the button bar run only in the controller, which works on the
        ' controls it received at creation.
        Controlador.sbbButtonBar_Grava()
    End Sub

    '---------------------------------------------------------------------------------------
    ' Procedure				: sbbButtonBar_Limpa
    ' Creation Date	: 02/04/2002
    ' Purpose       :   Executa o método "sbbButtonBar_Limpa" do Controlador
    '---------------------------------------------------------------------------------------
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

#End Region

#End Region

End Class
