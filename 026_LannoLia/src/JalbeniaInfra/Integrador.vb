Imports System.Runtime.InteropServices
Imports VBLibrary
Imports LannoLia.JalbeniaInfra

Namespace JalbeniaInfra


''' <summary>
''' Classe que disponibiliza a integração entre dois serviços 'autônomos'. O método executa tem regras obtidas via estrutura dos serviços que devem ser atualizadas em caso de mudança. Prefira utilizar integra.
''' </summary>
<ProgId("JalbeniaInfra.Integrador"), VB6ObjectAttribute("JalbeniaInfra.Integrador")>
Public Class Integrador

    Inherits ObjetoRemoto

    Private glfServico As IServico

#Region " IIntegrador "
    ''' <summary>
    ''' Aplica atualização e recalcula versão de integração entre o serviço '_Me' e o 'parProvedor'
    ''' </summary>
    Public Sub AtualizaVersao(parConsumidor As String, parProvedor As String, parCaminho As String, Optional ByRef parTransacao As Object = Nothing)

        ' Conecta ao serviço provedor
        Dim lfServico As IServico
        lfServico = zzzConecta(parProvedor, parCaminho, parTransacao)

        ' Lê a versão do serviço atual
        Dim lnVersaoProvedor As Integer
        ' This reads, from the provider's parameter table, the row kept for the consumer. The next
        ' read is the reverse pair.
        lnVersaoProvedor = zzzRetornaVersao(parProvedor, parConsumidor)

        Dim lnVersaoConsumidor As Integer
        lnVersaoConsumidor = zzzRetornaVersao(parConsumidor, parProvedor)

        ' Each service keeps its own row for the other, so both reads must agree. A missing row
        ' reads as -1 and a null value as 0, so two missing rows also count as in sync.
        If lnVersaoProvedor <> lnVersaoConsumidor Then
            ' Trata erro
            lfServico.Finaliza()
            ' The connection is released before throwing, so a failed check leaves no open service
            ' behind.
            Throw New Exception("A versão de integração entre os serviços " & parConsumidor & " e " & parProvedor & " não está sincronizada. Verifique junto ao administrador de dados para solucionar o problema.")
        End If

        ' The write goes to the table of the first service named. A value of -1 inserts version 1;
        ' any other value is stored plus one. For example, both sides at 3 become 4, and both
        ' sides at -1 get a new row with 1.
        zzzGravaVersao(parProvedor, parConsumidor, lnVersaoProvedor)

        ' This mirrors the previous write so the two tables stay equal for the next check.
        zzzGravaVersao(parConsumidor, parProvedor, lnVersaoConsumidor)

        ' Termina
        lfServico.Finaliza()
        lfServico = Nothing
    End Sub

    ''' <summary>
    ''' Conecta ao serviço provedor de um resultado
    ''' </summary>
    Public Sub Conecta(parProvedor As String, parCaminho As String, Optional ByRef parTransacao As Object = Nothing)

        glfServico = zzzConecta(parProvedor, parCaminho, parTransacao)

    End Sub

    ''' <summary>
    ''' Desconecta do serviço provedor quando não for mais necessário ao cliente
    ''' </summary>
    Public Sub Desconecta()

        ' Calling this again, or without a prior Conecta, does nothing.
        If glfServico IsNot Nothing Then
            glfServico.Finaliza()
            glfServico = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Executa uma integração de entre dois serviços. É um método 'inteligente', pois não necessita ser informado o serviço provedor.
    ''' Executa uma integração entre dois serviços. O comportamento é tão mais automático quanto menor for o nível de interface exposta ao contrato.
    ''' Possui parâmetro de versão como defesa, para avaliar se a implementação do servico está adeuada à sua versão.
    ''' </summary>
    ''' <param name="parContratoXML">Em uma integração controlada pelo contrato, identifica qual serviço será chamado, o objeto, o comando executado e a versão do contrato utilizada. Além disso, neste caso a integração limita-se a comandos previamente testados por consumidores conhecidos.</param>
    ''' <returns>Retorna uma string com XML</returns>
    ''' <remarks>Utilize o método Integra</remarks>
    Public Function Executa(parContratoXML As String) As String

        ' Carrega os dados para controlar a integração
        Dim lfContratoXML As New ContratoXml(parContratoXML)

        ' Dados do contrato
        Dim lnVersaoComando As Short
        Dim lcNmComando As String

        lcNmComando = lfContratoXML.Comando

        ' The contract version is held as Short. A value of 0 or less skips the version check in
        ' zzzExecuta.
        lnVersaoComando = lfContratoXML.Versao

        ' Desvincula o comando de nome de banco de dados
        zzzForcaComandoUSE()

        ' This uses the service set by Conecta, so Conecta must run first. If it has not,
        ' glfServico is Nothing and the command cannot be created.
        Return zzzExecuta(glfServico, lcNmComando, lnVersaoComando, parContratoXML)

    End Function

    ''' <summary>
    ''' Implementação da integração entre serviços para compatibilidade com a versão Single. Preferir integra.
    ''' </summary>
    ''' <param name="parComando">Nome do comando a ser executado</param>
    ''' <param name="parTransacao">Workspace de transação para permitir que a execução dos dois serviços seja em uma única unidade de negócio.</param>
    ''' <param name="parDados">Dados de entrada do comando</param>
    ''' <param name="parRetorno">Dados de retorno do comando</param>
    ''' <returns>Retorna o resultado da execução do comando</returns>
    Public Function Executa2(parComando As String, parTransacao As Object, parDados As Object, parRetorno As Object) As Boolean

        ' When the transaction is not a DAOWorkspace, TryCast yields Nothing and the global
        ' workspace is cleared.
        glbWorkSpaceTransacao = TryCast(parTransacao, DAOWorkspace)
        glbNmBancoDadosTransacao = String.Empty

        Dim lfComando As IComando2

        Try
            lfComando = glfServico.CriaComando(parComando)
        Catch ex As Exception
            Throw New Exception("Não foi possível criar o comando " & parComando & ".", ex)
        End Try

        ' Unlike Executa and Integra, this path runs the command with no contract version check.
        Return lfComando.Executa(parDados, parRetorno)

    End Function

    ''' <summary>
    ''' Executa um comando de integração entre dois serviços. É recomendado para integrações onde o contrato limita o tipo de servidor utilizado, embora também possa ser utilizado para a integração via Motor de Regras.
    ''' Executa uma integração entre dois serviços. O comportamento é tão mais automático quanto menor for o nível de interface exposta ao contrato.
    ''' Possui parâmetro de versão como defesa, para avaliar se a implementação do servico está adeuada à sua versão.
    ''' </summary>
    ''' <param name="parContratoXML">Em uma integração controlada pelo contrato, identifica qual serviço será chamado, o objeto, o comando executado e a versão do contrato utilizada. Além disso, neste caso a integração limita-se a comandos previamente testados por consumidores conhecidos.</param>
    ''' <param name="parTransacao">Opcional. Workspace de transação para permitir que a execução dos dois serviços seja em uma única unidade de negócio.</param>
    ''' <returns>Retorna uma string com XML</returns>
    Public Function Integra(parContratoXML As String, Optional ByRef parTransacao As Object = Nothing) As String

        ' Carrega os dados para controlar a integração
        Dim lfContratoXML As New ContratoXml(parContratoXML)

        ' Dados do Serviço
        Dim lcNmServico As String
        Dim lcCaminho As String

        lcNmServico = lfContratoXML.Servico
        lcCaminho = lfContratoXML.Caminho

        ' Dados do contrato
        Dim lnVersaoComando As Short
        Dim lcNmComando As String

        lcNmComando = lfContratoXML.Comando

        lnVersaoComando = lfContratoXML.Versao

        Dim lfServico As IServico
        ' The service is created per call and released after the result is read. This is
        ' independent of the one held by Conecta.
        lfServico = zzzConecta(lcNmServico, lcCaminho, parTransacao)

        Dim lcResultado As String

        Try
            lcResultado = zzzExecuta(lfServico, lcNmComando, lnVersaoComando, parContratoXML)
        Finally
            lfServico.Finaliza()
        End Try

        Return lcResultado

    End Function

    ''' <summary>
    ''' Registra uma classe necessária ao serviço. Necessárias para motores de regras que trabalham com classes.
    ''' </summary>
    Public Sub Registra(parType As Type)

        ' A Nothing type is ignored rather than raising an error.
        If parType IsNot Nothing Then
            modMotorRegras.supProcessaAssembly(parType.Assembly)
        End If

    End Sub

    ''' <summary>
    ''' Valida integração entre o serviço '_Me' e o 'parProvedor'
    ''' </summary>
    Public Sub ValidaVersao(parConsumidor As String, parProvedor As String, parCaminho As String, Optional ByRef parTransacao As Object = Nothing)

        ' Conecta ao serviço provedor
        Dim lfServico As IServico
        lfServico = zzzConecta(parProvedor, parCaminho, parTransacao)

        ' Lê a versão do serviço atual
        Dim lnVersaoProvedor As Integer
        lnVersaoProvedor = zzzRetornaVersao(parProvedor, parConsumidor)

        Dim lnVersaoConsumidor As Integer
        lnVersaoConsumidor = zzzRetornaVersao(parConsumidor, parProvedor)

        ' Termina
        lfServico.Finaliza()

        ' The versions come from separate Ambiente objects, so the service can be released before
        ' the comparison.
        If lnVersaoProvedor <> lnVersaoConsumidor Then
            Throw New Exception(String.Format("A versão de integração entre os serviços {0} e {1} não está sincronizada. Verifique junto ao administrador de dados para solucionar o problema.", parConsumidor, parProvedor))
        End If

    End Sub
