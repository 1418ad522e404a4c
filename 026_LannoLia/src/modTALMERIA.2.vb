' Gathers helper routines for one application: checking a module licence key and the licence
' expiry date, padding and trimming dot-separated mask codes, opening table lookups, turning query
' results into lists of ExpandoObject rows, creating extension objects and proxy-aware web
' clients, and reordering a string's characters. Table lookups all funnel into supConsultaTabela2,
' which forwards to the TALMERIA object, so supConfiguraTALMERIA has to run before any lookup.
' State is shared through module globals such as glbConnect, glbDataBaseODBC and glbDtExpiracao,
' and through the fu field, which caches the extension bridge. Most routines catch errors, pass
' them to supTrataErro, which can drop into the debugger via Stop, and then return a default
' value.
Option Strict Off
Option Explicit On

Imports System.Diagnostics.Debugger
Imports LannoLia.JalbeniaInfra
Imports System.Net
Imports System.Threading
Imports VBLibrary

Partial Public Module modTALMERIA

    ''' <summary>
    ''' Caches the extension bridge once it has been created, so the Extensoes folder is scanned
    ''' only once per process.
    ''' </summary>
    Private fu As suInterop.PonteExtensao

    ''' <summary>
    ''' Validates a 12-character activation key against a serial number and, on success, returns the
    ''' derived module value in parModulos. Any other key length, a first half that does not match
    ''' supCalculaSenhaExpiracao, or a negative final value returns False.
    ''' </summary>
    Public Function supChecaLicencaModulos(ByVal parNrSerie As String, ByVal parSenhaAtivacaoModulos As String, ByRef parModulos As Double) As Boolean
        Dim wModulos As String = ""
        Dim wSerieDispositivo As String = ""
        Dim wSenhaGerada As String = ""
        Dim wSenhaReal As Double
        Dim wSenhaFixa As Double
        Try

            parModulos = 0

            If VBLibrary.VB6Methods.Len6(parSenhaAtivacaoModulos) <> 12 Then
                Return False
            End If


            ' Rebuilds the key in a fixed character order. For "ABCDEFGHIJKL" the result is
            ' "CALJHKEBIFDG": the first six characters ("CALJHK") are compared with the value
            ' computed from the serial number, and the last six ("EBIFDG") carry the module value.
            wSerieDispositivo = ""
            wSerieDispositivo = wSerieDispositivo & Mid(parSenhaAtivacaoModulos, 3, 1)
            wSerieDispositivo = wSerieDispositivo & Mid(parSenhaAtivacaoModulos, 1, 1)
            wSerieDispositivo = wSerieDispositivo & Mid(parSenhaAtivacaoModulos, 12, 1)
            wSerieDispositivo = wSerieDispositivo & Mid(parSenhaAtivacaoModulos, 10, 1)
            wSerieDispositivo = wSerieDispositivo & Mid(parSenhaAtivacaoModulos, 8, 1)
            wSerieDispositivo = wSerieDispositivo & Mid(parSenhaAtivacaoModulos, 11, 1)
            wSerieDispositivo = wSerieDispositivo & Mid(parSenhaAtivacaoModulos, 5, 1)
            wSerieDispositivo = wSerieDispositivo & Mid(parSenhaAtivacaoModulos, 2, 1)
            wSerieDispositivo = wSerieDispositivo & Mid(parSenhaAtivacaoModulos, 9, 1)
            wSerieDispositivo = wSerieDispositivo & Mid(parSenhaAtivacaoModulos, 6, 1)
            wSerieDispositivo = wSerieDispositivo & Mid(parSenhaAtivacaoModulos, 4, 1)
            wSerieDispositivo = wSerieDispositivo & Mid(parSenhaAtivacaoModulos, 7, 1)

            wSenhaGerada = Left(wSerieDispositivo, 6)

            wModulos = Right(wSerieDispositivo, 6)

            ' The serial number is padded to 11 digits before the expected half is computed, so
            ' "123" and "00000000123" give the same result.
            If wSenhaGerada <> supCalculaSenhaExpiracao(VBLibrary.VB6Methods.Format6(parNrSerie, "00000000000")) Then

                Return False

            End If

            ' Reads the six module characters as hexadecimal, so "0004D2" becomes 1234. Characters
            ' that are not hex make CDbl raise, and the Catch then returns False.
            wSenhaReal = CDbl("&" & "H" & wModulos)
            wSenhaFixa = wSenhaReal

            ' The leading decimal digit is treated as a modulo-11 check digit over the remaining
            ' digits. When it fails, the value is still accepted unchanged if the check over the
            ' whole number is zero.
            If Val(Left(supStr(wSenhaReal), 1)) <> supCalculaDigitoModulo11(Val(Mid(supStr(wSenhaReal), 2, VBLibrary.VB6Methods.Len6(supStr(wSenhaReal)) - 1)), False) Then

                If supCalculaDigitoModulo11(Val(supStr(wSenhaReal)), False) = 0 Then

                Else

                    Return False

                End If

            Else

                ' The check digit matched, so it is dropped. wSenhaFixa keeps the full number only
                ' when the whole-number check returns zero; otherwise it takes the stripped value
                ' too.
                wSenhaReal = Val(Mid(supStr(wSenhaReal), 2))

                If supCalculaDigitoModulo11(Val(supStr(wSenhaFixa)), False) Then

                    wSenhaFixa = wSenhaReal

                End If

            End If

            ' Subtracts the four serial digits at positions 4 to 7 from both candidates. The
            ' stripped value wins when it is non-negative; otherwise the alternative is used if it
            ' is non-negative.
            wSenhaReal = wSenhaReal - Val(Mid(parNrSerie, 4, 4))
            wSenhaFixa = wSenhaFixa - Val(Mid(parNrSerie, 4, 4))

            If (wSenhaReal < 0) Then

                If wSenhaFixa >= 0 Then

                    parModulos = wSenhaFixa

                    Return True

                Else

                    Return False

                End If

            End If

            parModulos = wSenhaReal

            Return True

        Catch wEx As Exception

            If supTrataErro(Err(), "") Then Stop

            Return False

        End Try
    End Function

    ''' <summary>
    ''' Left-pads the first segment of a dot-separated code that is shorter than its mask segment,
    ''' and drops everything after that segment. Blank input, or input already as long as the mask,
    ''' is returned untouched. For field "12.3" and mask "99.999", the result is "12.003".
    ''' </summary>
    Public Function supCompletaMascara(ByVal parCampo As String, ByVal parMascara As String, Optional ByVal parValorSubstituicao As String = "0") As String

        Dim wInicio As Integer, wTermino As Integer

        Dim wCampo As String = ""
        Dim wParteCampo As String = ""

        Dim wIndice1 As Integer, wIndice2 As Integer

        Try

            wCampo = parCampo

            If Trim(wCampo) = "" Then

                Return parCampo

            End If

            If VBLibrary.VB6Methods.Len6(wCampo) = VBLibrary.VB6Methods.Len6(parMascara) Then

                Return parCampo

            End If

            wInicio = 1
            wTermino = 1

            ' Only undotted input is run through supEditaMascara, so segment positions in wCampo
            ' line up with those in the mask.
            If InStr(wCampo, ".") = 0 Then

                wCampo = supEditaMascara(wCampo, parMascara)

            End If

            While True

                ' Scans the mask for the next dot. If a dot is found, wIndice1 is left on the
                ' character before it. If none is found, the For leaves it at the mask length plus
                ' one, and Mid simply clips the extra character.
                For wIndice1 = wInicio To VBLibrary.VB6Methods.Len6(parMascara)

                    If Mid(parMascara, wIndice1, 1) = "." Then

                        wIndice1 = wIndice1 - 1

                        Exit For

                    End If

                Next wIndice1

                wTermino = wIndice1 - wInicio + 1

                wParteCampo = Mid(wCampo, wInicio, wTermino)

                ' A segment missing from the field makes the whole call return the original text,
                ' with no padding.
                If Trim(wParteCampo) = "" Then

                    Return parCampo

                End If

                If VBLibrary.VB6Methods.Len6(wParteCampo) < VBLibrary.VB6Methods.Len6(Mid(parMascara, wInicio, wTermino)) Then

                    For wIndice2 = 1 To VBLibrary.VB6Methods.Len6(Mid(parMascara, wInicio, wTermino)) - VBLibrary.VB6Methods.Len6(wParteCampo)

                        wParteCampo = parValorSubstituicao & wParteCampo

                    Next wIndice2
                    ' Keeps the segments that were already the right length, appends the padded
                    ' one, and discards the rest of the field.
                    If wInicio = 1 Then

                        wCampo = wParteCampo

                    Else

                        wCampo = Left(wCampo, wInicio - 1) & wParteCampo

                    End If

                    Exit While

                Else

                    If wIndice1 >= VBLibrary.VB6Methods.Len6(parMascara) Then Exit While

                End If

                ' Skips past the dot to where the next segment starts.
                wInicio = wIndice1 + 2

            End While

            Return wCampo

        Catch wEx As Exception

            ' On an error, the function returns Nothing, because no Return follows the Catch.
            If supTrataErro(Err(), "") Then Stop

        End Try

    End Function


    ''' <summary>
    ''' Must be called before any supConsultaTabela* routine, since supConsultaTabela2 calls through
    ''' TALMERIA.
    ''' </summary>
    Public Sub supConfiguraTALMERIA(parTALMERIA As ISULIB)

        TALMERIA = parTALMERIA

    End Sub


    Public Sub supConfiguraTermosUso(parData As Date, parTexto As Func(Of String))
        clrTermosUso.ConfiguraTermosUso(parData, parTexto)
    End Sub

    Public Function supConfirmaExclusao() As Boolean

        Return supFMsgBox("Confirma a exclusão?", vbYesNo + vbQuestion, vbYes) = vbYes

    End Function

    Public Function supConsultaSiteReceita(parDocumento As String) As Boolean

        Return frmConsultaSiteReceita.ConsultaDocumento(parDocumento)
    End Function

    Public Sub supConsultaTabela(Optional ByVal parTipoConsulta As String = "", Optional ByVal parRecordsetXml As Object = Nothing)

        ' Passes the recordset as parDados. The SQL and the window width stay at their defaults.
        supConsultaTabela2(partipoConsulta:=parTipoConsulta, parDados:=parRecordsetXml)

    End Sub

    Public Sub supConsultaTabela2(Optional ByVal parTipoConsulta As String = "", Optional ByVal parSQL As String = "", Optional ByVal parLarguraJanela As Single = 0, Optional ByVal parDados As Object = Nothing)

        TALMERIA.supConsultaTabela(partipoConsulta, parSQL, parLarguraJanela, parDados)

    End Sub


    Public Sub supConsultaTabelaContainer(ByVal parContainer As clsContainer, Optional ByVal parLarguraJanela As Single = 0)

        supConsultaTabela2(parLarguraJanela:=parLarguraJanela, parDados:=parContainer)

    End Sub

    Public Sub supConsultaTabelaDesconectada(ByVal parRecordsetXml As Object, Optional ByVal parTipoConsulta As String = "")
        supConsultaTabela2(parTipoConsulta:=parTipoConsulta, parDados:=parRecordsetXml)
    End Sub

    ''' <summary>
    ''' Runs a query and returns one ExpandoObject per row, keyed by lower-case field name. Currency
    ''' and decimal values become "#,##0.00" strings, dates and timestamps become "DD/MM/YYYY"
    ''' strings, and database nulls become Nothing.
    ''' </summary>
    Public Function supConsultaTabelaWeb(parSQL As String) As IEnumerable(Of System.Dynamic.ExpandoObject)

        Dim wConnect As String = glbConnect
        Dim wDataBase As VBLibrary.DAODatabase
        Dim wFechaBanco As Boolean = False
        Dim wResultado As New List(Of System.Dynamic.ExpandoObject)

        Dim wRecordSet As VBLibrary.DAORecordset

        Dim wSQL As String = parSQL

        ' Reuses the shared ODBC connection when the current connect string matches it. Otherwise
        ' it opens a separate database with no query timeout and flags it to be closed in Finally.
        If wConnect = glbDataBaseODBC.Connect Then

            wDataBase = glbDataBaseODBC

        Else

            wDataBase = glbWorkSpace.OpenDatabase(Nothing, VBLibrary.DAOEnums.DriverPromptEnum.dbDriverNoPrompt, False, wConnect)
            wDataBase.QueryTimeout = 0
            wFechaBanco = True

        End If

        ' Replaces the first "@" with LIKE "*". For example, "WHERE NOME @" becomes "WHERE NOME
        ' LIKE "*"". Any later "@" is left as is.
        If InStr(parSQL, "@") <> 0 Then

            wSQL = Left(parSQL, InStr(parSQL, "@") - 1) & " LIKE " & Chr(34) & "*" & Chr(34) & Right(parSQL, VBLibrary.VB6Methods.Len6(parSQL) - InStr(parSQL, "@"))

        End If

        ' An empty statement falls back to glbNomeTabela before conversion.
        wSQL = supConverteSQL(If(String.IsNullOrEmpty(wSQL), glbNomeTabela, wSQL), 2, 2)

        Try

        ' A failed query raises an exception carrying glbMensagemErroODBC. It is not caught here,
        ' so it reaches the caller after Finally has run.
        If Not supConsultaSQL(wSQL, 128, wDataBase, wRecordSet) Then Throw New Exception(glbMensagemErroODBC)

        Do While Not wRecordSet.EOF

            Dim wLinha = New System.Dynamic.ExpandoObject()
            Dim wLinhaComNomes As IDictionary(Of String, Object) = wLinha
            Dim wValor As Object

            For Each wField In wRecordSet.Fields

                wValor = wField.Value

                If VBLibrary.VB6VariantMethods.IsNull6(wValor) Then wValor = Nothing

                Select Case wField.Type

                    Case VBLibrary.DAOEnums.FieldTypeEnum.dbCurrency, VBLibrary.DAOEnums.FieldTypeEnum.dbDecimal

                        wValor = VBLibrary.VB6Methods.Format6(wValor, "#,##0.00")

                    Case VBLibrary.DAOEnums.FieldTypeEnum.dbDate, VBLibrary.DAOEnums.FieldTypeEnum.dbTimeStamp

                        wValor = VBLibrary.VB6Methods.Format6(wValor, "DD/MM/YYYY")

                End Select

                wLinhaComNomes(wField.Name.ToLower) = wValor

            Next

            wResultado.Add(wLinha)

            wRecordSet.MoveNext()

        Loop

        Finally

            ' Closes the recordset and, only if it was opened here, the database. The shared
            ' glbDataBaseODBC stays open.
            If wRecordSet IsNot Nothing Then wRecordSet.Close()

            If wFechaBanco Then wDataBase.Close()

        End Try

        Return wResultado

    End Function

    ''' <summary>
    ''' Produces the same row shape from an in-memory container. Only currency and date fields are
    ''' formatted, and the container is rewound first, so earlier navigation does not affect the
    ''' result.
    ''' </summary>
    Public Function supConsultaTabelaWeb(parDados As clsContainer) As IEnumerable(Of System.Dynamic.ExpandoObject)

        Dim wResultado As New List(Of System.Dynamic.ExpandoObject)
        parDados.MoveFirst()
        Do While Not parDados.EOF

            Dim wLinha = New System.Dynamic.ExpandoObject()
            Dim wLinhaComNomes As IDictionary(Of String, Object) = wLinha
            Dim wField As clsContainerField
            Dim wValor As Object

            ' Container fields are addressed from index 1 up to FieldCount.
            For wIndice As Integer = 1 To parDados.FieldCount

                wField = parDados(wIndice)

                wValor = wField.Value

                If VBLibrary.VB6VariantMethods.IsNull6(wValor) Then wValor = Nothing

                Select Case wField.DataType

                    Case enuContainerDataType.enuCurrency

                        wValor = VBLibrary.VB6Methods.Format6(wValor, "#,##0.00")

                    Case enuContainerDataType.enuDate

                        wValor = VBLibrary.VB6Methods.Format6(wValor, "DD/MM/YYYY")

                End Select

                wLinhaComNomes(wField.Name.ToLower) = wValor

            Next

            wResultado.Add(wLinha)

            parDados.MoveNext()

        Loop

        Return wResultado

    End Function

    Public Function supConsultaTabelaWeb(parDados As IRecordsetXml) As IEnumerable(Of System.Dynamic.ExpandoObject)

        ' Ignores any rows already loaded and re-runs the recordset's stored SQL through the
        ' string overload.
        Return supConsultaTabelaWeb(parDados.ComandoSql)

    End Function

    ''' <summary>
    ''' Dispatches on parDados. Nothing runs parSQL, a clsContainer is read directly, and anything
    ''' else is cast to IRecordsetXml, so any other type raises InvalidCastException.
    ''' </summary>
    Public Function supConsultaTabelaWeb(parSQL As String, parDados As Object) As IEnumerable(Of System.Dynamic.ExpandoObject)

        If parDados Is Nothing Then

            Return supConsultaTabelaWeb(parSQL)

        Else

            If TypeOf parDados Is clsContainer Then

                Return supConsultaTabelaWeb(DirectCast(parDados, clsContainer))

            Else

                Return supConsultaTabelaWeb(DirectCast(parDados, IRecordsetXml))

            End If

        End If

    End Function


    Public Function supContemFoco(parBotao As VBLibrary.VB6CommandButton) As Boolean
        ' Processes pending window messages first, so a focus change that is still queued is
        ' reflected by GetFocus.
        VBLibrary.VB6Methods.DoEvents6()
        Return GetFocus() = parBotao.hWnd
    End Function


    ''' <summary>
    ''' Creates an object by class name through the extension bridge, or returns Nothing. If the
    ''' Extensoes folder is missing, nothing is cached and the next call checks again.
    ''' </summary>
    Public Function supCriaObjetoExtensao(parNomeClasse As String) As Object

        If fu Is Nothing Then

            Try

                Dim wPathAExplorar As String = glbObjetoApp.Path & "\Extensoes"

                If Not supDiretorioExiste(wPathAExplorar) Then Return Nothing

                Dim wFabricanteObjetosExternos As New suInterop.PonteExtensao()

                wFabricanteObjetosExternos.Inicializa(wPathAExplorar)

                fu = wFabricanteObjetosExternos

            Catch wEx As Exception

                ' Stores the exception text in glbItemSelect, where callers can read it after
                ' getting Nothing back.
                glbItemSelect = wEx.ToString()

                Return Nothing

            End Try

        End If

        If Not fu Is Nothing Then Return fu.CriaObjeto(parNomeClasse)

    End Function

    ' Factory Method  que instancia um  WebClient com Proxy se houver
    Public Function supCriaWebClient() As WebClient

        ' The proxy is set only when a proxy URL is configured, and credentials are set only when
        ' a user name is configured as well.
        Dim wClient As New WebClient()
        Dim wUrlProxy As String = supRetornaProxy()

        If Not String.IsNullOrEmpty(wUrlProxy) Then

            Dim wProxy As New WebProxy(wUrlProxy)

            Dim wUser As String = supRetornaProxyUsuario()

            If Not String.IsNullOrEmpty(wUser) Then

                wProxy.Credentials = New NetworkCredential(wUser, supRetornaProxySenha())

            End If

            wClient.Proxy = wProxy

        End If

        Return wClient

    End Function

    ''' <summary>
    ''' Returns True, after warning the user, when the stored licence expiry date is earlier than
    ''' today. glbInibeDataAtualExpirada bypasses the check entirely.
    ''' </summary>
    Public Function supDataAtualExpirada() As Boolean
        Try

            If glbInibeDataAtualExpirada Then Return False

            ' Loads the expiry date on demand when the global does not yet hold a date.
            If Not VBLibrary.VB6Methods.IsDate6(glbDtExpiracao) Then

                supAtribuiDataExpiracao()

            End If

            ' A negative day difference means the expiry date has passed. With today 10/05 and
            ' expiry 09/05, the difference is -1, so the function returns True.
            If VBLibrary.VB6VariantMethods.DateDiff6("d", VBLibrary.VB6Methods.Format6(Now, "DD/MM/YYYY"), glbDtExpiracao) < 0 Then

                supSMsgBox("A data da licença de uso do sistema expirou. Favor contatar a filial mais próxima para regularizar a situação. Todos os pedidos estão submetidos às condições descritas no licenciamento do sistema.", vbExclamation)

                Return True

            End If

            Return False

        Catch wEx As Exception

            If supTrataErro(Err(), "") Then Stop

            Return False

        End Try

    End Function

    <Obsolete>
    Public Function supDataExpirada(ByVal parCampo As Object) As Boolean

        Dim wData As String = ""

        Try

            If supTypeOfBravoVex(parCampo) Then

                wData = parCampo.FormattedText

            Else

                If supTypeOfMaskEdBox(parCampo) Then

                    wData = parCampo.FormattedText

                Else

                    If supTypeOfSUGrid(parCampo) Then

                        wData = parCampo.ColumnText(parCampo.ColumnIndex)

                    End If

                End If

            End If

            Return VBLibrary.VB6VariantMethods.DateDiff6("d", wData, glbDtExpiracao) < 0

        Catch wEx As Exception

            If supTrataErro(Err(), "") Then Stop

            Return False

        End Try


    End Function

    ''' <summary>
    ''' Blocks the calling thread. When called from the UI thread, the window stops responding for
    ''' the whole delay.
    ''' </summary>
    Public Sub supDelay(parMilisegundos As Integer)

        Thread.Sleep(parMilisegundos)

    End Sub

    ''' <summary>
    ''' Returns the parent code of a dot-separated code, with its mask removed. For "01.02.003", the
    ''' text before the last dot, "01.02", is passed to supTiraMascara. Empty input gives "", and a
    ''' code with no dot gives a single space.
    ''' </summary>
    Public Function supDesceNivelMascara(ByVal parString As String, ByVal parMascara As String) As String

        Dim wPosicao As Integer, wCodigoSuperior As String = "", wTamanhoSuperior As Integer

        Try

            If parString = "" Then Return ""

            If InStr(parString, ".") = 0 Then

                parString = supEditaMascara(parString, parMascara)

            End If

            ' Drops a trailing dot, so "01.02." is handled the same as "01.02".
            If Right(parString, 1) = "." Then

                parString = Left(parString, VBLibrary.VB6Methods.Len6(parString) - 1)

            End If

            wCodigoSuperior = " "

            For wPosicao = VBLibrary.VB6Methods.Len6(parString) To 1 Step -1

                If Mid(parString, wPosicao, 1) = "." Then

                    wCodigoSuperior = Left(parString, wPosicao - 1)
                    Exit For

                End If

            Next wPosicao

            If wCodigoSuperior <> " " Then

                wCodigoSuperior = supTiraMascara(wCodigoSuperior, wTamanhoSuperior)

            End If

            Return wCodigoSuperior

        Catch wEx As Exception

            If supTrataErro(Err(), "") Then Stop

        End Try

    End Function

    ''' <summary>
    ''' Rearranges the characters of parString into parRetorno and returns its length, or 0 for
    ''' empty input or on error. The step sizes are the decimal digits of the sum of all character
    ''' codes.
    ''' </summary>
    Public Function supDesembaralhaString(parString As String, ByRef parRetorno As String) As Integer
        Dim wIndice As Integer, wNroTroca As Integer, wContadorTroca As Integer

        Const wClsMAXSTRING As Integer = 1024

        ' The character table holds 1025 positions. A longer string indexes past it, raises an
        ' exception, and the Catch returns 0.
        Dim wControlePosicao(16) As Integer, wControleCaracter(wClsMAXSTRING) As Integer


        Dim wLoopAnterior As Boolean, wPosicao As Integer, wMaxPosicao As Integer

        Dim wSomatoria As Integer

        Dim wRetCalculo As String = ""

        Try

            If VBLibrary.VB6Methods.Len6(parString) = 0 Then

                parRetorno = ""
                Return 0

            End If

            wSomatoria = 0

            For wIndice = 1 To VBLibrary.VB6Methods.Len6(parString)

                wSomatoria = wSomatoria + Asc(Mid(parString, wIndice, 1))

            Next wIndice

            wNroTroca = VBLibrary.VB6Methods.Len6(CStr(wSomatoria))

            wRetCalculo = Space(VBLibrary.VB6Methods.Len6(parString))

            wMaxPosicao = VBLibrary.VB6Methods.Len6(parString)

            For wIndice = 0 To wNroTroca - 1

                ' For "ABC", the code sum is 198, so the steps are 1, 9 and 8, used in turn and
                ' repeated.
                wControlePosicao(wIndice) = Val(Mid(CStr(wSomatoria), wIndice + 1, 1))

            Next wIndice

            For wIndice = 0 To wMaxPosicao - 1

                wControleCaracter(wIndice) = -1

            Next wIndice

            wContadorTroca = 1

            wIndice = 0

            wPosicao = 0

            Do While wContadorTroca <= wMaxPosicao

                ' Moves forward by the next step and wraps by the string length. With 3
                ' characters, position 10 wraps through 7 and 4 to 1.
                wPosicao = wPosicao + wControlePosicao(wIndice)

                Do While wPosicao > wMaxPosicao

                    wPosicao = wPosicao - VBLibrary.VB6Methods.Len6(wRetCalculo)

                Loop

                wLoopAnterior = True

                ' Linear probing: while the position is already taken, it moves to the next one,
                ' wrapping to 1. In "ABC", B lands on taken position 1 and moves to 2, and C
                ' probes 1, then 2, then settles on 3.
                Do While wLoopAnterior

                    wLoopAnterior = False

                    For wIndice2 As Integer = 0 To wMaxPosicao - 1

                        If wControleCaracter(wIndice2) = wPosicao Then wLoopAnterior = True

                    Next wIndice2

                    If wLoopAnterior Then wPosicao = wPosicao + 1

                    Do While wPosicao > wMaxPosicao
                        wPosicao = 1
                    Loop

                Loop

                Mid(wRetCalculo, wPosicao, 1) = Mid(parString, wContadorTroca, 1)

                ' Records which position each source character took, so later characters skip it.
                wControleCaracter(wContadorTroca - 1) = wPosicao

                wIndice = wIndice + 1

                If wIndice > wNroTroca - 1 Then wIndice = 0

                wContadorTroca = wContadorTroca + 1

            Loop

            If VBLibrary.VB6Methods.Len6(wRetCalculo) <> VBLibrary.VB6Methods.Len6(parString) Then

                parRetorno = "#ERROR"
                Return -1

            End If

            parRetorno = wRetCalculo
            Return VBLibrary.VB6Methods.Len6(wRetCalculo)

        Catch wEx As Exception

            If supTrataErro(Err(), "") Then Stop

            Return 0

        End Try

    End Function

End Module
