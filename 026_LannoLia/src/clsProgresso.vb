' Wraps a progress window (frmProgresso) with a title, up to five message lines indexed 0 to 4, an
' image, a cancel option and a bar with minimum, maximum and current value. Property setters
' always store the value. They push it to the window only while one is open and has not been
' cancelled; otherwise the value waits until MostraJanela builds a window and AjustaJanela reads
' this object's properties. The window is never created inside a DLL or outside a desktop session,
' and in those cases the object just holds values and reports Cancelado as True. Dispose, or
' EscondeJanela, unloads the window.
Imports System.Runtime.InteropServices
Imports VBLibrary

<ProgId("dorsaBex.clsProgresso")>
<VB6ObjectAttribute("dorsaBex.clsProgresso")>
Public Class clsProgresso
    Implements IDisposable
    Private glfDisposed As Boolean
    Private glfFormulario As frmProgresso
    ''' <summary>
    ''' Fixed five slots (indices 0 to 4); the Mensagem indexer throws IndexOutOfRangeException for
    ''' any other index.
    ''' </summary>
    Private ReadOnly glfMensagem As String() = New String(4) {}
    Private glfPercentualVisivel As Boolean
    Private glfValor As Short
    Private glfValorMaximo As Short = 100
    Private glfValorMinimo As Short

    Public Property BarraProgressoVisivel() As Boolean
        Set
            glfPercentualVisivel = Value
            If Not Cancelado Then
                glfFormulario.AjustaJanela(Me)
                glfFormulario.Refresh()
            End If
        End Set
        Get
            Return Me.glfPercentualVisivel
        End Get
    End Property
    Public Property BotaoCancela() As Boolean = True
    ''' <summary>
    ''' True both when the user cancelled and when no window exists, so before MostraJanela, after
    ''' EscondeJanela or in a DLL the object reads as cancelled.
    ''' </summary>
    Public ReadOnly Property Cancelado() As Boolean
        Get
            Return (glfFormulario Is Nothing) OrElse (glfFormulario.Cancelado)
        End Get
    End Property
    Public Property Imagem() As String = ""
    Default Public Property Mensagem(parIndice As Int16) As String
        Set
            glfMensagem(parIndice) = Value
            If Not Cancelado Then
                glfFormulario.AjustaJanela(Me)
                glfFormulario.Refresh()
            End If
        End Set
        Get
            Return glfMensagem(parIndice)
        End Get
    End Property
    Public Property MensagemCancelamento() As String = ""
    Public Property TipoImagem() As enuImagemProgresso = enuImagemProgresso.Impressao
    Public Property Titulo() As String = ""
    ''' <summary>
    ''' The value goes to the bar unchanged, with no clamping to ValorMinimo or ValorMaximo here.
    ''' </summary>
    Public Property Valor() As Short
        Set
            glfValor = Value

            If Not Me.Cancelado Then
                glfFormulario.pgbProgresso.Value = CSng(Value)
            End If
        End Set
        Get
            Return glfValor
        End Get
    End Property
    Public Property ValorMaximo() As Short
        Set
            glfValorMaximo = Value
            If Not Me.Cancelado Then
                glfFormulario.pgbProgresso.Max = glfValorMaximo
            End If
        End Set
        Get
            Return glfValorMaximo
        End Get
    End Property
    Public Property ValorMinimo() As Short
        Set
            glfValorMinimo = Value
            If Not Me.Cancelado Then
                glfFormulario.pgbProgresso.Min = glfValorMinimo
            End If
        End Set
        Get
            Return glfValorMinimo
        End Get
    End Property

    Friend Shared Function CriaSimples(parLinha1 As String, parLinha2 As String) As clsProgresso
        CriaSimples = New clsProgresso
        CriaSimples.Mensagem(1) = parLinha1
        CriaSimples.Mensagem(2) = parLinha2
        CriaSimples.TipoImagem = enuImagemProgresso.Processo
        CriaSimples.BotaoCancela = False
        CriaSimples.MostraJanela()
    End Function

    ''' <summary>
    ''' glfDisposed makes repeated Dispose calls hide the window only once.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Me.glfDisposed Then
            Me.EscondeJanela()
            Me.glfDisposed = True
        End If
        GC.SuppressFinalize(Me)
    End Sub
    Public Sub EscondeJanela()
        If supEhDll() Then Exit Sub
        If Me.glfFormulario IsNot Nothing Then
            VB6Methods.Unload6(Me.glfFormulario)
            Me.glfFormulario = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Unloads any window this object already had, so each instance owns at most one frmProgresso.
    ''' </summary>
    Public Sub MostraJanela()
        Dim FormAtivo As Form
        If supEhDll() Then Exit Sub
        EscondeJanela()
        If Not supAmbienteDesktop() OrElse supAmbienteConsole() Then Exit Sub

        ' AjustaJanela runs before Show so the new window opens laid out from the values set so
        ' far.
        Me.glfFormulario = New frmProgresso
        Me.glfFormulario.AjustaJanela(Me)
        FormAtivo = TryCast(supActiveForm(), Form)

        ' The window is owned by the active form only when that form is visible and is a different
        ' form, so it stays with its parent window.
        If FormAtivo IsNot Nothing AndAlso FormAtivo IsNot Me.glfFormulario AndAlso FormAtivo.Visible Then
            Me.glfFormulario.Owner = FormAtivo
        End If
        ' Shown non-modally so the caller keeps running and can keep updating Valor and Mensagem
        ' while work proceeds.
        Me.glfFormulario.Show(0)
        Me.glfFormulario.Refresh()
    End Sub
End Class
