' Creates and reads ZIP archives through the native zlibwapi library. File data is streamed in
' 16384-byte blocks with Win32 CreateFile, ReadFile and WriteFile, and Progresso is raised after
' every block. One handle, glfArquivoZip, is shared by all members: Abre opens it for reading or
' writing and records the mode, Adiciona writes entries, Lista, Extrai and ExtraiTudo walk or
' locate entries, and Fecha closes it with the matching call. The archive comment is read into
' Comentario when reading and written from it when a written archive is closed. Unreadable
' sources, entries that cannot be opened, files that cannot be created and failed extractions
' raise errors through Err.Raise with vbObjectError.
Imports System.Runtime.InteropServices
Imports VBLibrary

<ProgId("dorsaBex.clsZIP")> _
<VB6Object("dorsaBex.clsZIP")> _
Public Class clsZIP
    ' ==============================================================================
    ' Unidade....: ZIP
    ' Descrição..: Tratamento de arquivos ZIP via Win32
    ' Observações:
    ' ==============================================================================

    ' --- Estruturas --------------------------------------------------------------
    <StructLayout(LayoutKind.Sequential)> Friend Structure ZIP_FILEINFO
        ''' <summary>
        ''' Sequential layout lets the structure go by reference to zipOpenNewFileInZip with its
        ''' fields in declaration order. Adiciona fills only tmz_date and leaves the other fields at
        ''' zero.
        ''' </summary>
        Dim tmz_date As TM_ZIP
        Dim dosDate As Int32
        Dim internal_fa As Int32
        Dim external_fa As Int32
    End Structure

    ''' <summary>
    ''' Adiciona stores tm_mon counting from zero and tm_year as the full year.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Friend Structure TM_ZIP
        Dim tm_sec As Int32
        Dim tm_min As Int32
        Dim tm_hour As Int32
        Dim tm_mday As Int32
        Dim tm_mon As Int32
        Dim tm_year As Int32
    End Structure

    ''' <summary>
    ''' Filled by unzGetGlobalInfo: number_entry sizes the array that Lista returns, and
    ''' size_comment sizes the comment buffer.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Friend Structure UNZ_GLOBAL_INFO
        Dim number_entry As Int32
        Dim size_comment As Int32
    End Structure

    ''' <summary>
    ''' Filled by unzGetCurrentFileInfo; only uncompressed_size is read, as the progress total
    ''' during extraction.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Friend Structure UNZ_FILE_INFO
        Dim Version As Int32
        Dim version_needed As Int32
        Dim flag As Int32
        Dim compression_method As Int32
        Dim dosDate As Int32
        Dim crc As Int32
        Dim compressed_size As Int32
        Dim uncompressed_size As Int32
        Dim size_filename As Int32
        Dim size_file_extra As Int32
        Dim size_file_comment As Int32
        Dim disk_num_start As Int32
        Dim internal_fa As Int32
        Dim external_fa As Int32
        Dim tmu_date As TM_ZIP
    End Structure

    ' --- Delegates ---------------------------------------------------------------
    Delegate Sub ProgressoEventHandler(ByVal Processado As Integer, ByVal Total As Integer)

    ' --- Eventos -----------------------------------------------------------------
    Event Progresso As ProgressoEventHandler

    ' --- Constantes --------------------------------------------------------------
    Private Const UNZ_OK As Int16 = 0
    Private Const Z_DEFLATED As Int16 = 8

    Private Const GENERIC_READ As Int32 = &H80000000
    Private Const GENERIC_WRITE As Int32 = &H40000000
    Private Const CREATE_ALWAYS As Int16 = 2
    Private Const OPEN_EXISTING As Int16 = 3
    Private Const FILE_SHARE_READ As Int16 = &H1
    Private Const FILE_ATTRIBUTE_NORMAL As Int16 = 128
    ''' <summary>
    ''' Block size for both directions. In Adiciona, a read shorter than this block also marks the
    ''' end of the source file.
    ''' </summary>
    Private Const BUF_SIZE As Int16 = 16384

    ' --- Variáveis privadas ------------------------------------------------------
    Private glfArquivoZip As IntPtr
    ''' <summary>
    ''' Tells Fecha whether unzClose or zipClose releases the handle.
    ''' </summary>
    Private glfModoAbertura As enuModoAberturaZip
    Private glfComentario As String = ""

    ' --- APIs --------------------------------------------------------------------
    Private Declare Function zipOpen Lib "zlibwapi" (ByVal pathname As String, ByVal append As Int32) As IntPtr
    Private Declare Function zipClose Lib "zlibwapi" (ByVal File As IntPtr, ByVal global_comment As String) As Int32

    Private Declare Function zipOpenNewFileInZip Lib "zlibwapi" (ByVal File As IntPtr, _
                                                                 ByVal FileName As String, _
                                                                 ByRef zipfi As ZIP_FILEINFO, _
                                                                 ByRef extrafield_local As Int32, _
                                                                 ByVal size_extrafield_local As Int32, _
                                                                 ByRef extrafield_global As Int32, _
                                                                 ByVal size_extrafield_global As Int32, _
                                                                 ByVal Comment As String, _
                                                                 ByVal method As Int32, _
                                                                 ByVal level As Int32) As Int32

    ''' <summary>
    ''' Passing the first array element ByRef hands the native call the start of the buffer, from
    ''' which bufLen bytes are read.
    ''' </summary>
    Private Declare Function zipWriteInFileInZip Lib "zlibwapi" (ByVal File As IntPtr, _
                                                                 ByRef buf As Byte, _
                                                                 ByVal bufLen As Int32) As Int32

    Private Declare Function zipCloseFileInZip Lib "zlibwapi" (ByVal File As IntPtr) As Int32

    Private Declare Function unzOpen Lib "zlibwapi" (ByVal Path As String) As IntPtr

    Private Declare Function unzClose Lib "zlibwapi" (ByVal File As IntPtr) As Int32

    Private Declare Function unzGetGlobalInfo Lib "zlibwapi" (ByVal File As IntPtr, _
                                                              ByRef pglobal_info As UNZ_GLOBAL_INFO) As Int32

    Private Declare Function unzGetGlobalComment Lib "zlibwapi" (ByVal File As IntPtr, _
                                                                 ByVal szComment As String, _
                                                                 ByVal uSizeBuf As Int32) As Int32

    Private Declare Function unzGoToFirstFile Lib "zlibwapi" (ByVal File As IntPtr) As Int32

    Private Declare Function unzGoToNextFile Lib "zlibwapi" (ByVal File As IntPtr) As Int32

    Private Declare Function unzLocateFile Lib "zlibwapi" (ByVal File As IntPtr, _
                                                           ByVal szFileName As String, _
                                                           ByVal iCaseSensitivity As Int32) As Int32

    Private Declare Function unzGetCurrentFileInfo Lib "zlibwapi" (ByVal File As IntPtr, _
                                                                   ByRef pfile_info As UNZ_FILE_INFO, _
                                                                   ByVal szFileName As String, _
                                                                   ByVal fileNameBufferSize As Int32, _
                                                                   ByRef extraField As Int32, _
                                                                   ByVal extraFieldBufferSize As Int32, _
                                                                   ByVal szComment As String, _
                                                                   ByVal commentBufferSize As Int32) As Int32

    Private Declare Function unzOpenCurrentFile Lib "zlibwapi" (ByVal File As IntPtr) As Int32

    Private Declare Function unzCloseCurrentFile Lib "zlibwapi" (ByVal File As IntPtr) As Int32

    Private Declare Function unzReadCurrentFile Lib "zlibwapi" (ByVal File As IntPtr, _
                                                                ByRef buf As Byte, _
                                                                ByVal bufLen As Int32) As Int32

    ''' <summary>
    ''' CreateFileA gives INVALID_HANDLE_VALUE, -1, on failure, which is why callers compare the
    ''' Int32 handle with -1.
    ''' </summary>
    Private Declare Function CreateFile Lib "kernel32" Alias "CreateFileA" (ByVal lpFileName As String, _
                                                                            ByVal dwDesiredAccess As Int32, _
                                                                            ByVal dwShareMode As Int32, _
                                                                            ByVal lpSecurityAttributes As Int32, _
                                                                            ByVal dwCreationDisposition As Int32, _
                                                                            ByVal dwFlagsAndAttributes As Int32, _
                                                                            ByVal hTemplateFile As Int32) As Int32

    Private Declare Function ReadFile Lib "kernel32" (ByVal hFile As Int32, _
                                                      ByRef lpBuffer As Byte, _
                                                      ByVal nNumberOfBytesToRead As Int32, _
                                                      ByRef lpNumberOfBytesRead As Int32, _
                                                      ByVal lpOverlapped As Int32) As Int32

    Private Declare Function WriteFile Lib "kernel32" (ByVal hFile As Int32, _
                                                       ByRef lpBuffer As Byte, _
                                                       ByVal nNumberOfBytesToWrite As Int32, _
                                                       ByRef lpNumberOfBytesWritten As Int32, _
                                                       ByVal lpOverlapped As Int32) As Int32

    ' --- Métodos públicos --------------------------------------------------------
    Property Comentario() As String
        Get
            Return Me.glfComentario
        End Get
        Set(ByVal value As String)
            Me.glfComentario = value
        End Set
    End Property
    ''' <summary>
    ''' Any mode other than suLeitura passes its numeric value straight to zipOpen as the append
    ''' argument, so the enum value chooses how zipOpen treats the target file. In read mode the
    ''' archive comment is loaded into Comentario at once.
    ''' </summary>
    Sub Abre(ByVal Arquivo As String, _
             Optional ByVal Modo As enuModoAberturaZip = enuModoAberturaZip.suNovo)
        Me.glfModoAbertura = Modo

        If Modo = enuModoAberturaZip.suLeitura Then
            Me.glfArquivoZip = unzOpen(Arquivo)
            Me.zzzCarregaComentario()
        Else
            Me.glfArquivoZip = zipOpen(Arquivo, Modo)
        End If
    End Sub

    ''' <summary>
    ''' Streams one file into a new entry of an archive opened for writing. A blank Arquivo returns
    ''' without doing anything. NomeNoZip defaults to the text after the last backslash, so
    ''' C:\dados\a.txt is stored as a.txt. Compressao 0 stores the data as it is, and any other
    ''' value deflates at that level, -1 being zlib's default level. The entry's time comes from
    ''' VB6Methods.FileDateTime6.
    ''' </summary>
    Sub Adiciona(ByVal Arquivo As String, _
                 Optional ByVal NomeNoZip As String = "", _
                 Optional ByVal Compressao As Int16 = -1)
        Dim Arq As Int32
        Dim ByteArray() As Byte

        ' Obtém a data do arquivo.
        Dim DataHora As Date
        Dim Bytes As Int32

        ' Obtém as informações sobre o arquivo.
        Dim FileInfo As ZIP_FILEINFO
        Dim Length As Int32, Total As Int32

        Arquivo = Trim(Arquivo)
        NomeNoZip = Trim(NomeNoZip)

        If Arquivo = "" Then
            Exit Sub
        End If

        If NomeNoZip = "" Then
            If InStr(Arquivo, "\") > 0 Then
                NomeNoZip = Mid$(Arquivo, InStrRev(Arquivo, "\") + 1)
            Else
                NomeNoZip = Arquivo
            End If
        End If

        DataHora = VB6Methods.FileDateTime6(Arquivo)

        FileInfo.tmz_date.tm_sec = Second(DataHora)
        FileInfo.tmz_date.tm_min = Minute(DataHora)
        FileInfo.tmz_date.tm_hour = Hour(DataHora)
        FileInfo.tmz_date.tm_mday = DateAndTime.Day(DataHora)
        ' tm_mon counts from zero, so a March time gives 2, while tm_year keeps the four-digit
        ' year.
        FileInfo.tmz_date.tm_mon = Month(DataHora) - 1
        FileInfo.tmz_date.tm_year = Year(DataHora)

        ' The file is opened before its entry, so a file that cannot be read (locked for writing by another
        ' process) or an entry that cannot be opened stores no empty entry and raises an error.
        Arq = CreateFile(Arquivo, GENERIC_READ, FILE_SHARE_READ, 0, OPEN_EXISTING, 0, 0)
        If Arq = -1 Then Err.Raise(vbObjectError, "clsZIP", "Não foi possível ler o arquivo " & Arquivo & ".")
        If zipOpenNewFileInZip(Me.glfArquivoZip, NomeNoZip, FileInfo, 0, 0, 0, 0, Nothing, _
            If(Compressao = 0, 0, Z_DEFLATED), Compressao) <> 0 Then
            ' The source handle is released before raising, because the error leaves the method.
            CloseHandle(Arq)
            Err.Raise(vbObjectError, "clsZIP", "Não foi possível adicionar o arquivo " & NomeNoZip & " ao ZIP.")
        End If
        ' Calcula o tamanho do arquivo a ser compactado para calcular o progresso dos eventos.
        Total = FileLen(Arquivo)
        ' Each pass reads up to 16384 bytes, and the loop ends on the first short read. A
        ' 40000-byte file takes reads of 16384, 16384 and 7232 and raises Progresso with 16384,
        ' 32768 and 40000 out of 40000. A file of exactly 32768 bytes needs a third read that
        ' returns 0, which repeats the 32768 event.
        ReDim ByteArray(BUF_SIZE - 1)
        Do
            ' Efetua o "loop" de leitura e compactação do arquivo.
            If ReadFile(Arq, ByteArray(0), BUF_SIZE, Length, 0) Then
                ' Only Length, the count actually read, is written to the entry.
                zipWriteInFileInZip(Me.glfArquivoZip, ByteArray(0), Length)
            End If
            ' Calcula o progresso do arquivo.
            Bytes = Bytes + Length
            ' Lança o evento de progresso.
            RaiseEvent Progresso(Bytes, Total)
        Loop While Length = BUF_SIZE
        CloseHandle(Arq)
        ' Closing the entry completes its data so the next Adiciona can open another entry; the
        ' archive stays open until Fecha.
        zipCloseFileInZip(Me.glfArquivoZip)
        VB6ArrayMethods.Erase6(ByteArray)
    End Sub

    ''' <summary>
    ''' Destino is the full path of the file to write, not a folder: the stored name is not appended
    ''' and no folders are created. Case flag 0 leaves the name comparison to the library's default.
    ''' A name that is not found writes nothing and raises no error.
    ''' </summary>
    Sub Extrai(ByVal NomeNoZip As String, _
               ByVal Destino As String)
        If unzLocateFile(Me.glfArquivoZip, NomeNoZip, 0) = 0 Then
            zzzExtraiAtual(Destino, False)
        End If
    End Sub

    ''' <summary>
    ''' unzGoToFirstFile and unzGoToNextFile return 0 while positioned on an entry, so the loop
    ''' visits the entries in archive order, and an empty archive writes nothing. Each entry goes
    ''' under Destino with its stored path, and an error raised by one entry stops the walk.
    ''' </summary>
    Sub ExtraiTudo(ByVal Destino As String)
        Dim I As Int32
        I = unzGoToFirstFile(Me.glfArquivoZip)
        Do While I = 0
            zzzExtraiAtual(Destino, True)
            I = unzGoToNextFile(Me.glfArquivoZip)
        Loop
    End Sub

    ''' <summary>
    ''' Closes with the call that matches the mode given to Abre; in write mode Comentario becomes
    ''' the archive's global comment. Afterwards the handle is reset to zero.
    ''' </summary>
    Sub Fecha()
        If Me.glfModoAbertura = enuModoAberturaZip.suLeitura Then
            unzClose(Me.glfArquivoZip)
        Else
            Call zipClose(Me.glfArquivoZip, Me.glfComentario)
        End If
        Me.glfArquivoZip = Nothing
    End Sub

    ''' <summary>
    ''' Walks the entries from the first, reading each stored name into a buffer of 260 null
    ''' characters. With no entries the array is never dimensioned, so Nothing is returned rather
    ''' than an empty array.
    ''' </summary>
    Function Lista() As String()
        Dim NomeArq As String = ""
        Dim Arquivos() As String
        Dim I As Int16

        Dim File_Info As UNZ_FILE_INFO
        Dim Global_Info As UNZ_GLOBAL_INFO

        unzGetGlobalInfo(Me.glfArquivoZip, Global_Info)

        If Global_Info.number_entry > 0 Then
            ReDim Arquivos(Global_Info.number_entry - 1)
            unzGoToFirstFile(Me.glfArquivoZip)
        End If

        For I = 0 To Global_Info.number_entry - 1

            NomeArq = String6(260, 0)

            unzGetCurrentFileInfo(Me.glfArquivoZip, File_Info, NomeArq, Len6(NomeArq), 0, 0, Nothing, 0)

            ' Keeps only the characters before the first null in the buffer.
            Arquivos(I) = Microsoft.VisualBasic.Left$(NomeArq, InStr(NomeArq, vbNullChar) - 1)

            unzGoToNextFile(Me.glfArquivoZip)

        Next I

        Return Arquivos
    End Function

    ' --- Métodos privados --------------------------------------------------------
    Private Sub zzzCarregaComentario()
        ' size_comment is tested as a Boolean, so any non-zero length counts, and the buffer is
        ' that many spaces for unzGetGlobalComment to overwrite. A zero length or a failed query
        ' leaves Comentario with its earlier value.
        Dim Global_Info As UNZ_GLOBAL_INFO

        If unzGetGlobalInfo(Me.glfArquivoZip, Global_Info) = UNZ_OK Then
            If Global_Info.size_comment Then
                Me.glfComentario = Space$(Global_Info.size_comment)
                unzGetGlobalComment(Me.glfArquivoZip, Me.glfComentario, Global_Info.size_comment)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Extracts the entry at the current position. With AdicionaNomeArquivo, the stored name is cut
    ''' at its first null and joined to Destino with one backslash, so C:\saida and sub/x.txt give
    ''' C:\saida\sub/x.txt. Without it, Destino is used as the target file path. The entry's
    ''' uncompressed_size is the total that Progresso reports.
    ''' </summary>
    Private Sub zzzExtraiAtual(ByVal Destino As String, _
                               ByVal AdicionaNomeArquivo As Boolean)
        Dim File_Info As UNZ_FILE_INFO
        Dim bData() As Byte
        Dim lRet As Int32
        Dim lTamanho As Int32
        Dim lOut As Int32
        Dim lTotal As Int32
        Dim lBytes As Int32

        Dim FileName As String = String6(260, 0)

        Call unzGetCurrentFileInfo(Me.glfArquivoZip, File_Info, FileName, Len6(FileName), 0, 0, Nothing, 0)
        lTamanho = File_Info.uncompressed_size

        If AdicionaNomeArquivo Then
            FileName = Microsoft.VisualBasic.Left$(FileName, InStr(FileName, vbNullChar) - 1)
            Dim Pasta As String = Destino & If(Microsoft.VisualBasic.Right$(Destino, 1) = "\", "", "\")
            Destino = Pasta & FileName
            ' A stored name that resolves outside the destination folder, such as ../x.txt, is
            ' skipped without an error.
            If Not zzzCaminhoDentroDe(Pasta, Destino) Then
                Exit Sub
            End If
            ' The folders of the stored name ("sub/x.txt", or a folder entry "sub/") are created first, so CreateFile
            ' finds the folder it writes into.
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(Destino))
        End If

        If unzOpenCurrentFile(Me.glfArquivoZip) <> UNZ_OK Then
            Err.Raise(vbObjectError, "clsZIP", "Não foi possível extrair o arquivo " & Destino & ".")
        End If

        ' Prepara um arquivo para gravar os dados retirados do ZIP.
        lOut = CreateFile(Destino, GENERIC_WRITE, 0, 0, CREATE_ALWAYS, _
            FILE_ATTRIBUTE_NORMAL, 0)
        ' A folder entry ("sub/") has no file of its own to create: its folder was made above.
        If lOut = -1 And Microsoft.VisualBasic.Right$(Destino, 1) <> "/" Then
            unzCloseCurrentFile(Me.glfArquivoZip)
            Err.Raise(vbObjectError, "clsZIP", "Não foi possível criar o arquivo " & Destino & ".")
        End If

        ReDim bData(BUF_SIZE - 1)

        ' Efetua o "loop" de leitura e descompactação do arquivo.
        Do
            ' The call returns the bytes decompressed, 0 at the end of the entry and a negative
            ' code on failure; both 0 and a negative code end the loop.
            lRet = unzReadCurrentFile(Me.glfArquivoZip, bData(0), BUF_SIZE)
            If lRet > 0 Then
                WriteFile(lOut, bData(0), lRet, lTotal, 0)
            End If
            lBytes = lBytes + lRet
            ' Lança o evento de progresso.
            RaiseEvent Progresso(lBytes, lTamanho)
        Loop While lRet > 0

        ' The output handle is closed first so that IO.File.Delete below can remove a failed file.
        ' The check then uses Or rather than OrElse, so unzCloseCurrentFile runs and closes the
        ' entry even after a read error.
        CloseHandle(lOut)

        ' A negative code from the read (a corrupt or encrypted entry) or a CRC that does not match at the close
        ' leaves no partial file and raises an error.
        If unzCloseCurrentFile(Me.glfArquivoZip) <> UNZ_OK Or lRet < 0 Then
            IO.File.Delete(Destino)
            Err.Raise(vbObjectError, "clsZIP", "Não foi possível extrair o arquivo " & Destino & ".")
        End If

        VB6ArrayMethods.Erase6(bData)

    End Sub

    ''' <summary>
    ''' Compares full paths case-insensitively after giving the folder a trailing separator, so
    ''' C:\saida does not accept C:\saida2\x.txt. The result must also be longer than the folder, so
    ''' a name resolving to the folder itself is refused. For C:\saida\ with ..\x.txt, the full path
    ''' C:\x.txt fails the prefix test. Any exception from GetFullPath, such as one for invalid
    ''' characters, counts as outside.
    ''' </summary>
    Private Function zzzCaminhoDentroDe(ByVal parPasta As String, _
                                        ByVal parCaminho As String) As Boolean
        Try
            Dim Base As String = IO.Path.GetFullPath(parPasta)
            If Not Base.EndsWith(IO.Path.DirectorySeparatorChar.ToString()) Then
                Base = Base & IO.Path.DirectorySeparatorChar
            End If
            Dim Completo As String = IO.Path.GetFullPath(parCaminho)
            Return Completo.Length > Base.Length AndAlso _
                Completo.StartsWith(Base, StringComparison.OrdinalIgnoreCase)
        Catch
            Return False
        End Try
    End Function

End Class
