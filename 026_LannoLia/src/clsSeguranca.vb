' Checks the program's licence, protects files with MD5 signatures, validates temporary
' authorization codes and user permissions, and passes group and user form events on to its own
' events. A licence string is a hex signature, a comma and a hex-encoded text; it is verified
' against a public key held in resources, split into KEY=value lines, and compared field by field
' with the single Parametros row. Any mismatch opens the licence form, and a web service may
' supply a newer licence, which GravaLicenca writes back. Results are shared through globals such
' as glbDtExpiracao, glbNumeroSerieCopia and glbGenericas.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.IO
Imports VBLibrary
Imports PrilaLio


<ProgId("dorsaBex.clsSeguranca")>
<VB6ObjectAttribute("dorsaBex.clsSeguranca")>
Public Class clsSeguranca

    ''' <summary>
    ''' Raised before a user or group is changed, deleted or added. parCancela is the ByRef flag
    ''' that came from the form's event, so a value a handler sets here goes back to the form.
    ''' </summary>
    Public Event AlteraUsuario(parUsuario As Short, ByRef parCancela As Boolean)
    Public Event ExcluiUsuario(parUsuario As Short, ByRef parCancela As Boolean)
    Public Event IncluiUsuario(parUsuario As Short, ByRef parCancela As Boolean)
    ''' <summary>
    ''' The Pos events are raised after the operation, with the same ByRef cancel flag passed
    ''' through from the form.
    ''' </summary>
    Public Event AlteraUsuarioPos(parUsuario As Short, ByRef parCancela As Boolean)
    Public Event ExcluiUsuarioPos(parUsuario As Short, ByRef parCancela As Boolean)
    Public Event IncluiUsuarioPos(parUsuario As Short, ByRef parCancela As Boolean)
    Public Event AlteraGrupo(parGrupo As Short, ByRef parCancela As Boolean)
    Public Event ExcluiGrupo(parGrupo As Short, ByRef parCancela As Boolean)
    Public Event IncluiGrupo(parGrupo As Short, ByRef parCancela As Boolean)
    Public Event AlteraGrupoPos(parGrupo As Short, ByRef parCancela As Boolean)
    Public Event ExcluiGrupoPos(parGrupo As Short, ByRef parCancela As Boolean)
    Public Event IncluiGrupoPos(parGrupo As Short, ByRef parCancela As Boolean)

    ''' <summary>
    ''' The form handlers compare parOperacao with this value; any other value is handled as an
    ''' after-operation notice.
    ''' </summary>
    Private Const ANTES_OPERACAO As Short = 1

    ''' <summary>
    ''' The form handlers compare parTipo with this value; any other value is handled as a group.
    ''' </summary>
    Private Const TIPO_USUARIO As Short = 1

    '================================================
    '=== DECLARACOES DAS ROTINAS DE ASSINATURA MD5 ===
    '------------------------------------------------
    Private Const ALG_CLASS_HASH As Integer = 32768
    ''' <summary>
    ''' The MD5 algorithm id is built from these parts: ALG_CLASS_HASH 32768 + ALG_TYPE_ANY 0 +
    ''' ALG_SID_MD5 3 = 32771, which is the CALG_MD5 value below.
    ''' </summary>
    Private Const ALG_SID_MD5 As Short = 3
    Private Const ALG_TYPE_ANY As Short = 0
    Private Const CALG_MD5 As Integer = 32771
    ''' <summary>
    ''' With CRYPT_VERIFYCONTEXT the provider opens without a key container, which is enough here
    ''' because the code only hashes and never uses stored keys.
    ''' </summary>
    Private Const CRYPT_VERIFYCONTEXT As Integer = &HF0000000
    ''' <summary>
    ''' HP_HASHSIZE asks CryptGetHashParam for the hash length in bytes; HP_HASHVAL asks for the
    ''' hash bytes. The hash methods make both calls in that order.
    ''' </summary>
    Private Const HP_HASHSIZE As Short = 4
    Private Const HP_HASHVAL As Short = 2
    Private Const PROV_RSA_FULL As Integer = 1
    '------------------------------------------------
    Private Declare Function CryptAcquireContext Lib "advapi32.dll" _
                        Alias "CryptAcquireContextA" _
                        (ByRef hProv As IntPtr, _
                         ByVal pszContainer As String, _
                         ByVal pszProvider As String, _
                         ByVal dwProvType As Integer, _
                         ByVal dwFlags As Integer) As Integer
    '------------------------------------------------
    Private Declare Function CryptCreateHash Lib "advapi32.dll" _
                        (ByVal hProv As IntPtr, _
                         ByVal algId As Integer, _
                         ByVal hKey As IntPtr, _
                         ByVal dwFlags As Integer, _
                         ByRef phHast As IntPtr) As Integer
    '------------------------------------------------
    Private Declare Function CryptDestroyHash Lib "advapi32.dll" _
                        (ByVal hHash As IntPtr) As Integer
    '------------------------------------------------
    Private Declare Function CryptGetHashParam Lib "advapi32.dll" _
                        (ByVal hHash As IntPtr, _
                         ByVal dwParam As Integer, _
                         ByRef pbData As Byte, _
                         ByRef pdwDataLen As Integer, _
                         ByVal dwFlags As Integer) As Integer
    '------------------------------------------------
    Private Declare Function CryptHashData Lib "advapi32.dll" _
                        (ByVal hHash As IntPtr, _
                         ByVal pbData As String, _
                         ByVal dwDataLen As Integer, _
                         ByVal dwFlags As Integer) As Integer
    '------------------------------------------------
    Private Declare Function CryptReleaseContext Lib "advapi32.dll" _
                        (ByVal hProv As IntPtr, _
                         ByVal dwFlags As Integer) As Integer
    '================================================

    Private WithEvents glfFormulario As clrGruposUsuarios

    ''' <summary>
    ''' Passed to License on each encryption-library object before use. When License returns False,
    ''' the caller returns an empty string or False.
    ''' </summary>
    Private Const LICENCA_BIBLIOTECA_XCEED As String = "<CHAVE-LICENCA-XCEED>"

    ''' <summary>
    ''' Passphrase from which zzzDescriptografar derives the key that decrypts the public key in the
    ''' resources.
    ''' </summary>
    Private Const SENHA_CHAVE_PUBLICA As String = "<SENHA-CHAVE-PUBLICA>"

    ''' <summary>
    ''' zzzVerificarAssinaturaAmbienteDesktop hashes the decrypted public key, turns the hash into
    ''' hex and compares it with this text. Any other key is rejected before the signature is
    ''' checked.
    ''' </summary>
    Private Const HASH_CHAVE_PUBLICA As String = "E7FB251EC13D6952EF1BF1BA50F7BED6A4A622E8939AFCEE660F89C56AA42AFA"

    ''' <summary>
    ''' Opens the groups and users form modally. While it is open, its Altera, Exclui and Inclui
    ''' events reach the handlers at the end of this class through glfFormulario.
    ''' </summary>
    Public Sub AdministraGruposeUsuarios()

        On Error GoTo errUnexpected

        ' Assigning the WithEvents field is what connects the form's events to the Handles methods
        ' below, so this must happen before the form opens.
        glfFormulario = supInicializaFormModal(Of frmGruposUsuarios, clrGruposUsuarios)()

        Call supAbreFormModal(glfFormulario, "", True)

        ' Clearing the field after the modal form closes disconnects the handlers, so a later form
        ' does not share them.
        glfFormulario = Nothing

        Exit Sub

errUnexpected:

        Call glbInstanciaTratamentoErros.EmiteMensagemErro(Err.Number)

    End Sub

    'Rotinas de classe
    '-----------------
    Public Function AssinaturaMD5EmString(parString As String) As String

        ' Returns the MD5 of parString as 32 lower-case hex digits. Each CryptoAPI step runs only
        ' when the one before it returned nonzero. Resposta keeps the last result, so a failure at
        ' any stage leaves it 0, and after cleanup that raises the last DLL error, which the
        ' handler reports. In that case the function returns no text.
        Dim ArrayMD5() As Byte, pdwDataLen As Integer, Resposta As Integer
        Dim hCryptProv As IntPtr, Handle As IntPtr

        On Error GoTo errUnexpected

        ' Empty container and provider names select the default provider of type PROV_RSA_FULL.
        Resposta = CryptAcquireContext(hCryptProv, "", "", PROV_RSA_FULL, CRYPT_VERIFYCONTEXT)

        If Resposta Then

            Resposta = CryptCreateHash(hCryptProv, CALG_MD5, 0, 0, Handle)

            If Resposta Then

                ' The Declare has no Unicode modifier, so the string is marshalled as ANSI bytes.
                ' Len counts characters, which equals the byte count for a single-byte code page.
                Resposta = CryptHashData(Handle, parString, Len(parString), 0)

                If Resposta Then

                    ' The first call only reads the 4-byte size into pdwDataLen; for MD5 this is
                    ' 16.
                    Resposta = CryptGetHashParam(Handle, HP_HASHSIZE, pdwDataLen, 4, 0)

                    If Resposta Then

                        ' The buffer is sized from the reported length, and its first element is
                        ' passed by reference as the start of the buffer the API fills.
                        ReDim ArrayMD5(pdwDataLen - 1)

                        Resposta = CryptGetHashParam(Handle, HP_HASHVAL, ArrayMD5(0), pdwDataLen, 0)

                        ' StrConv6 with vbUnicode makes one character per hash byte.
                        ' zzzRetornaMD5StringLegivel then writes each as two hex digits, so byte
                        ' 171 becomes "ab".
                        If Resposta Then AssinaturaMD5EmString = zzzRetornaMD5StringLegivel(StrConv6(ArrayMD5, VBA.VbStrConv.vbUnicode))

                    End If

                End If

                ' The hash object is destroyed whenever it was created, even if hashing or reading
                ' the value failed.
                CryptDestroyHash(Handle)

            End If

        End If

        Call CryptReleaseContext(hCryptProv, 0)

        ' Reached only after the context is released, so raising here does not leave provider
        ' handles open.
        If Resposta = 0 Then Err.Raise(Err.LastDllError)

        Exit Function

errUnexpected:

        Call glbInstanciaTratamentoErros.EmiteMensagemErro(Err.Number)

    End Function

    ''' <summary>
    ''' Builds a six-character code from up to the first 62 characters of parConcatDados. A
    ''' character found at position p of TABELACARACTERES adds the four-digit group that starts at
    ''' offset p*4-3 of TABELAVALORES, times its position in the input; any other character adds
    ''' 1753 plus its position. The sum is then scrambled into two letters and four digits.
    ''' </summary>
    Public Function CalculaSenhaExpiracao(parConcatDados As String) As String

        Const TABELAVALORES As String = "109876543210553201009876140030550011025406500282300678980054077268793432923406780876043282341678957605327227234567898765432803456780873503292934507812343456567890127890"
        Const TABELACARACTERES As String = "ABCDEFGHIJKLMNOPQRSTUVXYWZ.,$*+-0123456789"

        Dim lngSoma As Integer, CaractPesquisado As New VB6FixedString(1)
        Dim intPosValor As Short, intPosCarac As Short, strNovaSenha As String

        On Error GoTo errUnexpected

        intPosValor = 0
        lngSoma = 0
        strNovaSenha = ""

        ' intPosValor runs from 1 to 62, so the position weights are 1 to 62 and characters after
        ' the 62nd have no effect.
        While intPosValor < 62

            intPosValor = intPosValor + 1
            intPosCarac = 0

            CaractPesquisado.Value = Mid$(parConcatDados, intPosValor, 1)
            intPosCarac = InStr(TABELACARACTERES, CaractPesquisado.Value)

            If intPosCarac Then

                ' The offset picks the p-th group of four digits: p = 1 reads digits 1 to 4, and p
                ' = 2 reads digits 5 to 8. Val turns the group into a number, which is then
                ' weighted by the input position.
                lngSoma = lngSoma + Val(Mid$(TABELAVALORES, If(intPosCarac, intPosCarac, 1) * 4 - 3, 4)) * intPosValor

            Else
                lngSoma = lngSoma + (1753 + intPosValor)
            End If

        End While

        ' Right-aligns the sum in eight characters. A sum of more than eight digits would give
        ' Space a negative count and end in the error handler.
        strNovaSenha = Space(8 - Len(Trim$(lngSoma))) & Trim$(Str6(lngSoma))
        ' Takes characters 8 down to 3 of the padded sum, which reverses its last six digits. For
        ' a sum of 123456 the padded text is "  123456" and this gives "654321".
        strNovaSenha = Mid$(strNovaSenha, 8, 1) & Mid$(strNovaSenha, 7, 1) & Mid$(strNovaSenha, 6, 1) & Mid$(strNovaSenha, 5, 1) & Mid$(strNovaSenha, 4, 1) & Mid$(strNovaSenha, 3, 1)

        ' Each of the two three-digit halves of the reversed text is reduced modulo 26 and picks
        ' one of the first 26 characters of TABELACARACTERES, which are all letters. The last four
        ' digits of the padded sum follow. Example: "654321" gives 321 mod 26 = 9, which is "J",
        ' then 654 mod 26 = 4, which is "E", then "3456", so the result is "JE3456".
        CalculaSenhaExpiracao = Mid$(TABELACARACTERES, (Val(Mid$(strNovaSenha, 4, 3)) - (Val(Mid$(strNovaSenha, 4, 3)) \ 26) * 26) + 1, 1) & Mid$(TABELACARACTERES, (Mid$(strNovaSenha, 1, 3) - (Mid$(strNovaSenha, 1, 3) \ 26) * 26) + 1, 1) & Mid$(Space(8 - Len(Trim$(lngSoma))) & Trim$(Str6(lngSoma)), 5, 4)

        Exit Function

