' Exposes a chart whose settings and operations are handed to one inner cyteRel.clsGraficoInterno
' instance, so reading or writing Estilo, Legenda, Mascara, NumeroSeries, Rodape or Titulo reads
' or writes that inner object directly. DadosGrafico is the only member kept here, in its own
' field, and nothing in this class passes it to the inner object. Items, legends and the display
' request go to the inner object unchanged, except AdicionaItem, which turns its variable argument
' list into a call with a fixed number of arguments.
Imports VBLibrary
Imports System.Runtime.InteropServices
Imports System.ComponentModel

<ProgId("dorsaBex.clsGrafico"), VB6Object("dorsaBex.clsGrafico")> _
Public Class clsGrafico
    Implements IGrafico

    ''' <summary>
    ''' Created along with the instance and never replaced, so every forwarded member acts on the
    ''' same inner chart for this object's whole life.
    ''' </summary>
    Private glfGrafico As New cyteRel.clsGraficoInterno


    Public Property Estilo As enuEstiloGrafico Implements IGrafico.Estilo
        Get
            Estilo = glfGrafico.Estilo
        End Get
        Set(parNovo As enuEstiloGrafico)
            glfGrafico.Estilo = parNovo
        End Set
    End Property


    Public Property Legenda As Boolean Implements IGrafico.Legenda
        Get
            Legenda = glfGrafico.Legenda
        End Get
        Set(parNovo As Boolean)
            glfGrafico.Legenda = parNovo
        End Set
    End Property


    Public Property Mascara As String Implements IGrafico.Mascara
        Get
            Mascara = glfGrafico.Mascara
        End Get
        Set(parNovo As String)
            glfGrafico.Mascara = parNovo
        End Set
    End Property


    Public Property NumeroSeries As Short Implements IGrafico.NumeroSeries
        Get
            NumeroSeries = glfGrafico.NumeroSeries
        End Get
        Set(parNovo As Short)
            glfGrafico.NumeroSeries = parNovo
        End Set
    End Property


    Public Property Rodape As String Implements IGrafico.Rodape
        Get
            Rodape = glfGrafico.Rodape
        End Get
        Set(parNovo As String)
            glfGrafico.Rodape = parNovo
        End Set
    End Property


    Public Property Titulo As String Implements IGrafico.Titulo
        Get
            Titulo = glfGrafico.Titulo
        End Get
        Set(parNovo As String)
            glfGrafico.Titulo = parNovo
        End Set
    End Property


    Private _DadosGrafico As Grafico
    Public Property DadosGrafico As Grafico Implements IGrafico.DadosGrafico
        Get
            DadosGrafico = _DadosGrafico
        End Get

        Set(value As Grafico)
            _DadosGrafico = value
        End Set
    End Property

    <EditorBrowsable(EditorBrowsableState.Never)>
    Public Sub AdicionaItem(parSerie As Short, parDescricao As String, ParamArray parValor() As Object) Implements IGrafico.AdicionaItem
        Try
            ' UBound6 gives the last index of the values, so an empty list gives -1 and picks the
            ' call with no values, and two values give 1 and pass parValor(0) and parValor(1).
            ' Seven or more values match no case, so the item is not added.
            Select Case VB6ArrayMethods.UBound6(parValor, 1)
                Case -1 : glfGrafico.AdicionaItem(parSerie, parDescricao)
                Case 0 : glfGrafico.AdicionaItem(parSerie, parDescricao, parValor(0))
                Case 1 : glfGrafico.AdicionaItem(parSerie, parDescricao, parValor(0), parValor(1))
                Case 2 : glfGrafico.AdicionaItem(parSerie, parDescricao, parValor(0), parValor(1), parValor(2))
                Case 3 : glfGrafico.AdicionaItem(parSerie, parDescricao, parValor(0), parValor(1), parValor(2), parValor(3))
                Case 4 : glfGrafico.AdicionaItem(parSerie, parDescricao, parValor(0), parValor(1), parValor(2), parValor(3), parValor(4))
                Case 5 : glfGrafico.AdicionaItem(parSerie, parDescricao, parValor(0), parValor(1), parValor(2), parValor(3), parValor(4), parValor(5))
            End Select
        Catch Erro As Exception
            ' The error goes to supTrataErro with the method name; when that returns True, Stop
            ' halts in the debugger.
            If supTrataErro(Err, "AdicionaItem") Then
                Stop
            End If

        End Try
    End Sub

    Public Sub AdicionaItemMetodoAntigo(parLinha As String) Implements IGrafico.AdicionaItemMetodoAntigo
        glfGrafico.AdicionaItemMetodoAntigo(parLinha)
    End Sub

    Public Sub AdicionaLegenda(parSerie As Short, parLegenda As String) Implements IGrafico.AdicionaLegenda
        glfGrafico.AdicionaLegenda(parSerie, parLegenda)
    End Sub

    Public Sub MostraGrafico() Implements IGrafico.MostraGrafico
        glfGrafico.MostraGrafico()
    End Sub
End Class
