' Forwards each form event to one clrGeradorScript controller, created on first use and given the
' form and its controls, so the event logic runs in the controller rather than here.
Imports PrilaLio

Partial Class frmGeradorScript
    Implements ISUFormControlado(Of clrGeradorScript)

    Private glfControlador As clrGeradorScript
    Public ReadOnly Property Controlador As clrGeradorScript Implements ISUFormControlado(Of clrGeradorScript).Controlador

        Get
            ' Built only on first access; later reads return the same instance.
            If glfControlador Is Nothing Then

                glfControlador = CriaAssociaControlador()

            End If

            Return glfControlador

        End Get

    End Property

    Public Function CriaAssociaControlador() As clrGeradorScript Implements ISUFormControlado(Of clrGeradorScript).CriaAssociaControlador
        ' The initializer sets the control references after the constructor has run, so the
        ' constructor cannot rely on them being set.
        Return New clrGeradorScript(Me) With {.lblAutor = lblAutor, .cboDatabase = cboDatabase, .mskArquivo = mskArquivo, .optArquivo = optArquivo, .mskScript = mskScript, .optScript = optScript, .sbbButtonBar = sbbButtonBar, .mskDescricao = mskDescricao}
    End Function

    Private Sub Form_Load() Handles MyBase.Load
        Controlador.Form_Load()
    End Sub

    Private Sub mskArquivo_ButtonClick() Handles mskArquivo.ButtonClick
        Controlador.mskArquivo_ButtonClick()
    End Sub

    Private Sub optArquivo_Click() Handles optArquivo.Click
        Controlador.optArquivo_Click()
    End Sub

    Private Sub optScript_Click() Handles optScript.Click
        Controlador.optScript_Click()
    End Sub

    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
        Controlador.sbbButtonBar_Grava()
    End Sub

    ''' <summary>
    ''' The button bar's event name is passed on unchanged.
    ''' </summary>
    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos
        Controlador.sbbButtonBar_OutrosEventos(parEvento)
    End Sub

End Class