errUnexpected:

        Call glbInstanciaTratamentoErros.EmiteMensagemErro(Err.Number)

    End Function

    ''' <summary>
    ''' Builds the 12-character module activation password. It starts with the six characters
    ''' CalculaSenhaExpiracao gives for the serial padded to 11 digits. Six hex digits follow, taken
    ''' from a check digit and a sum of the module bits and serial digits. The 12 characters are
    ''' then reordered in a fixed pattern.
    ''' </summary>
    Friend Function CalculaSenhaModulos(parModulos As String, parNrSerie As String) As String

        Dim lngI As Integer, lngSoma As Double, arrModulos() As String, strNovaSenha As String
        Dim mstrSerieCodigo As String

        On Error GoTo errUnexpected

        mstrSerieCodigo = ""
        strNovaSenha = ""

        arrModulos = Split6(parModulos, ",")
        ' Format6 pads the serial to 11 digits, the same length VerificaChavePublicaValida
        ' requires of the licence serial, so a shorter serial such as "12345678" becomes
        ' "00012345678".
        strNovaSenha = CalculaSenhaExpiracao(Format6(parNrSerie, "00000000000"))

        ' Each module number n adds 2^n, so "1,3" gives 2 + 8 = 10. This is the same sum
        ' zzzCalculaModulosAtivos computes, and a repeated number is counted twice.
        For lngI = 0 To UBound(arrModulos)
            lngSoma = lngSoma + (2 ^ Val(arrModulos(lngI)))
        Next

        ' Adds the four digits at positions 4 to 7 of the padded serial. For "00012345678" that is
        ' 1234, so modules "1,3" give 1244.
        lngSoma = Val(Mid$(Format6(parNrSerie, "00000000000"), 4, 4)) + lngSoma
        ' The check digit returned by TrataDigitoModulo11 for that sum is placed before the sum's
        ' digits. The combined text is then read as one decimal number.
        mstrSerieCodigo = glbGenericas.TrataDigitoModulo11(lngSoma, suDigitoModulo11.suCalculaDigitoModulo11) & lngSoma
        ' Converts that number to hex and left-pads it with zeros to six digits, so the full
        ' password before reordering is exactly 12 characters.
        mstrSerieCodigo = String6(6 - Len(Hex$(Val(mstrSerieCodigo))), "0") & Hex$(Val(mstrSerieCodigo))
        strNovaSenha = strNovaSenha & mstrSerieCodigo

        ' Output position k takes input character 2, 8, 1, 11, 7, 10, 12, 5, 9, 4, 6, 3 in that
        ' order. Positions 1 to 6 come from the expiration-style prefix and 7 to 12 from the hex
        ' part, so the two are interleaved.
        CalculaSenhaModulos = "" & Mid$(strNovaSenha, 2, 1) & Mid$(strNovaSenha, 8, 1) & Mid$(strNovaSenha, 1, 1) & Mid$(strNovaSenha, 11, 1) & Mid$(strNovaSenha, 7, 1) & Mid$(strNovaSenha, 10, 1) & Mid$(strNovaSenha, 12, 1) & Mid$(strNovaSenha, 5, 1) & Mid$(strNovaSenha, 9, 1) & Mid$(strNovaSenha, 4, 1) & Mid$(strNovaSenha, 6, 1) & Mid$(strNovaSenha, 3, 1)

        Exit Function

errUnexpected:

        If supTrataErro(Err, "") Then Stop

    End Function

    ''' <summary>
    ''' Hidden wrapper that passes no menu, so the licence form always opens through the modal
    ''' controller branch.
    ''' </summary>
    <Obsolete, EditorBrowsable(EditorBrowsableState.Never)>
    Public Sub ConfiguraLicencaUso(parRequerLicencaModulos As Boolean)
        ConfiguraLicencaUsoChavePublica(parRequerLicencaModulos, Nothing)
    End Sub

    ''' <summary>
    ''' Shows the licence form and tells its controller whether module licensing is required. Given
    ''' a menu, it hands supAbreForm a routine that shows the form modally and unloads it; otherwise
    ''' it opens the form through the modal controller.
    ''' </summary>
    Public Sub ConfiguraLicencaUsoChavePublica(parRequerLicencaModulos As Boolean, Optional parMenu As PrilaLio.ISUMenu = Nothing)

        On Error GoTo errUnexpected

        If Not parMenu Is Nothing Then

            ' The lambda captures parRequerLicencaModulos, so the flag is set on the form when
            ' supAbreForm runs the routine, not when this method is called.
            supAbreForm(parMenu, Sub()

                                     Dim frmX As New frmLicencaUsoChavePublica

                                     frmX.Controlador.RequerLicencaModulos = parRequerLicencaModulos

                                     ' Show with 1 is modal, so Unload6 runs only after the user
                                     ' closes the form.
                                     frmX.Show(1, Nothing)
                                     Unload6(frmX)

                                 End Sub)

        Else

#Disable Warning BC42016 ' Conversão de "Boolean" para "String" implícito.
#Disable Warning BC42016 ' Conversão de "String" para "Boolean" implícito.
            ' The modal controller is set up first, so the licence flag can be assigned before the
            ' form is shown.
            Dim frmX = supInicializaFormModal(Of frmLicencaUsoChavePublica, clrLicencaUsoChavePublica)()

            frmX.RequerLicencaModulos = parRequerLicencaModulos

            Call supAbreFormModal(frmX, "", True)
#Enable Warning BC42016 ' Conversão de "String" para "Boolean" implícito.
#Enable Warning BC42016 ' Conversão de "Boolean" para "String" implícito.

            ' The form is unloaded here only in a desktop environment; in other environments this
            ' method does not unload it.
            If supAmbienteDesktop() Then Unload6(frmX.Form)

        End If

        Exit Sub

errUnexpected:

        Call glbInstanciaTratamentoErros.EmiteMensagemErro(Err.Number)

    End Sub

    ''' <summary>
    ''' Writes a verified licence into the Parametros row and then makes the number of UsuarioNNN
    ''' tables match the user count. parParametros is expected to hold the keys that
    ''' VerificaChavePublicaValida fills, plus CaminhoLIC. Returns False when the insert or update
    ''' fails, and in that case the tables are left as they were.
    ''' </summary>
    Friend Function GravaLicenca(parParametros As VB6Dictionary) As Boolean

        Dim objDados As New clsContainer

        ' When the licence has no EMPRESA line, /EMPRESA:0 or /EMPRESA:1 on the command line
        ' supplies it. Otherwise it stays empty, and Val turns that into company 0 below.
        If parParametros("Empresa") = "" Then
            If InStr(UCase(Command()), "/EMPRESA:0") > 0 Then
                parParametros("Empresa") = "0"
            ElseIf InStr(UCase(Command()), "/EMPRESA:1") > 0 Then
                parParametros("Empresa") = "1"
            End If
        End If

        objDados.Fields("nmPrefeitura").AsString = parParametros("Cliente")
        objDados.Fields("nrSerie").AsString = parParametros("Serie")
        ' Expiracao has already been checked for a dd/mm/yyyy shape, but the day and month values
        ' themselves have not been checked, so CDate6 can still fail.
        objDados.Fields("dtExpiracao").AsDate = CDate6(parParametros("Expiracao"))
        objDados.Fields("nrUsuarios").AsInteger = Val(parParametros("Usuarios"))
        objDados.Fields("dsSenhaLicenca").AsString = parParametros("ChavePublica")
        objDados.Fields("dsCaminhoLIC").AsString = parParametros("CaminhoLIC")
        objDados.Fields("nrHabilitacoes").AsString = parParametros("Habilitacoes")
        objDados.Fields("idEmpresaProprietaria").AsInteger = Val(parParametros("Empresa"))

        ' With no modules the bitmask and activation password are stored as empty strings, which
        ' SQLStringNull writes to the table.
        If parParametros("Modulos") <> "" Then
            objDados.Fields("inLicencaModulos").AsString = zzzCalculaModulosAtivos(parParametros("Modulos"))
            objDados.Fields("dsSenhaAtivacaoModulos").AsString = CalculaSenhaModulos(parParametros("Modulos"), parParametros("Serie"))
        Else
            objDados.Fields("inLicencaModulos").AsString = ""
            objDados.Fields("dsSenhaAtivacaoModulos").AsString = ""
        End If

        ' An existing row is updated as a whole; a new row also needs the system version, which is
        ' set only on the insert path.
        If xxxExiste_Parametros() Then

            If Not xxxAltera_Parametros(objDados) Then
                GravaLicenca = False
                Exit Function
            End If

        Else

            objDados.Fields("nrVersao").AsString = glbVersaoSistema

            If Not xxxInsere_Parametros(objDados) Then
                GravaLicenca = False
                Exit Function
            End If

        End If

        ' Runs only after the row was saved, so the user tables follow the user count that was
        ' actually stored.
        Call zzzControlaNumeroUsuarios(Val(parParametros("Usuarios")))

        GravaLicenca = True

    End Function

    ''' <summary>
    ''' Signs a file in place: the MD5 is taken over the file content with any existing signature
    ''' trailer removed, and the file is rewritten as that content, a tab and the 16 raw hash
    ''' characters. A file that is already signed therefore ends up with one trailer, not two.
    ''' </summary>
    Public Sub InsereAssinaturaMD5Arquivo(parNomeArquivo As String)

        Dim lngFileNumber As Integer, strMD5 As String, strConteudoArquivo As String

        On Error GoTo errUnexpected

        strMD5 = ""
        strConteudoArquivo = ""

        ' zzzRetornaMD5 fills strConteudoArquivo through its ByRef argument with the content it
        ' hashed, so the content written below is exactly the content the hash covers.
        strMD5 = zzzRetornaMD5(parNomeArquivo, strConteudoArquivo)

        ' An empty hash means the file was missing or hashing failed, and in that case the file is
        ' not touched.
        If Trim(strMD5) <> "" Then

            lngFileNumber = FreeFile6()

            ' The file is rewritten in binary mode so the text is written byte for byte without
            ' line-ending changes.
            FileOpen6(lngFileNumber, parNomeArquivo, OpenMode.Binary)

            FilePut6(lngFileNumber, strConteudoArquivo & vbTab & strMD5)

            FileClose6(lngFileNumber)

        End If

        Exit Sub

