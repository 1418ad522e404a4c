Imports VBLibrary

Namespace JalbeniaInfra
   ''' <summary>
   ''' Classe de procedimentos utilitários para acesso à Infraestrutura
   ''' </summary>
   ''' <remarks></remarks>
   <VB6ObjectAttribute("JalbeniaInfra.UtilitarioInfra")>
   Public Class UtilitarioInfra
      ''' <summary>
      ''' Método de inicialização das variáveis globais pertencentes a infraestrutura
      ''' </summary>
      ''' <remarks></remarks>
      Public Sub InicializaRotinas(Optional ByVal parSistema As String = "", Optional ByVal parVersaoSistema As Int32 = 0)
         ' Each global is set only while still empty, so repeated calls keep the first values.
         If modTALMERIA.glbGenericas.ObjetoApp Is Nothing Then
            modTALMERIA.glbGenericas.ObjetoApp = VisualBasic6_Support.App6
         End If

         If modTALMERIA.glbGenericas.ObjetoForms Is Nothing Then
            modTALMERIA.glbGenericas.ObjetoForms = VisualBasic6_Support.Forms6
         End If

         If modTALMERIA.glbGenericas.ObjetoScreen Is Nothing Then
            modTALMERIA.glbGenericas.ObjetoScreen = VisualBasic6_Support.Screen6
         End If

         ' The system code and version are taken only once, and only when non-empty or non-zero.
         If parSistema <> "" AndAlso modTALMERIA.glbGenericas.CodigoIdentificadorSistema = "" Then
            modTALMERIA.glbGenericas.CodigoIdentificadorSistema = parSistema
         End If

         If parVersaoSistema <> 0 AndAlso modTALMERIA.glbGenericas.VersaoSistema = 0 Then
            modTALMERIA.glbGenericas.VersaoSistema = parVersaoSistema
         End If
      End Sub

      Private Function ListaPropriedades(parRegistroAtivo As Object) As String()
         Dim lfReflexao As Reflexao

         lfReflexao = New Reflexao
         Return lfReflexao.ListaPropriedades(parRegistroAtivo)
      End Function

      Public Sub ValidaRegistroAtivo(parRegistroAtivo As Object)
         Dim lfArrayPropriedades() As String
         Dim lfCampo As ICampo

         ' procura todas as propriedades que sejam um Campo
         lfArrayPropriedades = ListaPropriedades(parRegistroAtivo)

         ' Starts at 1 because index 0 of the list is an empty placeholder.
         For lfIndice As Int32 = 1 To UBound(lfArrayPropriedades)
            ' Properties are read by name at run time; values that are not an ICampo are skipped.
            lfCampo = TryCast(CallByName(parRegistroAtivo, lfArrayPropriedades(lfIndice), vbGet), ICampo)
            If lfCampo IsNot Nothing Then
               ' The Boolean result is ignored here; a non-empty message decides whether the field
               ' is reported.
               Call lfCampo.Valida(True)
               If lfCampo.MensagemErro <> "" Then
                  Call New Excecao().LancaValidacao(lfCampo.MensagemErro, lfCampo.Nome)
               End If
            End If
         Next
      End Sub

      ''' <summary>
      ''' With no field, the whole record is validated and Nothing is returned; with a field, its
      ''' name is returned.
      ''' </summary>
      Public Function Valida(parRegistroAtivo As Object, parCampo As ICampo) As String
         If parCampo Is Nothing Then
            ValidaRegistroAtivo(parRegistroAtivo)
         Else
            ' Here the Boolean result decides, not the message.
            If Not parCampo.Valida(True) Then
               Call New Excecao().LancaValidacao(parCampo.MensagemErro, parCampo.Nome)
            End If
            Valida = parCampo.Nome
         End If
      End Function

      Public Sub MudaSaidaRegistroAtivo(parRegistroAtivo As Object, parSaida As enuSaidaCampo)
         Dim lfArrayPropriedades() As String
         Dim lfCampo As ICampo

         ' procura todas as propriedades que sejam um Campo
         lfArrayPropriedades = ListaPropriedades(parRegistroAtivo)

         For lfIndice As Int32 = 1 To UBound(lfArrayPropriedades)
            lfCampo = TryCast(CallByName(parRegistroAtivo, lfArrayPropriedades(lfIndice), vbGet), ICampo)
            If lfCampo IsNot Nothing Then
               lfCampo.Saida = parSaida
            End If
         Next
      End Sub

      ''' <summary>
      ''' Método de obtenção do nome do computador
      ''' Implementação pode ser encontrada em http://support.microsoft.com/kb/300047
      ''' </summary>
      ''' <returns>Nome do computador (string)</returns>
      ''' <remarks></remarks>
      Public Function NomeComputador() As String
         Dim lfStringBuffer As String, lfStringLength As Integer

         'Cria um buffer
         lfStringBuffer = Space(255)
         ' The API receives a 255-character buffer filled with spaces, along with its length.
         lfStringLength = 255

         'Chamada ao API
         modWIN32.GetComputerName(lfStringBuffer, lfStringLength)
         'Formata o valor de retorno
         lfStringBuffer = Trim(lfStringBuffer)
         ' After trimming the unused spaces, the last remaining character is dropped as well.
         lfStringBuffer = Left(lfStringBuffer, Len(lfStringBuffer) - 1)

         Return lfStringBuffer
      End Function
      ''' <summary>
      ''' Rotina para devolver versao do sistema operacional
      ''' Obs.: qualquer windows desde o 3.1
      ''' </summary>
      ''' <returns></returns>
      Public Function SistemaOperacional() As String
         ' Fixed text; no version is queried.
         Return "Microsoft Windows"
      End Function
   End Class
End Namespace
