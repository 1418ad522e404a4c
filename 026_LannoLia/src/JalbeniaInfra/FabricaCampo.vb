' Creates field objects by type: each method builds a new instance, sets Nome from parNome and
' Rotulo from parRotulo, and returns it. Rotulo is the empty string when no label is given. Every
' call yields a separate object, so two calls with the same name give two independent fields.
Imports VBLibrary
Namespace JalbeniaInfra
<VB6Object("JalbeniaInfra.FabricaCampo")>
Public Class FabricaCampo

    ''' <summary>
    ''' The object keeps whatever defaults CampoBinary's own constructor sets; only Nome and Rotulo
    ''' are filled here.
    ''' </summary>
    Function CampoBinary(ByVal parNome As String, Optional ByVal parRotulo As String = "") As CampoBinary
        Dim objCampoBinary As CampoBinary
        objCampoBinary = New CampoBinary
        objCampoBinary.Nome = parNome
        objCampoBinary.Rotulo = parRotulo
        Return objCampoBinary
    End Function

    ''' <summary>
    ''' The CampoCurrency and CampoBoolean instances are set up the same way, with nothing beyond
    ''' Nome and Rotulo.
    ''' </summary>
    Function CampoCurrency(ByVal parNome As String, Optional ByVal parRotulo As String = "") As CampoCurrency
        Dim objCampoCurrency As CampoCurrency
        objCampoCurrency = New CampoCurrency
        objCampoCurrency.Nome = parNome
        objCampoCurrency.Rotulo = parRotulo
        Return objCampoCurrency
    End Function

    Function CampoBoolean(ByVal parNome As String, Optional ByVal parRotulo As String = "") As CampoBoolean
        Dim objCampoBoolean As CampoBoolean

        objCampoBoolean = New CampoBoolean

        objCampoBoolean.Nome = parNome
        objCampoBoolean.Rotulo = parRotulo
        Return objCampoBoolean

    End Function

    Function CampoByte(ByVal parNome As String, Optional ByVal parRotulo As String = "") As CampoByte
        Dim objCampoByte As CampoByte
        objCampoByte = New CampoByte
        objCampoByte.Nome = parNome
        objCampoByte.Rotulo = parRotulo
        Return objCampoByte
    End Function

    Function CampoDate(ByVal parNome As String, Optional ByVal parRotulo As String = "") As CampoDate
        Dim objCampoDate As CampoDate
        objCampoDate = New CampoDate
        objCampoDate.Nome = parNome
        objCampoDate.Rotulo = parRotulo
        Return objCampoDate
    End Function

    ''' <summary>
    ''' The returned field's Maximo and Minimo still span the whole Double range, as its constructor
    ''' leaves them.
    ''' </summary>
    Function CampoDouble(ByVal parNome As String, Optional ByVal parRotulo As String = "") As CampoDouble
        Dim objCampoDouble As CampoDouble
        objCampoDouble = New CampoDouble
        objCampoDouble.Nome = parNome
        objCampoDouble.Rotulo = parRotulo
        Return objCampoDouble
    End Function

    ''' <summary>
    ''' CampoInteger holds a Short, so its values run from -32768 to 32767.
    ''' </summary>
    Function CampoInteger(ByVal parNome As String, Optional ByVal parRotulo As String = "") As CampoInteger
        Dim objCampoInteger As CampoInteger
        objCampoInteger = New CampoInteger
        objCampoInteger.Nome = parNome
        objCampoInteger.Rotulo = parRotulo
        Return objCampoInteger
    End Function

    ''' <summary>
    ''' CampoLong holds an Integer, so its values run from -2147483648 to 2147483647.
    ''' </summary>
    Function CampoLong(ByVal parNome As String, Optional ByVal parRotulo As String = "") As CampoLong
        Dim objCampoLong As CampoLong
        objCampoLong = New CampoLong
        objCampoLong.Nome = parNome
        objCampoLong.Rotulo = parRotulo
        Return objCampoLong
    End Function

    ''' <summary>
    ''' A new CampoMemo starts with an empty value and, unlike CampoString, sets no Tamanho of its
    ''' own.
    ''' </summary>
    Function CampoMemo(ByVal parNome As String, Optional ByVal parRotulo As String = "") As CampoMemo
        Dim objCampoMemo As CampoMemo
        objCampoMemo = New CampoMemo
        objCampoMemo.Nome = parNome
        objCampoMemo.Rotulo = parRotulo
        Return objCampoMemo
    End Function

    ''' <summary>
    ''' CampoSingle's bounds likewise start at the full Single range.
    ''' </summary>
    Function CampoSingle(ByVal parNome As String, Optional ByVal parRotulo As String = "") As CampoSingle
        Dim objCampoSingle As CampoSingle
        objCampoSingle = New CampoSingle
        objCampoSingle.Nome = parNome
        objCampoSingle.Rotulo = parRotulo
        Return objCampoSingle
    End Function

    ''' <summary>
    ''' The returned field starts with Tamanho at 200000000, as set by its constructor.
    ''' </summary>
    Function CampoString(ByVal parNome As String, Optional ByVal parRotulo As String = "") As CampoString
        Dim objCampoString As CampoString
        objCampoString = New CampoString
        objCampoString.Nome = parNome
        objCampoString.Rotulo = parRotulo
        Return objCampoString
    End Function


End Class
End Namespace
