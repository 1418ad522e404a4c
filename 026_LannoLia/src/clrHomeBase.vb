' On form load, opens a modal update form when clsUsuario reports one is needed, at most once per
' 25 minutes per instance, then runs supExibeTermosUso and the AfterForm_Load hook.
Option Strict On
Option Explicit On
Imports System.Windows.Forms

Public Class clrHomeBase
   Inherits SUControlador

   Private Property ExibeAtualizaUsuario As DateTime


   Private Sub AtualizaDadosCadastraisUsuario()
      Dim lvObjUsuario As New clsUsuario
      If lvObjUsuario.AtualizacaoNecessaria(glbCdUsuario) Then
         supAbreFormModal(supInicializaFormModal(Of frmAtualizacaoUsuario, clrAtualizacaoUsuario)(), "", True)
      End If
   End Sub

   ''' <summary>
   ''' Empty hook for subclasses to override; Form_Load calls it last.
   ''' </summary>
   Public Overridable Sub AfterForm_Load()
   End Sub
   Public Overridable Overloads Sub Form_Load()
      ' ExibeAtualizaUsuario starts at DateTime.MinValue, so the first load always runs the check.
      If DateDiff(DateInterval.Minute, ExibeAtualizaUsuario, Now) >= 25 Then
         ExibeAtualizaUsuario = Now
         AtualizaDadosCadastraisUsuario()
      End If
      supExibeTermosUso()
      AfterForm_Load()

   End Sub

   Public Sub New(parForm As PrilaLio.ISUForm)
      MyBase.New(parForm)
   End Sub
End Class