errUnexpected:

        Call glbInstanciaTratamentoErros.EmiteMensagemErro(Err.Number)

    End Sub

    ''' <summary>
    ''' Rewrites the file with its signature trailer removed. Returns False if the file is missing
    ''' or cannot be read, and True once it has been rewritten.
    ''' </summary>
    Public Function RemoveAssinaturaMD5Arquivo(parNomeArquivo As String) As Boolean

        Dim strConteudoArquivo As String

        Dim intFileNumber As Short

        On Error GoTo errUnexpected

        strConteudoArquivo = ""

        If Not zzzRetornaConteudoArquivo(parNomeArquivo, strConteudoArquivo) Then

            RemoveAssinaturaMD5Arquivo = False

            Exit Function

        End If

        intFileNumber = FreeFile6()

        ' Output mode truncates the file, so only the content without the trailer remains.
        FileOpen6(intFileNumber, parNomeArquivo, OpenMode.Output)

        FilePrint6(intFileNumber, strConteudoArquivo)

        FileClose6(intFileNumber)

        RemoveAssinaturaMD5Arquivo = True

        Exit Function

errUnexpected:

        Call glbInstanciaTratamentoErros.EmiteMensagemErro(Err.Number)

        RemoveAssinaturaMD5Arquivo = False

    End Function

    ''' <summary>
    ''' Returns the signature stored at the end of the file, or an empty string when the file is
    ''' missing, too short or has no tab where the trailer places it. An empty result is what
    ''' ValidaAssinaturaMD5Arquivo treats as unsigned.
    ''' </summary>
    Friend Function RetornaAssinaturaMD5Arquivo(parNomeArquivo As String) As String

        Dim strConteudoArquivo As String

        On Error GoTo errUnexpected

        strConteudoArquivo = ""

        If Trim(parNomeArquivo) = "" Or Not supArquivoExiste(parNomeArquivo) Then

            supMsgBox("Não foi possível encontrar o arquivo """ & parNomeArquivo & """.", MsgBoxStyle.Exclamation, "")

            RetornaAssinaturaMD5Arquivo = ""

            Exit Function

        End If

        ' A file of fewer than 19 bytes cannot hold the trailer this method expects.
        If FileLen(parNomeArquivo) < 19 Then

            RetornaAssinaturaMD5Arquivo = ""

            Exit Function

        End If

        Using fileStream As FileStream = File.OpenRead(parNomeArquivo)

            Dim buffer(18) As Byte

            ' Only the last 19 bytes are read, so large files are not loaded into memory here.
            fileStream.Seek(-19, SeekOrigin.End)
            fileStream.Read(buffer, 0, 19)

            ' The Default encoding maps the bytes to characters the same way
            ' zzzRetornaConteudoArquivo reads the whole file, so the two methods see the same
            ' characters.
            strConteudoArquivo = System.Text.Encoding.Default.GetString(buffer)

        End Using

        ' InsereAssinaturaMD5Arquivo appends a tab and the 16 characters of the MD5, so the tab is the third of the
        ' last 19 bytes.
        If Mid$(strConteudoArquivo, 3, 1) <> vbTab Then

            RetornaAssinaturaMD5Arquivo = ""

            Exit Function

        End If

        ' Everything after the tab is returned as the stored signature, in the raw-character form
        ' zzzRetornaMD5 produces.
        RetornaAssinaturaMD5Arquivo = Mid$(strConteudoArquivo, 4)

        Exit Function

errUnexpected:

        Call glbInstanciaTratamentoErros.EmiteMensagemErro(Err.Number)

        RetornaAssinaturaMD5Arquivo = ""

    End Function

    ''' <summary>
    ''' True only when the file has a stored signature and it equals a fresh MD5 of the content with
    ''' the trailer removed. Both values are raw 16-character strings, not hex.
    ''' </summary>
    Public Function ValidaAssinaturaMD5Arquivo(parNomeArquivo As String) As Boolean

        Dim strMD5NoArquivo As String, strMD5 As String

        On Error GoTo errUnexpected

        strMD5 = ""

        strMD5NoArquivo = RetornaAssinaturaMD5Arquivo(parNomeArquivo)

        ' An unsigned file returns False without the file being hashed.
        If Trim(strMD5NoArquivo) = "" Then

            ValidaAssinaturaMD5Arquivo = False

            Exit Function

        End If

        strMD5 = zzzRetornaMD5(parNomeArquivo)

        ValidaAssinaturaMD5Arquivo = (strMD5NoArquivo = strMD5)

        Exit Function

errUnexpected:

        Call glbInstanciaTratamentoErros.EmiteMensagemErro(Err.Number)

        ValidaAssinaturaMD5Arquivo = False

    End Function

    ''' <summary>
    ''' Checks a temporary authorization code for a menu option and a permission type, and on
    ''' success uses up one access. In order, it checks that the code is active, that it covers the
    ''' option and type, and that the authorizer's own rights allow it. It then rebuilds and
    ''' compares the integrity hash and checks the access count and the end date. Failures that
    ''' expire or corrupt the code record a new inEstado at the Estado label.
    ''' </summary>
    Public Function VerificaAutorizacaoTemporaria(parCodigo As String, parTipoPermissao As suTipoPermissao, parOpcao As String) As Boolean

        Dim rstX As DAORecordset, rstY As DAORecordset, intValue As Short
        Dim arrUsuarios() As String, arrElementos(,) As String
        Dim chIntegridade As String, chAutorizacao As String
        Dim chNomeCompletos As String, chNomeUsuarios As String, cdAutorizador As Short
        Dim inPermissao As Short, vlVezes As Short, inEstado As Short
        Dim chVinculacao As String

        On Error GoTo errUnexpected

        chIntegridade = ""
        chNomeCompletos = ""
        chNomeUsuarios = ""

        VerificaAutorizacaoTemporaria = False

        '=== VERIFICA SE ESTA AUTORIZACAO TEMPORARIA É VALIDA ===
        chVinculacao = "SELECT cdAutorizador FROM AutorizacaoTemporaria"
        chVinculacao = chVinculacao & " WHERE cdAutorizacao =  '" & Replace(parCodigo, "'", "''") & "'"
        ' Only codes in state 0 or 1 are accepted. The other states, 2, 3 and 4, are written by
        ' this method when a code is found corrupted, past its date or out of accesses.
        chVinculacao = chVinculacao & " AND inEstado IN (0,1)"

        If Not supConsultaSQL(chVinculacao, 512, Nothing, rstX) Then Exit Function

        If rstX.EOF Then
            rstX.Close()
            Call glbGenericas.EmiteMensagem("A senha informada não existe ou não está qualificada para efetuar a autorização.", MsgBoxStyle.Exclamation)
            Exit Function
        End If

        cdAutorizador = rstX("cdAutorizador").Value
        rstX.Close()

        '=== VERIFICA SE ESTA AUTORIZACAO TEMPORARIA POSSUI PERMISSAO PARA O MENU ===
        chVinculacao = "SELECT tpAutorizacao FROM AutorizacaoTemporaria_Menu"
        chVinculacao = chVinculacao & " WHERE cdAutorizacao = '" & Replace(parCodigo, "'", "''") & "'"
        chVinculacao = chVinculacao & " AND chOpcao = '" & Replace(parOpcao, "'", "''") & "'"

        If Not supConsultaSQL(chVinculacao, 512, Nothing, rstX) Then Exit Function

        If rstX.EOF Then
            rstX.Close()
            Call glbGenericas.EmiteMensagem("A senha informada não possui permissão para esta funcionalidade.", MsgBoxStyle.Exclamation)
            Exit Function
        End If

        inPermissao = rstX("tpAutorizacao").Value

        rstX.Close()

        ' tpAutorizacao is a bit set with one bit per permission type: type t needs bit 2^t. For
        ' example, tpAutorizacao 6 with type 2 gives 6 And 4 = 4, which is allowed, while type 0
        ' needs bit 1 and is refused.
        If Not ((inPermissao And 2 ^ parTipoPermissao) = 2 ^ parTipoPermissao) Then
            Call glbGenericas.EmiteMensagem("A senha informada não possui permissão para esta funcionalidade.", MsgBoxStyle.Exclamation)
            Exit Function
        End If

        '=== VERIFICA SE EXISTE PERMISSAO ===
        chVinculacao = "SELECT PermissaoGravacaoExclusao.inGravacaoNegada,"
        chVinculacao = chVinculacao & " PermissaoGravacaoExclusao.inAutorizacaoGravacao,"
        chVinculacao = chVinculacao & " PermissaoGravacaoExclusao.inExclusaoNegada,"
        chVinculacao = chVinculacao & " PermissaoGravacaoExclusao.inAutorizacaoExclusao,"
        chVinculacao = chVinculacao & " PermissaoGravacaoExclusao.inAutorizacao,"
        chVinculacao = chVinculacao & " PermissaoNegada.tpPermissao"
        chVinculacao = chVinculacao & " FROM PermissaoGravacaoExclusao"
        chVinculacao = chVinculacao & " FULL JOIN PermissaoNegada"
        chVinculacao = chVinculacao & " ON PermissaoGravacaoExclusao.cdUsuario =  PermissaoNegada.cdUsuario"
        chVinculacao = chVinculacao & " AND PermissaoNegada.chOpcao = PermissaoGravacaoExclusao.chOpcao"
        ' The query checks the authorizer's own permissions for the option. cdAutorizador is a
        ' number read from the table, so it is inserted without quotes.
        chVinculacao = chVinculacao & " WHERE (PermissaoGravacaoExclusao.cdUsuario = " & cdAutorizador & ")"
        chVinculacao = chVinculacao & " AND (PermissaoNegada.chOpcao = '" & Replace(parOpcao, "'", "''") & "' OR PermissaoGravacaoExclusao.chOpcao = '" & Replace(parOpcao, "'", "''") & "')"

        If Not supConsultaSQL(chVinculacao, 512, Nothing, rstX) Then Exit Function

        ' Only the first joined row is examined. When the authorizer has no row for the option,
        ' none of the three checks below applies.
        If Not rstX.EOF Then

            ' And binds tighter than Or, so a write denial of "S" blocks the code for every
            ' permission type. The inAutorizacaoGravacao value of -1 blocks it only when a write
            ' is requested.
            If rstX("inGravacaoNegada").Value = "S" Or _
                (rstX("inAutorizacaoGravacao").Value = -1) And (parTipoPermissao = suTipoPermissao.suPermissaoGravacao) Then

                rstX.Close()

                Call glbGenericas.EmiteMensagem("A senha informada não está qualificada para efetuar a autorização.", MsgBoxStyle.Exclamation)

                Exit Function

            End If

            ' Same grouping as the write check: a delete denial of "S" blocks every type, and
            ' inAutorizacaoExclusao of -1 blocks only delete requests.
            If rstX("inExclusaoNegada").Value = "S" Or _
            (rstX("inAutorizacaoExclusao").Value = -1) And (parTipoPermissao = suTipoPermissao.suPermissaoExclusao) Then

                rstX.Close()

                Call glbGenericas.EmiteMensagem("A senha informada não está qualificada para efetuar a autorização.", MsgBoxStyle.Exclamation)

                Exit Function

            End If

            ' Type 0 is refused when the authorizer's inAutorizacao is -1.
            If (rstX("inAutorizacao").Value = -1) And (parTipoPermissao = 0) Then

                rstX.Close()

                Call glbGenericas.EmiteMensagem("A senha informada não está qualificada para efetuar a autorização.", MsgBoxStyle.Exclamation)

                Exit Function

            End If

        End If

        rstX.Close()

        '=== BUSCA CAMPOS DA AUTORIZACAO ===
        chVinculacao = "SELECT * FROM AutorizacaoTemporaria WHERE cdAutorizacao = '" & Replace(parCodigo, "'", "''") & "'"

        ' This recordset stays open until the expiry and integrity checks below, which read
        ' nrVezesAtual, dtFinal and dsIntegridade from it.
        If Not supConsultaSQL(chVinculacao, 512, Nothing, rstX) Then Exit Function

        If Not rstX.EOF Then

            ' chIntegridade holds the record as it is now, with the current access count;
            ' chAutorizacao holds the same fields with the count this use will store. The first is
            ' checked against dsIntegridade, and the second becomes the new dsIntegridade.
            chIntegridade = rstX("cdAutorizacao").Value
            chIntegridade = chIntegridade & rstX("cdAutorizador").Value

            chIntegridade = chIntegridade & Format6(rstX("dtInicial").Value, "DD/MM/YYYY HH:MM")
            chIntegridade = chIntegridade & Format6(rstX("dtFinal").Value, "DD/MM/YYYY HH:MM")

            ' A null current count is taken as 0 in the integrity text.
            chIntegridade = chIntegridade & If(supIsNull(rstX("nrVezesAtual")), 0, rstX("nrVezesAtual").Value)

            chAutorizacao = rstX("cdAutorizacao").Value
            chAutorizacao = chAutorizacao & rstX("cdAutorizador").Value
            chAutorizacao = chAutorizacao & Format6(rstX("dtInicial").Value, "DD/MM/YYYY HH:MM")
            chAutorizacao = chAutorizacao & Format6(rstX("dtFinal").Value, "DD/MM/YYYY HH:MM")

            ' With no original count recorded, or an original count of 0, the counter goes up
            ' (null becomes 1); otherwise it goes down by one. For example, original 5 and current
            ' 3 store 2.
            If supIsNull(rstX("nrVezesOriginal")) Or rstX("nrVezesOriginal").Value = 0 Then

                vlVezes = If(supIsNull(rstX("nrVezesAtual")), 1, rstX("nrVezesAtual").Value + 1)

            Else

                vlVezes = rstX("nrVezesAtual").Value - 1

            End If

            chAutorizacao = chAutorizacao & vlVezes

        End If

        '=== CARREGA NOMES DOS USUARIOS, IDENTIFICADORES E PERMISSOES DA AUTORIZACAO ===
        chVinculacao = "SELECT AutorizacaoTemporaria_Usuario.nmCompletoUsuario AS NOMECOMPLETO,"
        chVinculacao = chVinculacao & " AutorizacaoTemporaria_Usuario.nmUsuario AS NOME,"
        chVinculacao = chVinculacao & " AutorizacaoTemporaria_Menu.tpAutorizacao AS TIPO,"
        chVinculacao = chVinculacao & " AutorizacaoTemporaria_Usuario.cdUsuario AS CODIGO,"
        chVinculacao = chVinculacao & " AutorizacaoTemporaria_Menu.chOpcao AS MENU"
        chVinculacao = chVinculacao & " From AutorizacaoTemporaria_Usuario, AutorizacaoTemporaria_Menu"
        chVinculacao = chVinculacao & " WHERE AutorizacaoTemporaria_Usuario.cdAutorizacao = '" & Replace(parCodigo, "'", "''") & "'"
        chVinculacao = chVinculacao & " AND AutorizacaoTemporaria_Menu.cdAutorizacao = '" & Replace(parCodigo, "'", "''") & "'"
        chVinculacao = chVinculacao & " AND AutorizacaoTemporaria_Usuario.cdUsuario = AutorizacaoTemporaria_Menu.cdUsuario"
        chVinculacao = chVinculacao & " GROUP BY AutorizacaoTemporaria_Usuario.nmCompletoUsuario,"
        chVinculacao = chVinculacao & " AutorizacaoTemporaria_Usuario.nmUsuario,"
        chVinculacao = chVinculacao & " AutorizacaoTemporaria_Menu.tpAutorizacao,"
        chVinculacao = chVinculacao & " AutorizacaoTemporaria_Usuario.cdUsuario,"
        chVinculacao = chVinculacao & " AutorizacaoTemporaria_Menu.chOpcao"

        If Not supConsultaSQL(chVinculacao, 512, Nothing, rstY) Then

            VerificaAutorizacaoTemporaria = False

            Exit Function

        End If

        ' Every user and menu pair of the code is added to both strings in the same way, so both
        ' hashes cover the same related rows.
        While Not rstY.EOF

            chIntegridade = chIntegridade & rstY("NomeCompleto").Value
            chIntegridade = chIntegridade & rstY("Nome").Value
            chIntegridade = chIntegridade & rstY("Tipo").Value
            chIntegridade = chIntegridade & rstY("Codigo").Value
            chIntegridade = chIntegridade & rstY("Menu").Value

            chAutorizacao = chAutorizacao & rstY("NomeCompleto").Value
            chAutorizacao = chAutorizacao & rstY("Nome").Value
            chAutorizacao = chAutorizacao & rstY("Tipo").Value
            chAutorizacao = chAutorizacao & rstY("Codigo").Value
            chAutorizacao = chAutorizacao & rstY("Menu").Value

            rstY.MoveNext()

        End While

        rstY.Close()

        ' Spaces are removed and the text is upper-cased before hashing, so differences in spacing
        ' or letter case in the stored data do not change the hash.
        chIntegridade = Replace(chIntegridade, " ", "")
        chAutorizacao = Replace(chAutorizacao, " ", "")

        chIntegridade = StrConv6(chIntegridade, VBA.VbStrConv.vbUpperCase)
        chAutorizacao = StrConv6(chAutorizacao, VBA.VbStrConv.vbUpperCase)

        ' Turns each string into a comma-separated list of single characters, so "AB1" becomes
        ' "A,B,1". Both lists are built in one loop whose length is that of chIntegridade.
        For intValue = 1 To Len(chIntegridade)

            chNomeCompletos = chNomeCompletos & Mid$(chIntegridade, intValue, 1) & If(intValue < Len(chIntegridade), ",", "")
            chNomeUsuarios = chNomeUsuarios & Mid$(chAutorizacao, intValue, 1) & If(intValue < Len(chAutorizacao), ",", "")

        Next

        arrUsuarios = Split6(chNomeCompletos, ",")
        ' The characters are placed in row 1 starting at column 1, leaving row 0 and column 0
        ' empty, and the matrix goes to OrdenaMatrizMetodoBolha. The string it returns is what
        ' gets hashed, so the comparison depends on the characters of each field, not on the order
        ' in which the fields were added.
        ReDim arrElementos(1, UBound(arrUsuarios) + 1)

        For intValue = 0 To UBound(arrUsuarios)
            arrElementos(1, intValue + 1) = arrUsuarios(intValue)
        Next

        '=== GERA INTEGRIDADE A PARTIR DOS CAMPOS DA AUTORIZACAO ===
        chIntegridade = glbGenericas.OrdenaMatrizMetodoBolha(arrElementos)
        chIntegridade = AssinaturaMD5EmString(chIntegridade)

        ' A count of zero or less marks the code as out of accesses (state 4). The code is then no
        ' longer picked up by the first query.
        If Not supIsNull(rstX("nrVezesAtual")) Then
            If rstX("nrVezesAtual").Value <= 0 Then

                rstX.Close()

                Call glbGenericas.EmiteMensagem("O número de acessos expirou.", MsgBoxStyle.Exclamation)

                inEstado = 4

                GoTo Estado
            End If
        End If

        ' DateDiff in days counts day boundaries from now to dtFinal, so a negative value means
        ' the end date is before today and the code is marked expired (state 3).
        If DateDiff6("d", Now(), rstX("dtFinal").Value) < 0 Then

            rstX.Close()

            Call glbGenericas.EmiteMensagem("O prazo de válidade da senha expirou.", MsgBoxStyle.Exclamation)

            inEstado = 3

            GoTo Estado
        End If

        ' On the last day, and only when the end date's text has a time part, the hour and minute
        ' differences decide whether that time has already passed.
        If DateDiff6("d", Now(), rstX("dtFinal").Value) = 0 And
           InStr(rstX("dtFinal").Value, ":") Then

            If (DateDiff6("h", Now(), rstX("dtFinal").Value) < 0) Or
               (DateDiff6("n", Now(), rstX("dtFinal").Value) < 0) Then

                rstX.Close()

                Call glbGenericas.EmiteMensagem("O prazo de válidade da senha expirou.", MsgBoxStyle.Exclamation)

                inEstado = 3

                GoTo Estado
            End If
        End If

        ' The stored dsIntegridade must equal the hash rebuilt from the current record. Any change
        ' to the listed fields made without updating it marks the code as corrupted (state 2).
        If rstX("dsIntegridade").Value <> chIntegridade Then

            rstX.Close()

            Call glbGenericas.EmiteMensagem("A integriadade dos dados foi corrompida no banco.", MsgBoxStyle.Exclamation)

            inEstado = 2

            GoTo Estado
        End If

        rstX.Close()

        arrUsuarios = Split6(chNomeUsuarios, ",")
        ReDim arrElementos(1, UBound(arrUsuarios) + 1)

        For intValue = 0 To UBound(arrUsuarios)
            arrElementos(1, intValue + 1) = arrUsuarios(intValue)
        Next

        ' The new hash is built from the string with the next count, so on the next call, when
        ' nrVezesAtual holds that count, the rebuilt chIntegridade gives this same hash.
        chNomeUsuarios = glbGenericas.OrdenaMatrizMetodoBolha(arrElementos)
        chNomeUsuarios = AssinaturaMD5EmString(chNomeUsuarios)

        '=== ATUALIZA NÚMERO DE ACESSOS DA AUTORIZACAO ===
        chVinculacao = "UPDATE AutorizacaoTemporaria SET"
        chVinculacao = chVinculacao & " nrVezesAtual = " & vlVezes
        chVinculacao = chVinculacao & ", dsIntegridade = '" & chNomeUsuarios & "'"

        ' State 1 marks the code as used at least once; the first query still accepts it.
        chVinculacao = chVinculacao & ", inEstado = 1"

        chVinculacao = chVinculacao & " WHERE cdAutorizacao = '" & Replace(parCodigo, "'", "''") & "'"

        If Not supExecutaSQL(chVinculacao, 512, Nothing) Then

            VerificaAutorizacaoTemporaria = False

            Exit Function

        End If

        ' A code that goes down to 0 is allowed this time but gets state 4 below, so it cannot be
        ' used again.
        If vlVezes = 0 Then inEstado = 4

        VerificaAutorizacaoTemporaria = True

