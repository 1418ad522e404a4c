' Shared helpers for the application's forms and data: a deterministic string shuffle, Brazilian
' number formatting, "{n}" template filling, "name=value;" parameter editing, copying files and
' byte arrays into DAO binary fields in 32 KB chunks, and encoding a set of licensed module
' numbers. Many members only forward to the TALMERIA object or to the xxx data-access functions,
' so their behaviour lives there. Most procedures catch exceptions, hand Err to supTrataErro
' (which can halt with Stop when it returns True) and then return 0, False or leave the target
' untouched.
#Region "Imports"

Imports System.Windows.Forms
Imports VBLibrary

#End Region

Partial Public Module modTALMERIA

#Region "Strings Randômicas"

#Region "supEmbaralhaString"

    ''' <summary>
    ''' Reorders the characters of parString in a way fixed by the string itself. The decimal digits
    ''' of the sum of all character codes become the step sizes. Each step moves forward cyclically,
    ''' and any slot already taken is skipped. Example "abc": 97+98+99=294, so the steps are 2,9,4.
    ''' The start is 2, giving "b". Then 2+9=11 wraps to 2, which is used, so it moves to 3, giving
    ''' "c". Then 3+4=7 wraps to 1, giving "a". The result is "bca" and the function returns 3.
    ''' </summary>
    Public Function supEmbaralhaString(parString As String, ByRef parRetorno As String) As Integer

        ' Indexed by zero-based position, so input longer than 1024 characters raises an
        ' exception, and the Catch then returns 0.
        Dim strLetrasUsadas(0 To 1023) As Boolean  ' Indica quais letras já foram usadas
        Dim intC As Integer                        ' Contador auxiliar para laços matemáticos
        Dim intOrdem(0 To 15) As Integer           ' Vetor para armazenar chaves de ordem
        Dim bin_CharASCII(0 To 1023) As Integer    ' Memoriza os caracteres ASCII do Parâmetro
        Dim intCharBin As Integer
        Dim strDigitosOrdem As String       ' Dígitos para ordem das transformações
        Dim intTamOrdem As Integer
        Dim intI As Integer                 ' Ponteiro da Ordem
        Dim intPos As Integer               ' Ponteiro da stringa. $vNovaStr
        Dim intLetra As Integer             ' Ponteiro da Letra Usada
        Dim bolAchou As Boolean             ' Achou da pesquisa
        Dim intTam As Integer               ' Tamanho da string $vNovaStr
        Dim s_Ret As New System.Text.StringBuilder

        Try

            ' Cleared first so that every exit, including errors, leaves no stale value in the
            ' ByRef argument.
            parRetorno = ""

            If parString = "" Then
                supEmbaralhaString = 0: Exit Function
            End If

            intTam = Len(parString)

            For intC = 0 To intTam - 1
                bin_CharASCII(intC) = Asc(Mid(parString, intC + 1, 1))
            Next intC

            intCharBin = 0

            For intC = 0 To intTam - 1
                intCharBin = intCharBin + bin_CharASCII(intC)
            Next intC

            ' Implicit Integer-to-String conversion: a sum of 294 gives "294", whose characters
            ' are read back below as single-digit step sizes.
            strDigitosOrdem = intCharBin
            intTamOrdem = Len(strDigitosOrdem)

            For intC = 0 To intTamOrdem - 1
                intOrdem(intC) = strDigitosOrdem.Substring(intC, 1)
            Next intC

            intI = 1
            intLetra = 1

            ' The first digit of the sum is the starting position (1-based). It falls back to 1
            ' when the string is shorter than that.
            intPos = intOrdem(intI - 1)

            ' Quando posição supera o número de letras ÚTEIS, reinicia
            If intPos > intTam Then intPos = 1

            ' Runs intTam-1 times. The last free slot is appended after the loop, so each
            ' character is appended exactly once.
            Do While intLetra < intTam

                ' Adiciona a letra ao vetor que contém Embaralhada
                s_Ret.Append(Chr(bin_CharASCII(intPos - 1)))
                ' Anota que esta letra está usada para não repetir
                strLetrasUsadas(intPos - 1) = True
                ' Avança e se ultrapassar a String de Ordem configurada reinicializa
                intI = intI + 1
                ' Pula para a próxima letra. Se ultrapassar a String de Ordem configurada reinicializa
                If intI > intTamOrdem Then intI = 1
                ' Pula para a próxima casa da configuração
                intPos = intPos + intOrdem(intI - 1)
                ' Se ultrapassou o limite de letras úteis, dá a volta pelo início Cíclico
                Do While intPos > intTam
                    intPos = intPos - intTam
                Loop
                ' Avança cada letra
                intLetra = intLetra + 1

                ' Se ocupado, avança usadas para o limite
                Do

                    ' Linear probing: moves forward one slot at a time, wrapping, until an unused
                    ' position is found. A free slot always exists inside this loop because
                    ' intLetra is still below intTam.
                    bolAchou = strLetrasUsadas(intPos - 1)

                    If bolAchou Then
                        intPos = intPos + 1
                    Else
                        Exit Do
                    End If

                    ' Se última letra inexistente no vetor, dá a volta pelo início Cíclico
                    Do While intPos > intTam
                        intPos = intPos - intTam
                    Loop
                Loop

            Loop

            ' Salva a última letra neste loop para evitar nova chamada de Mid$ 
            s_Ret.Append(Chr(bin_CharASCII(intPos - 1)))

            ' Transfere para parâmetro no final
            parRetorno = s_Ret.ToString

            ' Guard: any length mismatch returns -1 with the marker text instead of a partial
            ' result.
            If Len(parRetorno) <> intTam Then
                ' Símbolo de ERRO
                parRetorno = "#ERROR"
                supEmbaralhaString = -1
                Exit Function
            Else
                supEmbaralhaString = intTam
            End If

        Catch X As Exception

            If supTrataErro(Err, "") = True Then Stop

            supEmbaralhaString = 0

        End Try

    End Function

#End Region

#End Region

#Region "supEncerraAplicacao"

    Public Sub supEncerraAplicacao()
        TALMERIA.supEncerraAplicacao()
    End Sub

#End Region

#Region "supPertence"

    ''' <summary>
    ''' Returns True as soon as any element of the ParamArray equals parValor, using late-bound
    ''' Object "=" comparison. With no extra arguments UBound is -1, the loop does not run, and the
    ''' result is False.
    ''' </summary>
    Public Function supPertence(parValor As Object, ParamArray parColecao() As Object) As Boolean

        For intI As Integer = 0 To UBound(parColecao)
            If parColecao(intI) = parValor Then
                supPertence = True
                Exit Function
            End If
        Next intI

        Return False

    End Function

