' Supports a rules engine and its calls to integration components. Rule text is wrapped into a
' VBScript module with helper functions, and the active rules for a call name and type are loaded
' from the Regra table. funColocaCast turns literal values into script expressions. Each
' integrator call clears the transaction database name and saves the ODBC database, user code and
' application object globals before it runs, then restores them afterwards, even when the call
' throws. For servers that are not .NET, container data is copied into COM containers field by
' field, nested containers included, and copied back after the call.
Option Explicit On

Imports VBLibrary

Module modMotorRegras


  'Bibliotecas de métodos UTILIZÁVEIS nas regras
  'As bibliotecas devem ser desenvolvidoas em VB6 e publicadas
  'em projeto ActiveX DLL.
  'Após publicadas estas bibliotecas podem ser chamadas
  'dentro das regras.


#Region "Código de classes Genericas"

  'Bibliotecas uitilizáveis em regras
  Public Const CETILINFRA_INTEGRADOR = "JalbeniaInfra.Integrador"
  ''' <summary>
  ''' ProgID handed to clsServidorCOM.CriaObjeto to create the COM-side containers used by
  ''' supIntegradorExecuta2 and zzzCopiaParaContainerCOM.
  ''' </summary>
  Public Const DORSABEX_CLSCONTAINER = "dorsaBex.clsContainer"

#End Region

#Region "Declarações de constante utilizadas dentro do Motor de Regras - Coadjuvante"
  Public Const TIPO_ARRAY = "ARRAY"
  Public Const TIPO_NUMERICO = "CURRENCY"
  Public Const TIPO_INTEIRO = "LONG"
  Public Const TIPO_DATA = "DATETIME"

  Public Const TIPO_STRING = "STRING"

  Public Const LIMITE_POS_LONG = 2147483647
  Public Const LIMITE_NEG_LONG = -2147483648

