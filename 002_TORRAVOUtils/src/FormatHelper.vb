''' <summary>
''' Left-pads a value with zeros to 11 characters for Fisica or 14 for Juridica, e.g. "123" as
''' Fisica becomes "00000000123"; longer values come back unchanged.
''' </summary>
Public Class FormatHelper

#Region "Public Methods"

    Public Shared Function FormataCPFCNPJ(cpfcnpj As String, naturezaJuridica As NaturezaJuridiaTipo) As String

        If naturezaJuridica = NaturezaJuridiaTipo.Fisica AndAlso cpfcnpj.Length <= 11 Then

            Return String.Format("{0}{1}", New String("0"c, 11 - cpfcnpj.Length), cpfcnpj)
        ElseIf naturezaJuridica = NaturezaJuridiaTipo.Juridica AndAlso cpfcnpj.Length <= 14 Then

            Return String.Format("{0}{1}", New String("0"c, 14 - cpfcnpj.Length), cpfcnpj)
        Else

            Return cpfcnpj
        End If
    End Function

#End Region

End Class