#End Region

#Region "supEscondeProgresso"

    Public Sub supEscondeProgresso()
        TALMERIA.supEscondeProgresso()
    End Sub

#End Region

#Region "supExcluiArquivo"

    ''' <summary>
    ''' Any failure raised by Kill, such as a missing, locked or read-only file, is swallowed and
    ''' reported only as False.
    ''' </summary>
    Public Function supExcluiArquivo(parArquivo As String) As Boolean

        Try

            Kill(parArquivo)

            Return True

        Catch
            Return False
        End Try

    End Function

#End Region

#Region "supExcluiArquivoBanco"

    Friend Function supExcluiArquivoBanco(parCodigo As Integer) As Boolean
        Return xxxApaga_SU_Arquivo(parCodigo)
    End Function

#End Region

#Region "supExecutaShell"

    Public Function supExecutaShell(parComando As String, Optional parEstiloJanela As Short = 0) As Integer
        Return TALMERIA.supExecutaShell(parComando, parEstiloJanela)
    End Function

#End Region

#Region " supExibeTermosUso "

    Friend Sub supExibeTermosUso()
        clrTermosUso.MostraJanelaSeNecessario()
    End Sub
#End Region

#Region "supExportaArquivoBanco"

    ''' <summary>
    ''' parCaminho is taken without an extension: the extension of the stored nmArquivo is appended.
    ''' For example, "C:\Temp\doc" and "rel.pdf" give "C:\Temp\doc.pdf". Returns that path on
    ''' success and "" when the query fails, no row exists or the write fails.
    ''' </summary>
    Friend Function supExportaArquivoBanco(parCodigo As Integer, parCaminho As String) As String

        Dim strRet As String = ""
        Dim rst As DAORecordset = Nothing

        If xxxConsulta_SU_Arquivo(parCodigo, rst) = False Then
            supExportaArquivoBanco = "" : Exit Function
        End If

        If rst.EOF = False Then
            ' Only the first row of the recordset is exported.
            Dim strCaminho As String = parCaminho & IO.Path.GetExtension(rst("nmArquivo").Value)
            If supLeArquivoBanco(strCaminho, rst("sbArquivo")) Then
                strRet = strCaminho
            End If
        End If

        ' Closes the recordset on both the success and the write-failure paths. It is not reached
        ' when the query itself failed.
        rst.Close()

        Return strRet

    End Function

#End Region

#Region "supFechaForm"

    Public Sub supFechaForm()

        ' The parameterless overload passes Nothing, leaving TALMERIA to decide which form to
        ' close.
        supFechaForm(Nothing)

    End Sub

    Public Sub supFechaForm(parForm As Object)

        TALMERIA.supFechaForm(parForm)

    End Sub

#End Region

#Region "supFechaTodosForms"

    Public Function supFechaTodosForms(Optional parMensagem As String = "") As Boolean
        Return TALMERIA.supFechaTodosForms(parMensagem)
    End Function

#End Region

#Region "supFMsgBox"

    Public Function supFMsgBox(parMsg As String, parOpcoes As Integer, Optional parOpcaoPadrao As Integer = 0) As Integer
        Return TALMERIA.supFMsgBox(parMsg, parOpcoes, parOpcaoPadrao)
    End Function

#End Region

#Region "supFMsgBoxEx"

    <Obsolete>
    Public Function supFMsgBoxEx(parMsg As String, parOpcoes As Integer, Optional parOpcaoPadrao As Integer = 0, Optional parParametros As String = "") As Integer
        Return TALMERIA.supFMsgBoxEx(parMsg, parOpcoes, parOpcaoPadrao, parParametros)
    End Function

#End Region

#Region "supForm_KeyDown"

    ''' <summary>
    ''' Shared KeyDown handler. Esc closes a form through supFechaForm(), not necessarily parForm.
    ''' Ctrl+F3 shows the form's help context ID and the active control's, then copies the control's
    ''' ID to the clipboard.
    ''' </summary>
    Public Sub supForm_KeyDown(ByRef parKeyCode As Short, ByRef parShift As Short, parForm As Object)

        Dim strContextoHelp As String = ""

        Try

            If supTypeOfForm(parForm) = False Then Exit Sub

            ' A minimized form swallows the key by zeroing the ByRef key code, so the caller sees
            ' no key.
            If parForm.WindowState = FormWindowState.Minimized Then
                parKeyCode = 0
                Exit Sub
            End If

            Select Case parKeyCode
                Case Keys.Escape
                    supFechaForm()
                Case Keys.F3
                    ' In the VB6 Shift mask 2 is Ctrl alone, so Ctrl+Shift+F3 or a plain F3 does
                    ' nothing here.
                    If parShift = 2 Then
                        strContextoHelp = CStr(supActiveControlReal(parForm).HelpContextID)
                        supSMsgBox("A chave do help da função é" & parForm.HelpContextID & " e do campo é" & strContextoHelp & ".", vbInformation)
                        VB6Methods.Clipboard6.Clear()
                        VB6Methods.Clipboard6.SetText(strContextoHelp, -1)
                    End If
            End Select

        Catch X As Exception

            If supTrataErro(Err, "") = True Then Stop

        End Try

    End Sub