#End Region

  ''' <summary>
  ''' Returns parDado as it should appear inside generated script. parTipo is a numeric VarType code
  ''' read with Val, so non-numeric text gives 0 and matches no case. Values outside the Short range
  ''' throw in CInt. Example: type "6" (vbCurrency) with "12.5" gives CCur("12.5"). A string a"b
  ''' becomes "a""b". Currency or date values that fail the check come back bare.
  ''' </summary>
  Public Function funColocaCast(parTipo As String, parDado As String) As String

    Dim wTexto As String
    Dim wAspas As String

    Dim vAspas As String

    wTexto = parDado

    wAspas = ""
    vAspas = ""

    'Não precisa copiar caso seja VAR ou GLOBAL
    If Not zzzTem(parDado, "Global(""") And Not zzzTem(parDado, "Origem(""") Then

      Select Case CInt(Val(parTipo))
        Case vbCurrency
          If VB6Methods.IsNumeric6(parDado) Then
            wAspas = "CCur("""
            vAspas = """)"
          End If

        Case vbString, vbArray
          wAspas = """"
          ' Doubling embedded quotes keeps the VBScript string literal closed in the right place.
          wTexto = Replace(wTexto, """", """""")
          vAspas = """"

        Case vbDate
          If VB6Methods.IsDate6(parDado) Then
            wAspas = "CDate("""
            vAspas = """)"
          End If

      End Select

    End If

    funColocaCast = wAspas & wTexto & vAspas

  End Function

  Public Function funCriaDictionary() As Object
    ' An empty server name makes CreateObject build the dictionary on the local machine. The
    ' object is late bound, so callers get Object.
    funCriaDictionary = CreateObject("Scripting.Dictionary", "")
  End Function

  ''' <summary>
  ''' Builds the full script source. The decoded rule body goes inside Executa, between the creation
  ''' of Destino and its return. The generated Global function calls MotorRegras.OtemValorCampo, so
  ''' the script host must expose an object named MotorRegras.
  ''' </summary>
  Public Function funMontaScript(parVBS As String) As String

    Dim vObjScrt As New clsMontaString

    ' The rule text must be decoded before it is spliced into the script body.
    parVBS = supDescompactaString64(parVBS)

    vObjScrt.Adiciona("Public Function Global(ByVal Nome)", vbCrLf)
    vObjScrt.Adiciona("  Global = MotorRegras.OtemValorCampo(Nome)", vbCrLf)
    vObjScrt.Adiciona("End Function", vbCrLf)

    vObjScrt.Adiciona("Public Function Tem(parA, parB)", vbCrLf)
    ' InStr with compare mode 1 is case-insensitive, and so are the UCase comparisons in LTem and
    ' RTem.
    vObjScrt.Adiciona("  Tem = (InStr(1, parA, parB, 1) > 0)", vbCrLf)
    vObjScrt.Adiciona("End Function", vbCrLf)

    vObjScrt.Adiciona("Public Function LTem(parA, parB)", vbCrLf)
    vObjScrt.Adiciona("  LTem = (UCase(Left(parA, Len(parB))) = UCase(parB))", vbCrLf)
    vObjScrt.Adiciona("End Function", vbCrLf)

    vObjScrt.Adiciona("Public Function RTem(parA, parB)", vbCrLf)
    vObjScrt.Adiciona("  RTem = (UCase(Right(parA, Len(parB))) = UCase(parB))", vbCrLf)
    vObjScrt.Adiciona("End Function", vbCrLf)

    vObjScrt.Adiciona("Public Function Contem(parA, parB)", vbCrLf)
    ' Checks membership in a semicolon-separated list by padding both sides with semicolons.
    ' Contem("A;B;C", "b") searches ";A;B;C;" for ";b;" and returns True. Contem("A;BC", "B")
    ' returns False.
    vObjScrt.Adiciona("  Contem = (InStr(1, "";"" & parA & "";"", "";"" & parB & "";"", 1) > 0)", vbCrLf)
    vObjScrt.Adiciona("End Function", vbCrLf)

    vObjScrt.Adiciona("Public Function Executa(ByVal Origem)", vbCrLf)
    vObjScrt.Adiciona("  Dim Destino", vbCrLf)
    vObjScrt.Adiciona("  Set Destino = CreateObject(""Scripting.Dictionary"")", vbCrLf)
    ' CompareMode 1 makes the Destino keys case-insensitive for the rules that fill it.
    vObjScrt.Adiciona("  Destino.CompareMode = 1", vbCrLf)
    vObjScrt.Adiciona(parVBS, vbCrLf)
    vObjScrt.Adiciona("  Set Executa = Destino", vbCrLf)
    vObjScrt.Adiciona("End Function", "")

    funMontaScript = vObjScrt.Texto

  End Function

  ''' <summary>
  ''' Loads rules whose nmChamada matches parChamada, whose inAtiva is -1 (the DAO/Jet True value)
  ''' and whose tpRegra equals parTipo. Single quotes in parChamada are doubled for the SQL literal.
  ''' Returns Nothing when loading fails, so callers must test for it.
  ''' </summary>
  Public Function funSelecionaRegras(parBancoDados As DAODatabase, parChamada As String, parTipo As Short) As clsContainer

    Dim vObjRegras As clsContainer
    Dim vSQL As String

    vObjRegras = New clsContainer

    vSQL = "SELECT cdRegra, nmRegra, dsVbs, nmComando FROM Regra"
    vSQL = vSQL & " WHERE nmChamada = '" & Replace(parChamada, "'", "''") & "'"
    vSQL = vSQL & " AND inAtiva = -1"
    vSQL = vSQL & " AND tpRegra = " & parTipo

    If Not vObjRegras.LoadFromSQL(vSQL, parBancoDados, eContainerDOS_PC_US_Text, False) Then
      funSelecionaRegras = Nothing
      Exit Function
    End If

    funSelecionaRegras = vObjRegras

  End Function

#Region "Funções de integração"

  ''' <summary>
  ''' Chooses how an integrator for parProvedor is hosted. The choice is .NET when the provider is
  ''' Receitas (matched whole and case-insensitively through the semicolon padding), when a type for
  ''' its service ProgID is found, or when the registry key exists with a non-empty default value.
  ''' Otherwise the choice is VB6 if memory is shared and plain COM if not.
  ''' </summary>
  Public Function supCriaServidorCOM(parProvedor As String, parMemoriaCompartilhada As Boolean) As clsServidorCOM

    Dim vObjServidorCOM As clsServidorCOM
    Dim vNmServicoCOM As String
    Dim vExisteServico As Boolean

    vObjServidorCOM = New clsServidorCOM

    vNmServicoCOM = parProvedor & "." & parProvedor & "Servico"

    vExisteServico = zzzObtemTipoServico(parProvedor) IsNot Nothing
    If Not vExisteServico Then
      ' GetValue returns Nothing for a missing key. CStr turns that into an empty string, which
      ' counts as no service.
      vExisteServico = Not String.IsNullOrEmpty(CStr(Microsoft.Win32.Registry.GetValue("HKEY_CLASSES_ROOT\Torravo" & vNmServicoCOM, Nothing, Nothing)))
    End If

    If (InStr(1, ";Receitas;", ";" & parProvedor & ";", vbTextCompare) > 0) Or vExisteServico Then
      ' On .NET the second argument is the inverse of parMemoriaCompartilhada. The other two
      ' branches always pass False.
      vObjServidorCOM.Inicializa(enuServidorCOM.eServidorNET, Not parMemoriaCompartilhada)
    Else
      If parMemoriaCompartilhada Then
        vObjServidorCOM.Inicializa(enuServidorCOM.eServidorVB6, False)
      Else
        vObjServidorCOM.Inicializa(enuServidorCOM.eServidorCOM, False)
      End If
    End If

    supCriaServidorCOM = vObjServidorCOM

  End Function

  ''' <summary>
  ''' Connects the integrator. The .NET path casts to JalbeniaInfra.Integrador, registers the
  ''' service type, which may be Nothing if only the Receitas name or the registry matched, and
  ''' passes the transaction object as is. Other servers get a late-bound Conecta with the DAO
  ''' object wrapped as IDispatch. Failures rethrow after globals are restored, so the function
  ''' returns True or throws.
  ''' </summary>
  Public Function supIntegradorConecta(parTipo As enuServidorCOM, parIntegrador As clsObjetoCOM, parProvedor As String, parCaminho As String, ByVal parTransacao As Object) As Boolean

    Dim vPilha() As Object
    Dim vIntegrador As JalbeniaInfra.Integrador

    Try

      supForcaUsarBancoTransacao()
      ' The snapshot is taken before the integrator can overwrite the shared globals. It is
      ' restored on both the success and the error path.
      vPilha = zzzSalvaPilhaIntegracao()

      If parTipo = enuServidorCOM.eServidorNET Then
        vIntegrador = parIntegrador.Objeto
        vIntegrador.Registra(zzzObtemTipoServico(parProvedor))
        vIntegrador.Conecta(parProvedor, parCaminho, parTransacao)
      Else
        CallByName(parIntegrador.Objeto, "Conecta", VbMethod, parProvedor, parCaminho, zzzWrapDAO(parTransacao))
      End If

      zzzRestauraPilhaIntegracao(vPilha)
      supForcaUsarBancoTransacao()

      supIntegradorConecta = True

    Catch ex As Exception

      Dim vNumeroErro As Long
      Dim vDescricaoErro As String
      Dim vOrigemErro As String

      vNumeroErro = Err.Number
      vOrigemErro = Err.Source
      vDescricaoErro = Err.Description

      zzzRestauraPilhaIntegracao(vPilha)
      supForcaUsarBancoTransacao()

      Throw

    End Try

  End Function

  ''' <summary>
  ''' Runs parComando on the integrator and returns its Boolean result. For .NET servers the
  ''' containers and the transaction workspace pass directly. Otherwise both containers are copied
  ''' into temporary COM containers and the workspace is wrapped. After the call both are copied
  ''' back, because the callee may change either one. Using releases the temporaries.
  ''' </summary>
  Public Function supIntegradorExecuta2(parServidor As clsServidorCOM, parIntegrador As clsObjetoCOM, parComando As String, parDados As Object, parRetorno As Object) As Boolean

    Dim vSucesso As Boolean
    Dim vPilha() As Object

    Try

      supForcaUsarBancoTransacao()
      vPilha = zzzSalvaPilhaIntegracao()

      If parServidor.Tipo = enuServidorCOM.eServidorNET Then
        vSucesso = CallByName(parIntegrador.Objeto, "Executa2", VbMethod, parComando, glbWorkSpaceTransacao, parDados, parRetorno)
      Else
        Using vDados = parServidor.CriaObjeto(DORSABEX_CLSCONTAINER)
          Using vRetorno = parServidor.CriaObjeto(DORSABEX_CLSCONTAINER)
            zzzCopiaParaContainerCOM(parDados, vDados.Objeto, parServidor)
            zzzCopiaParaContainerCOM(parRetorno, vRetorno.Objeto, parServidor)
            vSucesso = CallByName(parIntegrador.Objeto, "Executa2", VbMethod, parComando, zzzWrapDAO(glbWorkSpaceTransacao), vDados.Wrap, vRetorno.Wrap)
            zzzCopiaParaContainerNET(vDados.Objeto, parDados)
            zzzCopiaParaContainerNET(vRetorno.Objeto, parRetorno)
          End Using
        End Using
      End If

      zzzRestauraPilhaIntegracao(vPilha)
      supForcaUsarBancoTransacao()

      supIntegradorExecuta2 = vSucesso

    Catch ex As Exception

      Dim vNumeroErro As Long
      Dim vDescricaoErro As String
      Dim vOrigemErro As String

      vNumeroErro = Err.Number
      vOrigemErro = Err.Source
      vDescricaoErro = Err.Description

      zzzRestauraPilhaIntegracao(vPilha)
      supForcaUsarBancoTransacao()

      Throw

    End Try

  End Function

  ''' <summary>
  ''' Called before and after every integrator call, so no call inherits or leaves behind a
  ''' transaction database name.
  ''' </summary>
  Public Sub supForcaUsarBancoTransacao()
    glbNmBancoDadosTransacao = ""
  End Sub

  Public Sub supProcessaAssembly(parAssembly As System.Reflection.Assembly)
    VB6Utils.ParseAssembly(parAssembly, False)
  End Sub

#End Region

#Region "Funções de apoio MotorRegras"

  ''' <summary>
  ''' Rebuilds parDestino from parOrigem. It first copies the field names and types (fields are
  ''' 1-based), then copies rows. Row index j runs from 0 through Count. Index 0 writes into the
  ''' destination's current row, and each later index inserts a row first, so Count = 2 visits 0, 1
  ''' and 2 with two inserts. Values that are Nothing are skipped.
  ''' </summary>
  Private Sub zzzCopiaParaContainerCOM(parOrigem As clsContainer, parDestino As Object, parServidor As clsServidorCOM)

    parDestino.DeleteFields()

    Dim vTotalCampos As Short
    Dim i As Short
    Dim vField As clsContainerField
    Dim vFieldOrigem As clsContainerField
    Dim vFieldDestino As clsContainerField

    vTotalCampos = parOrigem.FieldCount

    For i = 1 To vTotalCampos

      vField = parOrigem(i)
      vFieldOrigem = vField
      vFieldDestino = vField

      parDestino.AddField(vFieldOrigem.Name, vFieldDestino.DataType)

    Next i

    Dim vTotal As Short
    Dim j As Short
    Dim c As Short
    Dim vTempField As clsContainerField

    vTotal = parOrigem.Count

    For j = 0 To vTotal

      If j > 0 Then parDestino.Insert()
      parOrigem.Index = j

      vTotalCampos = parOrigem.FieldCount

      For c = 1 To vTotalCampos

        vTempField = parOrigem(c)
        With vTempField

          Dim vDestinoInsert As Object
          vDestinoInsert = parDestino.Field(c)

          Dim vDestinoInsertValor As Object
          vDestinoInsertValor = .Value

          If vDestinoInsertValor IsNot Nothing Then

            ' A nested clsContainer in an object field is copied recursively into a new
            ' server-side container and stored wrapped as IDispatch.
            If .DataType = enuContainerDataType.enuObject AndAlso TypeOf vDestinoInsertValor Is clsContainer Then

              Dim vObjetoCOMContainer As clsObjetoCOM
              vObjetoCOMContainer = parServidor.CriaObjeto(DORSABEX_CLSCONTAINER)
              zzzCopiaParaContainerCOM(vDestinoInsertValor, vObjetoCOMContainer.Objeto, parServidor)
              vDestinoInsert.AsObject = vObjetoCOMContainer.Wrap

            Else

              vDestinoInsert.Value = vDestinoInsertValor

            End If
          End If
        End With
      Next c
    Next j

  End Sub

  ''' <summary>
  ''' Mirror of zzzCopiaParaContainerCOM from a late-bound COM container into a clsContainer. Unlike
  ''' that copy, Nothing values are assigned to the destination.
  ''' </summary>
  Private Sub zzzCopiaParaContainerNET(parOrigem As Object, parDestino As clsContainer)

    parDestino.DeleteFields()

    Dim vTotalCampos As Short
    Dim i As Short
    Dim vField As Object
    Dim vFieldOrigem As Object
    Dim vFieldDestino As Object

    vTotalCampos = parOrigem.FieldCount

    For i = 1 To vTotalCampos

      vField = parOrigem.Field(i)
      vFieldOrigem = vField
      vFieldDestino = vField

      parDestino.AddField(vFieldOrigem.Name, vFieldDestino.DataType)

    Next i

    Dim vTotal As Short
    Dim j As Short
    Dim c As Short
    Dim vTempField As Object

    vTotal = parOrigem.Count

    For j = 0 To vTotal

      If j > 0 Then parDestino.Insert()
      parOrigem.Index = j

      vTotalCampos = parOrigem.FieldCount

      For c = 1 To vTotalCampos

        vTempField = parOrigem.Field(c)
        With vTempField

          Dim vDestinoField As clsContainerField
          vDestinoField = parDestino(c)

          Dim vOrigemValor As Object
          vOrigemValor = .Value

          ' The source is late bound, so nested containers are recognised by their type name,
          ' compared without regard to case.
          If .DataType = enuContainerDataType.enuObject AndAlso vOrigemValor IsNot Nothing AndAlso String.Equals(TypeName(vOrigemValor), "clsContainer", StringComparison.OrdinalIgnoreCase) Then

            Dim vNovoContaier As clsContainer

            vNovoContaier = New clsContainer

            zzzCopiaParaContainerNET(vOrigemValor, vNovoContaier)
            vDestinoField.AsObject = vNovoContaier

          Else

            vDestinoField.Value = vOrigemValor

          End If

        End With
      Next c
    Next j

  End Sub

  ''' <summary>
  ''' Tries the "Torravo" prefix first, then "Jalbenia", and returns Nothing when neither matches.
  ''' </summary>
  Private Function zzzObtemTipoServico(parProvedor As String) As System.Type

    Dim vNomeServico As String

    ' Example: provider Receitas gives Receitas.ReceitasServico, looked up first as
    ' TorravoReceitas.ReceitasServico and then as JalbeniaReceitas.ReceitasServico.
    vNomeServico = parProvedor & "." & parProvedor & "Servico"

    zzzObtemTipoServico = VB6Utils.TypesWithProgID.GetValue("Torravo" & vNomeServico, Nothing)

    If zzzObtemTipoServico Is Nothing Then zzzObtemTipoServico = VB6Utils.TypesWithProgID.GetValue("Jalbenia" & vNomeServico, Nothing)

  End Function

  ''' <summary>
  ''' Slot order must match zzzSalvaPilhaIntegracao. With On Error Resume Next, a failing assignment
  ''' skips only that global.
  ''' </summary>
  Private Sub zzzRestauraPilhaIntegracao(parPilha() As Object)

    On Error Resume Next

    glbDataBaseODBC = parPilha(0)
    glbCdUsuario = parPilha(1)
    glbObjetoApp = parPilha(2)

  End Sub

  ''' <summary>
  ''' Snapshot of the three globals an integrator call may change: slot 0 is the ODBC database, 1
  ''' the user code and 2 the application object.
  ''' </summary>
  Private Function zzzSalvaPilhaIntegracao() As Object()

    On Error Resume Next

    Dim vPilha(2) As Object

    vPilha(0) = glbDataBaseODBC
    vPilha(1) = glbCdUsuario
    vPilha(2) = glbObjetoApp

    zzzSalvaPilhaIntegracao = vPilha

  End Function


  Private Function zzzTem(parValor As String, parProcura As String) As Boolean

    zzzTem = (InStr(1, parValor, parProcura, vbTextCompare) > 0)

  End Function

  Public Function zzzWrap(parObject As Object) As Object

    ' DispatchWrapper makes COM interop marshal the object as IDispatch for late-bound callees.
    Return New System.Runtime.InteropServices.DispatchWrapper(parObject)

  End Function

  ''' <summary>
  ''' For a non-null argument, invokes its GetObject member, public or not, by reflection and wraps
  ''' the returned object. Nothing is wrapped directly.
  ''' </summary>
  Public Function zzzWrapDAO(parObjeto As Object) As Object

    If parObjeto Is Nothing Then

      Return zzzWrap(parObjeto)

    Else

      Return zzzWrap(parObjeto.GetType().InvokeMember("GetObject", System.Reflection.BindingFlags.Instance +
                  System.Reflection.BindingFlags.Public +
                  System.Reflection.BindingFlags.NonPublic +
                  System.Reflection.BindingFlags.InvokeMethod,
                  Nothing, parObjeto, Nothing))

    End If
  End Function

#End Region

End Module
