Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports PrilaLio
Imports LannoLia.modTALMERIA
Imports VBLibrary
Imports LannoLia
Imports VisualBasic6_Support

Partial Module modPCARCETIL
    '   Parâmetros utilizados nas Funções e Rotinas do Cenário:
    '   Variavel utilizada para armazenar o Municipio Default
    '   Variavel utilizada para armazenar uma linha do arquivo a ser importado
    '   Variavel de Registro utilizado para armazenar um Registro de Municipio
    '   Variavel de Registro utilizado para armazenar um Registro de Logradouro
    '   Variavel de Registro utilizado para armazenar um Registro de Tipo de Cadastro
    '   Variavel de Registro utilizado para armazenar um Registro de Divida
    '   Variavel utilizada para armazenar a Unidade da Federação Default
    ''' <summary>
    ''' Validates the debt type in locRegDivida and inserts it into Divida, or, when pSubstitui is
    ''' nonzero, overwrites its three texts. locRegDivida and locLinha must be filled and
    ''' locNumArqLog must be an open file before the call.
    ''' </summary>
    Function funTrataRegDivida(ByVal pSubstitui As Short) As Boolean
        '   Rotina utilizada para tratar o registro de dívida,
        '   criando, caso não exista, o registro de dívida na
        '   tabela "Divida"

        Dim y1 As DAORecordset
        Dim y2 As DAORecordset

        '   Variável de erro local
        On Error GoTo TrataErro

        ' Starts as False, so a jump to ERRO from any point reports failure.
        funTrataRegDivida = False

        '   Verifica os campos obrigatórios
        If Val(Trim(locRegDivida.cdTipoCadastro.Value)) = 0 Or _
         Val(Trim(locRegDivida.cdDivida.Value)) = 0 Or _
         Trim(locRegDivida.dsDivida.Value) = "" Or _
         Trim(locRegDivida.daDivida.Value) = "" Or _
         Trim(locRegDivida.sgdivida.Value) = "" Then
            ' Val gives 0 for a blank or non-numeric code, so such a code counts as missing. Val
            ' also stops at the first non-numeric character, so "12A" becomes 12 and passes.
            VB6FileMethods.FilePrintLine6(locNumArqLog, "ERRO - Registro de Tipo de Dívida Inválido!")
            ' The raw line follows the message, so each rejected input sits under its reason in
            ' the log.
            VB6FileMethods.FilePrintLine6(locNumArqLog, locLinha)
        Else
            '     Monta o comando SQL
            glbSQL = "SELECT cdTipoCadastro FROM TipoCadastro WHERE "
            ' The registry type must already exist and is never created here. A debt line read
            ' before its TipoCadastro line is logged as an error.
            glbSQL = glbSQL & " cdTipoCadastro = " & Val(Trim(locRegDivida.cdTipoCadastro.Value))

            '     Tenta criar o recordset
            If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, y2) Then

                If y2.EOF = True Then
                    VB6FileMethods.FilePrintLine6(locNumArqLog, "ERRO - Tipo de Cadastro " & CStr(Val(Trim(locRegDivida.cdTipoCadastro.Value))) & " inexistente na tabela de TipoCadastro!")
                    VB6FileMethods.FilePrintLine6(locNumArqLog, locLinha)
                    y2.Close()
                Else
                    ' y2 is closed on both branches before y1 is opened, so only one recordset is
                    ' held at a time.
                    y2.Close()

                    '        '       Define o comando SQL
                    glbSQL = "SELECT cdDivida FROM Divida WHERE "
                    glbSQL = glbSQL & " cdTipoCadastro = " & Val(Trim(locRegDivida.cdTipoCadastro.Value))
                    ' Debt types are keyed by cdTipoCadastro and cdDivida together, so the same
                    ' cdDivida may appear under different registry types.
                    glbSQL = glbSQL & " AND cdDivida = " & Val(Trim(locRegDivida.cdDivida.Value))

                    '        '     Tenta criar o recordset
                    If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, y1) Then

                        If y1.EOF = True Then
                            glbSQL = "INSERT INTO Divida (cdTipoCadastro, cdDivida, dsDivida,"
                            glbSQL = glbSQL & " dsDividaReduz, dsDividaAbrev, cdDividaTJ)"
                            glbSQL = glbSQL & " VALUES (" & Val(Trim(locRegDivida.cdTipoCadastro.Value))
                            glbSQL = glbSQL & ", " & CStr(Val(Trim(locRegDivida.cdDivida.Value)))
                            ' Text values pass through supDuplicaAspas and are put between double
                            ' quotes; numeric codes are written as the Val result, without quotes.
                            glbSQL = glbSQL & ", """ & supDuplicaAspas(Trim(locRegDivida.dsDivida.Value)) & """"
                            glbSQL = glbSQL & ", """ & supDuplicaAspas(Trim(locRegDivida.daDivida.Value)) & """"
                            glbSQL = glbSQL & ", """ & supDuplicaAspas(Trim(locRegDivida.sgdivida.Value)) & """"
                            ' cdDividaTJ is always inserted as null, and the UPDATE below never
                            ' sets it, so a replace leaves that column as it is.
                            glbSQL = glbSQL & ", " & "null" & ")"

                            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                                ' Each failure path closes y1 before jumping, because ERRO only
                                ' sets the return value.
                                y1.Close()
                                GoTo ERRO
                            End If

                        Else

                            '        '           Verifica se é pra Substituir o Registro da Divida
                            If pSubstitui Then
                                '        '               Monta o comando SQL
                                glbSQL = "UPDATE Divida SET dsDivida = """ & supDuplicaAspas(Trim(locRegDivida.dsDivida.Value)) & """"
                                ' The input fields map to differently named columns: daDivida goes
                                ' to dsDividaReduz and sgdivida goes to dsDividaAbrev.
                                glbSQL = glbSQL & ", dsDividaReduz = """ & supDuplicaAspas(Trim(locRegDivida.daDivida.Value)) & """"
                                glbSQL = glbSQL & ", dsDividaAbrev = """ & supDuplicaAspas(Trim(locRegDivida.sgdivida.Value)) & """"
                                glbSQL = glbSQL & " WHERE cdTipoCadastro = " & Val(Trim(locRegDivida.cdTipoCadastro.Value))
                                glbSQL = glbSQL & " AND cdDivida = " & Val(Trim(locRegDivida.cdDivida.Value))

                                '        '               Altera dados no Banco
                                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                                    y1.Close()
                                    GoTo ERRO
                                End If
                            End If
                        End If
                        y1.Close()
                        funTrataRegDivida = True
                    Else
                        GoTo ERRO
                    End If
                End If
            Else
                GoTo ERRO
            End If
        End If

        ' An invalid line or an unknown TipoCadastro is only written to the log, and the function
        ' still returns True. False comes only from a failed query, a failed command or the error
        ' handler, so the caller can tell a rejected line from a database failure.
        funTrataRegDivida = True
        Exit Function

TrataErro:
        ' Case 1 runs Resume, which executes the failing statement again. Every other result ends
        ' in ERRO and returns False; case 2 first clears the form and restores the mouse pointer.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Nothing)
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                GoTo ERRO
            Case Else
                GoTo ERRO
        End Select
        Exit Function

ERRO:
        funTrataRegDivida = False
    End Function
    ''' <summary>
    ''' Validates locRegTipoCadastro and inserts it into TipoCadastro, or, when pSubstitui is
    ''' nonzero, overwrites dsTipoCadastro and naTipoCadastro. With pSubstitui at 0 an existing row
    ''' is left untouched.
    ''' </summary>
    Function funTrataRegTipoCadastro(ByVal pSubstitui As Short) As Boolean
        '   Rotina utilizada para tratar o registro de tipo de
        '   cadastro, criando, caso não exista, o registro de tipo
        '   de cadastro na tabela "TipoCadastro"

        Dim y As DAORecordset

        '   Variável de erro local
        On Error GoTo TrataErro

        funTrataRegTipoCadastro = False

        '   Verifica os campos obrigatórios
        If Val(Trim(locRegTipoCadastro.cdTipoCadastro.Value)) = 0 Or _
         Trim(locRegTipoCadastro.dsTipoCadastro.Value) = "" Or _
         Trim(locRegTipoCadastro.naTipoCadastro.Value) = "" Then
            VB6FileMethods.FilePrintLine6(locNumArqLog, "ERRO - Registro de Tipo de Cadastro Inválido!")
            VB6FileMethods.FilePrintLine6(locNumArqLog, locLinha)
        Else
            '     Monta o comando SQL
            glbSQL = "SELECT cdTipoCadastro FROM TipoCadastro WHERE cdTipoCadastro = " & Val(Trim(locRegTipoCadastro.cdTipoCadastro.Value))

            '     Tenta criar o recordset
            If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, y) Then

                If y.EOF = True Then
                    glbSQL = "INSERT INTO TipoCadastro (cdTipoCadastro, dsTipoCadastro, naTipoCadastro)"
                    glbSQL = glbSQL & " VALUES (" & Val(Trim(locRegTipoCadastro.cdTipoCadastro.Value))
                    glbSQL = glbSQL & ", """ & supDuplicaAspas(Trim(locRegTipoCadastro.dsTipoCadastro.Value)) & """"
                    glbSQL = glbSQL & ", """ & supDuplicaAspas(Trim(locRegTipoCadastro.naTipoCadastro.Value)) & """"
                    glbSQL = glbSQL & ")"

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                        y.Close()
                        GoTo ERRO
                    End If
                Else
                    '        '       Verifica se é pra Substituir o Registro do TipoCadastro
                    If pSubstitui Then
                        '          '       Defini o comando SQL
                        glbSQL = "UPDATE TipoCadastro SET dsTipoCadastro = """ & supDuplicaAspas(Trim(locRegTipoCadastro.dsTipoCadastro.Value)) & """"
                        glbSQL = glbSQL & ", naTipoCadastro = """ & supDuplicaAspas(Trim(locRegTipoCadastro.naTipoCadastro.Value)) & """"
                        glbSQL = glbSQL & " WHERE cdTipoCadastro = " & Val(Trim(locRegTipoCadastro.cdTipoCadastro.Value))

                        '          '       Altera dados no Banco
                        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                            y.Close()
                            GoTo ERRO
                        End If
                    End If
                End If
                y.Close()
                funTrataRegTipoCadastro = True
            Else
                GoTo ERRO
            End If
        End If

        funTrataRegTipoCadastro = True
        Exit Function

TrataErro:
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Nothing)
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                GoTo ERRO
            Case Else
                GoTo ERRO
        End Select
        Exit Function

ERRO:
        funTrataRegTipoCadastro = False
    End Function
    ''' <summary>
    ''' Validates locRegLogradouro, resolves its municipality and inserts the street into
    ''' Logradouro, or, when pSubstitui is nonzero, overwrites its names. Uses the module state set
    ''' by the caller.
    ''' </summary>
    Function funTrataRegLogradouro(ByVal pSubstitui As Short) As Boolean
        '   Rotina utilizada para tratar o registro de logradouro,
        '   criando, caso não exista, o registro de Logradouro na
        '   tabela "Logradouro"

        Dim y1 As DAORecordset
        Dim y2 As DAORecordset
        ' Filled from one of three sources, in this order: an explicit code, which must already
        ' exist in Municipio; otherwise a lookup by name under locUFPadrao; otherwise
        ' locMunicipioPadrao. A code that is not found, or a name that cannot be resolved, logs
        ' the line and skips it.
        Dim locCdMunicipio As Integer

        '  Variável de erro local
        On Error GoTo TrataErro

        funTrataRegLogradouro = False

        '   Verifica os campos obrigatórios
        If Val(Trim(locRegLogradouro.CdLogradouro.Value)) = 0 Or _
         Trim(locRegLogradouro.nmLogradouro.Value) = "" Or _
         Trim(locRegLogradouro.nmAbreviado.Value) = "" Then
            VB6FileMethods.FilePrintLine6(locNumArqLog, "ERRO - Registro de Logradouro Inválido!")
            VB6FileMethods.FilePrintLine6(locNumArqLog, locLinha)
        Else
            '     Verifica se veio o Código do Municipio
            If Val(Trim(locRegLogradouro.cdMunicipio.Value)) > 0 Then

                '        Monta o comando SQL
                glbSQL = "SELECT cdMunicipio FROM Municipio WHERE cdMunicipio = " & Val(Trim(locRegLogradouro.cdMunicipio.Value))

                '        Tenta criar o recordset
                If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, y2) Then

                    ' A code that was given but is not in Municipio skips the street; it never
                    ' falls back to the default municipality.
                    If y2.EOF = True Then
                        '              Gera Mensagem
                        VB6FileMethods.FilePrintLine6(locNumArqLog, "ERRO - O Município Associado ao Logradouro é Inválido!")
                        VB6FileMethods.FilePrintLine6(locNumArqLog, locLinha)
                        y2.Close()
                        GoTo SAI
                    Else
                        ' Copies the Val result used in the query above; with Option Strict Off
                        ' it is converted to Integer implicitly.
                        locCdMunicipio = Val(Trim(locRegLogradouro.cdMunicipio.Value))
                        y2.Close()
                    End If
                Else
                    GoTo ERRO
                End If
            Else
                '        Verifica se o Nome do Municipio foi passado
                If Trim(locRegLogradouro.nmMunicipio.Value) <> "" Then
                    '           Busca o Código do Municipio desejado
                    If Not funBuscaMunicipioPorNome(locCdMunicipio, locRegLogradouro.nmMunicipio.Value, locUFPadrao.Value) Then
                        '             Gera Mensagem
                        VB6FileMethods.FilePrintLine6(locNumArqLog, "ERRO - Não foi possível incluir Município associado ao Logradouro!")
                        VB6FileMethods.FilePrintLine6(locNumArqLog, locLinha)
                        GoTo SAI
                    End If
                Else
                    ' Neither a code nor a name came in the line, so the street is attached to the
                    ' default municipality.
                    locCdMunicipio = locMunicipioPadrao
                End If
            End If

            '     Monta o comando SQL
            glbSQL = "SELECT  cdLogradouro FROM Logradouro WHERE cdMunicipio = " & locCdMunicipio
            ' Streets are keyed by municipality and code together, so the same cdLogradouro can
            ' exist once under each municipality.
            glbSQL = glbSQL & " AND cdLogradouro = " & Val(Trim(locRegLogradouro.CdLogradouro.Value))

            '     Tenta criar o recordset
            If supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, y1) Then

                If y1.EOF = True Then
                    glbSQL = "INSERT INTO logradouro (cdMunicipio, cdLogradouro,"
                    glbSQL = glbSQL & " nmLogradouro, naLogradouro)"
                    glbSQL = glbSQL & " VALUES (" & locCdMunicipio
                    glbSQL = glbSQL & ", " & CStr(Val(Trim(locRegLogradouro.CdLogradouro.Value)))
                    glbSQL = glbSQL & ", """ & LannoLia.modTALMERIA.supDuplicaAspas(Trim(locRegLogradouro.nmLogradouro.Value)) & """"
                    ' nmAbreviado is stored in the naLogradouro column.
                    glbSQL = glbSQL & ", """ & LannoLia.modTALMERIA.supDuplicaAspas(Trim(locRegLogradouro.nmAbreviado.Value)) & """"
                    glbSQL = glbSQL & ")"

                    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                        y1.Close()
                        GoTo ERRO
                    End If
                Else
                    '        Verifica se é pra Substituir o Registro do Logradouro
                    If pSubstitui Then
                        '           '       Defini o comando SQL
                        glbSQL = "UPDATE Logradouro SET nmLogradouro = " & funSQLAjustaString(Trim(locRegLogradouro.nmLogradouro.Value))
                        ' These literals come from funSQLAjustaString, while the INSERT above adds
                        ' its own quotes around supDuplicaAspas.
                        glbSQL = glbSQL & ", naLogradouro = " & funSQLAjustaString(Trim(locRegLogradouro.nmAbreviado.Value))
                        glbSQL = glbSQL & " WHERE cdMunicipio = " & locCdMunicipio
                        glbSQL = glbSQL & " AND cdLogradouro = " & Val(Trim(locRegLogradouro.CdLogradouro.Value))

                        '           '       Altera dados no Banco
                        If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                            y1.Close()
                            GoTo ERRO
                        End If
                    End If
                End If
                y1.Close()
            Else
                GoTo ERRO
            End If
        End If

SAI:
        ' Reached both on success and through GoTo SAI after a logged municipality problem, so a
        ' skipped street still returns True.
        funTrataRegLogradouro = True

        Exit Function

TrataErro:
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Nothing)
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                GoTo ERRO
            Case Else
                GoTo ERRO
        End Select

ERRO:
        funTrataRegLogradouro = False
    End Function
    ''' <summary>
    ''' Validates locRegMunicipio, checks that its UF exists and inserts it into Municipio, or, when
    ''' pSubstitui is nonzero, overwrites nmMunicipio and sgUf.
    ''' </summary>
    Function funTrataRegMunicipio(ByVal pSubstitui As Short) As Boolean
        '   Rotina utilizada para tratar o registro de municipio,
        '   criando, caso não exista, o registro de Municipio  na
        '   tabela "Municipio"

        Dim y1 As DAORecordset
        Dim y2 As DAORecordset

        '   Variável de erro local
        On Error GoTo TrataErro

        funTrataRegMunicipio = False

        '   Verifica os campos obrigatórios
        If Val(Trim(locRegMunicipio.cdMunicipio.Value)) = 0 Or _
         Trim(locRegMunicipio.nmMunicipio.Value) = "" Or _
         Trim(locRegMunicipio.sgUF.Value) = "" Then
            VB6FileMethods.FilePrintLine6(locNumArqLog, "ERRO - Registro de Município Inválido!")
            VB6FileMethods.FilePrintLine6(locNumArqLog, locLinha)
        Else
            '     Verifica se o Codigo da UF existe no Banco
            '     Monta o comando SQL
            glbSQL = "SELECT sgUf FROM UnidadeFederacao WHERE sgUf = """ & supDuplicaAspas(Trim(locRegMunicipio.sgUF.Value)) & """"

            '     Tenta criar o recordset
            If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, y2) Then

                ' UnidadeFederacao is only read here. A municipality whose UF is not already there
                ' is logged and skipped.
                If y2.EOF = True Then
                    '        Gera Mensagem
                    VB6FileMethods.FilePrintLine6(locNumArqLog, "ERRO - A Unidade da Federação Associada ao Município é Inválida!")
                    VB6FileMethods.FilePrintLine6(locNumArqLog, locLinha)
                    y2.Close()
                Else
                    ' The UF recordset is closed before the Municipio recordset is opened.
                    y2.Close()

                    '        '     Monta o comando SQL
                    glbSQL = "SELECT cdMunicipio FROM Municipio WHERE cdMunicipio = " & Val(Trim(locRegMunicipio.cdMunicipio.Value))

                    '        '     Tenta criar o recordset
                    If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, y1) Then

                        If y1.EOF = True Then
                            glbSQL = "INSERT INTO Municipio (cdMunicipio, nmMunicipio, sgUf, cdMunicipioTJ)"
                            glbSQL = glbSQL & " VALUES (" & Val(Trim(locRegMunicipio.cdMunicipio.Value))
                            glbSQL = glbSQL & ", """ & supDuplicaAspas(Trim(locRegMunicipio.nmMunicipio.Value)) & """"
                            glbSQL = glbSQL & ", """ & supDuplicaAspas(Trim(locRegMunicipio.sgUF.Value)) & """"
                            ' cdMunicipioTJ is always inserted as null, and the UPDATE below never
                            ' sets it, so a replace leaves that column as it is.
                            glbSQL = glbSQL & ", " & "null"
                            glbSQL = glbSQL & ")"

                            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                                y1.Close()
                                GoTo ERRO
                            End If

                        Else
                            '        '           Verifica se é pra Substituir o Registro de Municipio
                            If pSubstitui Then
                                '          '       Define o comando SQL
                                glbSQL = "UPDATE Municipio SET nmMunicipio = """ & supDuplicaAspas(Trim(locRegMunicipio.nmMunicipio.Value)) & """"
                                glbSQL = glbSQL & ", sgUf = """ & supDuplicaAspas(Trim(locRegMunicipio.sgUF.Value)) & """"
                                glbSQL = glbSQL & " WHERE cdMunicipio = " & Val(Trim(locRegMunicipio.cdMunicipio.Value))

                                '          '       Altera dados no Banco
                                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                                    y1.Close()
                                    GoTo ERRO
                                End If
                            End If
                        End If
                        y1.Close()
                        funTrataRegMunicipio = True
                    Else
                        GoTo ERRO
                    End If
                End If
            Else
                GoTo ERRO
            End If
        End If

        funTrataRegMunicipio = True
        Exit Function

TrataErro:
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                Call supLimpaForm(Nothing)
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
                GoTo ERRO
            Case Else
                GoTo ERRO
        End Select
        Exit Function

ERRO:
        funTrataRegMunicipio = False
    End Function
End Module
