' Sends one message through SimpleMail using values held in the class's properties, and reports
' the outcome only through events. The caller sets the addresses, text, attachment paths and SMTP
' settings, then calls Enviar. Enviar copies them into a new SimpleMail, turns ";"-separated
' address lists into comma-separated ones, and sends. On success it raises Estado, Progresso and
' EnvioConcluido; on any exception it raises EnvioFalhou. EhEmailValido is a separate format check
' that Enviar does not call.
Imports System.ComponentModel
Imports LannoLia.suInterop
Imports VBLibrary

<System.Runtime.InteropServices.ProgId("dorsaBex.clsEmail2"), _
 VB6Object("dorsaBex.clsEmail2")> Public Class clsEmail

   '
   'Método: Create
   'Objetivo: Inicializa
   'Parametros: Nenhum
   'Retorno: Nenhum
   '
   Public Sub New()
      MyBase.New()
   End Sub

   Private glfAnexo As String = ""
   Private glfAssunto As String = ""
   Private glfDe As String = ""
   Private glfEnderecoComCopia As String = ""
   Private glfEnderecoComCopiaOculta As String = ""
   Private glfEnviarComoHTML As Boolean
   Private glfMensagem As String = ""
   Private glfNomeComCopia As String = ""
   Private glfNomeDe As String = ""
   Private glfNomePara As String = ""
   Private glfPara As String = ""
   ''' <summary>
   ''' The port starts at 25, so Enviar has a port even if PortaServidorSMTP is never assigned.
   ''' </summary>
   Private glfPortaServidorSMTP As Integer = 25
   Private glfSenha As String = ""
   Private glfServidorSMTP As String = ""
   Private glfUsuario As String = ""
   Private glfUtilizaAutenticacao As Boolean
   Private glfUtilizaSSL As Boolean


   '
   'Evento: EnvioConcluido
   'Objetivo: Avisa que o envio foi concluido
   'Parametros: Nenhum
   Public Event EnvioConcluido()

   '
   'Evento:EnvioFalhou
   'Objetivo: Avisa que o email não foi corretamente enviado
   'Parametros: Explicacao
   Public Event EnvioFalhou(ByRef Explicacao As String)
   '
   'Evento: Estado
   'Objetivo: Acompanha o andamento do processo de envio pela variável "Estado"
   'Parametros: Estado
   '
   Public Event Estado(ByRef Estado As String)

   '
   'Evento: Progresso
   'Objetivo: Acompanhar o progesso de envio pela variável de porcentagem.
   'Parametros Porcentagem
   '
   Public Event Progresso(ByRef Porcentagem As Integer)

   '
   'Método: EhEmailValido
   'Objetivo: Verifica se o email é valido
   'Parametros: Endereço
   'Retorno: Boolean
   '
   Public Function EhEmailValido(parEndereco As String) As Boolean

      Dim strArrEmailAddress() As String
      Dim strEmailAddress As String

      ' Trim strips only the outer spaces, so any space left inside the address causes rejection
      ' in the next test.
      strEmailAddress = Trim(parEndereco)

      If InStr(strEmailAddress, " ") > 0 Then
         EhEmailValido = False
      Else
         strArrEmailAddress = VB6Methods.Split6(strEmailAddress, "@", -1, CompareMethod.Binary)
         If VB6ArrayMethods.UBound6(strArrEmailAddress, 1) <> 1 Then
            EhEmailValido = False
         ElseIf strArrEmailAddress(0) = "" Or strArrEmailAddress(1) = "" Then
            EhEmailValido = False
         Else
            EhEmailValido = True
         End If
      End If

   End Function

   '
   'Método:Enviar
   'Objetivo: Envia
   'Parametros: Nenhum
   'Retorno: Nenhum
   '
   Public Sub Enviar()

      Dim lngIndice As Short
      Dim strArquivos() As String
      Dim objCDOMail As New SimpleMail

      Try

        ' Anexo holds attachment paths separated by ";". Each path is trimmed before
        ' AddAttachment, so "a.txt; b.txt" yields two attachments.
        strArquivos = VB6Methods.Split6(Anexo, ";", -1, CompareMethod.Binary)

        ' Raised before the message is built, so a handler sees it even when set-up or sending
        ' then fails.
        RaiseEvent Estado("Enviando mensagem...")

        With objCDOMail

           .From = De
           ' To, CC and Bcc accept ";"-separated lists from the caller. De is passed as it is,
           ' with no delimiter conversion.
           .To = zzzTrocaDelimitador(Para)
           .CC = zzzTrocaDelimitador(EnderecoComCopia)
           .Bcc = zzzTrocaDelimitador(EnderecoComCopiaOculta)
           .Subject = Assunto
           .IsBodyHtml = EnviarComoHTML
           .Body = Mensagem

            For lngIndice = 0 To VB6ArrayMethods.UBound6(strArquivos, 1)
                  .AddAttachment(Trim(strArquivos(lngIndice)))
             Next

             ' The credentials are copied whether or not UtilizaAutenticacao is set; SimpleMail
             ' decides whether to use them.
             .Authenticate = UtilizaAutenticacao
             .Host = ServidorSMTP
             .Port = PortaServidorSMTP
             .Password = Senha
             .UserName = Usuario
             .EnableSsl = UtilizaSSL

             ' The success events follow Send inside the same Try. Their handlers run
             ' synchronously, so an exception thrown by one of them lands in the Catch and raises
             ' EnvioFalhou after Send has already returned.
             .Send()

          End With

         ' Inform user of success
         RaiseEvent Progresso(100)
         RaiseEvent Estado("Transmissão completa...")
         RaiseEvent EnvioConcluido()

      Catch ex As Exception
          ' In the Catch, Err.Description holds the caught exception's message, so handlers
          ' receive that text. Every exception type is caught and none is rethrown, so a failed
          ' send never reaches the caller of Enviar as an exception.
          RaiseEvent EnvioFalhou(VB6SpecialMethods.ByVal6(Err.Description))
      End Try


   End Sub

   '
   'Método: zzzTrocaDelimitador
   'Objetivo: Troca o delimitador de ";" para "," para ser compativel com o padrão
   'Parametros: parString
   'Retorno: String
   '
   Private Function zzzTrocaDelimitador(parString As String) As String

      Dim strString As String

      strString = Replace(parString, ";", ",")

      zzzTrocaDelimitador = strString

   End Function

    Public Property Anexo() As String
      Get
         Anexo = glfAnexo
      End Get
      Set(ByVal vNewValue As String)
         glfAnexo = vNewValue
      End Set
    End Property
    
    Public Property Assunto() As String
      Get
         Assunto = glfAssunto
      End Get
      Set(ByVal vNewValue As String)
         glfAssunto = vNewValue
      End Set
    End Property

    ''' <summary>
    ''' Keeps the name in the public interface but stores nothing: Get always returns an empty
    ''' string and Set discards the value.
    ''' </summary>
    <System.Obsolete()> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> Public Property ConteudoBase() As String
      Get
         ConteudoBase = ""
      End Get
      Set(ByVal vNewValue As String)
      End Set
    End Property
    
    
    Public Property De() As String
      Get
         De = glfDe
      End Get
      Set(ByVal vNewValue As String)
         glfDe = vNewValue
      End Set
    End Property
    
    
    Public Property EnderecoComCopia() As String
      Get
         EnderecoComCopia = glfEnderecoComCopia
      End Get
      Set(ByVal vNewValue As String)
         glfEnderecoComCopia = vNewValue
      End Set
    End Property
    
    
    Public Property EnderecoComCopiaOculta() As String
      Get
         EnderecoComCopiaOculta = glfEnderecoComCopiaOculta
      End Get
      Set(ByVal vNewValue As String)
         glfEnderecoComCopiaOculta = vNewValue
      End Set
    End Property
    
    
    Public Property EnviarComoHTML() As Boolean
      Get
         EnviarComoHTML = glfEnviarComoHTML
      End Get
      Set(ByVal vNewValue As Boolean)
         glfEnviarComoHTML = vNewValue
      End Set
    End Property
    
    
    Public Property Mensagem() As String
      Get
         Mensagem = glfMensagem
      End Get
      Set(ByVal vNewValue As String)
         glfMensagem = vNewValue
      End Set
    End Property
    
    
    ''' <summary>
    ''' The value is stored, but Enviar never reads it, so it has no effect on the message sent.
    ''' </summary>
    <System.Obsolete()> _
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> Public Property NomeDe() As String
      Get
         NomeDe = glfNomeDe
      End Get
      Set(ByVal vNewValue As String)
         glfNomeDe = vNewValue
      End Set
    End Property
    
   
    ''' <summary>
    ''' May list several addresses separated by ";" or ","; zzzTrocaDelimitador turns the former
    ''' into commas before sending.
    ''' </summary>
    Public Property Para() As String
      Get
         Para = glfPara
      End Get
      Set(ByVal vNewValue As String)
         glfPara = vNewValue
      End Set
    End Property
    
    
    Public Property PortaServidorSMTP() As Integer
      Get
         PortaServidorSMTP = glfPortaServidorSMTP
      End Get
      Set(ByVal vNewValue As Integer)
         glfPortaServidorSMTP = vNewValue
      End Set
    End Property
    
    
    Public Property Senha() As String
      Get
         Senha = glfSenha
      End Get
      Set(ByVal vNewValue As String)
         glfSenha = vNewValue
      End Set
    End Property
    
    
    Public Property ServidorSMTP() As String
      Get
         ServidorSMTP = glfServidorSMTP
      End Get
      Set(ByVal vNewValue As String)
         glfServidorSMTP = vNewValue
      End Set
    End Property
    
   
    Public Property Usuario() As String
      Get
         Usuario = glfUsuario
      End Get
      Set(ByVal vNewValue As String)
         glfUsuario = vNewValue
      End Set
    End Property
    
    
    ''' <summary>
    ''' Enviar copies this to SimpleMail.Authenticate, along with Usuario and Senha.
    ''' </summary>
    Public Property UtilizaAutenticacao() As Boolean
      Get
         UtilizaAutenticacao = glfUtilizaAutenticacao
      End Get
      Set(ByVal vNewValue As Boolean)
         glfUtilizaAutenticacao = vNewValue
      End Set
    End Property
    
    
    Public Property UtilizaSSL() As Boolean
      Get
         UtilizaSSL = glfUtilizaSSL
      End Get
      Set(ByVal vNewValue As Boolean)
         glfUtilizaSSL = vNewValue
      End Set
    End Property
    
    
End Class
