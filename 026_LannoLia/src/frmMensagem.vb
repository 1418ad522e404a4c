' Shows a modal message dialog for a clsMensagem object and writes which of its three buttons was
' pressed into that object's Click property. MostraJanela stores the message in glfMensagem, shows
' the form modally, and clears the field only after the dialog closes, so Form_Load and the button
' handler can read it only while the dialog is open. The handler combines the button index with
' the message's Tipo to pick Sim, Nao, Cancelado, Personalizado or OK, then unloads the form. For
' the two yes/no types, loading the form also removes one entry from the window's system menu.
Imports VBLibrary
Friend Class frmMensagem
    Inherits PrilaLio.SUForm
    Dim glfMensagem As clsMensagem

    Public cmdBotao As VB6ControlArray(Of PrilaLio.SUCommandButton)

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponents()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        InitializeComponent()
        cmdBotao = New VB6ControlArray(Of PrilaLio.SUCommandButton)(New PrilaLio.SUCommandButton() {cmdBotao_003, cmdBotao_002, cmdBotao_001})
        Me.ObjectIsInitializing = False
    End Sub

    ''' <summary>
    ''' Blocks until the dialog unloads; the caller then reads the chosen button from
    ''' parMensagem.Click, since the same object is shared through glfMensagem.
    ''' </summary>
    Friend Sub MostraJanela(ByVal parMensagem As clsMensagem)
        glfMensagem = parMensagem
        Me.Show(enumShowConstants.vbModal, Nothing)
        glfMensagem = Nothing
    End Sub

    ''' <summary>
    ''' The same index maps to different results by Tipo: for example, Index 2 with suOKCancela
    ''' gives Cancelado, and Index 3 with suSimNaoCancela also gives Cancelado. An index outside 1
    ''' to 3 leaves Click unchanged but still unloads.
    ''' </summary>
    Private Sub cmdBotao_Click(ByRef Index As Short)
        Try

            If Index = 1 Then 'Botao Primeiro
                Select Case glfMensagem.Tipo
                    Case enumTipoMensagem.suSimNao, enumTipoMensagem.suQuestionamento, enumTipoMensagem.suSimNaoQuestionamento
                        glfMensagem.Click = enumBotaoSelecionado.Sim
                    Case Else
                        glfMensagem.Click = enumBotaoSelecionado.OK
                End Select
            ElseIf Index = 2 Then 'Botao Segundo   
                Select Case glfMensagem.Tipo
                    Case enumTipoMensagem.suSimNao, enumTipoMensagem.suQuestionamento, enumTipoMensagem.suSimNaoQuestionamento
                        glfMensagem.Click = enumBotaoSelecionado.Nao
                    Case enumTipoMensagem.suOKCancela, enumTipoMensagem.suPersonalizado, enumTipoMensagem.OKCancelado, enumTipoMensagem.suPersonalizadoBt2, enumTipoMensagem.OKCanceladoPersonal
                        ' Se alterar para nao legar o Botao Cancela. Sera tratado como botao A MAIS.
                        glfMensagem.Click = enumBotaoSelecionado.Cancelado
                    Case Else
                        glfMensagem.Click = enumBotaoSelecionado.OK
                End Select
            ElseIf Index = 3 Then 'Botao Terceiro
                Select Case glfMensagem.Tipo
                    Case enumTipoMensagem.suSimNaoCancela
                        glfMensagem.Click = enumBotaoSelecionado.Cancelado
                    Case enumTipoMensagem.OKCancelado, enumTipoMensagem.suPersonalizadoBt2, enumTipoMensagem.OKCanceladoPersonal, enumTipoMensagem.suPersonalizado
                        'Para estas mensagens, se houve um terceiro botao queremos que o click seja retornado no terceiro botao
                        glfMensagem.Click = enumBotaoSelecionado.Personalizado
                    Case Else
                        glfMensagem.Click = enumBotaoSelecionado.OK
                End Select
            End If

            ' Unloading ends the modal Show, which lets MostraJanela resume and clear glfMensagem.
            VB6Methods.Unload6(Me)
        Catch excErro As Exception
            If supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub

    Private Sub Form_Load() Handles MyBase.Load

        If glfMensagem.Tipo = enumTipoMensagem.suSimNaoQuestionamento Or glfMensagem.Tipo = enumTipoMensagem.suSimNao Then
            zzzRemoveMenu()
        End If

    End Sub

    Private Sub zzzRemoveMenu()
        Try

            ' MF_BYPOSITION makes 6 a zero-based position in the system menu rather than a command
            ' id, so the removed entry depends on the menu's current order.
            DeleteMenu(GetSystemMenu(Me.hWnd, 0), 6, MF_BYPOSITION)

        Catch excErro As Exception
            If supTrataErro(Err, "") Then
                Stop
            End If
        End Try
    End Sub

End Class
