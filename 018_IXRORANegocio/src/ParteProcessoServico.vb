' Reads the TJ flags of one party of a process from ParteProcesso and maps them onto a
' ParteProcesso object.
Imports IXRORA.Dominio
Imports LannoLia
Imports VBLibrary
Imports TORRAVO.Utils

Namespace IXRORA.Negocio
    Public Class ParteProcessoServico

        ''' <summary>
        ''' The TJ data of the person as a party of the process (table ParteProcesso); Nothing when there is none.
        ''' </summary>
        Public Shared Function Carregar(codigoProcesso As Integer, codigoPessoa As Integer) As ParteProcesso
            Dim rs As DAORecordset = Nothing
            ' A query failure throws, while a process and person with no row give Nothing; only
            ' the first row returned is read.
            If Not supConsultaSQL($"SELECT inAssJud, inIntPen, inRelPar FROM ParteProcesso WHERE cdProcesso = {codigoProcesso} AND cdPessoa = {codigoPessoa}", 512, glbDataBaseODBC, rs) Then
                Throw New Exception("Não foi possível carregar os dados da parte do processo.")
            End If

            Dim parte As ParteProcesso = Nothing
            If Not rs.EOF Then
                ' The two flag columns go through CBool and the inRelPar number through
                ' EnumHelper.GetByValue; none of the three is checked with supIsNull first.
                parte = New ParteProcesso() With {
                    .AssistenciaJudiciaria = CBool(rs("inAssJud").Value),
                    .IntimacaoPendente = CBool(rs("inIntPen").Value),
                    .RelacaoParte = EnumHelper.GetByValue(Of RelacaoParte)(CInt(rs("inRelPar").Value))
                }
            End If
            rs.Close()

            Return parte
        End Function
    End Class
End Namespace
