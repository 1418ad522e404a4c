Imports VBLibrary

Namespace JalbeniaInfra
''' <summary>
''' Declaração da classe para o ambiente de dados que sera maniplulado o BD 
''' </summary>
<VB6Object("JalbeniaInfra.AmbienteDados")>
Public Class AmbienteDados
    '------------------------------------------------------------------------------------
    '@Metodo: New
    '@Descri: Construtor de classe
    '------------------------------------------------------------------------------------
    Public Sub New()
        ' The flag is global, so every instance shares it, and this class never clears it.
        glbIgnoraMensagemTransacoesAninhadas = True
    End Sub
    '------------------------------------------------------------------------------------
    '@Metodo: Propriedade ObjetoTransacao
    '@Descri:  Retorna ou definirá o objeto de trabalho (objeto de transação) da classe 
    '------------------------------------------------------------------------------------
    Public Property ObjetoTransacao As DAOWorkspace
        Get
            Return glbWorkSpaceTransacao
        End Get
        Set(ByVal Value As DAOWorkspace)
            ' Nothing is ignored, so this setter cannot clear the workspace; the getter reads
            ' glbWorkSpaceTransacao, the value written here.
            If Value Is Nothing = False Then
                glbWorkSpaceTransacao = Value
            End If
        End Set
    End Property
    '------------------------------------------------------------------------------------
    '@Metodo: InicializaTransacao
    '@Descri: Inicia uma transação 
    '------------------------------------------------------------------------------------
    Public Sub InicializaTransacao()
        ' Transaction state is global, so begin, commit and rollback act the same whichever
        ' instance calls them.
        supBeginTrans()
    End Sub
    '------------------------------------------------------------------------------------
    '@Metodo: FinalizaTransacao
    '@Descri: Finaliza uma transação se todas as operações foram efetuado com sucesso
    '------------------------------------------------------------------------------------
    Public Sub FinalizaTransacao()
        supCommitTrans()
    End Sub
    '------------------------------------------------------------------------------------
    '@Metodo: AbortaTransacao
    '@Descri: Cancela uma transação e todas as operações pendetes são revetidas
    '------------------------------------------------------------------------------------
    Public Sub AbortaTransacao()
        supRollback()
    End Sub
End Class
End Namespace
