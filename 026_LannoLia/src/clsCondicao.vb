''' <summary>
''' Describes one condition as separate text parts (Abre, Campo, Operador, Valor, Fecha, Condicao,
''' Descricao, DescricaoValor) plus a comparison type held as a VariantType. Apart from ValorTipado,
''' each property only reads or writes its own field. String fields start as "" and Tipo starts at 0
''' (VariantType.Empty). ValorTipado is not stored: it is worked out on every read from the current
''' Tipo and Valor, so changing either one changes what it returns.
''' </summary>
Friend Class clsCondicao
    Private glfAbre As String = ""
    Private glfCampo As String = ""
    Private glfCondicao As String = ""
    Private glfDescricao As String = ""
    Private glfDescricaoValor As String = ""
    Private glfFecha As String = ""
    Private glfOperador As String = ""
    Private glfTipo As VariantType
    Private glfValor As String = ""

    Public Property Abre() As String
        Get
            Return glfAbre
        End Get
        Set(ByVal Value As String)
            glfAbre = Value
        End Set
    End Property

    Public Property Campo() As String
        Get
            Return glfCampo
        End Get
        Set(ByVal Value As String)
            glfCampo = Value
        End Set
    End Property

    Public Property Condicao() As String
        Get
            Return glfCondicao
        End Get
        Set(ByVal Value As String)
            glfCondicao = Value
        End Set
    End Property

    Public Property Descricao() As String
        Get
            Return glfDescricao
        End Get
        Set(ByVal Value As String)
            glfDescricao = Value
        End Set
    End Property

    Public Property DescricaoValor() As String
        Get
            Return glfDescricaoValor
        End Get
        Set(ByVal Value As String)
            glfDescricaoValor = Value
        End Set
    End Property

    Public Property Fecha() As String
        Get
            Return glfFecha
        End Get
        Set(ByVal Value As String)
            glfFecha = Value
        End Set
    End Property

    Public Property Operador() As String
        Get
            Return glfOperador
        End Get
        Set(ByVal Value As String)
            glfOperador = Value
        End Set
    End Property

    Public Property Tipo() As VariantType
        Get
            Return glfTipo
        End Get
        Set(ByVal Value As VariantType)
            glfTipo = Value
        End Set
    End Property

    Public Property Valor() As String
        Get
            Return glfValor
        End Get
        Set(ByVal Value As String)
            glfValor = Value
        End Set
    End Property

    Public ReadOnly Property ValorTipado() As String
        Get
            ' CStr on a VariantType enum gives its numeric value as text. With Tipo =
            ' VariantType.String, funColocaCast receives "8" together with Valor; with Tipo left
            ' at its default, it receives "0".
            Return funColocaCast(CStr(glfTipo), glfValor)
        End Get
    End Property

End Class
