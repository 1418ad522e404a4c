' Manages a usage licence that is kept both in a file and in the Parametros table of a database
' reached through ADO. ValidaLIC and InicializaRetornoDadosLIC read the file, strip its line
' breaks and have clsSeguranca verify the text and fill a dictionary of named fields. Grava first
' validates the file, then writes those fields to Parametros: it updates every existing row, or
' inserts one row when the table is empty. Valida later re-verifies the stored licence text and
' compares each decoded field with the columns of that row. Most failures are reported as text in
' glfErro, which is read through Erro, and DadosLIC returns data only after
' InicializaRetornoDadosLIC has filled glfArray.
Imports System.Runtime.InteropServices
Imports VBLibrary

<ProgId("dorsaBex.clsLicencaUso")> _
<VB6Object("dorsaBex.clsLicencaUso")> _
Public Class clsLicencaUso

    ''' <summary>
    ''' Filled only by InicializaRetornoDadosLIC, with nine slots: 0 Cliente, 1 Serie, 2 Usuarios, 3
    ''' Expiracao, 4 the whole licence text, 5 Habilitacoes, 6 Modulos, 7 Integracoes, 8 Empresa.
    ''' </summary>
    Private glfArray() As String
    ''' <summary>
    ''' Holds the last message; Valida, ValidaLIC and InicializaRetornoDadosLIC clear it on entry,
    ''' but Grava does not.
    ''' </summary>
    Private glfErro As String = ""


    Default Public ReadOnly Property DadosLIC(ByVal parIndex As Int16) As Object
        Get
            ' An index above the upper bound of glfArray leaves the result as Nothing instead of
            ' raising; for example, index 9 returns Nothing.
            If parIndex <= UBound6(glfArray) Then DadosLIC = glfArray(parIndex)
        End Get
    End Property

    Public ReadOnly Property Erro() As String
        Get
            Erro = glfErro
        End Get
    End Property


    Public Function Grava(ByVal parEnderecoLIC As String, _
                           ByVal parCodigoSistema As Integer, _
                           ByVal parConexao As String) As Boolean

        Dim lcMODULOS As String, lcSTR As String, lcNOVO As Double
        Dim lcADDODB As Object
        Dim lcADDODBRS As Object
        Dim lcADDODBCMD As Object
        Dim lcDADOS As Object, lcHABS As String, lcEMPRESA As String, lcEMPRE As String

        Dim lcCOMANDO As String
        Dim lcPARAMETRO As Object

        ' Errors jump to trata_erro, which raises 1001. The two guarded stretches below switch to
        ' Resume Next so that connection or read failures become a glfErro message and a False
        ' result.
        On Error GoTo trata_erro

        If Trim(parConexao) = "" Then
            glfErro = "Deve-se informar uma string de conexão."
            Grava = False
            Exit Function
        End If

        ' ValidaLIC sets glfErro itself, and the function returns its default False. Because this
        ' check passed, the file is known to verify when it is read again at 70.
        If ValidaLIC(parEnderecoLIC, parCodigoSistema) = False Then Exit Function

        On Error Resume Next

        lcADDODB = CreateObject6("ADODB.Connection")
        lcADDODB.Open(parConexao)

        ' Err is checked right after Open, while Resume Next is active, so a failed connection
        ' ends here with a message instead of reaching trata_erro.
        If Err.Number <> 0 Then
            glfErro = "Não foi possível estabelecer a conexão com o banco de dados."
            Exit Function
        End If

        lcADDODBRS = CreateObject6("ADODB.Recordset")
        ' An empty result (EOF) selects the INSERT branch below, and an existing row selects
        ' UPDATE.
        lcADDODBRS.Open("SELECT nrSerie FROM Parametros", lcADDODB)

        If Err.Number <> 0 Then
            lcADDODB.Close()
            glfErro = "Ocorreu erro na leitura da tabela de Parametros."
            Exit Function
        End If

        On Error GoTo trata_erro

        ' The file is read and verified a second time, giving the same nine-slot layout as
        ' glfArray.
        lcDADOS = zzzRetornaDadosLIC(parEnderecoLIC)
        lcHABS = lcDADOS(5)
        lcMODULOS = lcDADOS(6)
        lcEMPRESA = lcDADOS(8)

        If Not lcADDODBRS.EOF Then
            If lcADDODBRS.Fields("nrSerie").Value <> lcDADOS(1) Then
                glfErro = "O número de série no arquivo de licença de uso informado é diferente do já instalado no sistema (você pode estar utilizando um arquivo incorreto)."
            End If
        End If

        If Trim(lcMODULOS) <> "" Then
            lcSTR = lcMODULOS & ","
            Do While lcSTR <> ""
                ' Each comma-separated module number n adds 2^n. For example, "1,3" becomes
                ' "1,3,", which gives 2 + 8 = 10. A trailing comma is appended first so that the
                ' last number is consumed too.
                lcNOVO = lcNOVO + (2 ^ (CDbl(Left(lcSTR, InStr(lcSTR, ",") - 1))))
                lcSTR = Mid(lcSTR, InStr(lcSTR, ",") + 1)
            Loop
        End If

        If Not lcADDODBRS.EOF Then
            lcCOMANDO = "UPDATE Parametros SET "

            ' Text values go through supDuplicaApostrofo before they are placed between quotes in
            ' the statement.
            lcCOMANDO = lcCOMANDO & " NmPrefeitura = '" & supDuplicaApostrofo(lcDADOS(0)) & "'"
            lcCOMANDO = lcCOMANDO & ", NrSerie = '" & supDuplicaApostrofo(lcDADOS(1)) & "'"

            ' This placeholder is filled by the single date parameter appended after the statement
            ' is built.
            lcCOMANDO = lcCOMANDO & ", DtExpiracao = ?"

            lcCOMANDO = lcCOMANDO & ", NrUsuarios = " & CInt(lcDADOS(2))

            ' Slot 4 is the entire licence text with CR/LF removed. Valida later reads this column
            ' back and verifies it again.
            lcCOMANDO = lcCOMANDO & ", dsSenhaLicenca = '" & supDuplicaApostrofo(lcDADOS(4)) & "'"

            lcCOMANDO = lcCOMANDO & ", dsCaminhoLIC = '" & supDuplicaApostrofo(parEnderecoLIC) & "'"

            ' Val turns an empty or non-numeric Empresa into 0, so the column always receives a
            ' number.
            lcEMPRE = Val(lcEMPRESA)
            lcCOMANDO = lcCOMANDO & ", idEmpresaProprietaria = " & lcEMPRE

            ' Habilitacoes is written unquoted as a number, or as SQL NULL when the licence leaves
            ' it empty.
            lcCOMANDO = lcCOMANDO & ", nrHabilitacoes = " & If(lcHABS <> "", lcHABS, "NULL")

            If lcMODULOS <> "" Then
                lcCOMANDO = lcCOMANDO & ", InLicencaModulos = " & lcNOVO
                ' Stores the module value computed above, together with the code that clsSeguranca
                ' derives from the module list and the serial number.
                lcCOMANDO = lcCOMANDO & ", dsSenhaAtivacaoModulos = '" & zzzGeraLicencaModulos(lcDADOS(6), lcDADOS(1)) & "'"
            Else
                lcCOMANDO = lcCOMANDO & ", InLicencaModulos = NULL"
                lcCOMANDO = lcCOMANDO & ", dsSenhaAtivacaoModulos = NULL"
            End If
        Else
            ' Values are positional: each entry in the VALUES list below must stay in the same
            ' order as this column list.
            lcCOMANDO = "INSERT INTO Parametros ("
            lcCOMANDO = lcCOMANDO & "  NrVersao"
            lcCOMANDO = lcCOMANDO & ", InUtilizacaoLog"
            lcCOMANDO = lcCOMANDO & ", InLimpezaAutomatica"
            lcCOMANDO = lcCOMANDO & ", NrDias"

            lcCOMANDO = lcCOMANDO & ", NmPrefeitura"
            lcCOMANDO = lcCOMANDO & ", NrSerie"
            lcCOMANDO = lcCOMANDO & ", DtExpiracao"
            lcCOMANDO = lcCOMANDO & ", NrUsuarios"
            lcCOMANDO = lcCOMANDO & ", dsSenhaLicenca"
            lcCOMANDO = lcCOMANDO & ", idEmpresaProprietaria"
            lcCOMANDO = lcCOMANDO & ", InLicencaModulos"
            lcCOMANDO = lcCOMANDO & ", dsSenhaAtivacaoModulos "

            lcCOMANDO = lcCOMANDO & ", nrHabilitacoes"

            lcCOMANDO = lcCOMANDO & ", nrVersaoSuporte"

            lcCOMANDO = lcCOMANDO & ", dsCaminhoLIC"

            lcCOMANDO = lcCOMANDO & ", nrTentativasAcesso"
            lcCOMANDO = lcCOMANDO & ", nrTentativasBloqueio"

            lcCOMANDO = lcCOMANDO & ") VALUES ("

            ' The first four values fill NrVersao, InUtilizacaoLog, InLimpezaAutomatica and NrDias
            ' with fixed starting values.
            lcCOMANDO = lcCOMANDO & "0"
            lcCOMANDO = lcCOMANDO & ", -1"
            lcCOMANDO = lcCOMANDO & ", 0"
            lcCOMANDO = lcCOMANDO & ", 0"

            lcCOMANDO = lcCOMANDO & ", '" & supDuplicaApostrofo(lcDADOS(0)) & "'"
            lcCOMANDO = lcCOMANDO & ", '" & supDuplicaApostrofo(lcDADOS(1)) & "'"
            ' This is the only placeholder in the INSERT, matching the one parameter that is bound
            ' later.
            lcCOMANDO = lcCOMANDO & ", ?"
            lcCOMANDO = lcCOMANDO & ", " & CInt(lcDADOS(2))
            lcCOMANDO = lcCOMANDO & ", '" & supDuplicaApostrofo(lcDADOS(4)) & "'"

            lcEMPRE = Val(lcEMPRESA)
            lcCOMANDO = lcCOMANDO & ", " & lcEMPRE

            If lcMODULOS <> "" Then
                lcCOMANDO = lcCOMANDO & ", '" & lcNOVO & "'"
                lcCOMANDO = lcCOMANDO & ", '" & zzzGeraLicencaModulos(lcMODULOS, lcDADOS(1)) & "'"
            Else
                lcCOMANDO = lcCOMANDO & ", NULL"
                lcCOMANDO = lcCOMANDO & ", NULL"
            End If

            lcCOMANDO = lcCOMANDO & ", " & If(lcHABS <> "", lcHABS, "NULL")


            ' Fixed value for nrVersaoSuporte. The path that follows fills dsCaminhoLIC, and the
            ' final two fixed values fill nrTentativasAcesso and nrTentativasBloqueio.
            lcCOMANDO = lcCOMANDO & ", 1"

            lcCOMANDO = lcCOMANDO & ", '" & supDuplicaApostrofo(parEnderecoLIC) & "'"

            lcCOMANDO = lcCOMANDO & ", 3"

            lcCOMANDO = lcCOMANDO & ", 0"

            lcCOMANDO = lcCOMANDO & ")"

        End If

        ' The recordset is only needed to choose between UPDATE and INSERT, so it is closed before
        ' the command runs.
        lcADDODBRS.Close()

        lcADDODBCMD = CreateObject6("ADODB.Command")
        lcADDODBCMD.CommandText = lcCOMANDO

        lcPARAMETRO = lcADDODBCMD.Parameters

        ' In ADO, type 7 is a date and direction 1 is input. The licence's expiry text is
        ' converted with CDate6 and bound to the "?" in either statement.
        lcPARAMETRO.append(lcADDODBCMD.CreateParameter("dtExpiracao", 7, 1, , CDate6(lcDADOS(3))))

        On Error Resume Next
        lcADDODBCMD.ActiveConnection = lcADDODB

        lcADDODBCMD.Execute()

        ' A failure in Execute puts the provider's description in glfErro, closes the connection
        ' and returns False.
        If Err.Number <> 0 Then
            glfErro = Err.Description
            lcADDODB.Close()
            Exit Function
        End If

        On Error GoTo trata_erro

        lcADDODB.Close()
        lcADDODBRS = Nothing
        lcADDODB = Nothing
        lcADDODBCMD = Nothing

        Grava = True

        Exit Function


