' Gathers shared helpers. They find a file or folder path through an INI entry or a picker form,
' read "@"-separated values from the globals glbVbCommand and glbItemSelect, and build ODBC
' connection strings from a ConexaoSistema row. Other helpers read registry, INI and property
' settings, query Win32 for host details, and select the text of edit controls.
' supRetornaConexaoSistema uses supRetornaParametro and supGravaParametro to read and rewrite the
' "KEY=value;" pairs of a connection string. Several members only forward to TALMERIA, and errors
' go to supTrataErro.
Partial Public Module modTALMERIA

    ''' <summary>
    ''' Returns the path saved in the INI entry if it still exists on disk. Otherwise it shows
    ''' frmCaminhoArquivo modally, writes the chosen path back to the INI, and returns it, or
    ''' returns "" on cancel. An empty parArquivo gives a full file path picked from the list; a
    ''' given parArquivo gives only the directory that holds that file.
    ''' </summary>
    Public Function supProcuraArquivo(parINI As String, parSection As String, parEntry As String, parArquivo As String, parPattern As String, parMensagem As String) As String
        Dim strCaminhoINI As String = ""
        Dim frmCaminho As frmCaminhoArquivo
        Dim strRetorno As String = ""
        Dim strBuffer As String = ""
        On Error GoTo TrataErro
        If Trim(parINI) <> "" And Trim(parSection) <> "" And Trim(parEntry) <> "" Then
            ' GetPrivateProfileString returns the count of characters copied, so Left drops the
            ' space padding; values longer than the 128-character buffer come back cut short.
            strBuffer = Space(128)
            Dim lngTamanho As Integer
            lngTamanho = GetPrivateProfileString(parSection, parEntry, "", strBuffer, 128, parINI)
            strCaminhoINI = Left(strBuffer, lngTamanho)
            If Trim(strCaminhoINI) <> "" Then
                ' Adds "\" only when the stored path lacks one: "C:\Dados" plus "base.mdb" gives
                ' "C:\Dados\base.mdb", and "C:\Dados\" gives the same. A missing file clears the
                ' path so the picker opens.
                If Not supArquivoExiste(strCaminhoINI & If(Trim(parArquivo) = "", "", If(Right(strCaminhoINI, 1) = "\", "", "\") & parArquivo)) Then
                    strCaminhoINI = ""
                End If
            End If
        Else
            strCaminhoINI = ""
        End If
        If Trim(strCaminhoINI) = "" Then
            frmCaminho = New frmCaminhoArquivo
            VBLibrary.VB6Methods.Load6(frmCaminho)
            If Trim(parPattern) <> "" Then
                frmCaminho.filArquivo.Pattern = parPattern
            End If
            If Trim(parMensagem) <> "" Then
                frmCaminho.Caption = parMensagem
            End If
            If Trim(parArquivo) = "" Then
                ' Selecting the first list entry fails when the folder has no matching files, so
                ' that error is ignored.
                On Error Resume Next
                frmCaminho.filArquivo.Selected(0) = True
                On Error GoTo 0
            Else
                ' With a fixed file name the user only picks the folder, so the file list is
                ' disabled and the name is shown as a label.
                frmCaminho.lblArquivo.Enabled = False
                frmCaminho.filArquivo.Enabled = False
                frmCaminho.lblNmArquivo.Caption = parArquivo
            End If
            frmCaminho.Show(1, Nothing)
            ' The form closes the same way for OK and cancel, so the choice is read from which
            ' control was active when it closed.
            If supActiveControlReal(frmCaminho) Is frmCaminho.cmdOK Then
                If Trim(parINI) <> "" And Trim(parSection) <> "" And Trim(parEntry) <> "" Then
                    ' The INI gets the same value the function returns, so the next call finds it
                    ' at the lookup above.
                    strBuffer = If(Trim(parArquivo) = "", frmCaminho.dirDiretorio.Path & "\" & frmCaminho.filArquivo.FileName, frmCaminho.dirDiretorio.Path)
                    WritePrivateProfileString(parSection, parEntry, strBuffer, parINI)
                End If
                If Trim(parArquivo) = "" Then
                    strRetorno = frmCaminho.dirDiretorio.Path & "\" & frmCaminho.filArquivo.FileName
                Else
                    strRetorno = frmCaminho.dirDiretorio.Path
                End If
            Else
                strRetorno = ""
            End If
            VBLibrary.VB6Methods.Unload6(frmCaminho)
            frmCaminho = Nothing
        Else
            strRetorno = strCaminhoINI
        End If
        Return strRetorno
TrataErro:
        ' Stop breaks into the debugger only when supTrataErro returns True.
        If supTrataErro(Err, "") Then Stop
    End Function
    <Obsolete> Public Function supRemontaTabela(parTabela As String) As Boolean
        Return True
    End Function
    Public Sub supRetiraEventosMouse()
        TALMERIA.supRetiraEventosMouse()
    End Sub
    Public Function supRetiraParametro(parNumero As Short) As String
        Try
            Dim intInicio As Integer
            Dim intFim As Integer
            Dim intContador As Integer
            intInicio = 1
            For intContador = 1 To parNumero
                If InStr(intInicio, glbVbCommand, "@") <= 0 Then GoTo Parametro_nao_encontrado
                intInicio = InStr(intInicio, glbVbCommand, "@") + 1
                If intContador = parNumero Then
                    intFim = InStr(intInicio, glbVbCommand, "@")
                    ' "@@" gives an empty field. No closing "@" makes InStr return 0, which is
                    ' less than the start, so the user is warned.
                    If intFim > intInicio Then
                        supRetiraParametro = Mid(glbVbCommand, intInicio, (InStr(intInicio, glbVbCommand, "@") - intInicio))
                        Exit Function
                    ElseIf intFim = intInicio Then
                        supRetiraParametro = ""
                        Exit Function
                    ElseIf intFim < intInicio Then
                        GoTo Parametro_nao_encontrado
                    End If
                End If
            Next intContador
            Exit Function
Parametro_nao_encontrado:
            ' After the warning the function returns Nothing. It also returns Nothing without a
            ' warning when parNumero is below 1, because the loop never runs.
            supSMsgBox("O parâmetro requisitado (" & CStr(parNumero) & ") não foi enviado, ou não foi enviado adequadamente.", 48)
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Function
    ''' <summary>
    ''' Pops the first "@"-separated item off glbItemSelect: "10@20@30" returns "10" and leaves
    ''' "20@30". The last item has no "@", so it is returned but left in the global, and later calls
    ''' keep returning it.
    ''' </summary>
    Public Function supRetiraRetorno() As String
        Try
            If glbItemSelect <> "" Then
                If InStr(glbItemSelect, "@") > 0 Then
                    supRetiraRetorno = Left(glbItemSelect, (InStr(glbItemSelect, "@") - 1))
                    glbItemSelect = Right(glbItemSelect, (VBLibrary.VB6Methods.Len6(glbItemSelect) - InStr(glbItemSelect, "@")))
                Else
                    supRetiraRetorno = glbItemSelect
                End If
            End If
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Function
    <Obsolete> Public Function supRetornaCamposLogAtualizacao(parchOpcao As String, parinAlteracao As Short, parnmDataBase As VBLibrary.DAODatabase, parnmDynaSet As VBLibrary.DAORecordset, parnmTabela As String) As Boolean
        Return False
    End Function
    Public Function supRetornaConexaoSistema(parSistema As String) As String
        Dim clsUsuarios As New clsContainer
        Dim strSenha As String = ""
        Dim strSQL As String = ""
        Dim strConexao As String = ""

        Try
            If parSistema = "" Then
                supRetornaConexaoSistema = ""
                Exit Function
            End If
            strSQL = "SELECT * FROM ConexaoSistema"
            ' Doubling single quotes keeps a quote inside parSistema from ending the SQL literal.
            strSQL = strSQL & " WHERE sgSistema = '" & Replace(parSistema, "'", "''") & "'"

            strSQL = strSQL & " AND inDesativada = 0"

            clsUsuarios.LoadFromSQL(strSQL, Nothing, 512, False)

            If clsUsuarios.EOF = False Then
                ' A personalised row builds the whole ODBC string from its own DSN, or from Driver
                ' and Server when DSN is blank, plus UID and PWD. Otherwise the main database's
                ' connection string is reused, with its PWD passed through supCriptografaXOR using
                ' UID as the second argument.
                If clsUsuarios.Fields("inPersonalizada").AsBoolean Then
                    strConexao = "ODBC"
                    If clsUsuarios.Fields("dsDSN").TrimString <> "" Then
                        strConexao = strConexao & ";DSN=" & clsUsuarios.Fields("dsDSN").AsString
                    Else
                        strConexao = strConexao & ";Driver=" & clsUsuarios.Fields("dsDriver").AsString
                        strConexao = strConexao & ";Server=" & clsUsuarios.Fields("dsServer").AsString
                    End If

                    strConexao = strConexao & ";UID=" & clsUsuarios.Fields("dsUID").AsString
                    strConexao = strConexao & ";PWD=" & clsUsuarios.Fields("dsPWD").AsString
                Else
                    strConexao = glbDataBaseODBC.Connect
                    strSenha = supCriptografaXOR(supRetornaParametro(strConexao, "PWD"), supRetornaParametro(strConexao, "UID"))

                    strConexao = supGravaParametro(strConexao, "PWD", strSenha)
                End If

                ' A blank dsDatabase makes the function return "" even though a connection string
                ' was built; a missing or deactivated row also gives "".
                If clsUsuarios.Fields("dsDatabase").TrimString <> "" Then
                    strConexao = supGravaParametro(strConexao, "Database", clsUsuarios.Fields("dsDatabase").AsString)
                    supRetornaConexaoSistema = strConexao
                    Exit Function
                End If
            End If
            supRetornaConexaoSistema = ""

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Function
    Public Function supRetornaConfiguracao(parSecao As String, parChave As String, Optional parValorPadrao As String = "") As String
        ' Reads from the VB registry settings area under an application name made of a fixed
        ' prefix and the first two characters of the system abbreviation, so systems that share
        ' those two characters share settings.
        Return GetSetting("Jalbenia\" & Left(glbGenericas.SiglaSistema, 2), parSecao, parChave, parValorPadrao)
    End Function
    Public Function supRetornaErroTraduzido(parErro As Object, Optional parEmbuteCodigo As Boolean = False) As String
        Return TALMERIA.supRetornaErroTraduzido(parErro)
    End Function
    ''' <summary>
    ''' True gives 32 uppercase hex digits with no hyphens; False gives the braced, hyphenated
    ''' 38-character form.
    ''' </summary>
    Public Function supRetornaGUID(Optional parRemoveCaracteresEspeciais As Boolean = False) As String
        If parRemoveCaracteresEspeciais Then
            supRetornaGUID = Guid.NewGuid().ToString().ToUpper().Replace("-", "")
        Else
            supRetornaGUID = "{" & Guid.NewGuid().ToString().ToUpper() & "}"
        End If
    End Function
    Public Function supRetornaIP() As String
        Dim strBytes(511) As Byte
        Dim lngBufferLen As Integer = VBLibrary.VB6ArrayMethods.UBound6(strBytes, 1) + 1

        ' The buffer holds an MIB_IPADDRTABLE of at most 512 bytes. When the table needs more room
        ' the call fails and "" is returned.
        If GetIpAddrTable(strBytes(0), lngBufferLen, 0) <> 0 Then
            supRetornaIP = ""
            Exit Function
        End If

        ' Bytes 0 and 1 are the low half of the table's entry count; zero entries give "".
        If strBytes(1) * 256 + strBytes(0) <= 0 Then
            supRetornaIP = ""
            Exit Function
        End If

        ' Bytes 4 to 7 are the first row's address in network byte order, so reading them in order
        ' gives dotted form. Only the first row is used, and the table's order decides which
        ' address that is.
        supRetornaIP = strBytes(4) & "." & strBytes(5) & "." & strBytes(6) & "." & strBytes(7)
    End Function
    Public Function supRetornaNNiveisMascara(parString As String, parNiveis As Short) As String
        Try
            Dim intContador As Integer
            Dim intPosInicial As Integer
            intPosInicial = 1
            For intContador = 1 To parNiveis
                If InStr(intPosInicial, parString, ".") = 0 Then
                    intContador = -1
                    Exit For
                End If
                intPosInicial = InStr(intPosInicial, parString, ".") + 1
            Next intContador
            If intContador >= parNiveis Then
                parString = Left(parString, (intPosInicial - 2))
            End If
            supRetornaNNiveisMascara = parString
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Function
    Public Function supRetornaNomeComputador() As String
        Dim strNomeComputador As String = Space(255)
        Dim lngTamanhoNome As Integer = 255

        Call GetComputerName(strNomeComputador, lngTamanhoNome)

        ' The API ends the name with a NUL inside the 255-space buffer, and everything from that
        ' NUL on is cut.
        Return Left(strNomeComputador, InStr(strNomeComputador, Chr(0)) - 1)
    End Function
    Public Function supRetornaNomeDominio() As String
        Dim strDomainName As String = Space(255)
        Dim lngTamanhoNome As Integer = 255

        ' Format 2 is ComputerNameDnsDomain. On failure the untouched space buffer trims down to
        ' "".
        If GetComputerNameEx(2, strDomainName, lngTamanhoNome) Then
            strDomainName = Left(strDomainName, lngTamanhoNome)
        End If

        Return Trim(strDomainName)
    End Function
    Public Function supRetornaNomeUsuarioComputador() As String
        Return supRetornaNomeComputador() & " (" & supUsuarioComputador() & ")"
    End Function
    ''' <summary>
    ''' Finds a key in a "KEY=value;KEY=value" string, ignoring case and the spaces around keys and
    ''' values. For "UID=sa; PWD=x" and "pwd" it returns "x". Only the text between the first and
    ''' second "=" of a pair is returned, and parts without "=" are skipped.
    ''' </summary>
    Public Function supRetornaParametro(parParametros As String, parPropriedade As String, Optional parRetornoPadrao As String = "") As String
        Try
            Dim intX As Integer
            Dim strTEMP() As String
            Dim strParametros() As String

            parPropriedade = UCase(Trim(parPropriedade))
            strParametros = VBLibrary.VB6Methods.Split6(parParametros, ";", -1, CompareMethod.Binary)

            For intX = 0 To VBLibrary.VB6ArrayMethods.UBound6(strParametros, 1)
                If InStr(strParametros(intX), "=") > 0 Then
                    strTEMP = VBLibrary.VB6Methods.Split6(strParametros(intX), "=", -1, CompareMethod.Binary)
                    If UCase(Trim(strTEMP(0))) = parPropriedade Then
                        Return Trim(strTEMP(1))
                    End If
                End If
            Next intX

            Return parRetornoPadrao
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Function
#Region "Gets e Sets"
    ''' <summary>
    ''' Looks up the name in uppercase in glfPropriedades. Both Nothing and an empty string fall
    ''' back to parValorPadrao.
    ''' </summary>
    Public Function supRetornaPropriedade(parNome As String, parValorPadrao As Object) As Object
        supRetornaPropriedade = glfPropriedades(UCase(parNome))
        If supRetornaPropriedade Is Nothing OrElse (TypeOf supRetornaPropriedade Is String AndAlso supRetornaPropriedade = String.Empty) Then supRetornaPropriedade = parValorPadrao
    End Function
    Public Function supRetornaPropriedadeUsuario(parUsuario As Integer, parNome As String, parValorPadrao As Object) As Object
        ' Per-user properties use the key name_user, so ("COR", 5) reads "COR_5".
        Return supRetornaPropriedade(parNome & "_" & parUsuario, parValorPadrao)
    End Function
#End Region
    Public Function supRetornaTempoSessaoWeb() As String
        Return TALMERIA.supRetornaTempoSessaoWeb()
    End Function
    Public Function supRetornaTotalMemoriaFisicaKB() As Decimal
        Return CDec(My.Computer.Info.TotalPhysicalMemory / 1024)
    End Function
    Public Function supRetornaValorEntradaINI(parArquivo As String, parSecao As String, parEntrada As String, Optional parValorPadrao As String = "") As String
        Dim lngTamanho As Integer
        Dim strBuffer As String = ""
        Try
            strBuffer = Space(256)
            ' The default is passed to the API itself, so a missing entry returns parValorPadrao.
            ' Values are limited by the 256-character buffer.
            lngTamanho = GetPrivateProfileString(parSecao, parEntrada, parValorPadrao, strBuffer, 256, parArquivo)
            supRetornaValorEntradaINI = Left(strBuffer, lngTamanho)
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Function
    Public Function supRetornaVersao() As Integer
        ' The global is cleared first, so a nonzero value afterwards can only come from this read,
        ' and the read then reports -99.
        glbNrErroODBC = 0
        supRetornaVersao = xxxRetorna_Parametros_nrVersao()
        If glbNrErroODBC <> 0 Then
            supRetornaVersao = -99
        End If
    End Function
    Public Sub supSalvaConfiguracao(parSecao As String, parChave As String, parValor As String)
        SaveSetting("Jalbenia\" & Left(glbGenericas.SiglaSistema, 2), parSecao, parChave, parValor)
    End Sub

    Public Sub supProximoCampo(parForm)
        TALMERIA.supProximoCampo(parForm)
    End Sub
    ''' <summary>
    ''' Selects all of a control's text. The control is late-bound, so checks go through the
    ''' supTypeOf helpers. For BravoVex controls the inner TextBox is used.
    ''' </summary>
    Public Sub supSelecionaCampo(parCampo)
        Try
            Dim intTamanho As Short
            If supTypeOfControl(parCampo) = False Then Exit Sub

            If supTypeOfBravoVex(parCampo) Then
                parCampo.TextBox.SelStart = 0
                parCampo.TextBox.SelLength = VBLibrary.VB6Methods.Len6(parCampo.TextBox.Text)
            Else
                parCampo.SelStart = 0
                intTamanho = VBLibrary.VB6Methods.Len6(parCampo.Text)
                If supTypeOfMaskEdBox(parCampo) Then
                    ' A non-empty masked field whose Text is shorter than its Mask gets a
                    ' selection as long as the mask, so the whole mask is highlighted.
                    If intTamanho > 0 And intTamanho < (VBLibrary.VB6Methods.Len6(parCampo.Mask)) Then intTamanho = VBLibrary.VB6Methods.Len6(parCampo.Mask)
                End If
                parCampo.SelLength = intTamanho
            End If
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub
    Public Sub supSendKeys(parString As String, Optional parWait As Boolean = False)
        TALMERIA.supSendKeys(parString, parWait)
    End Sub
#Region "MessageBox"
    Public Sub supSMsgBox(parMsg As String, parOpcoes As Integer)
        TALMERIA.supSMsgBox(parMsg, parOpcoes)
    End Sub
    <Obsolete> Public Sub supSMsgBoxEx(parMsg As String, parOpcoes As Integer, Optional parParametros As String = "")
        TALMERIA.supSMsgBoxEx(parMsg, parOpcoes, parParametros)
    End Sub
#End Region
    Public Function supStr(parNumber) As String
        ' Str puts a leading space before non-negative numbers, and Trim removes it.
        Return Trim(VBLibrary.VB6Methods.Str6(parNumber))
    End Function
End Module