#End Region

#Region "Máscaras"

#Region "supFormataConteudo"

    ''' <summary>
    ''' Brazilian style, with a comma for decimals and a dot for thousands. An BravoVex control with
    ''' its own mask is left alone.
    ''' </summary>
    Public Sub supFormataConteudo(parCampo As Object)

        ' Example with Tag "x,2" and text "1234567,5": decimals are padded to "1234567,50". Dots
        ' are then inserted right to left at 4 and 1, giving "1.234.567,50".
        Dim strValor As String = ""
        Dim intI As Integer
        Dim intADepois As Short
        Dim strConteudo As String = ""

        Try

            ' Only an BravoVex control with a non-empty Mask is skipped. Any other object is
            ' formatted.
            If supTypeOfBravoVex(parCampo) = True Then If parCampo.Mask <> "" Then Exit Sub

            strValor = Trim(parCampo.Text)

            If strValor = "" Then parCampo.Text = "0" : Exit Sub

            ' Strips up to (comma position - 2) leading zeros, always keeping the digit just
            ' before the comma: "0012,5" becomes "12,5" and "00,5" becomes "0,5". With no comma,
            ' InStr returns 0 and nothing is stripped.
            For intI = 1 To InStr(strValor, ",") - 2

                If Left(strValor, 1) = "0" Then
                    strValor = Right(strValor, Len(strValor) - 1)
                End If

            Next

            If Left(strValor, 1) = "," Then
                strValor = "0" & strValor
            End If

            ' The Tag acts as a format model: a comma in it means a decimal part is required even
            ' if the user typed none.
            If InStr(strValor, ",") = 0 And InStr(parCampo.Tag, ",") > 0 Then strValor = strValor & ","

            If InStr(strValor, ",") > 0 Then

                ' The text after the comma in the Tag is read as the number of decimals. For "9,2"
                ' that is 2.
                intADepois = Mid(parCampo.Tag, InStr(parCampo.Tag, ",") + 1,
                            Len(parCampo.Tag) - InStr(parCampo.Tag, ","))

                ' Pads with zeros only up to that count. Extra decimals the user typed are kept,
                ' not truncated.
                If Len(Right(strValor, Len(strValor) - InStr(strValor, ","))) < CInt(intADepois) Then
                    strValor = strValor & New String("0", intADepois - Len(Right(strValor, Len(strValor) - InStr(strValor, ","))))
                End If

            End If

            ' strConteudo is rebuilt on each pass, while Left always reads strValor. This works
            ' because dots are inserted from the right, so the first intI characters of both
            ' strings still match.
            strConteudo = strValor

            If InStr(strValor, ",") > 0 Then
                intI = InStr(strValor, ",") - 1
            Else
                intI = Len(strValor)
            End If

            ' Starts three digits left of the comma, or of the end: for 7 integer digits intI runs
            ' 4, 1. With 3 or fewer digits the loop does not run.
            For intI = intI - 3 To 1 Step -3

                strConteudo = Left(strValor, intI) & "." & Mid(strConteudo, intI + 1)

            Next

            parCampo.Text = strConteudo

        Catch X As Exception

            If supTrataErro(Err, "") = True Then Stop

        End Try

    End Sub

