Option Strict Off
' The checks that the fields (Campo*) run in their Valida: each returns the message of the failure, or "" when the field
' passes. A field is named by its Rotulo, else by its Nome.
Namespace JalbeniaInfra
Public Class Validacao

    ''' <summary>A field that does not accept null must be informed.</summary>
    Public Function ValidaNulo(parCampo As Object) As String
        If Not parCampo.AceitaNulo AndAlso (parCampo.Estado = enuEstado.eNulo OrElse parCampo.Estado = enuEstado.eNaoInformado) Then
            Return "O campo " & zzzNome(parCampo) & " deve ser informado."
        End If
        Return ""
    End Function

    ''' <summary>The text may not exceed Tamanho characters.</summary>
    Public Function ValidaTamanho(parCampo As Object) As String
        If parCampo.Tamanho > 0 AndAlso Len(CStr(parCampo.Valor)) > parCampo.Tamanho Then
            Return "O campo " & zzzNome(parCampo) & " excede o tamanho máximo de " & parCampo.Tamanho & " caracteres."
        End If
        Return ""
    End Function

    ''' <summary>An informed value may not be below Minimo.</summary>
    Public Function ValidaMinimo(parCampo As Object) As String
        If parCampo.Estado = enuEstado.eInformado AndAlso parCampo.Valor < parCampo.Minimo Then
            Return "O campo " & zzzNome(parCampo) & " deve ser maior ou igual a " & CStr(parCampo.Minimo) & "."
        End If
        Return ""
    End Function

    ''' <summary>An informed value may not be above Maximo.</summary>
    Public Function ValidaMaximo(parCampo As Object) As String
        If parCampo.Estado = enuEstado.eInformado AndAlso parCampo.Valor > parCampo.Maximo Then
            Return "O campo " & zzzNome(parCampo) & " deve ser menor ou igual a " & CStr(parCampo.Maximo) & "."
        End If
        Return ""
    End Function

    ''' <summary>With a final value (an interval), the initial value may not be above it.</summary>
    Public Function ValidaIntervalo(parCampo As Object) As String
        If parCampo.Estado = enuEstado.eInformado AndAlso parCampo.EstadoValorFinal = enuEstado.eInformado AndAlso parCampo.Valor > parCampo.ValorFinal Then
            Return "O valor inicial do campo " & zzzNome(parCampo) & " deve ser menor ou igual ao final."
        End If
        Return ""
    End Function

    Private Function zzzNome(parCampo As Object) As String
        Return If(parCampo.Rotulo <> "", parCampo.Rotulo, parCampo.Nome)
    End Function

End Class
End Namespace
