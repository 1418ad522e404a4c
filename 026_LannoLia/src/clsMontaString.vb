Friend Class clsMontaString

    'Sua principal vantagem é que ela permite concatenar mais rapidamente, porque ao invés de alocar uma nova string para cada iteração, o que torna o processo mais lento, ela dimensiona o buffer de acordo com o tamanho atual para que não tenha que criar uma nova string a cada iteração. Apenas no final, se for necessário, uma string será alocada para obter o resultado final.

    'Declaração do objeto StringBuilder
    Private glfString As System.Text.StringBuilder

    Public Sub New()
        glfString = New System.Text.StringBuilder
    End Sub

    Friend ReadOnly Property Comprimento As Integer
        Get
            Return glfString.Length
        End Get
    End Property

    Public ReadOnly Property Texto As String
        Get
            ' Each read allocates a new string, so read once after appending finishes.
            Return glfString.ToString
        End Get
    End Property

    Public Sub Limpa()
        glfString.Clear()
    End Sub

    ''' <summary>
    ''' The delimiter follows every piece, including the last, so the result ends with it; the empty
    ''' default adds nothing.
    ''' </summary>
    Public Sub Adiciona(parTexto As String, Optional parDelimitador As String = "")
        AdicionaF(parTexto)
        AdicionaF(parDelimitador)
    End Sub

    Friend Sub AdicionaF(parTexto As String)
        ' Nothing appends nothing, leaving the text unchanged.
        glfString.Append(parTexto)
    End Sub

End Class
