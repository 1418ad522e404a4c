' Persists parameter groups in the PARAMETRO_SISTEMA table, one row per GRUPO and CHAVE. Carregar
' gets an empty instance from ParametroSistemaBase.GetInstancia, reads the group's CHAVE/VALOR
' rows and pushes them into the instance's properties. Atualizar does the reverse: it turns the
' output of ListarParametros into one batch of UPDATE statements and runs them in a single call.
Imports TORRAVO.Utils
Imports IXRORA.Dominio
Imports LannoLia
Imports VBLibrary

Namespace IXRORA.Negocio
Public Class ParametroSistemaServico
    Implements IParametroSistemaServico

    Public Function Carregar(parametroSistemaGrupo As ParametroSistemaGrupo) As IParametroSistema Implements IParametroSistemaServico.Carregar

        Dim parametroSistema = ParametroSistemaBase.GetInstancia(parametroSistemaGrupo)

        If parametroSistema Is Nothing Then
            Throw New Exception("Não foi possível carregar os Parâmetros do Sistema.")
        End If

        ' The records read here carry no Grupo; only Chave and Valor are used to set properties.
        parametroSistema.Carregar(CarregaParametroSistema(parametroSistemaGrupo))
        Return parametroSistema

    End Function

    Public Sub Atualizar(parametroSistema As IParametroSistema) Implements IParametroSistemaServico.Atualizar
        If Not supExecutaSQL(AtualizaParametros(parametroSistema.ListarParametros()), 512, glbDataBaseODBC) Then
            Throw New Exception("Atualização dos dados de Parâmetros do Sistema não foi realizada.")
        End If
    End Sub

    Public Sub Adicionar(parametroSistemaGrupo As ParametroSistemaGrupo, chave As String, valor As String) Implements IParametroSistemaServico.Adicionar

        ' Atualizar only updates rows that already exist, so a new property needs its row inserted
        ' through this method before its value can be saved. This method does not check whether
        ' the key already exists.
        Dim sql = $"INSERT INTO PARAMETRO_SISTEMA (GRUPO, CHAVE, VALOR) VALUES ({supDuplicaApostrofo(CInt(parametroSistemaGrupo.GetValue()))}, '{supDuplicaApostrofo(chave)}', '{supDuplicaApostrofo(valor)}');"
        If Not supExecutaSQL(sql, 512, glbDataBaseODBC) Then
            Throw New Exception("Criação do parâmetro de Parâmetros do Sistema não foi realizada.")
        End If

    End Sub

    Private Function CarregaParametroSistema(parametroSistemaGrupo As ParametroSistemaGrupo) As List(Of ParametroSistema)

        Dim sql As String = $"SELECT CHAVE, VALOR FROM PARAMETRO_SISTEMA WHERE GRUPO = {parametroSistemaGrupo.GetValue()}"
        Dim rs As DAORecordset = Nothing
        If Not supConsultaSQL(sql, 512, glbDataBaseODBC, rs) Then
            Throw New Exception("Consulta dos dados de Parâmetros do Sistema não foi realizada.")
        End If

        Dim listaParametroSistema = New List(Of ParametroSistema)

        While Not rs.EOF
            listaParametroSistema.Add(New ParametroSistema() With {.Chave = rs("CHAVE").Value, .Valor = rs("VALOR").Value})
            rs.MoveNext()
        End While
        rs.Close()

        Return listaParametroSistema

    End Function

    Private Function AtualizaParametros(listaParametroSistema As List(Of ParametroSistema)) As String

        Dim sql = New Text.StringBuilder()

        ' Each statement ends with a semicolon and a line break so the whole list runs as one
        ' batch. Grupo comes from GetParametroSistema, which copies the instance's group. An empty
        ' list yields an empty string.
        For Each param In listaParametroSistema
            sql.AppendLine($"UPDATE PARAMETRO_SISTEMA SET VALOR = '{supDuplicaApostrofo(param.Valor)}'" +
                           $"WHERE GRUPO = {CType(param.Grupo, ParametroSistemaGrupo).GetValue()} AND CHAVE = '{supDuplicaApostrofo(param.Chave)}';")
        Next

        Return sql.ToString()

    End Function

End Class

End Namespace