Estado:

        ' inEstado is 0 only on the success path with accesses left, so no second update is made
        ' then.
        If inEstado > 0 Then

            chVinculacao = "UPDATE AutorizacaoTemporaria SET"
            chVinculacao = chVinculacao & " inEstado = " & inEstado
            chVinculacao = chVinculacao & " WHERE cdAutorizacao = '" & Replace(parCodigo, "'", "''") & "'"

            ' A failed state update turns the result False, even after the access was counted.
            If Not supExecutaSQL(chVinculacao, 512, Nothing) Then VerificaAutorizacaoTemporaria = False

        End If

        Exit Function

errUnexpected:

        Call glbInstanciaTratamentoErros.EmiteMensagemErro(Err.Number)

        VerificaAutorizacaoTemporaria = False

    End Function

    ''' <summary>
    ''' Verifies a licence string and copies its fields into parParametros. The licence must verify
    ''' against the resource public key. Its first line must be [LICENCA], the CLIENTE, EXPIRACAO,
    ''' SERIE and USUARIOS fields must be present and within their limits, and the line before the
    ''' last must be VERSAO=01.00. On any failure it returns False and parParametros may hold some
    ''' fields already.
    ''' </summary>
    Friend Function VerificaChavePublicaValida(parChavePublica As String, parParametros As VB6Dictionary) As Boolean

        Dim arrTexto() As String, intI As Short, strChavePublica As String, strMensagem As String

        On Error GoTo errUnexpected

        strChavePublica = ""
        strMensagem = ""

        If Trim$(parChavePublica) = "" Then

            VerificaChavePublicaValida = False

            Exit Function

        End If

        ' The public key is read from the embedded resources each time, so every check uses the
        ' same key, whatever the caller passes.
        strChavePublica = zzzObtemDadosChavePublica()

        If Not zzzValidaLicencaUsoChavePublica(parChavePublica, strChavePublica, strMensagem) Then

            VerificaChavePublicaValida = False

            Exit Function

        End If

        ' The decoded message is split into lines. When the text ends with a line break, the last
        ' element is empty and the one before it is the VERSAO line.
        arrTexto = Split6(strMensagem, vbNewLine)

        ' The loop stops two elements before the end, so neither the VERSAO line nor the empty
        ' last element is treated as a field.
        For intI = 0 To UBound(arrTexto) - 2

            If Left$(arrTexto(intI), 8) = "CLIENTE=" Then

                ' The value is everything after the first "=", trimmed, and must be at most 100
                ' characters.
                parParametros("Cliente") = Trim$(Right$(arrTexto(intI), Len(arrTexto(intI)) - InStr(arrTexto(intI), "=")))

                If Len(parParametros("Cliente")) > 100 Then

                    VerificaChavePublicaValida = False

                    Exit Function

                End If

            ElseIf Left$(arrTexto(intI), 8) = "EMPRESA=" Then

                parParametros("Empresa") = Right$(arrTexto(intI), Len(arrTexto(intI)) - InStr(arrTexto(intI), "="))

                ' EMPRESA must be a single character whose value is 0 or 1.
                If Val(parParametros("Empresa")) <> 0 And Val(parParametros("Empresa")) <> 1 Then

                    VerificaChavePublicaValida = False

                    Exit Function

                End If

                If Len(parParametros("Empresa")) > 1 Then

                    VerificaChavePublicaValida = False

                    Exit Function

                End If

            ElseIf Left$(arrTexto(intI), 10) = "EXPIRACAO=" Then

                parParametros("Expiracao") = Right$(arrTexto(intI), Len(arrTexto(intI)) - InStr(arrTexto(intI), "="))

                ' Only the length and the three digit groups are checked: day at 1 to 2, month at
                ' 4 to 5, year at 7 to 10. The characters at positions 3 and 6 are not checked.
                If Len(parParametros("Expiracao")) <> 10 Or
                   Not IsNumeric6(Mid$(parParametros("Expiracao"), 1, 2)) Or
                   Not IsNumeric6(Mid$(parParametros("Expiracao"), 4, 2)) Or
                   Not IsNumeric6(Mid$(parParametros("Expiracao"), 7, 4)) Then

                    VerificaChavePublicaValida = False

                    Exit Function

                End If

            ElseIf Left$(arrTexto(intI), 13) = "HABILITACOES=" Then

                parParametros("Habilitacoes") = Right$(arrTexto(intI), Len(arrTexto(intI)) - InStr(arrTexto(intI), "="))

                ' HABILITACOES is limited to four characters; its numeric value is compared later
                ' with nrHabilitacoes.
                If Len(parParametros("Habilitacoes")) > 4 Then

                    VerificaChavePublicaValida = False

                    Exit Function

                End If

            ElseIf Left$(arrTexto(intI), 12) = "INTEGRACOES=" Then

                parParametros("Integracoes") = Right$(arrTexto(intI), Len(arrTexto(intI)) - InStr(arrTexto(intI), "="))

            ElseIf Left$(arrTexto(intI), 8) = "MODULOS=" Then

                ' MODULOS and INTEGRACOES are kept as comma-separated numbers for the membership
                ' tests and for the module bitmask.
                parParametros("Modulos") = Right$(arrTexto(intI), Len(arrTexto(intI)) - InStr(arrTexto(intI), "="))

            ElseIf Left$(arrTexto(intI), 6) = "SERIE=" Then

                parParametros("Serie") = Right$(arrTexto(intI), Len(arrTexto(intI)) - InStr(arrTexto(intI), "="))

                ' SERIE must be exactly 11 characters, the length CalculaSenhaModulos pads the
                ' serial to.
                If Len(parParametros("Serie")) <> 11 Then

                    VerificaChavePublicaValida = False

                    Exit Function

                End If

            ElseIf Left$(arrTexto(intI), 9) = "USUARIOS=" Then

                parParametros("Usuarios") = Right$(arrTexto(intI), Len(arrTexto(intI)) - InStr(arrTexto(intI), "="))

                ' The user count must be between 1 and 999, the same upper limit
                ' zzzControlaNumeroUsuarios uses for the UsuarioNNN tables.
                If Val(parParametros("Usuarios")) < 1 Or Val(parParametros("Usuarios")) > 999 Then

                    VerificaChavePublicaValida = False

                    Exit Function

                End If

            End If

        Next

        If arrTexto(0) <> "[LICENCA]" Then

            VerificaChavePublicaValida = False

            Exit Function

        End If

        If parParametros("Cliente") = "" Then

            VerificaChavePublicaValida = False

            Exit Function

        End If

        If parParametros("Expiracao") = "" Then

            VerificaChavePublicaValida = False

            Exit Function

        End If

        If parParametros("Serie") = "" Then

            VerificaChavePublicaValida = False

            Exit Function

        End If

        If parParametros("Usuarios") = "" Then

            VerificaChavePublicaValida = False

            Exit Function

        End If

        ' The version line must sit just before the last element, so a licence with a different
        ' version or more lines after it is rejected.
        If arrTexto(UBound(arrTexto) - 1) <> "VERSAO=01.00" Then

            VerificaChavePublicaValida = False

            Exit Function

        End If

        ' The full licence string is kept so GravaLicenca can store it in dsSenhaLicenca, where
        ' later checks read it again.
        parParametros("ChavePublica") = parChavePublica

        VerificaChavePublicaValida = True

        Exit Function

errUnexpected:

        If supTrataErro(Err, "") Then Stop

        VerificaChavePublicaValida = False

    End Function

    ''' <summary>
    ''' Verifies the stored licence again on each call and returns True only if parIntegracao is in
    ''' its INTEGRACOES list.
    ''' </summary>
    Public Function VerificaLicencaIntegracao(parIntegracao As Short) As Boolean

        Dim dicParametros As New VB6Dictionary

        If Not VerificaChavePublicaValida(zzzObtemSenhaLicenca(), dicParametros) Then

            VerificaLicencaIntegracao = False

        Else

            ' Both sides are wrapped in commas, so for "2,11" the test finds ",11," but not ",1,".
            VerificaLicencaIntegracao = (InStr("," & dicParametros("Integracoes") & ",", "," & parIntegracao & ",") > 0)

        End If

    End Function

    ''' <summary>
    ''' Same membership test as VerificaLicencaIntegracao, against the MODULOS list of the stored
    ''' licence.
    ''' </summary>
    Public Function VerificaLicencaModulo(parModulo As Short) As Boolean

        Dim dicParametros As New VB6Dictionary

        If Not VerificaChavePublicaValida(zzzObtemSenhaLicenca(), dicParametros) Then

            VerificaLicencaModulo = False

        Else

            VerificaLicencaModulo = (InStr("," & dicParametros("Modulos") & ",", "," & parModulo & ",") > 0)

        End If

    End Function

    ''' <summary>
    ''' Hidden wrapper kept for existing callers; it shows messages in the same way as
    ''' VerificaLicencaUsoChavePublica.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Public Function VerificaLicencaUso(parRequerLicencaModulos As Boolean) As Boolean
        VerificaLicencaUso = VerificaLicencaUsoChavePublica(parRequerLicencaModulos)
    End Function

    Public Function VerificaLicencaUsoChavePublica(parRequerLicencaModulos As Boolean) As Boolean
        VerificaLicencaUsoChavePublica = VerificaLicencaUsoChavePublica2(parRequerLicencaModulos, True)
    End Function

    ''' <summary>
    ''' Checks the stored licence against the Parametros row. Missing data, a licence that fails
    ''' verification, or any field that differs from the row leads to zzzPerguntaPorNovaLicenca,
    ''' whose result is returned. A valid licence may then be refreshed from the web service, and an
    ''' expired one also goes to the prompt. Success ends by reloading the licence globals.
    ''' </summary>
    Friend Function VerificaLicencaUsoChavePublica2(parRequerLicencaModulos As Boolean, parExibeMensagem As Boolean) As Boolean

        Dim blnAtualizaLicencaWeb As Boolean, intDias As Integer, dicParametros As VB6Dictionary, strMensagem As String

        On Error GoTo errUnexpected

        strMensagem = ""

        dicParametros = New VB6Dictionary

        Dim clxResult As New clsContainer

        If Not xxxConsulta_Parametros(clxResult) Then

            VerificaLicencaUsoChavePublica2 = False

            Exit Function

        End If

        ' No Parametros row means no licence was ever saved, so the user is asked for one.
        If clxResult.EOF Then

            VerificaLicencaUsoChavePublica2 = zzzPerguntaPorNovaLicenca(parRequerLicencaModulos, parExibeMensagem)

            Exit Function

        End If

        ' glbDtExpiracao holds the stored expiration as text, and other code can read it through
        ' the global.
        glbDtExpiracao = clxResult.Fields("dtExpiracao").AsString

        If Not IsDate6(glbDtExpiracao) Then

            ' An unreadable date is replaced by a valid date far in the past and saved before the
            ' prompt. If the user cancels, the stored date therefore counts as expired.
            glbDtExpiracao = "01/01/1900"

            If Not xxxAltera_Parametros_dtExpiracao(glbDtExpiracao) Then

                VerificaLicencaUsoChavePublica2 = False

            Else

                VerificaLicencaUsoChavePublica2 = zzzPerguntaPorNovaLicenca(parRequerLicencaModulos, parExibeMensagem)

            End If

            Exit Function

        End If

        If clxResult.Fields("dsSenhaLicenca").AsString = "" Then

            VerificaLicencaUsoChavePublica2 = zzzPerguntaPorNovaLicenca(parRequerLicencaModulos, parExibeMensagem)

            Exit Function

        End If

        ' The signature is checked again here, so a row whose fields were edited directly still
        ' has to match a licence that verifies.
        If Not VerificaChavePublicaValida(clxResult.Fields("dsSenhaLicenca").AsString, dicParametros) Then

            VerificaLicencaUsoChavePublica2 = zzzPerguntaPorNovaLicenca(parRequerLicencaModulos, parExibeMensagem)

            Exit Function

        End If

        ' Each field of the row must equal the same field in the verified licence, so changing any
        ' one of them in the table sends the user to the licence form.
        If clxResult.Fields("nmPrefeitura").AsString <> dicParametros("Cliente") Then

            VerificaLicencaUsoChavePublica2 = zzzPerguntaPorNovaLicenca(parRequerLicencaModulos, parExibeMensagem)

            Exit Function

        End If

        If clxResult.Fields("nrSerie").AsString <> dicParametros("Serie") Then

            VerificaLicencaUsoChavePublica2 = zzzPerguntaPorNovaLicenca(parRequerLicencaModulos, parExibeMensagem)

            Exit Function

        End If

        If clxResult.Fields("dtExpiracao").AsDate <> CDate6(dicParametros("Expiracao")) Then

            VerificaLicencaUsoChavePublica2 = zzzPerguntaPorNovaLicenca(parRequerLicencaModulos, parExibeMensagem)

            Exit Function

        End If

        If clxResult.Fields("nrUsuarios").AsInteger <> Val(dicParametros("Usuarios")) Then

            VerificaLicencaUsoChavePublica2 = zzzPerguntaPorNovaLicenca(parRequerLicencaModulos, parExibeMensagem)

            Exit Function

        End If

        ' The company is compared only when the licence carries one. Otherwise a /EMPRESA:0 or
        ' /EMPRESA:1 switch is written to the row, and a failed write returns False without the
        ' prompt.
        If dicParametros("Empresa") <> "" Then

            If clxResult.Fields("idEmpresaProprietaria").AsInteger <> Val(dicParametros("Empresa")) Then

                VerificaLicencaUsoChavePublica2 = zzzPerguntaPorNovaLicenca(parRequerLicencaModulos, parExibeMensagem)

                Exit Function

            End If

        Else

            If (InStr(UCase(glbVbCommand), "/EMPRESA:0") > 0 Or
                InStr(UCase(glbVbCommand), "/EMPRESA:1") > 0) Then

                If Not xxxAltera_Parametros_idEmpresaProprietaria(If(InStr(UCase(glbVbCommand), "/EMPRESA:0") > 0, 0, 1)) Then

                    VerificaLicencaUsoChavePublica2 = False

                    Exit Function

                End If

            End If

        End If

        If dicParametros("Modulos") <> "" Then

            ' The row holds the module bitmask, so the licence module list is turned into the same
            ' sum of 2^n before comparing.
            If clxResult.Fields("inLicencaModulos").AsDouble <> zzzCalculaModulosAtivos(dicParametros("Modulos")) Then

                VerificaLicencaUsoChavePublica2 = zzzPerguntaPorNovaLicenca(parRequerLicencaModulos, parExibeMensagem)

                Exit Function

            End If

        End If

        If dicParametros("Habilitacoes") <> "" Then

            If clxResult.Fields("nrHabilitacoes").AsInteger <> CInt(Val(dicParametros("Habilitacoes"))) Then

                VerificaLicencaUsoChavePublica2 = zzzPerguntaPorNovaLicenca(parRequerLicencaModulos, parExibeMensagem)

                Exit Function

            End If

        End If

        ' Days from expiration to the server date taken from the same query, so the client clock
        ' has no effect. For example, expiring on the 10th with a server date of the 8th gives -2;
        ' a positive value means the licence has expired.
        intDias = DateDiff6("d", clxResult.Fields("dtExpiracao").AsDate, clxResult.Fields("dtServidor").AsDate)


        ' The web refresh is tried only when messages are allowed, and then either within seven
        ' days of expiry (which includes after it) or when supPrimeiroLogDia returns True for the
        ' serial. AndAlso skips supPrimeiroLogDia when messages are off, but Or still calls it
        ' when intDias is already above -7.
        If parExibeMensagem AndAlso (intDias > -7 Or supPrimeiroLogDia("LIC-" & clxResult.Fields("nrSerie").AsString)) Then

            blnAtualizaLicencaWeb = zzzAtualizaLicencaWeb(clxResult)

        End If


        ' A successful refresh has already saved a newer licence, so the expiry test on the old
        ' row and the countdown message are skipped.
        If Not blnAtualizaLicencaWeb Then

            If intDias > 0 Then
                VerificaLicencaUsoChavePublica2 = zzzPerguntaPorNovaLicenca(parRequerLicencaModulos, parExibeMensagem)

                Exit Function

            End If

            ' The warning covers the last five days, intDias -4 to 0: 0 shows "Falta 1 dia" and -3
            ' shows "Faltam 4 dias".
            If intDias > -5 And parExibeMensagem Then

                strMensagem = "Falta" & If(intDias = 0, "", "m")

                strMensagem = strMensagem & " " & (Abs6(intDias) + 1)

                strMensagem = strMensagem & " dia" & If(intDias = 0, "", "s")

                strMensagem = strMensagem & " para a expiração da senha de validade do Sistema."

                Call glbGenericas.EmiteMensagem(strMensagem, MsgBoxStyle.Information)

            End If

        End If

        ' The globals are read again from the table, so a licence saved by the web refresh takes
        ' effect at once.
        Call zzzAtribuiValores()

        VerificaLicencaUsoChavePublica2 = True

        Exit Function