trata_erro:

        ' State 0 means closed, so only an open connection is closed before error 1001 is raised
        ' to the caller.
        If Not lcADDODB Is Nothing Then
            If lcADDODB.State <> 0 Then lcADDODB.Close()
            lcADDODB = Nothing
        End If

        Err.Raise(1001, "ERRO")
        Grava = False

    End Function


    ''' <summary>
    ''' Fills glfArray for DadosLIC. If the file is missing or does not verify, glfErro is set and
    ''' any earlier contents of glfArray stay as they were.
    ''' </summary>
    Public Sub InicializaRetornoDadosLIC(ByVal parEnderecoLIC As String)

        Dim lcHANDLE As Int16
        Dim lcARQUIVO As String

        Dim lcDICIONARIO As New VB6Dictionary
        Dim lcSEG As New clsSeguranca


        Try

            glfErro = ""

            If zzzValidaArquivo(parEnderecoLIC) = False Then Exit Sub

            lcHANDLE = FreeFile6(0)

            FileOpen6(lcHANDLE, parEnderecoLIC, OpenMode.Binary)

            ' The buffer is sized to the file length so that FileGet reads the whole file as one
            ' string.
            lcARQUIVO = Space(LOF6(lcHANDLE))
            FileGet6(lcHANDLE, lcARQUIVO)

            FileClose6(lcHANDLE)

            ' Line breaks are removed so that a licence split over several lines verifies as one
            ' string; the same stripped text is kept in slot 4.
            lcARQUIVO = Replace(lcARQUIVO, Chr(13), "")
            lcARQUIVO = Replace(lcARQUIVO, Chr(10), "")


            If lcSEG.VerificaChavePublicaValida(lcARQUIVO, lcDICIONARIO) = False Then
                glfErro = "O arquivo de licença é inválido."
            Else

                ReDim glfArray(8)

                glfArray(0) = lcDICIONARIO("Cliente")
                glfArray(1) = lcDICIONARIO("Serie")
                glfArray(2) = lcDICIONARIO("Usuarios")
                glfArray(3) = lcDICIONARIO("Expiracao")
                glfArray(4) = lcARQUIVO
                glfArray(5) = lcDICIONARIO("Habilitacoes")
                glfArray(6) = lcDICIONARIO("Modulos")
                glfArray(7) = lcDICIONARIO("Integracoes")
                glfArray(8) = lcDICIONARIO("Empresa")
            End If

            lcSEG = Nothing

        Catch lcERRO As Exception

            ' Any exception is turned into error 1001, and its own message is not passed on.
            Err.Raise(1001, "ERRO")

        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when the stored licence verifies and every compared field matches.
    ''' Failures return False with glfErro set, and unexpected errors are raised again after their
    ''' description is copied to glfErro.
    ''' </summary>
    Public Function Valida(ByVal parConexao As String, _
                            Optional ByVal parRequerLicencaModulos As Boolean = False) As Boolean

        Dim lcADDODB As Object
        Dim lcADDODBRS As Object, lcREQ_LICENCA_MOD As Boolean
        Dim lcENCRIPTA As String
        Dim lcNOVO As Double
        Dim lcNMERRO As String, lcDSERRO As String
        Dim lcNRERRO As Integer
        Dim lcSEG As clsSeguranca
        Dim lcDICIONARIO As New VB6Dictionary


        On Error GoTo trata_erro

        glfErro = ""

        If IsMissing6(parConexao) Then
            glfErro = "M0428 - Deve-se informar uma string de conexão"
            Exit Function
        End If


        lcSEG = New clsSeguranca

        lcADDODB = CreateObject6("ADODB.Connection")

        lcADDODBRS = CreateObject6("ADODB.Recordset")

        lcADDODB.Open(parConexao)

        On Error Resume Next
        lcADDODBRS.Open("SELECT * FROM Parametros", lcADDODB)
        If Err.Number <> 0 Then
            glfErro = "Ocorreu erro ao tentar ler a tabela de Parametros." & vbCrLf & vbCrLf & ErrorToString()
            GoTo sai_funcao
        End If

        On Error GoTo trata_erro

        ' An empty Parametros table returns False with glfErro left empty.
        If lcADDODBRS.EOF Then
            lcADDODBRS.Close()
            GoTo sai_funcao
        End If

        lcENCRIPTA = lcADDODBRS.Fields("dsSenhaLicenca").Value & ""
        ' A NULL expiry becomes 01/01/1900, which the next test treats as expired.
        glbDtExpiracao = If(supIsNull(lcADDODBRS.Fields("DtExpiracao").Value), "01/01/1900", lcADDODBRS.Fields("DtExpiracao").Value)


        ' A positive day difference means today is after the expiry date. A blank stored licence
        ' is also handled as expired.
        If DateDiff6("d", glbDtExpiracao, Today) > 0 Or lcENCRIPTA = "" Then ' data expirada
            lcREQ_LICENCA_MOD = True
        End If

        If lcREQ_LICENCA_MOD Then

            lcADDODBRS.Close()
            On Error Resume Next

            ' Every row's expiry is reset to 01/01/1900, so later calls keep failing until Grava
            ' writes a new licence.
            zzzExecutaSQL("UPDATE Parametros SET dtExpiracao = #01/01/1900#", lcADDODB)

            If Err.Number <> 0 Then
                glfErro = "Ocorreu erro ao tentar atualizar a tabela de Parametros."
                GoTo sai_funcao
            End If

            glfErro = "Licença expirada."
            GoTo sai_funcao
        End If

        If lcSEG.VerificaChavePublicaValida(lcENCRIPTA, lcDICIONARIO) = False Then

            glfErro = "Não foi possível validar a licença de uso, o registro pode estar corrompido."
            lcADDODBRS.Close()
            GoTo sai_funcao
        End If

        ' Each decoded field is compared with its column, and the first mismatch ends the check
        ' with its own message.
        If lcDICIONARIO("Cliente") <> lcADDODBRS.Fields("nmPrefeitura").Value & "" Then
            glfErro = "Cliente não confere."
            GoTo sai_funcao
        End If

        If lcDICIONARIO("Serie") <> lcADDODBRS.Fields("nrSerie").Value & "" Then
            glfErro = "Número de série não confere."
            GoTo sai_funcao
        End If

        ' Both dates are formatted as day/month/year, so only the calendar date is compared and
        ' any time part is ignored.
        If Format6(lcDICIONARIO("Expiracao"), "DD/MM/YYYY") <> Format6(lcADDODBRS.Fields("dtExpiracao").Value & "", "DD/MM/YYYY") Then
            glfErro = "Data de expiração não confere."
            GoTo sai_funcao
        End If

        If Val(lcDICIONARIO("Usuarios")) <> Val(lcADDODBRS.Fields("nrUsuarios").Value & "") Then
            glfErro = "Número de usuários não confere."
            GoTo sai_funcao
        End If

        ' The company check applies only when the licence carries an Empresa value.
        If lcDICIONARIO("Empresa") <> "" And Val(lcDICIONARIO("Empresa")) <> lcADDODBRS.Fields("idEmpresaProprietaria").Value & "" Then
            glfErro = "Empresa proprietária não confere."
            GoTo sai_funcao
        End If

        'MODULOS
        If lcDICIONARIO("Modulos") <> "" Then
            ' The Modulos entry is rewritten in place into the sum of 2^n, using the same rule as
            ' Grava. For example, "2,5" becomes "36", which must equal inLicencaModulos as text.
            lcDICIONARIO("Modulos") = lcDICIONARIO("Modulos") & ","
            Do While lcDICIONARIO("Modulos") <> ""
                lcNOVO = lcNOVO + (2 ^ (CDbl(Left(lcDICIONARIO("Modulos"), InStr(lcDICIONARIO("Modulos"), ",") - 1))))
                lcDICIONARIO("Modulos") = Mid(lcDICIONARIO("Modulos"), InStr(lcDICIONARIO("Modulos"), ",") + 1)
            Loop
            lcDICIONARIO("Modulos") = CStr(lcNOVO)

            If lcDICIONARIO("Modulos") <> lcADDODBRS.Fields("inLicencaModulos").Value & "" Then
                glfErro = "Liecença de modulos não confere."
                GoTo sai_funcao
            End If
        End If

        'HABILITACOES
        If lcDICIONARIO("Habilitacoes") <> "" And Not (Val(lcDICIONARIO("Habilitacoes")) = Val(lcADDODBRS.Fields("nrHabilitacoes").Value & "")) Then
            glfErro = "Habilitações não confere."
            GoTo sai_funcao
        End If


        ' The warning appears from four days before expiry through the expiry day itself. With
        ' expiry four days ahead the difference is -4, giving "Faltam 5 dias"; on the expiry day
        ' it is 0, giving "Falta 1 dia".
        If DateDiff6("d", lcADDODBRS.Fields("DtExpiracao").Value, Today) >= -4 Then 'Atencão: -4 corresponde a 5 antes do final do período!
            glfErro = "Falta" & If(DateDiff6("d", lcADDODBRS.Fields("DtExpiracao").Value, Today) = 0, "", "m") & " " & Trim(Str6(Abs6(DateDiff6("d", lcADDODBRS.Fields("DtExpiracao").Value, Today)) + 1)) & " dia" & If(DateDiff6("d", lcADDODBRS.Fields("DtExpiracao").Value, Today) = 0, "", "s") & " para a expiração da senha de validade do Sistema!"
        End If

        lcADDODBRS.Close()

        ' True can be returned while glfErro still holds the expiry warning, so callers should
        ' read Erro even after success.
        Valida = True

' All exits, successful or not, pass through here to close and release the connection.
sai_funcao:

        lcADDODB.Close()

        lcADDODB = Nothing
        lcSEG = Nothing

        Exit Function

trata_erro:
        lcNRERRO = Err.Number
        lcNMERRO = Err.Source
        lcDSERRO = Err.Description
        If Not lcADDODB Is Nothing Then
            If lcADDODB.State <> 0 Then lcADDODB.Close()
            lcADDODB = Nothing
        End If

        lcSEG = Nothing

        glfErro = lcDSERRO

        Err.Raise(lcNRERRO, lcNMERRO, lcDSERRO)

    End Function


    ''' <summary>
    ''' Checks only the file, with no database involved: it verifies the text, makes sure the expiry
    ''' date has not passed, checks that the serial belongs to parCodigoSistema, and checks the
    ''' module when parNumeroModulo is above 0.
    ''' </summary>
    Public Function ValidaLIC(ByVal parEnderecoLIC As String, _
                               ByVal parCodigoSistema As Integer, _
                               Optional ByVal parNumeroModulo As Int16 = 0) As Boolean

        Dim lcHANDLE As Int16
        Dim lcARQUIVO As String
        Dim lcDICIONARIO As New VB6Dictionary
        Dim lcSEG As New clsSeguranca


        Try

            glfErro = ""

            If zzzValidaArquivo(parEnderecoLIC) = False Then
                ValidaLIC = False
                Exit Function
            End If

            lcHANDLE = FreeFile6(0)

            FileOpen6(lcHANDLE, parEnderecoLIC, OpenMode.Binary)

            lcARQUIVO = Space(LOF6(lcHANDLE))
            FileGet6(lcHANDLE, lcARQUIVO)

            FileClose6(lcHANDLE)

            lcARQUIVO = Replace(lcARQUIVO, Chr(13), "")
            lcARQUIVO = Replace(lcARQUIVO, Chr(10), "")

            If lcSEG.VerificaChavePublicaValida(lcARQUIVO, lcDICIONARIO) = False Then
                glfErro = "O arquivo de licença é inválido."
                ValidaLIC = False
                Exit Function
            End If

            If DateDiff6("d", lcDICIONARIO("Expiracao"), Today) > 0 Then         'Data de expiracao do arquivo de licenca
                glfErro = "A data de expiração do arquivo de licença selecionado está vencida."
                ValidaLIC = False
                Exit Function
            End If

            ' The first five characters of the serial are read as a number. For example, a serial
            ' starting "00123" matches parCodigoSistema 123.
            If parCodigoSistema <> Val(Left(lcDICIONARIO("Serie"), 5)) Then 'Isto verifica se a licença é deste sistema
                glfErro = "O número de série é inválido para este sistema."
                ValidaLIC = False
                Exit Function
            End If


            If parNumeroModulo > 0 Then

                If lcDICIONARIO("Modulos") = "" Then 'Significa que não foi liberado nenhum módulo 
                    glfErro = "A licença de uso informada não possui dados de módulo."
                    ValidaLIC = False
                    Exit Function
                End If

                ' The module number is searched for as text within the numeric text of Modulos.
                If InStr(Val(lcDICIONARIO("Modulos")), parNumeroModulo) = 0 Then
                    glfErro = "A licença de uso informada não possui dados do módulo selecionado."
                    ValidaLIC = False
                    Exit Function
                End If

            End If



