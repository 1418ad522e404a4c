' Wraps password hashing and encoding, zlib compression, Base64 and XOR encoding behind module
' functions that take and return strings or byte arrays. User passwords go through one of three
' schemes: a digit scheme built from XOR, a logarithm and scrambling; a substitution scheme over
' the PESO ring; or a SHA-1 hex digest. supValidaSenhaUsuario picks the scheme from the shape of
' the stored value. The string compression helpers turn text into ANSI bytes, run them through the
' native zlibwapi functions and map the bytes back to characters, and the Base64 variants wrap
' that result. No state is shared across calls beyond the constants.
Imports System.Text
Imports VBLibrary
Imports System.Security.Cryptography
Public Module modSUCRYPTO

#Region " Criptografia/Compactação "

    ''' <summary>
    ''' Marker that supEmbString puts in front of scrambled output; supDesembString compares the
    ''' first five characters against it to decide whether to unscramble.
    ''' </summary>
    Public Const CHARS_EMBARALHA_STRING As String = "%^¤^%"
    ''' <summary>
    ''' Ordered ring of characters used by zzzCriptografa and zzzDescriptografa: positions are
    ''' 1-based and wrap by adding or subtracting its length, so reordering or editing it changes
    ''' every stored password made with that scheme.
    ''' </summary>
    Private Const PESO As String = "*-_+=\{ }?/:;<>,.)][^~`´£¢¬§abcdefghijklmnopqrstuvwxyzáàâãäéèêëíìîïóòõôöúùûüÁÀÃÂÄÉÈÊËÍÌÎÏÓÒÕÔÖÚÙÛÜçÇ"

    ' Constantes da DLL Zlib
    Friend Enum ZLibEnum
        'Código de retorno
        Z_OK = 0
        Z_STREAM_END = 1
        Z_NEED_DICT = 2
        Z_ERRNO = (-1)
        Z_STREAM_ERROR = (-2)
        Z_DATA_ERROR = (-3)
        Z_MEM_ERROR = (-4)
        ''' <summary>
        ''' supDescompacta retries with a larger buffer while Uncompress returns this code, and
        ''' treats Z_OK (0) as success.
        ''' </summary>
        Z_BUF_ERROR = (-5)
        Z_VERSION_ERROR = (-6)
    End Enum

    ' Funções da DLL Zlib
    Private Declare Function Compress Lib "zlibwapi" Alias "compress" _
       (ByRef pDest As Byte, ByRef pDestLen As Integer, ByRef pSource As Byte, _
       ByVal pSourceLen As Integer) _
       As Integer

    ''' <summary>
    ''' Passing the first array element ByRef hands zlib a pointer to the buffer start; the length
    ''' argument is in/out, carrying capacity in and the bytes actually written out.
    ''' </summary>
    Private Declare Function CompressBound Lib "zlibwapi" Alias "compressBound" _
       (ByVal pSourceLen As Integer) _
       As Integer

    Private Declare Function Uncompress Lib "zlibwapi" Alias "uncompress" _
       (ByRef pDest As Byte, ByRef pDestLen As Integer, ByRef pSource As Byte, _
       ByVal pSourceLen As Integer) _
       As Integer

    ''' <summary>
    ''' Each wrapper creates a new suInterop.Rotinas and forwards to it, so the result comes
    ''' entirely from that class.
    ''' </summary>
    Public Function supDescriptografaMD5(ByVal parString As String, ByVal parChave As String) As String
        Dim p As New suInterop.Rotinas

        supDescriptografaMD5 = p.DescriptografaMD5(parString, parChave)
        Exit Function
    End Function

    Public Function supCriptografaMD5(ByVal parString As String, ByVal parChave As String) As String
        Dim p As New suInterop.Rotinas

        supCriptografaMD5 = p.CriptografaMD5(parString, parChave)
        Exit Function
    End Function

    Public Function supComputaSHA1(ByVal parString As String) As String
        Dim p As New suInterop.Rotinas

        supComputaSHA1 = p.ComputaSHA1(parString)
        Exit Function
    End Function

    ''' <summary>
    ''' supCriptografaSenhaUsuarioForte uses this hex form, so stored strong passwords are compared
    ''' as this exact text.
    ''' </summary>
    Public Function supComputaSHA1Hex(ByVal parString As String) As String
        Dim p As New suInterop.Rotinas

        supComputaSHA1Hex = p.ComputaSHA1Hex(parString)
        Exit Function
    End Function

    ''' <summary>
    ''' Returns False for an empty source or a nonzero zlib code; on success parDestino holds
    ''' exactly the compressed bytes.
    ''' </summary>
    Public Function supCompacta(ByVal parOrigem() As Byte, ByRef parDestino() As Byte) As Boolean
        'Definir parâmetros e variáveis
        Dim wrkResultado As Integer
        Dim wrkTamanhoAntigo As Integer
        Dim wrkTamanhoNovo As Integer

        'Inicializar variáveis
        wrkTamanhoAntigo = VB6ArrayMethods.UBound6(parOrigem, 1) + 1
        ' UBound6 + 1 gives the element count, so an empty array gives 0 and skips compression;
        ' for example, 100 bytes give UBound 99 and a length of 100.
        If wrkTamanhoAntigo > 0 Then
            'Reservar memória local
            wrkTamanhoNovo = CompressBound(wrkTamanhoAntigo)
            ' CompressBound returns the worst-case output size, so Compress cannot run out of room
            ' in this buffer.
            ReDim parDestino(wrkTamanhoNovo - 1)

            'Compactar dados
            wrkResultado = Compress(parDestino(0), wrkTamanhoNovo, _
                                     parOrigem(0), wrkTamanhoAntigo)
            If wrkResultado = 0 Then
                ' Compress has replaced wrkTamanhoNovo with the real compressed length, so this
                ' trims the buffer down to the data.
                ReDim Preserve parDestino(wrkTamanhoNovo - 1)
                supCompacta = True
            Else : supCompacta = False
            End If
        Else : supCompacta = False
        End If
    End Function

    ''' <summary>
    ''' The output size is not known ahead of time, so the buffer grows until zlib stops reporting
    ''' that it is too small; a non-retry error or an empty source gives False.
    ''' </summary>
    Public Function supDescompacta(ByVal parOrigem() As Byte, ByRef parDestino() As Byte) As Boolean
        'Definir parâmetros e variáveis
        Dim wrkResultado As ZLibEnum
        Dim wrkTamanhoAntigo As Integer
        Dim wrkTamanhoNovo As Integer

        'Inicializar variáveis
        wrkTamanhoAntigo = VB6ArrayMethods.UBound6(parOrigem, 1) + 1
        If wrkTamanhoAntigo > 0 Then
            'Reservar memória local
            wrkTamanhoNovo = wrkTamanhoAntigo * 2

            ' For a 100-byte source the first attempt uses 300 bytes; each Z_BUF_ERROR adds
            ' another 100 to whatever Uncompress left in wrkTamanhoNovo, since it is passed ByRef.
            Do
                wrkTamanhoNovo = wrkTamanhoNovo + wrkTamanhoAntigo
                ReDim parDestino(wrkTamanhoNovo - 1)
                wrkResultado = Uncompress(parDestino(0), wrkTamanhoNovo, _
                                           parOrigem(0), wrkTamanhoAntigo)
            Loop While wrkResultado = ZLibEnum.Z_BUF_ERROR

            If wrkResultado = 0 Then
                ' On success wrkTamanhoNovo holds the decompressed length, so this drops the
                ' unused tail.
                ReDim Preserve parDestino(wrkTamanhoNovo - 1)
                supDescompacta = True
            Else : supDescompacta = False
            End If
        Else : supDescompacta = False
        End If
    End Function

    ''' <summary>
    ''' Empty input, or a compression failure, gives an empty string.
    ''' </summary>
    Public Function supCompactaString(ByVal parString As String) As String
        'Definir parâmetros e variáveis
        Dim wrkOrigem() As Byte
        Dim wrkDestino() As Byte

        'Inicializar variáveis
        If parString = "" Then
            supCompactaString = ""
        Else
            ' vbFromUnicode turns the text into ANSI bytes before compression.
            wrkOrigem = VB6Support.StringToByteArray6(VB6Methods.StrConv6(parString, VBA.VbStrConv.vbFromUnicode, 0))
            If Not supCompacta(wrkOrigem, wrkDestino) Then
                supCompactaString = ""
            Else
                ' vbUnicode turns each compressed byte into one character, so supDescompactaString
                ' must convert back the same way to get the bytes again.
                supCompactaString = VB6Methods.StrConv6(wrkDestino, VBA.VbStrConv.vbUnicode, 0)
            End If
        End If
    End Function

    Public Function supDescompactaString(ByVal parString As String) As String
        'Definir parâmetros e variáveis
        Dim wrkOrigem() As Byte
        Dim wrkDestino() As Byte

        'Inicializar variáveis
        If parString = "" Then
            supDescompactaString = ""
        Else
            wrkOrigem = VB6Support.StringToByteArray6(VB6Methods.StrConv6(parString, VBA.VbStrConv.vbFromUnicode, 0))
            If Not supDescompacta(wrkOrigem, wrkDestino) Then
                supDescompactaString = ""
            Else
                supDescompactaString = VB6Methods.StrConv6(wrkDestino, VBA.VbStrConv.vbUnicode, 0)
            End If
        End If
    End Function

    ''' <summary>
    ''' Uses the first two upper-cased letters of SiglaSistema as the system part of the key; the
    ''' caller supplies the casing of the password.
    ''' </summary>
    Public Function supCriptografaSenhaUsuario(ByVal parUsuario As Short, ByVal parSenha As String) As String
        supCriptografaSenhaUsuario = zzzCriptografa(parUsuario, Left(UCase(glbGenericas.SiglaSistema), 2), parSenha)
    End Function

    ''' <summary>
    ''' Produces the digit-based scheme: the password is cut to 10 characters and XOR-encoded, the
    ''' log of that number has its decimal point removed, and the last 10 characters are scrambled.
    ''' </summary>
    Public Function supCriptografaSenhaUsuarioAntigo(ByVal parUsuario As Short, ByVal parSenha As String) As String
        'Definir parâmetros e variáveis
        Dim wrkResultado As String = ""
        Dim wrkChave As String = ""

        Try
            parSenha = Left(parSenha, 10)
            ' Pads the user code to three digits; for example, 7 becomes "007", which feeds both
            ' the suffix and the XOR key.
            wrkChave = Right(VB6Methods.Format6(parUsuario, "000", 0, 0), 3)
            ' supCriptografaXOR returns only digits, three per character, so CDbl on the next line
            ' can parse it as a number.
            wrkResultado = supCriptografaXOR(parSenha & "98" & wrkChave, wrkChave & UCase(glbGenericas.SiglaSistemaAntiga & " - " & glbGenericas.NomeSistema))
            ' Math.Log is the natural logarithm, which shrinks the long digit string to a number
            ' with a fractional part.
            wrkResultado = supStr(Math.Log(CDbl(wrkResultado)))

            ' Removes the first decimal point, so only digits are left for the 10-character cut.
            Dim wrkPosicao As Short = InStr(wrkResultado, ".")
            If wrkPosicao > 0 Then
                wrkResultado = Left(wrkResultado, wrkPosicao - 1) & Right(wrkResultado, VB6Methods.Len6(wrkResultado) - wrkPosicao)
            End If

            wrkResultado = Right(wrkResultado, 10)
            wrkResultado = supEmbString(wrkResultado)
            ' supEmbString always puts the 5-character marker first, so dropping 5 characters
            ' keeps only the scrambled payload.
            wrkResultado = Right(wrkResultado, VB6Methods.Len6(wrkResultado) - 5)
            supCriptografaSenhaUsuarioAntigo = wrkResultado
        Catch exError As Exception
            ' When supTrataErro returns True, execution stops at Stop; otherwise the function
            ' returns its default Nothing.
            If supTrataErro(Err, "") Then Stop
        End Try
    End Function

    ''' <summary>
    ''' Hashes the text of the user number (no padding, so 7 stays "7"), then the two-letter system
    ''' prefix, then the password as typed; for example user 7, prefix "AB" and password "x" hash
    ''' "7ABx". The password is case-sensitive here, unlike the other two schemes.
    ''' </summary>
    Public Function supCriptografaSenhaUsuarioForte(ByVal parUsuario As Short, ByVal parSenha As String) As String
        supCriptografaSenhaUsuarioForte = supComputaSHA1Hex(parUsuario & Left(UCase(glbGenericas.SiglaSistema), 2) & parSenha)
    End Function

    ''' <summary>
    ''' Inverse of supCriptografaSenhaUsuario, with the same two-letter system prefix.
    ''' </summary>
    Public Function supDescriptografaSenhaUsuario(ByVal parUsuario As Short, ByVal parSenha As String) As String
        supDescriptografaSenhaUsuario = zzzDescriptografa(parUsuario, Left(UCase(glbGenericas.SiglaSistema), 2), parSenha)
    End Function

    ''' <summary>
    ''' Compares the typed password with dsSenha by re-encoding it with the scheme the stored value
    ''' implies.
    ''' </summary>
    Public Function supValidaSenhaUsuario(ByVal parUsuario As clsContainer, _
                                          ByVal parSenha As String) As Boolean
        'Definir parâmetros e variáveis
        Dim wrkSenhaBD As String
        Dim wrkUsuario As Short

        'Inicializar variáveis
        wrkSenhaBD = parUsuario.Fields("dsSenha").AsString
        wrkUsuario = parUsuario.Fields("cdUsuario").AsInteger

        ' Checked in order: a numeric value under 40 characters means the digit scheme; else
        ' anything over 10 characters (such as a 40-character SHA-1 hex) means SHA-1; else the
        ' PESO substitution scheme. The older schemes upper-case the typed password first.
        If Len(wrkSenhaBD) < 40 And IsNumeric(wrkSenhaBD) Then
            ' Criptografia padrão antiga
            supValidaSenhaUsuario = (supCriptografaSenhaUsuarioAntigo(wrkUsuario, UCase(parSenha)) = wrkSenhaBD)

        ElseIf Len(wrkSenhaBD) > 10 Then
            ' Nova criptografia baseada em SHA-1
            supValidaSenhaUsuario = (supCriptografaSenhaUsuarioForte(wrkUsuario, parSenha) = wrkSenhaBD)
        Else
            ' Criptografia padrão
            supValidaSenhaUsuario = (supCriptografaSenhaUsuario(wrkUsuario, UCase(parSenha)) = wrkSenhaBD)
        End If
    End Function

    ''' <summary>
    ''' Returns False and fills parMensagem with the reason when the password fails the length rule
    ''' or the character-class rule from the Parametros table.
    ''' </summary>
    Public Function supValidaNovaSenhaUsuario(ByVal parSenha As String, ByRef parMensagem As String) As Boolean
        Dim wrkParametros As New clsContainer
        wrkParametros.LoadFromSQL("SELECT TOP 1 nrTamanhoSenha, inSenhaForte FROM Parametros")

        ' Abs guards against a negative setting, and a stored 0 falls back to a minimum of 4.
        Dim wrkTamanhoSenhaMinimo As Short = Math.Abs(wrkParametros.Fields("nrTamanhoSenha").AsInteger)
        If wrkTamanhoSenhaMinimo = 0 Then wrkTamanhoSenhaMinimo = 4

        If Len(parSenha) < wrkTamanhoSenhaMinimo Then
            parMensagem = "A senha deve possuir, pelo menos, " & wrkTamanhoSenhaMinimo & " caracteres."
            Return False
        End If

        ' Each class is a 0/1 flag, not a count, so the sum below is the number of distinct
        ' classes present.
        If wrkParametros.Fields("inSenhaForte").AsBoolean Then
            Dim wrkChar As Short
            Dim wrkContadorNumero As Short
            Dim wrkContadorUCase As Short
            Dim wrkContadorLCase As Short
            Dim wrkContadorSimbolo As Short
            Dim wrkContador As Short

            For wrkContador = 1 To Len(parSenha)
                wrkChar = Asc(Mid(parSenha, wrkContador, 1))
                ' Ranges are ASCII digits, A–Z and a–z; anything else, including accented letters,
                ' counts as a symbol.
                If wrkChar >= &H30 And wrkChar <= &H39 Then
                    wrkContadorNumero = 1
                ElseIf wrkChar >= &H41 And wrkChar <= &H5A Then
                    wrkContadorUCase = 1
                ElseIf wrkChar >= &H61 And wrkChar <= &H7A Then
                    wrkContadorLCase = 1
                Else
                    wrkContadorSimbolo = 1
                End If
            Next wrkContador

            ' For example, "abc123" has lowercase and digits (2) and is rejected, while "abc123!"
            ' reaches 3 and passes.
            If wrkContadorNumero + wrkContadorUCase + wrkContadorLCase + wrkContadorSimbolo < 3 Then
                parMensagem = "A senha deve satisfazer pelo menos três das seguintes condições:" & vbCrLf & vbCrLf
                parMensagem = parMensagem & "  * Conter letra maiúscula" & vbCrLf
                parMensagem = parMensagem & "  * Conter letra minúscula" & vbCrLf
                parMensagem = parMensagem & "  * Conter dígito de 0 a 9" & vbCrLf
                parMensagem = parMensagem & "  * Conter símbolo"
                Return (False)
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' supEmbaralhaString fills wrkResultado and returns the useful length; the marker is added
    ''' even when that length is zero or negative, giving just the marker.
    ''' </summary>
    Public Function supEmbString(ByVal parString As String) As String
        'Definir parâmetros e variáveis
        Dim wrkResultado As String = ""
        Dim wrkRetorno As Short

        ' Embaralha string
        wrkRetorno = supEmbaralhaString(parString, wrkResultado)
        If wrkRetorno <= 0 Then
            wrkResultado = ""
        Else
            wrkResultado = Left(wrkResultado, wrkRetorno)
        End If

        ' Retorna string com cabeçalho
        Return (CHARS_EMBARALHA_STRING & wrkResultado)
    End Function

    ''' <summary>
    ''' Strings without the marker come back unchanged, so callers can pass either plain or
    ''' scrambled values.
    ''' </summary>
    Public Function supDesembString(ByVal parString As String) As String
        'Definir parâmetros e variáveis
        Dim wrkResultado As String = ""
        Dim wrkRetorno As Short

        Try
            ' Verifica assinatura do embaralhamento
            If Left(parString, 5) = CHARS_EMBARALHA_STRING Then
                'Caso seja string embaralhada, tira cabeçalho e desembaralha
                parString = Right(parString, VB6Methods.Len6(parString) - 5)
                ' Pre-sizes the output buffer to the payload length for supDesembaralhaString to
                ' fill, and then keeps only the returned count.
                wrkResultado = Space(VB6Methods.Len6(parString))
                wrkRetorno = supDesembaralhaString(parString, wrkResultado)

                ' A negative return gives an empty result; zero also gives an empty result through
                ' Left.
                If wrkRetorno < 0 Then
                    wrkResultado = ""
                Else
                    wrkResultado = Left(wrkResultado, wrkRetorno)
                End If
            Else
                'Caso não seja string embaralhada, manter a string corriqueira
                wrkResultado = parString
            End If

            'Retornar resultado
            supDesembString = wrkResultado
        Catch exError As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Function

    ''' <summary>
    ''' Substitution scheme: a two-digit offset from the user code and system letters shifts each
    ''' password character into PESO, subtracting at odd positions and adding at even ones, then up
    ''' to three leading output characters are rotated again by the digits of the user code.
    ''' </summary>
    Private Function zzzCriptografa(ByVal parCodigo As Short, ByVal parSistema As String, _
                                    ByVal parSenha As String) As String
        'Definir parâmetros e variáveis
        Dim wrkChave As String = ""
        Dim wrkResultado As String = ""
        Dim wrkCaracter As Short
        Dim wrkTotal As Short
        Dim wrkPosicao As Short

        Try
            'Inicializar variáveis
            zzzCriptografa = ""
            wrkResultado = ""

            'Inicializar chave de criptografia
            wrkChave = Right(VB6Methods.Format6(parCodigo, "000", 0, 0), 3)
            ' Only the last two digits of the weighted sum are kept, so wrkTotal is 0–99. For code
            ' 7 and system "AB": 48*10000 + 48*1000 + 55*100 + 65*10 + 66 = 534216, giving 16.
            wrkTotal = Right(CDec(Asc(Mid(wrkChave, 1, 1)) * 10000 + _
                                  Asc(Mid(wrkChave, 2, 1)) * 1000 + _
                                  Asc(Mid(wrkChave, 3, 1)) * 100 + _
                                  Asc(Mid(parSistema, 1, 1)) * 10 + _
                                  Asc(Mid(parSistema, 2, 1)) * 1), 2)

            ' Criptografa senha
            For wrkCaracter = 1 To VB6Methods.Len6(parSenha)
                ' wrkChave is reused here to hold the current password character; the key digits
                ' are rebuilt after this loop.
                wrkChave = Mid(parSenha, wrkCaracter, 1)

                ' With wrkTotal 16, an odd-position 'A' (65) gives 16 - 65 = -49, which wraps to
                ' -49 plus the length of PESO; an even-position 'A' gives 81, which wraps only if
                ' it exceeds that length.
                If wrkCaracter Mod 2 = 0 Then
                    wrkPosicao = wrkTotal + Asc(wrkChave)
                    If wrkPosicao > VB6Methods.Len6(PESO) Then
                        wrkResultado = wrkResultado & Mid(PESO, wrkPosicao - VB6Methods.Len6(PESO), 1)
                    Else
                        wrkResultado = wrkResultado & Mid(PESO, wrkPosicao, 1)
                    End If
                Else
                    wrkPosicao = wrkTotal - Asc(wrkChave)
                    If wrkPosicao < 1 Then
                        wrkResultado = wrkResultado & Mid(PESO, wrkPosicao + VB6Methods.Len6(PESO), 1)
                    Else
                        wrkResultado = wrkResultado & Mid(PESO, wrkPosicao, 1)
                    End If
                End If
            Next wrkCaracter

            ' Rebuilds the three-digit key, which the loop above overwrote.
            wrkChave = Right(VB6Methods.Format6(parCodigo, "000", 0, 0), 3)
            ' Covers at most the first three output characters, one per key digit, so shorter
            ' passwords rotate only as many as they have.
            For wrkCaracter = 1 To If(VB6Methods.Len6(parSenha) < 3, VB6Methods.Len6(parSenha), 3)
                ' Moves each character forward by its key digit plus 10 within PESO and wraps past
                ' the end; zzzDescriptografa undoes this first.
                wrkPosicao = InStr(PESO, Mid(wrkResultado, wrkCaracter, 1)) + Val(Mid(wrkChave, wrkCaracter, 1)) + 10
                If wrkPosicao > VB6Methods.Len6(PESO) Then
                    Mid(wrkResultado, wrkCaracter, 1) = Mid(PESO, wrkPosicao - VB6Methods.Len6(PESO), 1)
                Else
                    Mid(wrkResultado, wrkCaracter, 1) = Mid(PESO, wrkPosicao, 1)
                End If
            Next wrkCaracter

            zzzCriptografa = wrkResultado
        Catch exError As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Function

    ''' <summary>
    ''' Reverses zzzCriptografa in the opposite order: first undoes the key-digit rotation of the
    ''' first three characters, then maps each character's PESO position back to a character code
    ''' using the same wrkTotal.
    ''' </summary>
    Private Function zzzDescriptografa(ByVal parCodigo As Short, ByVal parSistema As String, _
                                       ByVal parSenha As String) As String
        'Definir parâmetros e variáveis
        Dim wrkChave As String = ""
        Dim wrkResultado As String = ""
        Dim wrkDiff As Short
        Dim wrkCaracter As Short
        Dim wrkTotal As Short

        Try
            'Inicializar variáveis
            zzzDescriptografa = ""
            wrkResultado = ""

            'Inicializar chave de criptografia
            wrkChave = Right(VB6Methods.Format6(parCodigo, "000", 0, 0), 3)

            ' Must run before the main loop because the rotation was the last step of encryption;
            ' the Mid statement rewrites parSenha, a ByVal local copy.
            For wrkCaracter = 1 To If(VB6Methods.Len6(parSenha) < 3, VB6Methods.Len6(parSenha), 3)
                ' Recupera senha original
                wrkDiff = InStr(PESO, Mid(parSenha, wrkCaracter, 1)) - Val(Mid(wrkChave, wrkCaracter, 1)) - 10

                If wrkDiff < 1 Then
                    Mid(parSenha, wrkCaracter, 1) = Mid(PESO, wrkDiff + VB6Methods.Len6(PESO), 1)
                Else
                    Mid(parSenha, wrkCaracter, 1) = Mid(PESO, wrkDiff, 1)
                End If
            Next wrkCaracter

            ' wrkChave still holds the three key digits here, so this gives the same wrkTotal as
            ' encryption, for example 16 for code 7 and "AB".
            wrkTotal = Right(CDec(Asc(Mid(wrkChave, 1, 1)) * 10000 + _
                                  Asc(Mid(wrkChave, 2, 1)) * 1000 + _
                                  Asc(Mid(wrkChave, 3, 1)) * 100 + _
                                  Asc(Mid(parSistema, 1, 1)) * 10 + _
                                  Asc(Mid(parSistema, 2, 1)) * 1), 2)

            ' Descriptografa senha
            For wrkCaracter = 1 To VB6Methods.Len6(parSenha)
                ' Odd positions were encrypted as total minus code and even ones as total plus
                ' code, so the two branches below apply the matching inverse on the PESO position.
                wrkChave = Mid(parSenha, wrkCaracter, 1)

                If wrkCaracter Mod 2 = 0 Then
                    wrkDiff = InStr(PESO, wrkChave) - wrkTotal
                Else
                    wrkDiff = wrkTotal - InStr(PESO, wrkChave)
                End If

                ' Adding the length of PESO undoes the wrap applied during encryption when the
                ' result falls below 1.
                If wrkDiff < 1 Then
                    wrkResultado = wrkResultado & VB6VariantMethods.Chr6(wrkDiff + VB6Methods.Len6(PESO))
                Else
                    wrkResultado = wrkResultado & VB6VariantMethods.Chr6(wrkDiff)
                End If
            Next wrkCaracter

            zzzDescriptografa = wrkResultado
        Catch exError As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Function

    ''' <summary>
    ''' Uses the platform default encoding for text-to-bytes, so supDecodificaBase64 must run with
    ''' the same encoding to return the same text.
    ''' </summary>
    Public Function supCodificaBase64(ByVal parString As String) As String
        Dim wrkBytes() As Byte
        wrkBytes = System.Text.Encoding.Default.GetBytes(parString)
        supCodificaBase64 = Convert.ToBase64String(wrkBytes)
    End Function

    Public Function supDecodificaBase64(ByVal parString As String) As String
        Dim wrkBytes() As Byte
        wrkBytes = Convert.FromBase64String(parString)
        supDecodificaBase64 = System.Text.Encoding.Default.GetString(wrkBytes)
    End Function

    ''' <summary>
    ''' Compresses first and then Base64-encodes the character-per-byte result so it can travel as
    ''' plain ASCII; an empty compression result encodes to an empty string.
    ''' </summary>
    Public Function supCompactaString64(ByVal parString As String) As String
        supCompactaString64 = supCodificaBase64(supCompactaString(parString))
    End Function

    ''' <summary>
    ''' Exact inverse order of supCompactaString64: decode Base64, then decompress.
    ''' </summary>
    Public Function supDescompactaString64(ByVal parString As String) As String
        supDescompactaString64 = supDescompactaString(supDecodificaBase64(parString))
    End Function

    ''' <summary>
    ''' Folds the key into one value by XOR-ing all its character codes, XORs each input character
    ''' with it, and writes each result as a three-digit decimal, so the output is three times the
    ''' input length. Empty key or input gives "".
    ''' </summary>
    Public Function supCriptografaXOR(ByVal parString As String, ByVal parChave As String) As String
        Dim wrkStrBuilder As New AutoStringBuilder
        Dim wrkContador As Integer
        Dim wrkChar As Short

        Try
            ' Inicializar variáveis
            supCriptografaXOR = ""

            ' Validar parâmetros
            If parChave = "" Then
                supCriptografaXOR = ""
                Exit Function
            End If

            If parString = "" Then
                supCriptografaXOR = ""
                Exit Function
            End If

            ' Inicializa variável de chacagem com soma dos pesos dos caracteres da chave
            wrkChar = Asc(Left(parChave, 1))
            ' For key "AB": 65 Xor 66 = 3.
            For wrkContador = 2 To Len(parChave)
                wrkChar = wrkChar Xor Asc(Mid(parChave, wrkContador, 1))
            Next wrkContador

            ' Criptografa string encriptando cada caracter
            For wrkContador = 1 To Len(parString)
                ' With folded key 3, 'A' (65) gives 66 and is written as "066".
                wrkStrBuilder &= (wrkChar Xor Asc(Mid(parString, wrkContador, 1))).ToString("000")
            Next wrkContador

            ' Monta string criptografada
            supCriptografaXOR = CStr(wrkStrBuilder)
        Catch exError As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Function

    ''' <summary>
    ''' Reads the input in three-digit groups, XORs each with the same folded key as
    ''' supCriptografaXOR and converts it back to a character; input whose length is not a multiple
    ''' of 3 gives "".
    ''' </summary>
    Public Function supDescriptografaXOR(ByVal parString As String, ByVal parChave As String) As String
        Dim wrkDescriptografado As String = ""
        Dim wrkContador As Integer
        Dim wrkChar As Short
        Dim wrkDelta As Integer

        Try
            ' Validar parâmetros
            If parChave = "" Then
                supDescriptografaXOR = ""
                Exit Function
            End If

            If parString = "" Then
                supDescriptografaXOR = ""
                Exit Function
            End If

            wrkDelta = VB6Methods.Len6(parString) Mod 3
            If wrkDelta <> 0 Then
                supDescriptografaXOR = ""
                Exit Function
            End If

            ' Inicializa variável de chacagem com soma dos pesos dos caracteres da chave
            wrkChar = Asc(Left(parChave, 1))
            For wrkContador = 2 To VB6Methods.Len6(parChave)
                wrkChar = wrkChar Xor Asc(Mid(parChave, wrkContador, 1))
            Next wrkContador

            ' Descriptografa string desencriptando cada caracter
            For wrkContador = 1 To VB6Methods.Len6(parString) Step 3
                ' Val parses a group such as "066" to 66, and 66 Xor 3 gives 65, which is 'A'.
                wrkDescriptografado &= VB6VariantMethods.Chr6(wrkChar Xor Val(Mid(parString, wrkContador, 3)))
            Next wrkContador

            ' Retorna string descriptografada
            supDescriptografaXOR = wrkDescriptografado
        Catch exError As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Function

    ''' <summary>
    ''' Byte-array form of the XOR step: returns False for an empty key or empty source; otherwise
    ''' parDestino gets the same length as the source, with each byte XOR-ed by the folded key.
    ''' </summary>
    Public Function supCriptografaXORArray(ByVal parOrigem() As Byte, ByRef parDestino() As Byte, ByVal parChave As String) As Boolean
        Dim wrkCont As Integer
        Dim wrkChar As Short

        If parChave = "" Then
            supCriptografaXORArray = False
            Exit Function
        End If

        If VB6ArrayMethods.UBound6(parOrigem, 1) < 0 Then
            supCriptografaXORArray = False
            Exit Function
        End If

        ' Inicializa variável de chacagem com soma dos pesos dos caracteres da chave
        wrkChar = 0
        For wrkCont = 1 To VB6Methods.Len6(parChave)
            wrkChar = wrkChar Xor Asc(Mid(parChave, wrkCont, 1))
        Next wrkCont

        ' Criptografa array de bytes com XOR
        ReDim parDestino(VB6ArrayMethods.UBound6(parOrigem, 1))
        For wrkCont = 0 To VB6ArrayMethods.UBound6(parOrigem, 1)
            parDestino(wrkCont) = wrkChar Xor parOrigem(wrkCont)
        Next wrkCont
        supCriptografaXORArray = True
    End Function

    ''' <summary>
    ''' Matches supCriptografaXORArray line for line; XOR with the same folded key is its own
    ''' inverse, so applying either function twice restores the original bytes.
    ''' </summary>
    Public Function supDescriptografaXORArray(ByVal parOrigem() As Byte, ByRef parDestino() As Byte, ByVal parChave As String) As Boolean
        Dim wrkCont As Integer
        Dim wrkChar As Short

        If parChave = "" Then
            supDescriptografaXORArray = False
            Exit Function
        End If

        If VB6ArrayMethods.UBound6(parOrigem, 1) < 0 Then
            supDescriptografaXORArray = False
            Exit Function
        End If

        ' Inicializa variável de chacagem com soma dos pesos dos caracteres da chave
        wrkChar = 0
        For wrkCont = 1 To VB6Methods.Len6(parChave)
            wrkChar = wrkChar Xor Asc(Mid(parChave, wrkCont, 1))
        Next wrkCont

        ' Criptografa array de bytes com XOR
        ReDim parDestino(VB6ArrayMethods.UBound6(parOrigem, 1))
        For wrkCont = 0 To VB6ArrayMethods.UBound6(parOrigem, 1)
            parDestino(wrkCont) = wrkChar Xor parOrigem(wrkCont)
        Next wrkCont
        supDescriptografaXORArray = True
    End Function

#End Region

End Module