errUnexpected:

        Call glbInstanciaTratamentoErros.EmiteMensagemErro(Err.Number)

        VerificaLicencaUsoChavePublica2 = False

    End Function

    ''' <summary>
    ''' Shows the licence form and returns True only when the user saved a licence. It returns False
    ''' at once, with no form, when messages are off, in a console environment, or in a desktop
    ''' environment where supEhDll returns True.
    ''' </summary>
    Private Function zzzPerguntaPorNovaLicenca(parRequerLicencaModulos As Object, parExibeMensagem As Boolean) As Boolean

        Dim blnAtualizou As Boolean

        If Not parExibeMensagem OrElse
            supAmbienteConsole() Then
            Return False
        ElseIf supAmbienteDesktop() AndAlso
            supEhDll() Then
            Return False
        End If


        Dim frmX = supInicializaFormModal(Of frmLicencaUsoChavePublica, clrLicencaUsoChavePublica)()

        frmX.RequerLicencaModulos = parRequerLicencaModulos

        Call supAbreFormModal(frmX, "", True)

        If frmX.ClicouGrava Then

            blnAtualizou = True

            ' The expiration shown in the form becomes the new glbDtExpiracao before the other
            ' globals are reloaded.
            glbDtExpiracao = frmX.mskDtExpiracao.FormattedText

            Call zzzAtribuiValores()

        End If

        ' The form is closed whether or not the user saved.
        Call supFechaForm(frmX.Form)

        Return blnAtualizou

    End Function

    ''' <summary>
    ''' Returns whether the current user may write or delete through parOpcao. Having no matching
    ''' row means the action is allowed; a row denies it unless its flag is exactly "N".
    ''' </summary>
    Public Function VerificaPermissao(parOpcao As String, parTipoPermissao As suTipoPermissao) As Boolean

        Dim strSQL As String, rstPermissao As DAORecordset, blnNegada As Boolean

        On Error GoTo errUnexpected

        strSQL = ""

        Select Case parTipoPermissao

            Case suTipoPermissao.suPermissaoGravacao

                strSQL = "SELECT inGravacaoNegada As Negada FROM PermissaoGravacaoExclusao "

                strSQL = strSQL & "WHERE tpPermissao = 1 AND cdUsuario = " & glbCdUsuario

                strSQL = strSQL & " AND chOpcao = '" & Replace(parOpcao, "'", "''") & "'"

            Case suTipoPermissao.suPermissaoExclusao

                strSQL = "SELECT inExclusaoNegada As Negada FROM PermissaoGravacaoExclusao "

                strSQL = strSQL & "WHERE tpPermissao = 1 AND cdUsuario = " & glbCdUsuario

                strSQL = strSQL & " AND chOpcao = '" & Replace(parOpcao, "'", "''") & "'"

        End Select

        If Not supConsultaSQL(strSQL, 512, Nothing, rstPermissao) Then

            VerificaPermissao = False

            Exit Function

        End If

        ' blnNegada starts False, so an empty result leaves the permission granted.
        If Not rstPermissao.EOF Then blnNegada = (rstPermissao("Negada").Value <> "N")

        rstPermissao.Close()

        VerificaPermissao = Not (blnNegada)

        Exit Function

errUnexpected:

        Call glbInstanciaTratamentoErros.EmiteMensagemErro(Err.Number)

        VerificaPermissao = False

    End Function

    'Rotinas de formulario
    '---------------------
    Private Sub glfFormulario_Altera(parOperacao As Short, parTipo As Short, parCodigo As Short, ByRef parCancela As Boolean) Handles glfFormulario.Altera

        ' The two flags choose one of the four events of the Altera group; the code and the cancel
        ' flag are passed through unchanged, so handlers can set the form's cancel flag.
        If parOperacao = ANTES_OPERACAO Then

            If parTipo = TIPO_USUARIO Then

                RaiseEvent AlteraUsuario(parCodigo, parCancela)

            Else

                RaiseEvent AlteraGrupo(parCodigo, parCancela)

            End If

        Else

            If parTipo = TIPO_USUARIO Then

                RaiseEvent AlteraUsuarioPos(parCodigo, parCancela)

            Else

                RaiseEvent AlteraGrupoPos(parCodigo, parCancela)

            End If

        End If

    End Sub
    '---------------------------------------------------------------------------------------------------------------------------------
    Private Sub glfFormulario_Exclui(parOperacao As Short, parTipo As Short, parCodigo As Short, ByRef parCancela As Boolean) Handles glfFormulario.Exclui

        ' Same mapping as the Altera handler, for deletion.
        If parOperacao = ANTES_OPERACAO Then

            If parTipo = TIPO_USUARIO Then

                RaiseEvent ExcluiUsuario(parCodigo, parCancela)

            Else

                RaiseEvent ExcluiGrupo(parCodigo, parCancela)

            End If

        Else

            If parTipo = TIPO_USUARIO Then

                RaiseEvent ExcluiUsuarioPos(parCodigo, parCancela)

            Else

                RaiseEvent ExcluiGrupoPos(parCodigo, parCancela)

            End If

        End If

    End Sub
    '---------------------------------------------------------------------------------------------------------------------------------
    Private Sub glfFormulario_Inclui(parOperacao As Short, parTipo As Short, parCodigo As Short, ByRef parCancela As Boolean) Handles glfFormulario.Inclui

        ' Same mapping as the Altera handler, for insertion.
        If parOperacao = ANTES_OPERACAO Then

            If parTipo = TIPO_USUARIO Then

                RaiseEvent IncluiUsuario(parCodigo, parCancela)

            Else

                RaiseEvent IncluiGrupo(parCodigo, parCancela)

            End If

        Else

            If parTipo = TIPO_USUARIO Then

                RaiseEvent IncluiUsuarioPos(parCodigo, parCancela)

            Else

                RaiseEvent IncluiGrupoPos(parCodigo, parCancela)

            End If

        End If

    End Sub

    'SQL (PARAMETROS)
    '================

    Friend Function xxxAltera_Parametros(parDados As clsContainer)

        ' The UPDATE has no WHERE clause and writes every Parametros row, in line with the rest of
        ' the class, which reads the table as a single row. An empty nrHabilitacoes is written as
        ' NULL, and any other value is placed in the SQL as a number.
        xxxAltera_Parametros = supExecutaSQL("UPDATE Parametros SET" & _
         "  nmPrefeitura = " & parDados.Fields("nmPrefeitura").SQLStringNull & _
         ", nrSerie = " & parDados.Fields("nrSerie").SQLStringNull & _
         ", dtExpiracao = " & supSQLDate(parDados.Fields("dtExpiracao").AsDate) & _
         ", nrUsuarios = " & parDados.Fields("nrUsuarios").AsInteger & _
         ", dsSenhaLicenca = " & parDados.Fields("dsSenhaLicenca").SQLStringNull & _
         ", dsCaminhoLIC = " & parDados.Fields("dsCaminhoLIC").SQLStringNull & _
         ", nrHabilitacoes = " & If(parDados.Fields("nrHabilitacoes").AsString = "", "NULL", parDados.Fields("nrHabilitacoes").AsString) & _
         ", inLicencaModulos = " & parDados.Fields("inLicencaModulos").SQLStringNull & _
         ", dsSenhaAtivacaoModulos = " & parDados.Fields("dsSenhaAtivacaoModulos").SQLStringNull & _
         ", idEmpresaProprietaria = " & parDados.Fields("idEmpresaProprietaria").AsInteger, 512, Nothing)

    End Function

    ''' <summary>
    ''' Loads the licence fields of Parametros into parRetorno. Callers must test EOF, because a
    ''' table with no rows still returns True.
    ''' </summary>
    Friend Function xxxConsulta_Parametros(parRetorno As clsContainer) As Boolean

        ' dtServidor is the database server's current date with the time part removed, and the
        ' expiry day count is based on it.
        Dim strSQL As String = "SELECT dtExpiracao, dsSenhaLicenca, nmPrefeitura, nrSerie, nrUsuarios" &
            ", idEmpresaProprietaria, inLicencaModulos, nrHabilitacoes, dsCaminhoLIC" &
            ", CONVERT(DATE, GETDATE()) AS dtServidor" &
            " FROM Parametros"

        Return parRetorno.LoadFromSQL(strSQL, Nothing, 512, False)

    End Function

    Friend Function xxxAltera_Parametros_dtExpiracao(parDtExpiracao As String) As Boolean
        ' The date is stored as the given text, with single quotes doubled.
        Return supExecutaSQL("UPDATE Parametros SET dtExpiracao = '" & Replace(parDtExpiracao, "'", "''") & "'", 512, Nothing)
    End Function

    Friend Function xxxAltera_Parametros_idEmpresaProprietaria(paridEmpresaProprietaria As Short)

        xxxAltera_Parametros_idEmpresaProprietaria = supExecutaSQL("UPDATE Parametros SET" & _
             " idEmpresaProprietaria = " & CStr(paridEmpresaProprietaria), 512, Nothing)

    End Function

    ''' <summary>
    ''' Creates the table Usuario followed by the number in three digits, for example 7 gives
    ''' Usuario007. It does so only when no such table exists, so repeated calls do not fail.
    ''' </summary>
    Friend Function xxxCria_Tabela_SNE_UsuarioXXX(parNumero As Short) As Boolean

        Dim strNomeTabela As String

        strNomeTabela = "Usuario" & Format6(parNumero, "000")

        xxxCria_Tabela_SNE_UsuarioXXX = supExecutaSQL("IF NOT EXISTS " & _
         "(SELECT 1 FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = '" & strNomeTabela & "')" & _
         " CREATE TABLE " & strNomeTabela & " (dsCampoInutil VARCHAR(1))", 512, Nothing)

    End Function

    ''' <summary>
    ''' True when Parametros has at least one row; GravaLicenca then updates instead of inserting.
    ''' </summary>
    Friend Function xxxExiste_Parametros() As Boolean

        xxxExiste_Parametros = supExisteSQL("SELECT TOP 1 nrSerie FROM Parametros", 512, Nothing)

    End Function

    Friend Function xxxInsere_Parametros(parDados As clsContainer)

        ' The insert sets the licence columns from parDados and fills the other Parametros columns
        ' with fixed starting values.
        xxxInsere_Parametros = supExecutaSQL("INSERT INTO Parametros (" & _
         "  nrVersao" & _
         ", inUtilizacaoLog" & _
         ", inLimpezaAutomatica" & _
         ", nrDias" & _
         ", nmPrefeitura" & _
         ", nrSerie" & _
         ", dtExpiracao" & _
         ", nrUsuarios" & _
         ", dsSenhaLicenca" & _
         ", idEmpresaProprietaria" & _
         ", inLicencaModulos" & _
         ", dsSenhaAtivacaoModulos " & _
         ", nrHabilitacoes" & _
         ", nrVersaoSuporte" & _
         ", dsCaminhoLIC" & _
         ", nrTentativasAcesso" & _
         ", nrTentativasBloqueio" & _
         ")" & _
        " VALUES (" & _
         parDados.Fields("nrVersao").SQLInteger & _
         ", -1" & _
         ", 0" & _
         ", 0" & _
         ", " & parDados.Fields("nmPrefeitura").SQLStringNull & _
         ", " & parDados.Fields("nrSerie").SQLStringNull & _
         ", " & supSQLDate(parDados.Fields("dtExpiracao").AsDate) & _
         ", " & parDados.Fields("nrUsuarios").AsInteger & _
         ", " & parDados.Fields("dsSenhaLicenca").SQLStringNull & _
         ", " & parDados.Fields("idEmpresaProprietaria").AsInteger & _
         ", " & parDados.Fields("inLicencaModulos").SQLStringNull & _
         ", " & parDados.Fields("dsSenhaAtivacaoModulos").SQLStringNull & _
         ", " & If(parDados.Fields("nrHabilitacoes").AsString = "", "NULL", parDados.Fields("nrHabilitacoes").AsString) & _
         ", 1" & _
         ", " & parDados.Fields("dsCaminhoLIC").SQLStringNull & _
         ", 3" & _
         ", 0" & _
         ")", 512, Nothing)

    End Function

    ''' <summary>
    ''' Drops Usuario plus the three-digit number, such as Usuario004, and only when that table
    ''' exists.
    ''' </summary>
    Friend Function xxxRemove_Tabela_SE_UsuarioXXX(parNumero As String) As Boolean

        Dim strNomeTabela As String

        strNomeTabela = "Usuario" & Format6(parNumero, "000")

        xxxRemove_Tabela_SE_UsuarioXXX = supExecutaSQL("IF EXISTS " &
            "(SELECT 1 FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = '" & strNomeTabela & "')" &
            " DROP TABLE " & strNomeTabela, 512, Nothing)

    End Function

    'Outras rotinas de negocio
    '-------------------------

    Private Sub zzzAtribuiValores()
        ' Copies client name, licensed user count, company and serial from Parametros into the
        ' globals. A /EMPRESA: switch on the command line overrides the stored company: /EMPRESA:0
        ' gives 0, and anything else after the prefix gives 1.
        On Error GoTo errUnexpected

        Dim intCdEmpresa As Short, blnCDEmpresa As Boolean, rstX As DAORecordset

        blnCDEmpresa = False
        intCdEmpresa = 0

        If InStr(UCase(glbVbCommand), "/EMPRESA:") > 0 Then

            blnCDEmpresa = True
            intCdEmpresa = If(InStr(UCase(glbVbCommand), "/EMPRESA:0") > 0, 0, 1)

        End If

        If supConsultaSQL("SELECT nmPrefeitura, nrSerie, nrUsuarios" & _
                          ", idEmpresaProprietaria" & _
                          " FROM Parametros", 512, Nothing, rstX) Then

            If Not rstX.EOF Then

                glbGenericas.NomeCliente = rstX("nmPrefeitura").Value & ""
                glbGenericas.NumeroUsuariosLicenciados = rstX("NrUsuarios").Value
                glbGenericas.EmpresaProprietaria = If(blnCDEmpresa, intCdEmpresa, rstX("idEmpresaProprietaria").Value)
                glbNumeroSerieCopia = rstX("nrSerie").Value & ""

            End If

            rstX.Close()

        End If

        Exit Sub

