' Reads the ParametroSAJ configuration used by the court-integration code and turns it into typed
' results: the GRERJ motive code, the certificate for a document type, the integration service,
' the initial and intermediate petition phases, the whole row as a Dominio.ParametroSAJ, the
' web-service environment and the SAJ endpoint. Every method queries the database again through
' glbDataBaseODBC, and nothing is cached between calls. ObterServicoIntegracao depends on
' VerificarSeUtilizaIntegracao and on the legacy default municipality. The two phase getters share
' CarregarFase.
Option Explicit On

Imports LannoLia
Imports VBLibrary
Imports IXRORA.Dominio
Imports TORRAVO.Utils
Imports System.Net
Imports System.Security.Cryptography.X509Certificates
Imports System.Xml.Serialization

Namespace IXRORA.Negocio
    Public Class ParametroSAJServico

#Region "Métodos"

        ''' <summary>
        ''' Obtém o código da tabela TJE_Motivo_GRERJ_Ausente para o motivo de GRERJ Ausente.
        ''' </summary>
        ''' <returns>Retorna o código do motivo.</returns>
        Public Shared Function ObterCodigoTJEMotivoGRERJAusente() As Integer
            ' The join links the parameter row's idMotivoGRERJAusente to the motive table, so the
            ' result is the cdMotivo configured for the absent-GRERJ case; 0 is passed as the
            ' value for no match.
            Dim sql As String = "SELECT cdMotivo FROM TJE_Motivo_GRERJ_Ausente INNER JOIN ParametroSAJ ON idMotivoGRERJAusente = idMotivo"

            Return CInt(supValorSQL(sql, 512, glbDataBaseODBC, "cdMotivo", 0))
        End Function

        Public Shared Function ObterCertificado(tipoDocumento As Dominio.TipoDocumento) As X509Certificate2
            Dim fields As String = String.Empty

            ' Picks the certificate columns by document type and aliases them to common names, so
            ' the reading code below serves every case. CDA and the Case Else branch (any type
            ' other than CDA or PeticaoConsulta) also read a Selecionar flag; PeticaoConsulta
            ' reads only the location, store name and friendly name.
            Select Case tipoDocumento
                Case Dominio.TipoDocumento.CDA
                    fields = "dsLocalArmazenamentoCertCDA LocalArmazenamento,
                          dsNomeArmazenamentoCertCDA NomeArmazenamento,
                          dsNomeAmigavelCertCDA NomeAmigavel,
                          inSelecionarCertificadoCDA Selecionar"
                Case Dominio.TipoDocumento.PeticaoConsulta
                    fields = "dsLocalArmazenamentoCertAutenticacao LocalArmazenamento,
                          dsNomeArmazenamentoCertAutenticacao NomeArmazenamento,
                          dsNomeAmigavelCertAutenticacao NomeAmigavel"
                Case Else
                    fields = "dsLocalArmazenamentoCertPeticao LocalArmazenamento,
                          dsNomeArmazenamentoCertPeticao NomeArmazenamento,
                          dsNomeAmigavelCertPeticao NomeAmigavel,
                          inSelecionarCertificadoPeticao Selecionar"
            End Select

            Dim rst As DAORecordset = Nothing
            If (Not supConsultaSQL($"SELECT {fields} FROM ParametroSAJ", 512, glbDataBaseODBC, rst)) Then
                Throw New Exception("Não foi possível carregar os parâmetros de integração com TJ para busca dos certificados.")
            End If

            ' With no parameter row the method returns Nothing instead of throwing, so callers
            ' must check the result.
            Dim cert As X509Certificate2 = Nothing

            If rst.RecordCount > 0 Then
                ' The stored text is converted to StoreLocation and StoreName through
                ' CertificateHelper before any store is searched.
                Dim localArmazenamento As StoreLocation = CertificateHelper.GetStoreLocation(CStr(rst("LocalArmazenamento").Value))
                Dim nomeArmazenamento As StoreName = CertificateHelper.GetStoreName(CStr(rst("NomeArmazenamento").Value))

                ' The PeticaoConsulta test must come first because its query has no Selecionar
                ' column, and OrElse short-circuits, so rst("Selecionar") is never read for it.
                ' For the other types, any value other than "S" looks the certificate up by
                ' friendly name, while "S" goes to GetCertificateBySelection, which receives no
                ' name.
                If tipoDocumento = Dominio.TipoDocumento.PeticaoConsulta OrElse rst("Selecionar").Value <> "S" Then
                    cert = CertificateHelper.GetCertificateLocalMachine(CStr(rst("NomeAmigavel").Value), localArmazenamento, nomeArmazenamento)
                Else
                    cert = CertificateHelper.GetCertificateBySelection(localArmazenamento, nomeArmazenamento)
                End If
            End If

            rst.Close()

            Return cert
        End Function

        ''' <summary>
        ''' Obtém o serviço de integração que deve ser utilizado para o sistema legado.
        ''' </summary>
        ''' <returns>Referência do serviço.</returns>
        Public Shared Function ObterServicoIntegracao() As IIntegracaoTgalnovioServico
            ' The integration flag is checked before the municipality is read, so an unconfigured
            ' system fails with the electronic-petition message rather than the state-mapping one.
            If Not VerificarSeUtilizaIntegracao() Then Throw New Exception("Sistema não está configurado para utilizar peticionamento eletrônico.")

            Dim servicoIntegracao As IIntegracaoTgalnovioServico

            ' The default municipality's state abbreviation selects the implementation. For
            ' example, "RJ" gives IntegracaoTJERJServico, "SP" gives IntegracaoSAJServico, and a
            ' state in neither list, such as "MG", throws. Supporting another state means adding
            ' it to one of the Case lists.
            Select Case ParametrosSistemaLegadoServico.ObterMunicipioPadrao().UF.Sigla
                Case "RJ"
                    servicoIntegracao = New IntegracaoTJERJServico()
                Case "AC", "AL", "AM", "BA", "CE", "MS", "SC", "SP"
                    servicoIntegracao = New IntegracaoSAJServico()
                Case Else
                    Throw New Exception("Não foi possível determinar o sistema de integração a ser utilizado.")
            End Select

            Return servicoIntegracao
        End Function

        ''' <summary>
        ''' Verifica se é para importar a petição intermediária para o sistema.
        ''' </summary>
        ''' <returns>Retorna se irá utilizar a integração com TJ.</returns>
        Public Shared Function VerificarSeUtilizaIntegracao() As Boolean
            ' True when at least one ParametroSAJ row has inIntegracaoSAJ = 'S'; any other value,
            ' including a null, counts as not using the integration.
            Return supExisteSQL("SELECT TOP 1 1 FROM ParametroSAJ WHERE inIntegracaoSAJ = 'S'", 512, glbDataBaseODBC)
        End Function

        Public Shared Function ObterFasePeticaoInicial() As Fase
            ' The join resolves the configured phase code to its Fase row, so a code with no
            ' matching Fase leaves CarregarFase with no row and the result is Nothing.
            Return CarregarFase("SELECT F.cdFase, F.dsFase FROM Fase F INNER JOIN ParametroSAJ P ON P.cdFasePeticaoInicial = F.cdFase")
        End Function

        Public Shared Function ObterFasePeticaoIntermediaria() As Fase
            Return CarregarFase("SELECT F.cdFase, F.dsFase FROM Fase F INNER JOIN ParametroSAJ P ON P.cdFasePeticaoIntermediaria = F.cdFase")
        End Function

        ''' <summary>
        ''' Shared loader for both phase queries; the SQL it receives must return the columns cdFase
        ''' and dsFase.
        ''' </summary>
        Private Shared Function CarregarFase(sql As String) As Fase
            Dim rst As DAORecordset = Nothing

            If (Not supConsultaSQL(sql, 512, glbDataBaseODBC, rst)) Then
                Throw New Exception("Não foi possível carregar a paremtrização da fase de petição.")
            End If

            Dim faseCarregada As Fase = Nothing

            ' A Fase is built only when exactly one row comes back. Zero rows, or several (for
            ' example if ParametroSAJ held two rows), return Nothing, and the recordset is closed
            ' in every case.
            If rst.RecordCount = 1 Then
                faseCarregada = New Fase() With {
                    .Codigo = CShort(rst("cdFase").Value),
                    .Descricao = CStr(rst("dsFase").Value)
                        }
            End If
            rst.Close()

            Return faseCarregada
        End Function

        ''' <summary>
        ''' Maps each ParametroSAJ column onto Dominio.ParametroSAJ from the first row only and
        ''' returns Nothing when the table is empty.
        ''' </summary>
        Public Shared Function Carregar() As Dominio.ParametroSAJ
            Dim parametro As Dominio.ParametroSAJ = Nothing

            Try

                Dim rst As DAORecordset = Nothing

                If (Not supConsultaSQL("SELECT * FROM ParametroSAJ ", 512, glbDataBaseODBC, rst)) Then
                    Throw New Exception("Não foi possível carregar os dados do ParâmetroSAJ.")
                End If

                If Not rst.EOF Then
                    ' A column counts as missing when its field is Nothing or its value's text is
                    ' blank. Text properties then stay Nothing, while numeric and boolean ones
                    ' pass through CShort, CInt or CBool, which turn Nothing into 0 or False. For
                    ' example, an empty cdFasePeticaoInicial becomes 0, and an empty
                    ' AMBIENTE_HOMOLOGACAO becomes False. inIntegracaoSAJ alone uses supIsNull
                    ' instead of the blank test.
                    parametro = New Dominio.ParametroSAJ() With {
                        .inIntegracaoSAJ = If(Not supIsNull(rst("inIntegracaoSAJ")), CStr(rst("inIntegracaoSAJ").Value), Nothing),
                        .dsUrlSAJ = If(rst("dsUrlSAJ") Is Nothing OrElse String.IsNullOrWhiteSpace(rst("dsUrlSAJ").Value.ToString()), Nothing, CStr(rst("dsUrlSAJ").Value)),
                        .cdFasePeticaoInicial = CShort(If(rst("cdFasePeticaoInicial") Is Nothing OrElse String.IsNullOrWhiteSpace(rst("cdFasePeticaoInicial").Value.ToString()), Nothing, rst("cdFasePeticaoInicial").Value)),
                        .dsLocalArmazenamentoCertAutenticacao = If(rst("dsLocalArmazenamentoCertAutenticacao") Is Nothing OrElse String.IsNullOrWhiteSpace(rst("dsLocalArmazenamentoCertAutenticacao").Value.ToString()), Nothing, CStr(rst("dsLocalArmazenamentoCertAutenticacao").Value)),
                        .dsNomeArmazenamentoCertAutenticacao = If(rst("dsNomeArmazenamentoCertAutenticacao") Is Nothing OrElse String.IsNullOrWhiteSpace(rst("dsNomeArmazenamentoCertAutenticacao").Value.ToString()), Nothing, CStr(rst("dsNomeArmazenamentoCertAutenticacao").Value)),
                        .dsNomeAmigavelCertAutenticacao = If(rst("dsNomeAmigavelCertAutenticacao") Is Nothing OrElse String.IsNullOrWhiteSpace(rst("dsNomeAmigavelCertAutenticacao").Value.ToString()), Nothing, CStr(rst("dsNomeAmigavelCertAutenticacao").Value)),
                        .dsLocalArmazenamentoCertPeticao = If(rst("dsLocalArmazenamentoCertPeticao") Is Nothing OrElse String.IsNullOrWhiteSpace(rst("dsLocalArmazenamentoCertPeticao").Value.ToString()), Nothing, CStr(rst("dsLocalArmazenamentoCertPeticao").Value)),
                        .dsNomeArmazenamentoCertPeticao = If(rst("dsNomeArmazenamentoCertPeticao") Is Nothing OrElse String.IsNullOrWhiteSpace(rst("dsNomeArmazenamentoCertPeticao").Value.ToString()), Nothing, CStr(rst("dsNomeArmazenamentoCertPeticao").Value)),
                        .dsNomeAmigavelCertPeticao = If(rst("dsNomeAmigavelCertPeticao") Is Nothing OrElse String.IsNullOrWhiteSpace(rst("dsNomeAmigavelCertPeticao").Value.ToString()), Nothing, CStr(rst("dsNomeAmigavelCertPeticao").Value)),
                        .dsLocalArmazenamentoCertCDA = If(rst("dsLocalArmazenamentoCertCDA") Is Nothing OrElse String.IsNullOrWhiteSpace(rst("dsLocalArmazenamentoCertCDA").Value.ToString()), Nothing, CStr(rst("dsLocalArmazenamentoCertCDA").Value)),
                        .dsNomeArmazenamentoCertCDA = If(rst("dsNomeArmazenamentoCertCDA") Is Nothing OrElse String.IsNullOrWhiteSpace(rst("dsNomeArmazenamentoCertCDA").Value.ToString()), Nothing, CStr(rst("dsNomeArmazenamentoCertCDA").Value)),
                        .dsNomeAmigavelCertCDA = If(rst("dsNomeAmigavelCertCDA") Is Nothing OrElse String.IsNullOrWhiteSpace(rst("dsNomeAmigavelCertCDA").Value.ToString()), Nothing, CStr(rst("dsNomeAmigavelCertCDA").Value)),
                        .inIntegracaoAutomatica = If(rst("inIntegracaoAutomatica") Is Nothing OrElse String.IsNullOrWhiteSpace(rst("inIntegracaoAutomatica").Value.ToString()), Nothing, CStr(rst("inIntegracaoAutomatica").Value)),
                        .cdTipoDocPeticaoInicial = CShort(If(rst("cdTipoDocPeticaoInicial") Is Nothing OrElse String.IsNullOrWhiteSpace(rst("cdTipoDocPeticaoInicial").Value.ToString()), Nothing, rst("cdTipoDocPeticaoInicial").Value)),
                        .nrDocumentoPeticaoInicial = CInt(If(rst("nrDocumentoPeticaoInicial") Is Nothing OrElse String.IsNullOrWhiteSpace(rst("nrDocumentoPeticaoInicial").Value.ToString()), Nothing, rst("nrDocumentoPeticaoInicial").Value)),
                        .nrSequenciaPeticaoInicial = CInt(If(rst("nrSequenciaPeticaoInicial") Is Nothing OrElse String.IsNullOrWhiteSpace(rst("nrSequenciaPeticaoInicial").Value.ToString()), Nothing, rst("nrSequenciaPeticaoInicial").Value)),
                        .cdTipoDocDividaAtiva = CShort(If(rst("cdTipoDocDividaAtiva") Is Nothing OrElse String.IsNullOrWhiteSpace(rst("cdTipoDocDividaAtiva").Value.ToString()), Nothing, rst("cdTipoDocDividaAtiva").Value)),
                        .nrDocumentoDividaAtiva = CInt(If(rst("nrDocumentoDividaAtiva") Is Nothing OrElse String.IsNullOrWhiteSpace(rst("nrDocumentoDividaAtiva").Value.ToString()), Nothing, rst("nrDocumentoDividaAtiva").Value)),
                        .nrSequenciaDividaAtiva = CShort(If(rst("nrSequenciaDividaAtiva") Is Nothing OrElse String.IsNullOrWhiteSpace(rst("nrSequenciaDividaAtiva").Value.ToString()), Nothing, rst("nrSequenciaDividaAtiva").Value)),
                        .cdFasePeticaoIntermediaria = CShort(If(rst("cdFasePeticaoIntermediaria") Is Nothing OrElse String.IsNullOrWhiteSpace(rst("cdFasePeticaoIntermediaria").Value.ToString()), Nothing, rst("cdFasePeticaoIntermediaria").Value)),
                        .cdFaseIntimacao = CShort(If(rst("cdFaseIntimacao") Is Nothing OrElse String.IsNullOrWhiteSpace(rst("cdFaseIntimacao").Value.ToString()), Nothing, rst("cdFaseIntimacao").Value)),
                        .cdProcuradorPadrao = CInt(If(rst("cdProcuradorPadrao") Is Nothing OrElse String.IsNullOrWhiteSpace(rst("cdProcuradorPadrao").Value.ToString()), Nothing, rst("cdProcuradorPadrao").Value)),
                        .inSelecionarCertificadoPeticao = If(rst("inSelecionarCertificadoPeticao") Is Nothing OrElse String.IsNullOrWhiteSpace(rst("inSelecionarCertificadoPeticao").Value.ToString()), Nothing, CStr(rst("inSelecionarCertificadoPeticao").Value)),
                        .inSelecionarCertificadoCDA = If(rst("inSelecionarCertificadoCDA") Is Nothing OrElse String.IsNullOrWhiteSpace(rst("inSelecionarCertificadoCDA").Value.ToString()), Nothing, CStr(rst("inSelecionarCertificadoCDA").Value)),
                        .cdCompromisso = CShort(If(rst("cdCompromisso") Is Nothing OrElse String.IsNullOrWhiteSpace(rst("cdCompromisso").Value.ToString()), Nothing, rst("cdCompromisso").Value)),
                        .idMotivoGRERJAusente = CShort(If(rst("idMotivoGRERJAusente") Is Nothing OrElse String.IsNullOrWhiteSpace(rst("idMotivoGRERJAusente").Value.ToString()), Nothing, rst("idMotivoGRERJAusente").Value)),
                        .ambienteHomologacao = CBool(If(rst("AMBIENTE_HOMOLOGACAO") Is Nothing OrElse String.IsNullOrWhiteSpace(rst("AMBIENTE_HOMOLOGACAO").Value.ToString()), Nothing, rst("AMBIENTE_HOMOLOGACAO").Value))
                        }
                End If

                rst.Close()

            Catch ex As Exception
                ' Any failure inside the Try, including the query failure thrown above, is
                ' rethrown with the inner exception's full ToString text appended to the message;
                ' the original exception is not attached as InnerException.
                Throw New Exception($"Não foi possível carregar os dados do ParâmetroSAJ. {ex.ToString()}")
            End Try

            Return parametro
        End Function

        ''' <summary>
        ''' AMBIENTE_HOMOLOGACAO is converted with CInt and passed to EnumHelper.GetByValue to pick
        ''' the AmbienteWebService member; False is the value passed for no result, and CInt turns
        ''' it into 0.
        ''' </summary>
        Public Shared Function ObterAmbienteTJERJ() As AmbienteWebService
            Return EnumHelper.GetByValue(Of AmbienteWebService)(CInt(supValorSQL("SELECT AMBIENTE_HOMOLOGACAO FROM ParametroSAJ", 512, glbDataBaseODBC, "AMBIENTE_HOMOLOGACAO", False)))
        End Function

        ''' <summary>
        ''' Obtém endereço do webservice da integração com o SAJ.
        ''' </summary>
        ''' <returns>Retorna o endereço.</returns>
        Public Shared Function ObterEndPointSAJ() As String

            Try
                Dim endPoint As String = CStr(supValorSQL("SELECT dsUrlSAJ FROM ParametroSAJ", 512, glbDataBaseODBC, "dsUrlSAJ", String.Empty))

                ' A blank or missing URL is rejected here. Because this Throw sits inside the Try,
                ' the Catch below wraps it, so callers see the outer message with this one
                ' embedded in it.
                If String.IsNullOrWhiteSpace(endPoint) Then
                    Throw New Exception("O endereço do Web Service SAJ não pode estar em branco ou não informado")
                End If

                Return endPoint
            Catch ex As Exception
                Throw New Exception($"Não foi possível carregar os dados do parâmetro SAJ - {ex.ToString()} ")
            End Try
        End Function

#End Region

    End Class
End Namespace