#End Region

#End Region

#Region "supFormataString"

    ''' <summary>
    ''' ParamArray front end for supFormataStringArray, where "{0}" takes the first argument, "{1}"
    ''' the second, and so on.
    ''' </summary>
    Public Function supFormataString(parString As String, ParamArray parParametros() As String) As String
        Return supFormataStringArray(parString, parParametros)
    End Function

    ''' <summary>
    ''' Example: "{{0}} = {0}" with "x" returns "{0} = x". The doubled braces are first hidden as
    ''' "{§0§}" so the Replace of "{0}" cannot match them. The § marks are removed only at the end.
    ''' </summary>
    Friend Function supFormataStringArray(parString As String, parParametros() As String) As String

        Dim intI As Integer
        Dim intPos As Integer
        Dim bolMarcaHouve As Boolean

        ' Remove as duplicações das marcações
        intPos = InStr(parString, "{{")
        Do Until intPos = 0
            ' Se houve remoção, deve limpar as marcações posteriormente
            bolMarcaHouve = True
            ' Mantém o comprimento da String e substitui o texto "{{" para "{§" para identificar posteriormente
            Mid(parString, intPos, Len("{{")) = "{§"
            ' Novo Laço
            intPos = InStr(parString, "{{")
        Loop

        ' Remove as duplicações das marcações
        intPos = InStr(parString, "}}")
        Do Until intPos = 0
            ' Se houve remoção, deve limpar as marcações posteriormente
            bolMarcaHouve = True
            ' Mantém o comprimento da String e substitui o texto "}}" para "§}" para identificar posteriormente
            Mid(parString, intPos, Len("}}")) = "§}"
            ' Novo Laço
            intPos = InStr(parString, "}}")
        Loop

        ' With an empty parameter array UBound is -1 and no placeholder is replaced.
        For intI = 0 To UBound(parParametros)

            parString = Replace(parString, "{" & intI & "}", parParametros(intI))

        Next intI

        ' Se houve troca das marcações duplicadas por marcações únicas, refaz no retorno
        If bolMarcaHouve = True Then
            ' Remove do parâmetro o texto "§", mantendo uma única marcação
            parString = Replace(parString, "§", "")
        End If

        Return parString

    End Function