fim:

            lcSEG = Nothing


            ValidaLIC = True

        Catch lcERRO As Exception

            ' The description is stored in glfErro before the error is raised again to the caller.
            glfErro = Err.Description
            Err.Raise(Err.Number, Err.Source, Err.Description)
            ValidaLIC = False

        End Try

    End Function
    ''' <summary>
    ''' Checks run in this order: empty path, missing file, zero-length file. Each failure sets its
    ''' own message.
    ''' </summary>
    Private Function zzzValidaArquivo(ByVal parEnderecoLIC As String) As Boolean

        If parEnderecoLIC = "" Then
            glfErro = "Arquivo de licença não definido."
            zzzValidaArquivo = False

        Else

            If zzzArquivoExiste(parEnderecoLIC) = False Then
                glfErro = "O arquivo de licença não foi encontrado."
                zzzValidaArquivo = False

            Else
                If FileLen(parEnderecoLIC) = 0 Then
                    glfErro = "O arquivo de licença está vazio."
                    zzzValidaArquivo = False

                Else
                    zzzValidaArquivo = True
                End If
            End If
        End If

    End Function
    Private Function zzzGeraLicencaModulos(ByVal parModulos As String, ByVal parNrSerie As String) As String

        Dim lcSEG As clsSeguranca
        lcSEG = New clsSeguranca
        zzzGeraLicencaModulos = lcSEG.CalculaSenhaModulos(parModulos, parNrSerie)

    End Function

    ''' <summary>
    ''' Returns the same nine-slot array as glfArray. When the text does not verify, it sets glfErro
    ''' and returns an array that was never dimensioned.
    ''' </summary>
    Private Function zzzRetornaDadosLIC(ByVal parEnderecoLIC As String)

        Dim lcHANDLE As Int16, lcARQUIVO As String
        Dim lcDICIONARIO As New VB6Dictionary
        Dim lcSEG As New clsSeguranca

        Dim lcARRAY() As String

        Try

            lcHANDLE = FreeFile6(0)

            FileOpen6(lcHANDLE, parEnderecoLIC, OpenMode.Binary)

            lcARQUIVO = Space(LOF6(lcHANDLE))
            FileGet6(lcHANDLE, lcARQUIVO)

            FileClose6(lcHANDLE)

            lcARQUIVO = Replace(lcARQUIVO, Chr(13), "")
            lcARQUIVO = Replace(lcARQUIVO, Chr(10), "")

            If lcSEG.VerificaChavePublicaValida(lcARQUIVO, lcDICIONARIO) = False Then
                glfErro = "O arquivo de licença é inválido."
            Else

                ReDim lcARRAY(8)

                lcARRAY(0) = lcDICIONARIO("Cliente")
                lcARRAY(1) = lcDICIONARIO("Serie")
                lcARRAY(2) = lcDICIONARIO("Usuarios")
                lcARRAY(3) = lcDICIONARIO("Expiracao")
                lcARRAY(4) = lcARQUIVO
                lcARRAY(5) = lcDICIONARIO("Habilitacoes")
                lcARRAY(6) = lcDICIONARIO("Modulos")
                lcARRAY(7) = lcDICIONARIO("Integracoes")
                lcARRAY(8) = lcDICIONARIO("Empresa")
            End If

            lcSEG = Nothing

            zzzRetornaDadosLIC = lcARRAY

        Catch lcERRO As Exception

            Err.Raise(1001, "ERRO")

        End Try


    End Function


    Private Function zzzArquivoExiste(ByVal parCaminho As String) As Boolean

        ' A non-empty result from Dir6 is taken to mean that the path exists.
        zzzArquivoExiste = (Dir6(parCaminho) <> "")

    End Function

    Private Sub zzzExecutaSQL(ByVal parSQL As String, ByVal parConexao As Object)

        ' The statement is passed through supConverteSQL before it is executed on the caller's
        ' open connection, which this method does not close.
        parConexao.Execute(supConverteSQL(parSQL, 4, 2))

    End Sub

End Class
