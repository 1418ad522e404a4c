''' <summary>
''' Shows an event's details by passing all its work to a controller. The Controlador property
''' builds that controller on first use, giving it this form and a reference to each of its
''' controls. The Click, KeyPress and Load handlers then forward straight to it.
''' </summary>
Friend Class frmDetalhesEvento
	Inherits PrilaLio.SUForm
	Implements ISUFormControlado(Of clrDetalhesEvento)
	
	Private glfControlador As clrDetalhesEvento
	Public Overloads ReadOnly Property Controlador() As clrDetalhesEvento Implements ISUFormControlado(Of clrDetalhesEvento).Controlador
		Get
			
			' The controller is created once and cached, so every later access returns the same
			' instance bound to these controls.
			If glfControlador Is Nothing Then
				glfControlador = CriaAssociaControlador()
			End If
			Controlador = glfControlador
			
		End Get
	End Property
	
	
	Public Function CriaAssociaControlador() As clrDetalhesEvento Implements ISUFormControlado(Of clrDetalhesEvento).CriaAssociaControlador
		Dim novoControlador As clrDetalhesEvento
		' Control fields are assigned only after construction, so the controller's constructor
		' runs before any of them are set.
		novoControlador = New clrDetalhesEvento(Me)
		
		With novoControlador
			.cmdCancela = Me.cmdCancela
			.imgEvento = Me.imgEvento
			.imltpEvento = Me.imltpEvento
			.lbldsEvento = Me.lbldsEvento
			.lblDescricaoTipoEvento = Me.lblDescricaoTipoEvento
			.lbldtEvento = Me.lbldtEvento
			.lblnmUsuario = Me.lblnmUsuario
			.lblSituacaoUsuario = Me.lblSituacaoUsuario
			.lblnmGrupoUsuario = Me.lblnmGrupoUsuario
			.lblSituacaoGrupoUsuario = Me.lblSituacaoGrupoUsuario
			.mskDetalhesEvento = Me.mskDetalhesEvento
			.lblUsuarioAutorizador = Me.lblUsuarioAutorizador
			.lblAutorizacao = Me.lblAutorizacao
			.lblDescricaoUsuarioAutorizador = Me.lblDescricaoUsuarioAutorizador
			.lblDescricaoGrupoUsuarioAutorizador = Me.lblDescricaoGrupoUsuarioAutorizador
			.lblGrupoUsuarioAutorizador = Me.lblGrupoUsuarioAutorizador
			.lblNmComputador = Me.lblNmComputador
			.lblEnderecoIP = Me.lblEnderecoIP
		End With
		CriaAssociaControlador = novoControlador
	End Function
	
	' ---- form events ----
	
	Private Sub cmdCancela_Click() Handles cmdCancela.Click
		
		Controlador.cmdCancela_Click()
		
	End Sub

	Private Sub Form_KeyPress(ByRef KeyAscii As Short) Handles MyBase.KeyPress
		
		Controlador.Form_KeyPress(KeyAscii)
		
	End Sub

	Private Sub Form_Load() Handles MyBase.Load
		
		
		Controlador.Form_Load()
		
	End Sub

	''' <summary>
	''' Construction only sets up components; the controller is not built until Controlador is first
	''' read.
	''' </summary>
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
