' Date field that also tracks whether it holds a date, a time or both. The Valor setter infers
' that kind from the value's parts, and the kind then drives how Texto formats the value and how
' Minimo and Maximo are cut down for Validacao. Null or uninformed fields are written as NULL for
' SQL and as an empty string otherwise. Text that is not a date stores the default value and marks
' the field null.
Imports System.Runtime.InteropServices
Imports VBLibrary

Namespace JalbeniaInfra
<VB6Object("JalbeniaInfra.CampoDate")>
Public Class CampoDate
    Inherits CampoBase(Of Date)
    Private glfMaximo As Date
    Private glfMinimo As Date
    Private glfValor As Date = CDate("01/01/1900")
    Private glfTipoData As enuTipoData = enuTipoData.eData
    ''' <summary>
    ''' Set only by the Texto setter when the text equals the literal it checks for. It lets Valor
    ''' keep the date kind for a value whose date part would otherwise count as absent.
    ''' </summary>
    Private glfDataZero As Boolean

    Public Sub New()
        Me.Minimo = CDate("01/01/1900 00:00:00")
        Me.Maximo = CDate("31/12/2100 23:59:59")
        ' ValorFinal's setter marks the field informed, so the state is reset right afterwards;
        ' swapping these two lines would leave it informed.
        Me.ValorFinal = CDate("01/01/1900")
        Me.EstadoValorFinal = enuEstado.eNaoInformado
    End Sub

    Public Property Maximo As Date
        Get
            ' The bound is reformatted by the current kind, dropping the time for date-only fields
            ' and the date for time-only ones, so comparisons ignore the part the field does not
            ' hold; an unknown kind returns Nothing.
            If Me.glfTipoData = enuTipoData.eData Then
                Return CDate6(Format6(Me.glfMaximo, "DD/MM/YYYY"))
            ElseIf Me.glfTipoData = enuTipoData.eHora Then
                Return CDate6(Format6(Me.glfMaximo, "hh:mm:ss"))
            ElseIf Me.glfTipoData = enuTipoData.eDataHora Then
                Return CDate6(Format6(Me.glfMaximo, "DD/MM/YYYY hh:mm:ss"))
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date)
            Me.glfMaximo = value
        End Set
    End Property
    Public Property Minimo As Date
        Get
            If Me.glfTipoData = enuTipoData.eData Then
                Return CDate6(Format6(Me.glfMinimo, "DD/MM/YYYY"))
            ElseIf Me.glfTipoData = enuTipoData.eHora Then
                Return CDate6(Format6(Me.glfMinimo, "hh:mm:ss"))
            ElseIf Me.glfTipoData = enuTipoData.eDataHora Then
                Return CDate6(Format6(Me.glfMinimo, "DD/MM/YYYY hh:mm:ss"))
            Else
                Return Nothing
            End If
        End Get
        Set(value As Date)
            Me.glfMinimo = value
        End Set
    End Property


    <DispId(0)>
    Public Overrides Property Texto As String
        Get
            If Me.Saida = enuSaidaCampo.eBanco Then
                'Campo Date 
                If Me.Estado = enuEstado.eNulo OrElse Me.Estado = enuEstado.eNaoInformado Then
                    Return "NULL"
                ElseIf Me.glfTipoData = enuTipoData.eData Then
                    ' The SQL literal wraps the value in # signs with the month before the day,
                    ' unlike the day-first display form.
                    Return ("#" & Format6(Me.glfValor, "MM/DD/YYYY") & "#")
                ElseIf Me.glfTipoData = enuTipoData.eHora Then
                    Return "#" & Format6(Me.glfValor, "hh:mm:ss") & "#"
                ElseIf Me.glfTipoData = enuTipoData.eDataHora Then
                    Return "#" & Format6(Me.glfValor, "MM/DD/YYYY hh:mm:ss") & "#"
                End If
            Else
                If Me.Estado = enuEstado.eNulo OrElse Me.Estado = enuEstado.eNaoInformado Then
                    Return ""
                ElseIf Me.glfTipoData = enuTipoData.eData Then
                    Return Format6(Me.glfValor, "DD/MM/YYYY")
                ElseIf Me.glfTipoData = enuTipoData.eHora Then
                    Return Format6(Me.glfValor, "hh:mm:ss")
                ElseIf Me.glfTipoData = enuTipoData.eDataHora Then
                    Return Format6(Me.glfValor, "DD/MM/YYYY hh:mm:ss")
                End If
            End If
        End Get
        Set(value As String)
            value = Trim(value)

            If IsDate6(value) Then
                ' The flag is recalculated on every valid text assignment, before Valor reads it.
                If value = "30/12/1899" Then
                    glfDataZero = True
                Else
                    glfDataZero = False
                End If
                Me.Valor = CDate6(value)
            Else
                ' Order matters: Valor marks the field informed and date-only, and then the state
                ' is overwritten to null.
                Me.Valor = CDate6("01/01/1900")
                Me.Estado = enuEstado.eNulo
            End If

        End Set

    End Property
    Public ReadOnly Property TipoData() As enuTipoData
        Get
            Return Me.glfTipoData
        End Get
    End Property
    Public Overrides Property Valor As Date
        Get
            Return Me.glfValor
        End Get
        Set(value As Date)
            Me.glfValor = value
            Me.Estado = enuEstado.eInformado
            ' The type is inferred from the value's parts: a date part and a time of day
            ' together mean date and time; if neither is set and the zero-date flag is off, the
            ' previous type is kept.
            Dim glvTemData As Boolean = value.Date <> #12/30/1899# AndAlso value.Date <> Date.MinValue
            ' A midnight time counts as no time, so a value with a date and a midnight time
            ' becomes date-only.
            Dim glvTemHora As Boolean = value.TimeOfDay <> TimeSpan.Zero
            If glvTemData And glvTemHora Then
                Me.glfTipoData = enuTipoData.eDataHora
            ElseIf glvTemData Or glfDataZero Then
                ' glfDataZero is left over from the last Texto assignment, so a direct Valor
                ' assignment can still reuse it.
                Me.glfTipoData = enuTipoData.eData
            ElseIf glvTemHora Then
                Me.glfTipoData = enuTipoData.eHora
            End If

        End Set
    End Property

    Public Overrides Function Valida(Optional parEmConsulta As Boolean = False) As Boolean
        Dim glvValidacao As New Validacao

        'Inicializa atributo
        Me.MensagemErro = ""

        'Valida Nulos
        If parEmConsulta = False Then
            ' Skipped in query mode; the minimum, maximum and interval checks each run only while
            ' no message is set, and they use the bounds as cut down by kind.
            Me.MensagemErro = glvValidacao.ValidaNulo(Me)
        End If

        'Valida Minimo
        If Me.MensagemErro = "" Then
            Me.MensagemErro = glvValidacao.ValidaMinimo(Me)
        End If

        'Valida Maximo
        If Me.MensagemErro = "" Then
            Me.MensagemErro = glvValidacao.ValidaMaximo(Me)
        End If

        'Valida Intervalo
        If Me.MensagemErro = "" Then
            Me.MensagemErro = glvValidacao.ValidaIntervalo(Me)
        End If

        'Retornos
        Return (Me.MensagemErro = "")
    End Function
End Class
End Namespace