#End Region

#Region "supFormHeight"

    ''' <summary>
    ''' Sets the outer height so that the client area matches parTamanhoDesejado, using the
    ''' border-and-title difference (Height - ScaleHeight) against fixed amounts. Example: Height
    ''' 5000 and ScaleHeight 4500 give a difference of 500, which is above 405, so Height becomes
    ''' desired + 125. A difference of exactly 405 leaves the height unchanged.
    ''' </summary>
    Public Sub supFormHeight(parForm As Object, parTamanhoDesejado As Integer)

        Try

            If supTypeOfForm(parForm) = False Then Exit Sub

            If parForm.Height - parForm.ScaleHeight > 405 Then
                parForm.Height = parTamanhoDesejado + ((parForm.Height - parForm.ScaleHeight) - 375)
            ElseIf parForm.Height - parForm.ScaleHeight < 405 Then
                parForm.Height = parTamanhoDesejado - ((parForm.Height - parForm.ScaleHeight) - 375)
            End If

            ' Fixed dialogs get 75 more on top of the result above.
            If parForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog Then
                parForm.Height = parForm.Height + 75.0F
            End If

        Catch X As Exception

            If supTrataErro(Err, "") = True Then Stop

        End Try

    End Sub

#End Region

#Region "supFormWidth"

    ''' <summary>
    ''' Only FixedDialog forms are resized. Any other border style leaves the width as it is.
    ''' </summary>
    Public Sub supFormWidth(parForm As Object, parTamanhoDesejado As Integer)

        Try

            If parForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog Then
                parForm.Width = parTamanhoDesejado + 150.0F
            End If

        Catch X As Exception

            If supTrataErro(Err, "") = True Then Stop

        End Try

    End Sub

#End Region

#Region "supGeraGUID"

    Public Function supGeraGUID() As String

        ' Keeps the 36 characters after the first one returned by supRetornaGUID, in lower case.
        Return LCase(Mid(supRetornaGUID(False), 2, 36))

    End Function

#End Region

#Region "supGeraNomeTemporario"

    ''' <summary>
    ''' parPastaEspcial = -1 means the temp folder. Any other value is passed as a folder ID to
    ''' SHGetSpecialFolderPath, and the temp folder is used again if that call fails.
    ''' </summary>
    Public Function supGeraNomeTemporario(parPrefixo As String, Optional parPastaEspcial As Short = -1) As String

        Dim strCaminho As String = ""
        Dim intPos As Integer

        If parPastaEspcial = -1 Then

            ' Retorna o caminho do arquivo
            strCaminho = supGetTempPath()

        Else

            ' Pre-sized to 260 characters, the Windows MAX_PATH limit, because the API writes into
            ' the string buffer.
            strCaminho = Space(260)

            If SHGetSpecialFolderPath(0, strCaminho, parPastaEspcial, False) Then
                ' Quando o SHGetSpecialFolderPath executa, parece que o Windows coloca CHR$(0) no final da String
                intPos = InStr(strCaminho, Chr(0))
                ' Para que eu tenha certeza que só estou pegando a parte preenchida, não retorno o CHR$(0)
                If intPos > 0 Then
                    strCaminho = Left(strCaminho, intPos - 1)
                End If
            Else
                ' Deu erro, então pega o valor do Windows
                strCaminho = supGetTempPath()
            End If
        End If

        ' The final argument 0 asks supGetTempFileName to produce the unique part of the name
        ' itself.
        Return supGetTempFileName(strCaminho, parPrefixo, 0)

    End Function

#End Region

#Region "supGravaArquivoBanco"

    ''' <summary>
    ''' Streams the file into a DAO binary field. As DAO requires for AppendChunk, the caller must
    ''' already have the record in Edit or AddNew. Returns False only when the file is missing; an
    ''' empty file appends nothing and still returns True.
    ''' </summary>
    Public Function supGravaArquivoBanco(parCaminho As String, parCampoBinario As DAOField) As Boolean

        If supArquivoExiste(parCaminho) = False Then
            supGravaArquivoBanco = False : Exit Function
        End If

        ' FileShare.ReadWrite lets the file be read while another process keeps it open. Disposing
        ' the reader also closes the FileStream.
        Using binReader As New IO.BinaryReader(New IO.FileStream(parCaminho, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite))

            ' 32KB buffer chunks
            Dim buf As Byte() = binReader.ReadBytes(32768)

            ' Save data to database
            Do While (buf.Length > 0)

                parCampoBinario.AppendChunk(buf)
                ' ReadBytes returns an empty array at end of file, which ends the loop.
                buf = binReader.ReadBytes(32768)

            Loop

        End Using

        Return True

    End Function

    ''' <summary>
    ''' Same chunked append as supGravaArquivoBanco, but from memory. For 70000 bytes it appends
    ''' 32768, 32768 and 4464. An empty array appends nothing.
    ''' </summary>
    Public Function supGravaBytesBanco(parBytes As Byte(), parCampoBinario As DAOField) As Boolean

        Dim intSoFar As Integer
        Dim intChunkSize As Integer = 32768

        Do While parBytes.Length > intSoFar

            ' Ensure we do not store past end of buffer
            If (parBytes.Length - intSoFar < intChunkSize) Then
                intChunkSize = parBytes.Length - intSoFar
            End If

            ' A new array per chunk, sized exactly to the chunk so that the last, shorter piece
            ' carries no trailing zero bytes.
            Dim b(0 To intChunkSize - 1) As Byte

            ' Copy next chunk
            Array.Copy(parBytes, intSoFar, b, 0, intChunkSize)

            ' Add chunk to multi-field value
            parCampoBinario.AppendChunk(b)

            ' Track number of bytes saved
            intSoFar += intChunkSize
        Loop

        Return True

    End Function