errUnexpected:

        Call glbInstanciaTratamentoErros.EmiteMensagemErro(Err.Number)

    End Sub
    '--------------------------------------------------------------------------------------------------------------------------
    Private Function zzzBinarioParaHexadecimal(parValorBinario As Object) As String

        ' Writes each element of an array as two upper-case hex digits, so {10, 255} gives "0AFF";
        ' a value that is not an array gives "".
        Dim intI As Integer, strHexadecimal As String

        strHexadecimal = ""

        If (VarType6(parValorBinario) And VariantType.Array) = VariantType.Array Then

            For intI = 0 To UBound(parValorBinario)

                strHexadecimal = strHexadecimal & Right$("0" & Hex$(CInt(parValorBinario(intI))), 2)

            Next

        End If

        zzzBinarioParaHexadecimal = strHexadecimal

    End Function
    '--------------------------------------------------------------------------------------------------------------------------
    Private Function zzzCalculaModulosAtivos(parModulos As String) As Double

        ' Sums 2^n for each comma-separated module number: "1,3" gives 2 + 8 = 10, and "" gives 0.
        ' Adding a trailing comma lets the loop cut every item, including the last, at a comma.
        Dim strTemp As String, dblSoma As Double

        strTemp = ""

        If parModulos <> "" Then

            strTemp = parModulos & ","

            Do While strTemp <> ""

                dblSoma = dblSoma + (2 ^ (Val(Left$(strTemp, InStr(strTemp, ",") - 1))))

                strTemp = Mid$(strTemp, InStr(strTemp, ",") + 1)

            Loop

        End If

        zzzCalculaModulosAtivos = dblSoma

    End Function

    ''' <summary>
    ''' Makes the UsuarioNNN tables match the user count. With 3 it ensures Usuario001 to Usuario003
    ''' exist and drops Usuario004 to Usuario999. Creation stops at the first failure, and then
    ''' nothing is dropped; dropping stops at its own first failure.
    ''' </summary>
    Private Sub zzzControlaNumeroUsuarios(parNumeroUsuarios As Short)

        Dim intNumero As Short

        For intNumero = 1 To parNumeroUsuarios
            If Not xxxCria_Tabela_SNE_UsuarioXXX(intNumero) Then Exit Sub
        Next

        For intNumero = parNumeroUsuarios + 1 To 999
            If Not xxxRemove_Tabela_SE_UsuarioXXX(intNumero) Then Exit For
        Next

    End Sub
    '--------------------------------------------------------------------------------------------------------------------------
    Private Function zzzDescriptografar(parEntrada As Object, parSenha As String) As Object

        ' Decrypts parEntrada with Rijndael, using a 256-bit key derived from parSenha with
        ' 256-bit Haval hashing. Returns "" when the library licence is refused or any step raises
        ' an error.
        Dim objXceedEncrypt As XceedEncryptionLib.XceedEncryption

        On Error GoTo errUnexpected

        objXceedEncrypt = New XceedEncryptionLib.XceedEncryption

        If Not objXceedEncrypt.License(LICENCA_BIBLIOTECA_XCEED) Then

            zzzDescriptografar = ""

            Exit Function

        End If

        Dim objXceedEncryptMet As XceedEncryptionLib.XceedRijndaelEncryptionMethod

        objXceedEncryptMet = New XceedEncryptionLib.XceedRijndaelEncryptionMethod

        With objXceedEncryptMet

            .HashingMethod = New XceedEncryptionLib.XceedHavalHashingMethod

            .HashingMethod.HashSize = 256

            .SetSecretKeyFromPassPhrase(parSenha, 256)

            .EncryptionMode = XceedEncryptionLib.EXEEncryptionMode.emoFreeBlocks

            .PaddingMethod = XceedEncryptionLib.EXEPaddingMethod.epmFIPS81

        End With

        objXceedEncrypt.EncryptionMethod = objXceedEncryptMet

        zzzDescriptografar = objXceedEncrypt.Decrypt(parEntrada, True)

        Exit Function

errUnexpected:

        objXceedEncrypt = Nothing

        zzzDescriptografar = ""

    End Function
    '--------------------------------------------------------------------------------------------------------------------------
    Private Function zzzHexadecimalParaBinario(parHex As String) As Object

        ' Converts hex text to a byte array, two digits per byte, so "0AFF" gives {10, 255}. The
        ' array grows by one element per pair.
        Dim arrDados() As Byte, lngI As Integer

        For lngI = 0 To Len(parHex) - 1 Step 2

            ' lngI is always even, so lngI / 2 is a whole number and indexes the array exactly.
            ReDim Preserve arrDados(lngI / 2)

            arrDados(lngI / 2) = Val("&H" & Mid$(parHex, lngI + 1, 2))

        Next

        zzzHexadecimalParaBinario = arrDados

    End Function
    '--------------------------------------------------------------------------------------------------------------------------
    Private Function zzzHexadecimalParaString(parHex As String) As String

        ' Converts hex text to characters, two digits per character, so "4142" gives "AB". This
        ' decodes the message part of a licence.
        Dim intI As Short, strHexAux As String, strAscii As String

        strHexAux = ""
        strAscii = ""

        For intI = 1 To Len(parHex) Step 2

            strHexAux = Mid$(parHex, intI, 2)

            strAscii = strAscii & Chr6(Val("&H" & strHexAux))

        Next

        zzzHexadecimalParaString = strAscii

    End Function
    '--------------------------------------------------------------------------------------------------------------------------
    Private Function zzzObtemDadosChavePublica() As String

        ' Reads the CHAVEPUBLICA resource of type CRIPTOGRAFIA as text. The text is hex and is
        ' later turned back into bytes and decrypted.
        zzzObtemDadosChavePublica = System.Text.Encoding.Default.GetString(VisualBasic6_Support.LoadResData6("CHAVEPUBLICA", "CRIPTOGRAFIA"))

    End Function
    '--------------------------------------------------------------------------------------------------------------------------
    Private Function zzzObtemSenhaLicenca() As String

        ' Returns the stored licence string, or "" when the table has no rows.
        Dim rstX As DAORecordset

        zzzObtemSenhaLicenca = ""

        If supConsultaSQL("SELECT dsSenhaLicenca FROM Parametros", 512, Nothing, rstX) Then

            If Not rstX.EOF Then zzzObtemSenhaLicenca = rstX("dsSenhaLicenca").Value & ""

        End If

        rstX.Close()

    End Function
    '--------------------------------------------------------------------------------------------------------------------------
    Private Function zzzRetornaConteudoArquivo(parNomeArquivo As String, ByRef parConteudoArquivo As String) As Boolean

        ' Reads the whole file as text and drops a signature trailer, recognised by a tab 17
        ' characters from the end (a tab plus 16 hash characters). Returns False when the file is
        ' missing or cannot be read.
        Try

            If Not supArquivoExiste(parNomeArquivo) Then

                supMsgBox("Não foi possível encontrar o arquivo """ & parNomeArquivo & """.", MsgBoxStyle.Exclamation, "")

                Return False

            End If

            parConteudoArquivo = System.Text.Encoding.Default.GetString(System.IO.File.ReadAllBytes(parNomeArquivo))

            ' A file without that tab is returned unchanged, so unsigned files are hashed as they
            ' are.
            If Left$(Right$(parConteudoArquivo, 17), 1) = vbTab Then
                parConteudoArquivo = Left$(parConteudoArquivo, Len(parConteudoArquivo) - 17)
            End If

            Return True
        Catch objException As Exception

            ' Error 7 is Visual Basic's out-of-memory error, shown here as the file being too
            ' large to sign; other errors get the standard error message.
            If Err.Number = 7 Then
                glbGenericas.EmiteMensagem("O arquivo é muito grande para possuir uma assinatura MD5.", MsgBoxStyle.Exclamation)
                parConteudoArquivo = ""
            Else
                Call glbInstanciaTratamentoErros.EmiteMensagemErro(Err.Number)
            End If

            Return False
        End Try

    End Function
    '--------------------------------------------------------------------------------------------------------------------------
    Private Function zzzAtualizaLicencaWeb(parParametros As clsContainer) As Boolean

        ' Shows a progress window, which cannot be cancelled, while the web check runs. Because
        ' the core method catches its own exceptions, the window is always hidden afterwards.
        Dim progresso As New clsProgresso

        progresso(1) = "Aguarde, verificando"
        progresso(2) = "informações da licença..."
        progresso.TipoImagem = enuImagemProgresso.Processo
        progresso.BotaoCancela = False
        progresso.MostraJanela()
        Dim blnAtualizou As Boolean = zzzAtualizaLicencaWebCore(parParametros)
        progresso.EscondeJanela()
        Return blnAtualizou

    End Function

    ''' <summary>
    ''' Downloads the current licence for the stored serial. It returns True only when the web
    ''' service reports an expiration date different from the stored one and a licence that passes
    ''' VerificaChavePublicaValida and GravaLicenca. Every other case returns False, and the caller
    ''' then goes on with the normal expiry checks.
    ''' </summary>
    Private Function zzzAtualizaLicencaWebCore(parParametros As clsContainer) As Boolean

        Dim objCrypto As New LannoLia.suInterop.Rotinas, strSerie As String, dicParametros As New VB6Dictionary, strLicenca As String, CSSE As New clsXML

        strSerie = ""
        strLicenca = ""

        Try

            strSerie = parParametros.Fields("nrSerie").AsString

            ' The request carries the serial and the configured proxy, proxy user and proxy
            ' password.
            strLicenca = objCrypto.DownloadString("http://webservices.example/Service1.asmx/ObterXMLlicenca?pNrSerie=" & strSerie, "", "", "", supRetornaProxy(), supRetornaProxyUsuario(), supRetornaProxySenha())

            CSSE.CriaDocumento()

            ' The response is XML whose root element's inner text is itself an XML document, so it
            ' is loaded twice.
            If Not CSSE.CarregaXML(strLicenca) Then Return False

            strLicenca = CSSE.DocumentoXml.DocumentElement.InnerText

            If strLicenca = "" Then Return False

            If Not CSSE.CarregaXML(strLicenca) Then Return False

            strLicenca = CSSE.ObtemValor("/LicencaProduto/DTVALIDADE")

            If Not IsDate6(strLicenca) Then Return False

            ' An unchanged expiration date means there is nothing new, so the licence is not
            ' written again.
            If CDate6(strLicenca) = parParametros.Fields("dtExpiracao").AsDate Then Return False

            strLicenca = CSSE.ObtemValor("/LicencaProduto/LIC")

            If Not VerificaChavePublicaValida(strLicenca, dicParametros) Then Return False

            ' The stored LIC path is kept; when it is empty the default is the application folder
            ' plus the serial and ".lic".
            dicParametros("CaminhoLIC") = parParametros.Fields("dsCaminhoLIC").AsString

            If dicParametros("CaminhoLIC") = "" Then dicParametros("CaminhoLIC") = supPathCombine(supAppPath(), strSerie & ".lic")

            Dim gravouLicenca As Boolean = GravaLicenca(dicParametros)

            If gravouLicenca Then

                ' The global serial is updated only after the licence was saved, and the remote
                ' log entry is written only then.
                glbNumeroSerieCopia = strSerie
                supLogRemoto("SU_INF_0008", Nothing)

            End If

            Return gravouLicenca

        Catch objException As Exception

            If supTrataErro(Err, "") Then Stop

            Return False

        End Try

    End Function

    '--------------------------------------------------------------------------------------------------------------------------
    Private Function zzzRetornaMD5(parNomeArquivo As String, Optional ByRef parConteudoArquivo As String = "") As String

        ' Same CryptoAPI chain as AssinaturaMD5EmString, applied to the file content with its
        ' trailer removed. It returns the 16 raw hash characters, not hex, because that is the
        ' form InsereAssinaturaMD5Arquivo writes and ValidaAssinaturaMD5Arquivo compares.
        Dim ArrayMD5() As Byte, pdwDataLen As Integer, Resposta As Integer

        Dim hCryptProv As IntPtr, Handle As IntPtr

        On Error GoTo errUnexpected

        ' parConteudoArquivo is filled here, so a caller that passes a variable gets the exact
        ' content that was hashed.
        If Not zzzRetornaConteudoArquivo(parNomeArquivo, parConteudoArquivo) Then

            zzzRetornaMD5 = ""

            Exit Function

        End If

        Resposta = CryptAcquireContext(hCryptProv, "", "", PROV_RSA_FULL, CRYPT_VERIFYCONTEXT)

        If Resposta Then

            Resposta = CryptCreateHash(hCryptProv, CALG_MD5, 0, 0, Handle)

            If Resposta Then

                Resposta = CryptHashData(Handle, parConteudoArquivo, Len(parConteudoArquivo), 0)

                If Resposta Then

                    Resposta = CryptGetHashParam(Handle, HP_HASHSIZE, pdwDataLen, 4, 0)

                    If Resposta Then

                        ReDim ArrayMD5(pdwDataLen - 1)

                        Resposta = CryptGetHashParam(Handle, HP_HASHVAL, ArrayMD5(0), pdwDataLen, 0)

                        If Resposta Then

                            zzzRetornaMD5 = StrConv6(ArrayMD5, VBA.VbStrConv.vbUnicode)

                        End If

                    End If

                End If

                CryptDestroyHash(Handle)

            End If

        End If

        Call CryptReleaseContext(hCryptProv, 0)

        If Resposta = 0 Then Err.Raise(Err.LastDllError)

        Exit Function

errUnexpected:

        Call glbInstanciaTratamentoErros.EmiteMensagemErro(Err.Number)

    End Function
    '--------------------------------------------------------------------------------------------------------------------------
    Private Function zzzRetornaMD5StringLegivel(parMD5 As String) As String

        ' Writes the first 16 characters as hex, high nibble first: character code 171 gives 171 \
        ' 16 = 10, which is "a", and 171 And 15 = 11, which is "b", so the pair is "ab".
        Dim intI As Short, strMD5Legivel As String

        strMD5Legivel = ""

        For intI = 0 To 15

            strMD5Legivel = strMD5Legivel & Mid$("0123456789abcdef", Asc(Mid$(parMD5, intI + 1, 1)) \ 16 + 1, 1) & Mid$("0123456789abcdef", (Asc(Mid$(parMD5, intI + 1, 1)) And 15) + 1, 1)

        Next

        zzzRetornaMD5StringLegivel = strMD5Legivel

    End Function

    '--------------------------------------------------------------------------------------------------------------------------

    Private Function zzzValidaLicencaUsoChavePublica(parLicenca As String, parChavePublica As String, ByRef parMensagem As String) As Boolean

        ' A licence is the signature in hex, a comma, then the message in hex. Without a comma it
        ' returns False; otherwise the decoded message goes back through parMensagem and the
        ' result is that of the signature check.
        Dim intSeparador As Short, strAssinatura As String

        strAssinatura = ""

        intSeparador = InStr(parLicenca, ",")

        If intSeparador = 0 Then

            zzzValidaLicencaUsoChavePublica = False

            Exit Function

        End If

        strAssinatura = Left$(parLicenca, intSeparador - 1)

        parMensagem = Mid$(parLicenca, intSeparador + 1)

        parMensagem = zzzHexadecimalParaString(parMensagem)

        zzzValidaLicencaUsoChavePublica = zzzVerificarAssinatura(parChavePublica, parMensagem, strAssinatura)

    End Function

    '--------------------------------------------------------------------------------------------------------------------------

    Private Function zzzVerificarAssinatura(parChavePublica As String, parMensagem As String, parAssinatura As String) As Boolean

        ' Chooses how to verify the signature. A 64-bit process uses the helper executable under
        ' the 32-bit Program Files folder when it exists, the copy in the web application's bin
        ' folder outside the desktop, and otherwise the COM path. A 32-bit process always uses the
        ' COM path.
        Dim strSUSecurity As String

        If Environment.Is64BitProcess Then

            Dim clxAmbiente = System.Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86)


            strSUSecurity = IO.Path.Combine(clxAmbiente, "TORRAVO", "Comum", "NET", "SUSecurity.exe")

            If IO.File.Exists(strSUSecurity) Then

                '### Windows x64 + .NET/COM ###

                Return zzzVerificarAssinaturaSUSecurity(strSUSecurity, parChavePublica, parMensagem, parAssinatura)

            ElseIf Not supAmbienteDesktop() Then

                '### Windows x64 / Suite Web + .NET/COM ###

                Return zzzVerificarAssinaturaAmbienteWeb(parChavePublica, parMensagem, parAssinatura)

            Else

                '### Windows x64 + COM (32bits) ###

                Return zzzVerificarAssinaturaAmbienteDesktop(parChavePublica, parMensagem, parAssinatura)

            End If

        Else

            '### Windows x86 + .NET/COM ###

            Return zzzVerificarAssinaturaAmbienteDesktop(parChavePublica, parMensagem, parAssinatura)

        End If

    End Function

    '--------------------------------------------------------------------------------------------------------------------------

    Private Function zzzVerificarAssinaturaAmbienteDesktop(parChavePublica As String, parMensagem As String, parAssinatura As String) As Boolean

        ' Decrypts the public key with SENHA_CHAVE_PUBLICA and accepts it only if its 256-bit SHA
        ' hash, in hex, equals HASH_CHAVE_PUBLICA. It then verifies parAssinatura over parMensagem
        ' with that key. Any exception gives False.
        Dim objDescriptografia As Object, objAssinatura As XceedEncryptionLib.XceedHashing, strMD5 As Object

        Try

            Dim objDigital As XceedEncryptionLib.XceedSigning

            objDigital = New XceedEncryptionLib.XceedSigning

            If Not objDigital.License(LICENCA_BIBLIOTECA_XCEED) Then Return False

            objDescriptografia = zzzHexadecimalParaBinario(parChavePublica)

            objDescriptografia = zzzDescriptografar(objDescriptografia, SENHA_CHAVE_PUBLICA)

            ' The key is set on the signing object before its hash is checked, but Verify is
            ' reached only after that check passes.
            objDigital.SigningMethod.PublicKey = objDescriptografia

            objAssinatura = New XceedEncryptionLib.XceedHashing

            If Not objAssinatura.License(LICENCA_BIBLIOTECA_XCEED) Then Return False

            objAssinatura.HashingMethod = New XceedEncryptionLib.XceedSHAHashingMethod

            objAssinatura.HashingMethod.HashSize = 256

            objAssinatura.Hash(objDescriptografia, True)

            ' A key whose hash differs stops the check before the signature is loaded.
            If zzzBinarioParaHexadecimal(objAssinatura.HashingMethod.HashValue) <> HASH_CHAVE_PUBLICA Then Return False

            objDigital.SigningMethod.Signature = zzzHexadecimalParaBinario(parAssinatura)

            strMD5 = parMensagem

            Return objDigital.Verify(strMD5, True)

        Catch objException As Exception

            Return False

        End Try

    End Function

    Private Function zzzVerificarAssinaturaAmbienteWeb(parChavePublica As String, parMensagem As String, parAssinatura As String) As Boolean

        ' The helper is expected in the web application's bin folder. When it is missing, the
        ' exception reaches the error handler of VerificaChavePublicaValida, which returns False.
        Dim strSUSecurity As String = $"{supMapPath("~\bin")}\SUSecurity.exe"

        If Not File.Exists(strSUSecurity) Then Throw New ArgumentException("O arquivo 'SUSecurity.exe' não foi encontrado.")

        Return zzzVerificarAssinaturaSUSecurity(strSUSecurity, parChavePublica, parMensagem, parAssinatura)

    End Function

    Private Function zzzVerificarAssinaturaSUSecurity(parSUSecurity As String, parChavePublica As String, parMensagem As String, parAssinatura As String) As Boolean

        Dim clxP = New Process

        With clxP

            ' The key, message and signature are each passed as one quoted argument, with inner
            ' double quotes escaped as \". Output is redirected and no window is shown.
            .StartInfo = New ProcessStartInfo With
            {
                .FileName = parSUSecurity,
                .Arguments = """" & Replace(parChavePublica, """", "\""") & """ """ & Replace(parMensagem, """", "\""") & """ """ & Replace(parAssinatura, """", "\""") & """",
                .UseShellExecute = False,
                .RedirectStandardOutput = True,
                .CreateNoWindow = True
            }

            .Start()

            ' WaitForExit has no time limit, so the caller waits as long as the helper runs.
            .WaitForExit()

            ' A nonzero exit code means the signature is valid; exit code 0 means it is not.
            Return (.ExitCode <> 0)

        End With

    End Function

End Class
