' Reads and updates rows of SAJ_PetIntermediaria, which record the sending of an intermediate
' petition. Carregar builds a SAJPeticaoIntermediaria whose nested process, send and type objects
' hold only codes. Atualizar writes the send, status and protocol fields back to the same row by
' its code.
Option Strict On
Option Explicit On

Imports VBLibrary
Imports LannoLia
Imports IXRORA.Dominio
Imports TORRAVO.Utils

Namespace IXRORA.Negocio
    Public Class SAJPeticaoIntermediariaServico

        ''' <summary>
        ''' Carrega os dados do reigstro de envio de uma petição intermediária
        ''' </summary>
        ''' <param name="codigoPeticao">Código do registro de envio da petição intermediária.</param>
        Public Shared Function Carregar(codigoPeticao As Long) As SAJPeticaoIntermediaria
            Dim rst As DAORecordset = Nothing
            If (Not supConsultaSQL($"SELECT * FROM SAJ_PetIntermediaria WHERE cdPetIntermediariaSAJ = {codigoPeticao}", 512, glbDataBaseODBC, rst)) Then
                Throw New Exception("Não foi possível carregar os dados de petição intermediária.")
            End If

            Dim peticao As SAJPeticaoIntermediaria = Nothing

            ' The object is built only for a single matching row; otherwise Nothing is returned.
            ' Nullable columns are tested with supIsNull. CType(Nothing, Date?) keeps the If
            ' expression typed as Date?, so a null date stays empty instead of becoming
            ' Date.MinValue.
            If rst.RecordCount = 1 Then
                peticao = New SAJPeticaoIntermediaria() With {
                    .Codigo = codigoPeticao,
                    .DocumentoProcesso = New DocumentoProcesso() With {
                                .Processo = New Processo() With {.Codigo = CInt(rst("cdProcesso").Value)},
                                .Sequencia = CInt(rst("nrSequenciaDoc").Value)
                    },
                    .Envio = If(Not supIsNull(rst("cdEnvio")), New Envio() With {.Codigo = CLng(rst("cdEnvio").Value)}, Nothing),
                    .Status = CShort(rst("cdStatus").Value),
                    .TipoDiversa = New SAJTipoDiversa() With {.Codigo = CInt(rst("cdTipoDiversa").Value)},
                    .Protocolo = If(Not supIsNull(rst("dsProtocolo")), CStr(rst("dsProtocolo").Value), Nothing),
                    .DataProtocolo = If(Not supIsNull(rst("dtHoraProtocolo")), CDate(rst("dtHoraProtocolo").Value), CType(Nothing, Date?))
                                        }
            End If
            rst.Close()

            Return peticao
        End Function

        ''' <summary>
        ''' Atualiza os dados de uma petição intermediária.
        ''' </summary>
        ''' <param name="peticao">Petição intermediária que será atualizada.</param>
        Public Shared Sub Atualizar(peticao As Dominio.SAJPeticaoIntermediaria)
            ' Envio is required because its code is written unconditionally into cdEnvio.
            If peticao.Envio Is Nothing Then Throw New Exception("Não há registro de envio para a petição intermediária.")

            ' A blank protocol is written as SQL NULL; otherwise it is quoted with apostrophes
            ' doubled, so O'1 becomes 'O''1'. The date literal comes from
            ' DateTimeExtensions.ConvertDateTimeToDatabaseFormat.
            Dim sql As String = $"UPDATE SAJ_PetIntermediaria SET
                        cdEnvio = {peticao.Envio.Codigo},
                        cdStatus = {peticao.Status},
                        dsProtocolo = {If(String.IsNullOrWhiteSpace(peticao.Protocolo), "NULL", $"'{supDuplicaApostrofo(peticao.Protocolo)}'")},
                        dtHoraProtocolo = {DateTimeExtensions.ConvertDateTimeToDatabaseFormat(peticao.DataProtocolo)}
                    WHERE cdPetIntermediariaSAJ = {peticao.Codigo}"

            If Not supExecutaSQL(sql, 512, glbDataBaseODBC) Then
                Throw New Exception("Não foi possível atualizar os dados de petição intermediária.")
            End If
        End Sub

    End Class
End Namespace