#End Region

    ''' <summary>
    ''' parModulos is a list of module numbers, each followed by ";". Each number n adds 2^n, so
    ''' "1;3;" gives 2+8=10, and a repeated number is added twice. An empty string clears both
    ''' stored values by writing NULL.
    ''' </summary>
    Public Function supGravaLicencaModulos(parModulos As String) As Boolean

        Dim dblModulos As Double
        Dim dblValor As Double
        Dim strNrSerie As String = ""
        Dim strGeracao As String = ""
        Dim strModulos As String = ""
        Dim strCodificada As String = ""

        Try

            If parModulos <> "" Then
                ' Codifica todos os módulos no número correspondente do Banco de Dados
                Do While parModulos <> ""
                    ' The ";" terminator is required on every entry, including the last one.
                    dblModulos = dblModulos + (2 ^ Val(Mid(parModulos, 1, InStr(parModulos, ";") - 1)))
                    parModulos = Mid(parModulos, InStr(parModulos, ";") + 1)
                Loop

                strNrSerie = xxxRetorna_Parametros_nrSerie()

                ' Without a serial number nothing is stored and False is returned.
                If strNrSerie = "" Then supGravaLicencaModulos = False : Exit Function

                strGeracao = supCalculaSenhaExpiracao(VB6Methods.Format6(strNrSerie, "00000000000", 0, 0))

                dblValor = dblModulos

                ' The module total is offset by the numeric value of characters 4 to 7 of the
                ' serial number.
                dblValor = Val(Mid(strNrSerie, 4, 4)) + dblValor

                strCodificada = supCalculaDigitoModulo11(dblValor, False) & dblValor

                ' The value with its check digit is written as hex, zero-padded to 6 characters,
                ' after the code from supCalculaSenhaExpiracao.
                strCodificada = strGeracao & VB6Methods.String6(6 - Len(Hex(Val(strCodificada))), "0") & Hex(Val(strCodificada))

                ' Rebuilds the code from 12 of its characters in a fixed order and wraps it in
                ' single quotes, so it can be stored as a text literal. The two NULL values below
                ' are left unquoted.
                strGeracao = "'"
                strGeracao = strGeracao & Mid(strCodificada, 2, 1)
                strGeracao = strGeracao & Mid(strCodificada, 8, 1)
                strGeracao = strGeracao & Mid(strCodificada, 1, 1)
                strGeracao = strGeracao & Mid(strCodificada, 11, 1)
                strGeracao = strGeracao & Mid(strCodificada, 7, 1)
                strGeracao = strGeracao & Mid(strCodificada, 10, 1)
                strGeracao = strGeracao & Mid(strCodificada, 12, 1)
                strGeracao = strGeracao & Mid(strCodificada, 5, 1)
                strGeracao = strGeracao & Mid(strCodificada, 9, 1)
                strGeracao = strGeracao & Mid(strCodificada, 4, 1)
                strGeracao = strGeracao & Mid(strCodificada, 6, 1)
                strGeracao = strGeracao & Mid(strCodificada, 3, 1)
                strGeracao = strGeracao & "'"

                strModulos = dblModulos
            Else
                strGeracao = "NULL"
                strModulos = "NULL"
            End If

            If xxxAltera_Parametros_inLicencaModulos(strModulos, strGeracao) = False Then
                supGravaLicencaModulos = False : Exit Function
            End If

            Return True

        Catch X As Exception

            If supTrataErro(Err, "") = True Then Stop

            Return False

        End Try

    End Function

#Region " supGravaParametro "

    ''' <summary>
    ''' Sets one property in a "NAME=value;NAME=value" string. Example: ("A=1;B=2", " b ", "9")
    ''' returns "A=1;B=9", and ("A=1", "C", "3") returns "A=1;C=3".
    ''' </summary>
    Public Function supGravaParametro(parParametros As String, parPropriedade As String, parValor As String) As String

        Dim strPropriedade As String
        Dim bolEncontrouPropriedade As Boolean
        Dim strValor() As String
        Dim intI As Integer
        Dim strParametros() As String

        strPropriedade = UCase(Trim(parPropriedade))

        strParametros = VB6Methods.Split6(parParametros, ";", -1, CompareMethod.Binary)

        For intI = 0 To UBound(strParametros)
            If InStr(strParametros(intI), "=") > 0 Then
                ' The limit of 2 splits only at the first "=", so Join rebuilds exactly
                ' "name=newvalue" whatever the old value contained.
                strValor = VB6Methods.Split6(strParametros(intI), "=", 2, CompareMethod.Binary)
                ' Keys are compared trimmed and upper-cased, and only the first match is changed.
                ' Items without "=" are kept as they are.
                If UCase(Trim(strValor(0))) = strPropriedade Then
                    strValor(1) = parValor
                    strParametros(intI) = Join(strValor, "=")
                    bolEncontrouPropriedade = True
                    Exit For
                End If
            End If
        Next intI

        If bolEncontrouPropriedade = False Then
            ReDim Preserve strParametros(0 To UBound(strParametros) + 1)
            ' A new entry keeps the caller's original spelling of the name, not the upper-cased
            ' form.
            strParametros(UBound(strParametros)) = parPropriedade & "=" & parValor
        End If

        Return Join(strParametros, ";")

    End Function

#End Region


    ''' <summary>
    ''' The database is written first, and supAtribuiPropriedade runs only after a successful write.
    ''' On failure a DataException is thrown, leaving the in-memory value unchanged.
    ''' </summary>
    Public Sub supGravaPropriedade(parNome As String, parValor As Object)

        Dim strValor As String = Trim(parValor)

        If xxxAltera_SU_Parametros(parNome, strValor) = False Then
            Throw New Data.DataException("Não foi possível alterar os parâmetros do sistema.")
        End If

        supAtribuiPropriedade(parNome, strValor)

    End Sub

    ''' <summary>
    ''' Per-user values are stored as ordinary properties named "&lt;name&gt;_&lt;user&gt;". For
    ''' example, "Tema" for user 5 becomes "Tema_5".
    ''' </summary>
    Public Sub supGravaPropriedadeUsuario(parUsuario As Integer, parNome As String, parValor As Object)
        supGravaPropriedade(parNome & "_" & parUsuario, parValor)
    End Sub

#Region "supGravaTempoSessaoWeb"

    Public Sub supGravaTempoSessaoWeb(parMin As Integer)
        TALMERIA.supGravaTempoSessaoWeb(parMin)
    End Sub

#End Region

#Region "supGravaVariavelSessaoWeb"

    Public Sub supGravaVariavelSessaoWeb(parChave As String, parValor As String)
        TALMERIA.supGravaVariavelSessaoWeb(parChave, parValor)
    End Sub

#End Region

End Module
