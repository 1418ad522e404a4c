' Error messages of the framework (glbInstanciaTratamentoErros): the description of an error code, the messages that
' the classes show after a failure, and the remote log of an exception (frmDetalhesExcecao).
Public Class clsTratamentoErros

    ''' <summary>The description of error parNumero, from the resource texts (supDescricaoErro).</summary>
    Public Function DescricaoErro(parNumero As Integer) As String
        Return supDescricaoErro(parNumero)
    End Function

    ''' <summary>Shows the translated error; parErro is the VB error object or its number.</summary>
    Public Sub EmiteMensagemErro(parErro As Object)
        Dim locNumero As Integer = If(TypeOf parErro Is ErrObject, DirectCast(parErro, ErrObject).Number, CInt(parErro))
        supSMsgBox(supRetornaErroTraduzido(locNumero, False), MsgBoxStyle.Critical)
    End Sub

    ''' <summary>Shows a database error: the message that modSUSQL built (glbMensagemErroODBC), else the description.</summary>
    Public Sub EmiteErroAcessoDados(parErro As Integer, parMensagem As String)
        supSMsgBox(If(parMensagem <> "", parMensagem, DescricaoErro(parErro)), MsgBoxStyle.Critical)
    End Sub

    ''' <summary>Sends an exception to the remote log, with the fields of modSUSQL's database errors.</summary>
    Public Shared Sub LogRemotoErro(parNumero As Integer, parDescricao As String, parRotina As String, parVersao As String)
        Dim locContainer As New clsContainer
        locContainer.Fields("Numero").AsString = CStr(parNumero)
        locContainer.Fields("Descricao").AsString = parDescricao
        locContainer.Fields("NomeEXE").AsString = supObjetoApp().EXEName
        locContainer.Fields("Versao").AsString = parVersao
        locContainer.Fields("Rotina").AsString = parRotina
        locContainer.Fields("Usuario").AsString = CStr(CInt(glbCdUsuario))
        locContainer.Fields("UsuarioWin").AsString = supUsuarioComputador()
        supLogRemoto("SU_ERR_0002", locContainer)
    End Sub

End Class