#End Region


    ''' <summary>
    ''' Conecta a um serviço e retorna uma referência para ele
    ''' </summary>
    Private Function zzzConecta(parProvedor As String, parCaminho As String, parTransacao As Object) As IServico

        ' Obtém referência para o Serviço
        Dim lfServico As IServico
        lfServico = zzzCriaObjeto(parProvedor, "Servico")

        ' The transaction is passed on so both services can work in one unit of work.
        lfServico.Inicializa(parCaminho, parTransacao)

        Return lfServico

    End Function

    ''' <summary>
    ''' Cria e retorna referência de um comando
    ''' </summary>
    ''' <remarks>A criação de um comando é feita sobre determinado servidor de aplicação. Este método abstrai a criação para os demais métodos locais.</remarks>
    Private Function zzzCriaComando(parServico As IServico, parComando As String, parVersao As Integer) As IComando

        Dim lfComando As IComando

        Try
            lfComando = parServico.CriaComando(parComando)
        Catch ex As Exception
            Throw New Exception(String.Format("Não foi possível criar o comando {0}.", parComando), ex)
        End Try

        ' When the contract gives no positive version, any command version is accepted.
        If parVersao > 0 Then
            If lfComando.Versao <> parVersao Then
                Throw New Exception(String.Format("A versão de contrato ({0}) e comando ({1}) são incompatíveis.", parVersao, lfComando.Versao))
            End If
        End If

        Return lfComando

    End Function

    ''' <summary>
    ''' Cria um objeto de serviço pelo seu nome
    ''' </summary>
    ''' <remarks>Deve ser utilizado para criar objetos de qualquer serviço, independente se for COM, DLL ou local (Namespace)</remarks>
    Private Function zzzCriaObjeto(parNome As String, parTipo As String) As Object

        Dim lcNmObjeto As String

        Dim lvRetorno As Object

        Try
            ' For parNome "X" and parTipo "Servico", this builds "<prefix>X.XServico".
            lcNmObjeto = "Torravo" & parNome & "." & parNome & parTipo

            ' A failure on the first prefix is swallowed, leaving lvRetorno as Nothing so the
            ' second prefix is tried.
            Try
                lvRetorno = VB6Methods.CreateObject6(lcNmObjeto, "")

            Catch

            End Try

            ' The fallback also runs when the first creation returns Nothing without throwing.
            If lvRetorno Is Nothing Then
                lcNmObjeto = "Jalbenia" & parNome & "." & parNome & parTipo

                ' An error here reaches the outer Catch, whose message then names this second
                ' object name.
                lvRetorno = VB6Methods.CreateObject6(lcNmObjeto, "")
            End If

            Return lvRetorno

        Catch ex As Exception

            Throw New Exception(String.Format("Não foi possível criar o objeto {0}.", lcNmObjeto), ex)

        End Try

    End Function

    ''' <summary>
    ''' Executa um comando
    ''' </summary>
    ''' <param name="parServico">Servidor de aplicação a ser executado</param>
    ''' <param name="parComando">Comando a ser executado</param>
    ''' <param name="parVersao">Versão de contrato utilizada</param>
    ''' <param name="parMensagem">Mensagem a ser utilizada</param>
    Private Function zzzExecuta(parServico As IServico, parComando As String, parVersao As Integer, parMensagem As String) As String

        Dim lfComando As IComando

        Try
            lfComando = parServico.CriaComando(parComando)
        Catch ex As Exception
            Throw New Exception(String.Format("Não foi possível criar o comando {0}.", parComando), ex)
        End Try

        If parVersao > 0 Then
            If lfComando.Versao <> parVersao Then
                Throw New Exception(String.Format("A versão de contrato ({0}) e comando ({1}) são incompatíveis.", parVersao, lfComando.Versao))
            End If
        End If

        Return lfComando.Executa(parMensagem)

    End Function

    ''' <summary>
    ''' Limpa o nome do banco de dados da transação, para que o comando não fique atrelado a nome de servidor
    ''' </summary>
    Private Sub zzzForcaComandoUSE()
        ' Comandos não devem, por definição, estar atrelados a nome de servidor
        glbNmBancoDadosTransacao = ""
    End Sub

    ''' <summary>
    ''' Grava a versão na tabela de Parametros do serviço informado e destino. Valor -1 forca o add, caso contrário o serviço atualiza o valor +1
    ''' </summary>
    Private Sub zzzGravaVersao(parOrigem As String, parDestino As String, parVersao As Integer)

        Dim lfAmbiente As IAmbiente
        lfAmbiente = zzzCriaObjeto(parOrigem, "Ambiente")

        Dim lcDestino As String
        ' Doubling each quote keeps the name inside the double-quoted SQL literal. For example,
        ' a"b is written as "a""b".
        lcDestino = Replace(parDestino, """", """""")

        Dim lcComando As String
        lcComando = ""

        ' Only -1 inserts. A row whose version is null (read as 0) is updated to 1 instead.
        If parVersao = -1 Then
            lcComando = String.Format("INSERT INTO ParametrosIntegracao (nmServico, nrVersao) VALUES (""{0}"", 1)", lcDestino)
        Else
            lcComando = String.Format("UPDATE ParametrosIntegracao SET nrVersao = {0} WHERE nmServico = ""{1}""", parVersao + 1, lcDestino)
        End If

        ' This writes through the same Item(1) that zzzRetornaVersao reads from, so read and write
        ' see the same table.
        lfAmbiente.BancoDados(1).Executa(lcComando)

    End Sub

    ''' <summary>
    ''' Retorna a versão do serviços declarado como 'parDestino', armazenados no serviço informado como 'parOrigem'
    ''' </summary>
    ''' <param name="parOrigem">Cliente solicitante da versão</param>
    ''' <param name="parDestino">Servidor dono da versão informada</param>
    ''' <returns>Retorna -1 se não existirem versões para o destino informado</returns>
    Private Function zzzRetornaVersao(parOrigem As String, parDestino As String) As Integer

        Dim lnRetorno As Integer
        lnRetorno = -1

        Dim lfAmbiente As IAmbiente
        lfAmbiente = zzzCriaObjeto(parOrigem, "Ambiente")

        Dim lcComando As String
        ' The same quote doubling as zzzGravaVersao is used, so both build the same literal for a
        ' given name.
        lcComando = String.Format("SELECT nrVersao FROM ParametrosIntegracao WHERE nmServico = ""{0}""", Replace(parDestino, """", """"""))
        Dim lrParmVersao As VBLibrary.DAORecordset
        lrParmVersao = lfAmbiente.BancoDados(1).Consulta(lcComando)

        If Not lrParmVersao.EOF Then
            ' A null value is kept distinct from a missing row: null gives 0, no row leaves -1.
            If Not supIsNull(lrParmVersao.Item("nrVersao")) Then
                lnRetorno = lrParmVersao.Item("nrVersao").Value
            Else
                lnRetorno = 0
            End If
        End If

        ' The recordset is closed before returning on both the found and not-found paths.
        lrParmVersao.Close()

        Return lnRetorno

    End Function

End Class

End Namespace
