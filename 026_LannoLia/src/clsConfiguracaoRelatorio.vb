' Holds one report's output settings as properties and prepares the shared Impressora printer
' object before the report is emitted. ConfiguraSaida applies the caller's device attributes and
' then empties them, decides whether to print PCL by looking up the printer's row for this
' computer, prepares the output file when writing to disk, and returns an encoded key, the
' orientation and a margin-prefixed font name by reference. AtualizaCadastroImpressoras makes the
' Impressora table rows for this computer match the printers that ObtemImpressorasSistema finds,
' and fills a combo with them. CompatibilidadePcl is recomputed only when CodigoRelatorio is set,
' so the report code must be assigned before ConfiguraSaida reads it.
Imports System.Runtime.InteropServices
Imports VBLibrary

''' <summary>
''' Registers the class for COM under the given ProgId so late-bound callers can create it by that
''' name.
''' </summary>
<ProgId("dorsaBex.clsConfiguracaoRelatorio"), VB6ObjectAttribute("dorsaBex.clsConfiguracaoRelatorio")>
Public Class clsConfiguracaoRelatorio
    'Impressoras locais
    Private Const PRINTER_ENUM_LOCAL As Short = 2
    'Impressoras conectadas ao servidor de impressão
    Private Const PRINTER_ENUM_CONNECTIONS As Short = 4
    'Nível de utilização da estrutura Printer_Info_4
    Private Const PRINTER_LEVEL4 As Short = 4
    'Tamanho da variável PRINTER_INFO_4
    Private Const SIZEOFPRINTER_INFO_4 As Short = 12

    ''' <summary>
    ''' This overload passes the buffer as a plain Integer so a zero can be sent on the first call,
    ''' which only asks how many bytes the enumeration needs.
    ''' </summary>
    Private Declare Function EnumPrinters Lib "winspool.drv" Alias "EnumPrintersA" (ByVal Flags As Integer, ByVal Name As String, ByVal Level As Integer, ByRef pPrinterEnum As Integer, ByVal cbBuffer As Integer, ByRef pcbNeeded As Integer, ByRef pcReturned As Integer) As Integer

    ''' <summary>
    ''' This overload passes the first PRINTER_INFO_4 element by reference, so the API writes the
    ''' records, and the strings they point to, into the array that starts there.
    ''' </summary>
    Private Declare Function EnumPrinters Lib "winspool.drv" Alias "EnumPrintersA" (ByVal Flags As Integer, ByVal Name As String, ByVal Level As Integer, ByRef pPrinterEnum As PRINTER_INFO_4, ByVal cbBuffer As Integer, ByRef pcbNeeded As Integer, ByRef pcReturned As Integer) As Integer

    ''' <summary>
    ''' lstrcpyA and lstrlenA read ANSI strings at raw addresses taken from PRINTER_INFO_4;
    ''' zzzStrFromPtr uses them together.
    ''' </summary>
    Private Declare Function lstrcpy Lib "kernel32" Alias "lstrcpyA" (ByVal RetVal As String, ByVal Ptr As Int32) As Int32
    Private Declare Function lstrlen Lib "kernel32" Alias "lstrlenA" (ByVal Ptr As Int32) As Int32

    Private glfAbreDocumentoPDF As Boolean
    Private glfCodigoRelatorio As Integer

    Private glfCompatibilidadePcl As Boolean

    Private glfEnderecoArquivo As String = ""

    Private glfEnderecoArquivoREL As String = ""

    Private glfEnderecoPanoFundo As String = ""

    Private glfEspacamentoEntreLinha As Double

    ''' <summary>
    ''' Stays -1 until a caller sets it; ConfiguraSaida writes it into the font-name prefix without
    ''' checking its range.
    ''' </summary>
    Private glfEspacosMargemEsquerda As Short = -1

    Private glfFigura As Collection

    ''' <summary>
    ''' Read as a condition when the output key is built, so any nonzero value, including this
    ''' default of 2, produces "S".
    ''' </summary>
    Private glfImprimeAcentuacao As Short = 2

    Private glfImprimePanoFundo As Boolean

    Private glfLinhasMargemSuperior As Short = -1

    Private glfNomeArquivo As String = ""

    ''' <summary>
    ''' Formatted with two digits in the output key, so the default of 1 appears as "01".
    ''' </summary>
    Private glfNumeroCopias As Short = 1

    Private glfOpcaoImpressao As enuOpcaoImpressao = enuOpcaoImpressao.suImpressaoFrente

    Private glfOrientacao As enuOrientacao

    Private glfSaidaPadrao As enuTipoSaidaImpressao

    ''' <summary>
    ''' Read as a condition like ImprimeAcentuacao; it only affects the key built for file output,
    ''' where the default 2 yields "S".
    ''' </summary>
    Private glfVisualizarArquivo As Short = 2
    ''' <summary>
    ''' Three 4-byte fields make each record 12 bytes, the size SIZEOFPRINTER_INFO_4 uses to work
    ''' out how many records fit in the enumeration buffer.
    ''' </summary>
    Friend Structure PRINTER_INFO_4
        Dim pPrinterName As Int32
        Dim pServerName As Int32
        Dim Attributes As Int32
    End Structure
    Public Property AbrirDocumentoPDFAposGerar() As Boolean
        Get
            AbrirDocumentoPDFAposGerar = glfAbreDocumentoPDF
        End Get
        Set(parAbreDocumentoPDF As Boolean)
            glfAbreDocumentoPDF = parAbreDocumentoPDF
        End Set
    End Property


    Public Property CodigoRelatorio() As Integer
        Get
            CodigoRelatorio = glfCodigoRelatorio
        End Get
        Set(parCodigoRelatorio As Integer)
            glfCodigoRelatorio = parCodigoRelatorio
            ' Every assignment runs a database query, so changing the report code also refreshes
            ' the PCL flag that ConfiguraSaida depends on.
            glfCompatibilidadePcl = zzzVerificaCompatibilidadePcl()
        End Set
    End Property


    ''' <summary>
    ''' Read-only; its value comes only from the query run in the CodigoRelatorio setter.
    ''' </summary>
    Public ReadOnly Property CompatibilidadePcl() As Boolean
        Get
            CompatibilidadePcl = glfCompatibilidadePcl
        End Get
    End Property


    Public Property EnderecoArquivo() As String
        Get
            EnderecoArquivo = glfEnderecoArquivo
        End Get
        Set(parEnderecoArquivo As String)
            glfEnderecoArquivo = parEnderecoArquivo
        End Set
    End Property


    Public Property EnderecoArquivoREL() As String
        Get
            EnderecoArquivoREL = glfEnderecoArquivoREL
        End Get
        Set(parEnderecoArquivoREL As String)
            glfEnderecoArquivoREL = parEnderecoArquivoREL
        End Set
    End Property


    Public Property EnderecoPanoFundo() As String
        Get
            EnderecoPanoFundo = glfEnderecoPanoFundo
        End Get
        Set(parEnderecoPanoFundo As String)
            glfEnderecoPanoFundo = parEnderecoPanoFundo
        End Set
    End Property


    Public Property EspacamentoEntreLinha() As Double
        Get
            EspacamentoEntreLinha = glfEspacamentoEntreLinha
        End Get
        Set(parEspacamentoLinhas As Double)
            glfEspacamentoEntreLinha = parEspacamentoLinhas
        End Set
    End Property


    Public Property EspacosMargemEsquerda() As Short
        Get
            EspacosMargemEsquerda = glfEspacosMargemEsquerda
        End Get
        Set(parEspacosMargemEsquerda As Short)
            glfEspacosMargemEsquerda = parEspacosMargemEsquerda
        End Set
    End Property


    Public Property Figura() As Collection
        Get
            Figura = glfFigura
        End Get
        Set(parFiguras As Collection)
            ' Stores the caller's Collection reference, so later changes the caller makes to that
            ' collection show through this property.
            glfFigura = parFiguras
        End Set
    End Property


    Public Property ImprimeAcentuacao() As Short
        Get
            ImprimeAcentuacao = glfImprimeAcentuacao
        End Get
        Set(parImprimeAcentuacao As Short)
            glfImprimeAcentuacao = parImprimeAcentuacao
        End Set
    End Property


    Public Property ImprimePanoFundo() As Boolean
        Get
            ImprimePanoFundo = glfImprimePanoFundo
        End Get
        Set(parImprimePanoFundo As Boolean)
            glfImprimePanoFundo = parImprimePanoFundo
        End Set
    End Property


    Public Property LinhasMargemSuperior() As Short
        Get
            LinhasMargemSuperior = glfLinhasMargemSuperior
        End Get
        Set(parLinhasMargemSuperior As Short)
            glfLinhasMargemSuperior = parLinhasMargemSuperior
        End Set
    End Property


    Public Property NomeArquivo() As String
        Get
            NomeArquivo = glfNomeArquivo
        End Get
        Set(parNomeArquivo As String)
            glfNomeArquivo = parNomeArquivo
        End Set
    End Property


    Public Property NumeroCopias() As Short
        Get
            NumeroCopias = glfNumeroCopias
        End Get
        Set(parNumeroCopias As Short)
            glfNumeroCopias = parNumeroCopias
        End Set
    End Property


    Public Property OpcaoImpressao() As enuOpcaoImpressao
        Get
            OpcaoImpressao = glfOpcaoImpressao
        End Get
        Set(parOpcaoImpressao As enuOpcaoImpressao)
            glfOpcaoImpressao = parOpcaoImpressao
        End Set
    End Property


    Public Property Orientacao() As enuOrientacao
        Get
            Orientacao = glfOrientacao
        End Get
        Set(parOrientacao As enuOrientacao)
            glfOrientacao = parOrientacao
        End Set
    End Property


    Public Property SaidaPadrao() As enuTipoSaidaImpressao
        Get
            SaidaPadrao = glfSaidaPadrao
        End Get
        Set(parSaidaPadrao As enuTipoSaidaImpressao)
            glfSaidaPadrao = parSaidaPadrao
        End Set
    End Property


    Public Property VisualizarArquivo() As Short
        Get
            VisualizarArquivo = glfVisualizarArquivo
        End Get
        Set(parVisualizarArquivo As Short)
            glfVisualizarArquivo = parVisualizarArquivo
        End Set
    End Property


    ''' <summary>
    ''' Works in two passes: the first deletes this computer's rows for printers the system no
    ''' longer reports, and the second inserts rows for new printers while adding every system
    ''' printer to the combo. It stops at the first failed SQL, leaving the table and the combo
    ''' partly updated.
    ''' </summary>
    Friend Sub AtualizaCadastroImpressoras(parCombo As VBLibrary.VB6ComboBox)
        Dim rec As VBLibrary.DAORecordset

        Dim aux1 As Object

        Dim aux2 As Object

        Dim encontrou As Boolean

        Dim impressorasCadastradas As New Collection

        Dim impressorasSistema As Collection = ObtemImpressorasSistema()

        Dim nmComputador As String = ""

        Dim nmImpressoraPadrao As String = ""


        'Obtém a impressora padrão para seleção no combo
        nmImpressoraPadrao = Impressora.DeviceName

        ' The name is stored with its apostrophes doubled so it can sit inside a single-quoted SQL
        ' literal; the DELETE and INSERT statements below reuse this form.
        nmComputador = supDuplicaApostrofo(zzzRetornaNomeComputador())

        'Obtém as impressoras já cadastradas
        If Not supConsultaSQL("SELECT * FROM Impressora WHERE nmComputador = '" & nmComputador & "'", 512, Nothing, rec) Then Exit Sub

        Do While Not rec.EOF

            'Verifica se a impressora cadastrada esta na lista de
            'impressoras que o sistema conhece
            encontrou = False

            For Each aux2 In impressorasSistema

                ' Both names are upper-cased, so a row whose only difference is letter case still
                ' counts as the same printer.
                If UCase(rec("nmImpressora").Value) = UCase(aux2) Then

                    encontrou = True

                    Exit For

                End If

            Next

            'Se a impressora cadastrada é seguida pelo sistema
            If encontrou Then
                ' Only rows whose printer still exists are kept, and the second pass uses this
                ' list to decide which system printers need an INSERT.
                impressorasCadastradas.Add(CStr(rec("nmImpressora").Value))
                'Se não, exclui a mesma
            ElseIf Not supExecutaSQL("DELETE FROM Impressora" & " WHERE nmImpressora = '" & supDuplicaApostrofo(rec("nmImpressora").Value) & "'" & " AND nmComputador = '" & nmComputador & "'", 512, Nothing) Then
                ' A failed delete closes the recordset before leaving, so no open recordset is
                ' left behind, and the combo stays empty.
                rec.Close()
                Exit Sub
            End If

            rec.MoveNext()

        Loop

        rec.Close()

        'Verifica se a impressora que o sistema conhece já esta cadastrada
        For Each aux2 In impressorasSistema
            ' Compares against the rows kept in the first pass; names are upper-cased on both
            ' sides, as in that pass.
            encontrou = False
            For Each aux1 In impressorasCadastradas
                If UCase(aux1) = UCase(aux2) Then
                    encontrou = True
                    Exit For
                End If
            Next aux1

            'Se não esta cadastrada, adiciona a mesma
            If Not encontrou Then
                ' New printers are inserted with inPCL 0, so ConfiguraSaida treats them as non-PCL
                ' until the row is changed elsewhere.
                If Not supExecutaSQL("INSERT INTO Impressora" & " (nmComputador,nmImpressora,inPCL)" & " VALUES " & "('" & nmComputador & "'" & ", '" & supDuplicaApostrofo(aux2) & "'" & ", 0)", 512, Nothing) Then Exit Sub
            End If

            'Adiciona no combobox do formulário disparador
            parCombo.AddItem(aux2, -1)

            'Se a impressora padrão, seleciona a mesma no combo
            If UCase(aux2) = UCase(nmImpressoraPadrao) Then parCombo.ListIndex = parCombo.NewIndex

        Next aux2

        impressorasSistema = Nothing

        impressorasCadastradas = Nothing

    End Sub


    ''' <summary>
    ''' Returns False if the date check fails or no printer device is present; raises an error for a
    ''' blank output file name, for PCL output directed to a file, or for an existing file that may
    ''' not be replaced. Otherwise it returns True and sets the ByRef outputs.
    ''' </summary>
    Friend Function ConfiguraSaida(ByRef parDefinicaoAtributosImpressora As typDEVMODEVariant, ByRef parImprimeRelatorioPCL As Boolean, ByRef parNomeArquivoDisco As String, ByRef parOrientacao As enuOrientacao, ByRef parFontName As String, parParametros As String) As Boolean
        Dim dirArquivo As String = ""

        Dim nrAltura As Integer

        Dim numArquivo As Short

        Dim nrLargura As Integer

        Dim relImprimePCL As Boolean

        Dim strSQL As String = ""

        ' This check runs before any printer or file is touched, so a False result here changes
        ' nothing.
        If supDataAtualExpirada() Then Return False

        ' Writing to a file needs a non-blank name, because that name becomes the output file and
        ' the end of the returned key.
        If glfSaidaPadrao = enuTipoSaidaImpressao.suArquivo And Trim(glfNomeArquivo) = "" Then
            Err.Raise(vbObjectError, , "Nome do arquivo de saída não informado!")
        End If

        'Se não existe impressora, aborta a saída do relatório
        If Impressora.DeviceName = "" Then Return False

        'Inicia os trabalhos com a impressora
        If Not supEhImpressoraPDF() Then Impressora.EndDoc()

        'Busca a opção que grava em PCL
        If glfCompatibilidadePcl Then Impressora.Duplex = CShort(glfOpcaoImpressao)

        ' Each attribute the driver rejects is skipped instead of ending the method; On Error GoTo
        ' 0 below turns normal error handling back on.
        On Error Resume Next

        'Configura os atributos da impressora
        If Not VB6VariantMethods.IsEmpty6(parDefinicaoAtributosImpressora.nrOrientacao) Then Impressora.Orientation = parDefinicaoAtributosImpressora.nrOrientacao

        If Not VB6VariantMethods.IsEmpty6(parDefinicaoAtributosImpressora.nrCores) Then Impressora.ColorMode = parDefinicaoAtributosImpressora.nrCores

        If Not VB6VariantMethods.IsEmpty6(parDefinicaoAtributosImpressora.nrCopias) Then Impressora.Copies = parDefinicaoAtributosImpressora.nrCopias

        ' The width is read first and written back after the height is set, so changing the height
        ' leaves the width at its earlier value; the next block does the same for height.
        If Not VB6VariantMethods.IsEmpty6(parDefinicaoAtributosImpressora.nrAlturaPapel) Then
            nrLargura = Impressora.Width
            Impressora.Height = parDefinicaoAtributosImpressora.nrAlturaPapel
            Impressora.Width = nrLargura
        End If

        If Not VB6VariantMethods.IsEmpty6(parDefinicaoAtributosImpressora.nrComprimentoPapel) Then
            nrAltura = Impressora.Height
            Impressora.Width = parDefinicaoAtributosImpressora.nrComprimentoPapel
            Impressora.Height = nrAltura
        End If

        If Not VB6VariantMethods.IsEmpty6(parDefinicaoAtributosImpressora.nrTipoPapel) Then Impressora.PaperSize = parDefinicaoAtributosImpressora.nrTipoPapel

        If Not VB6VariantMethods.IsEmpty6(parDefinicaoAtributosImpressora.nrOrigemPapel) Then Impressora.PaperBin = parDefinicaoAtributosImpressora.nrOrigemPapel

        On Error GoTo 0

        ' The attributes are emptied after use, and because the structure is ByRef, the caller's
        ' copy is emptied too, so a later call only applies attributes that were set again.
        parDefinicaoAtributosImpressora.nrAlturaPapel = VB6VariantMethods.Empty6
        parDefinicaoAtributosImpressora.nrComprimentoPapel = VB6VariantMethods.Empty6

        parDefinicaoAtributosImpressora.nrCopias = VB6VariantMethods.Empty6

        parDefinicaoAtributosImpressora.nrCores = VB6VariantMethods.Empty6

        parDefinicaoAtributosImpressora.nrOrientacao = VB6VariantMethods.Empty6

        parDefinicaoAtributosImpressora.nrOrigemPapel = VB6VariantMethods.Empty6

        parDefinicaoAtributosImpressora.nrTipoPapel = VB6VariantMethods.Empty6

        'Define se esse relatório imprime em PCL
        If InStr(UCase(parParametros), "<NUNCAIMPRIMEPCL>") > 0 Then
            relImprimePCL = True
        Else
            relImprimePCL = False
        End If

        ' The database is checked only when the marker is absent and the report has PCL
        ' parameters; in every other case PCL printing is reported as off.
        If Not relImprimePCL And glfCompatibilidadePcl Then
            'Verifica com a impressora possui configuração para imprimir PCL
            strSQL = "SELECT inPCL FROM Impressora"
            strSQL = strSQL & " WHERE nmImpressora = '" & supDuplicaApostrofo(Impressora.DeviceName) & "'"
            strSQL = strSQL & " AND nmComputador = '" & supDuplicaApostrofo(zzzRetornaNomeComputador()) & "'"

            ' PCL is used only if the row for this printer on this computer has a true inPCL.
            If CBool(supValorSQL(strSQL, 640, Nothing, "inPCL", False)) Then
                If glfSaidaPadrao = enuTipoSaidaImpressao.suArquivo Then
                    Err.Raise(vbObjectError, , "Esse relatório foi configurado para ser impresso utilizando a linguagem PCL. " & "O aplicativo não permitirá a impressão desse relatório diretamente para arquivo!")
                End If
                parImprimeRelatorioPCL = True
            Else
                parImprimeRelatorioPCL = False
            End If
        Else
            parImprimeRelatorioPCL = False
        End If

        'Verifica se o arquivo já existe
        If glfSaidaPadrao = enuTipoSaidaImpressao.suArquivo Then
            ' A non-empty result from Dir6 means the file already exists.
            dirArquivo = VB6Methods.Dir6(glfNomeArquivo, FileAttribute.Normal)

            If dirArquivo <> "" Then
                ' An existing file is replaced only when the SubstituiArquivo property allows it;
                ' otherwise an error is raised.
                If Not supRetornaPropriedade("SubstituiArquivo", False) Then
                    Err.Raise(vbObjectError, , "Arquivo " & glfNomeArquivo & " já existe.")

                    Return False
                End If

                supExcluiArquivo(glfNomeArquivo)
            End If

            'Cria o arquivo para relação dos arquivos gerados na impressão
            numArquivo = VB6FileMethods.FreeFile6(0)

            VB6FileMethods.FileOpen6(numArquivo, glfNomeArquivo, OpenMode.Append, OpenAccess.Default, OpenShare.Default, -1)

            VB6FileMethods.FileClose6(numArquivo)
        End If

        'Cria a chave única de identificação do arquivo gerado
        If glfSaidaPadrao = enuTipoSaidaImpressao.suImpressora Or glfSaidaPadrao = enuTipoSaidaImpressao.suImpressoraPDF Then
            ' Example with defaults (ImprimeAcentuacao 2, ImprimePanoFundo False, 1 copy) and
            ' glfNomeArquivo "rel.txt": the key is "IN" + "S" + "N" + "01" + "rel.txt" =
            ' "INSN01rel.txt". A copy count above 99 gives three digits, so the key has no fixed
            ' length.
            parNomeArquivoDisco = "IN" & If(ImprimeAcentuacao, "S", "N") & If(glfImprimePanoFundo, "S", "N") & VB6Methods.Format6(glfNumeroCopias, "00", 0, 0) & glfNomeArquivo
        ElseIf glfSaidaPadrao = enuTipoSaidaImpressao.supdf Then
            ' The PDF key has the same layout as the printer key but starts with "4N", so the
            ' defaults with "rel.txt" give "4NSN01rel.txt".
            parNomeArquivoDisco = "4N" & If(ImprimeAcentuacao, "S", "N") & If(glfImprimePanoFundo, "S", "N") & VB6Methods.Format6(glfNumeroCopias, "00", 0, 0) & glfNomeArquivo
        Else
            ' The file key adds the preview flag after "A", so the defaults with "rel.txt" give
            ' "ASSN01rel.txt".
            parNomeArquivoDisco = "A" & If(glfVisualizarArquivo, "S", "N") & If(glfImprimeAcentuacao, "S", "N") & If(glfImprimePanoFundo, "S", "N") & VB6Methods.Format6(glfNumeroCopias, "00", 0, 0) & glfNomeArquivo
        End If

        'Retorna a orientação
        parOrientacao = glfOrientacao

        'Retorna a nova fonte
        parFontName = VB6Methods.Format6(glfLinhasMargemSuperior, "00", 0, 0) & VB6Methods.Format6(glfEspacosMargemEsquerda, "00", 0, 0) & Impressora.DeviceName

        ' By this point parFontName holds the top-margin lines and left-margin spaces, each as two
        ' digits, followed by the device name; for example 3, 5 and device "P1" give "0305P1".
        Return True
    End Function

    ''' <summary>
    ''' Returns printer names as strings, first from the winspool enumeration of local and connected
    ''' printers and, if that is skipped or finds nothing, from Printers6.
    ''' </summary>
    Friend Function ObtemImpressorasSistema() As Collection

        Dim strNomeImpressora As String

        Dim encontrouImpressoras As Boolean

        Dim i As Integer

        Dim nrFlags As Integer

        Dim nrRegBuffer As Integer

        Dim nrSize As Integer

        Dim prtLoop As VB6Printer

        ' The first EnumPrinters call puts the needed byte count in nrSize; ReDim to nrSize \ 12
        ' gives enough 12-byte slots to hold the records and their strings, for example 60 bytes
        ' give indices 0 to 5, i.e. 72 bytes.
        Dim vetImpressoras() As PRINTER_INFO_4
        Dim impressorasSistema As New Collection

        'Checa o tipo do windows antes de tentar descobrir as impressaoras instaladas 
        If GetSystemMetrics(4096) Then
            'Pode trazer impressoras da rede também
            nrFlags = PRINTER_ENUM_LOCAL + PRINTER_ENUM_CONNECTIONS

            'Descobre o tamanho necessário para o buffer
            Call EnumPrinters(nrFlags, vbNullString, PRINTER_LEVEL4, 0, 0, nrSize, nrRegBuffer)

            'Aloca o espaço necessário
            ReDim vetImpressoras(nrSize \ SIZEOFPRINTER_INFO_4)

            'Busca as impressoras instaladas
            If EnumPrinters(nrFlags, vbNullString, PRINTER_LEVEL4, vetImpressoras(0), nrSize, nrSize, nrRegBuffer) Then
                'Organiza os nomes
                For i = 0 To nrRegBuffer - 1
                    'Extrai a impressora
                    strNomeImpressora = zzzStrFromPtr(vetImpressoras(i).pPrinterName)

                    ' Empty names are skipped, so an enumeration that returns only blank names
                    ' still triggers the fallback below.
                    If Not String.IsNullOrEmpty(strNomeImpressora) Then impressorasSistema.Add(strNomeImpressora)
                Next

                'Liga a flag indicando que encontrou impressoras
                If impressorasSistema.Count > 0 Then encontrouImpressoras = True
            End If
        End If

        ' The fallback runs when the system check is false, when the second enumeration fails, or
        ' when it yields no names.
        If Not encontrouImpressoras Then
            'Acha uma impressora que não seja de rede pela variável Printer.
            'Provavelmente não achará nenhuma impressora no arquivo de rede
            For Each prtLoop In VisualBasic6_Support.Printers6
                impressorasSistema.Add(prtLoop.DeviceName)
            Next prtLoop
        End If

        Return impressorasSistema

    End Function

    ''' <summary>
    ''' Matches names without regard to letter case and makes the first match Impressora's default
    ''' printer; there is no return value, so callers learn of a miss only from the raised error.
    ''' </summary>
    Public Function SelecionaImpressora(ByVal parNome As String)

        'Procura a impressora entre as previstas no sistema
        For Each prtLoop As VB6Printer In VisualBasic6_Support.Printers6
            'Compara sempre em textual
            If StrComp(prtLoop.DeviceName, parNome, vbTextCompare) = 0 Then
                'Seleciona objeto impressora como a impressora padrão do windows
                Impressora.DefaultPrinter = prtLoop
                'Nada mais a fazer
                Exit Function
            End If
        Next prtLoop

        ' Reached only when no installed printer matches; the class name is given as the error
        ' source.
        Err.Raise(vbObjectError, VB6Methods.TypeName6(Me), "A impressora " & parNome & " não está cadastrada no sistema.")

    End Function

    ''' <summary>
    ''' GetComputerName writes a null-terminated name into the 255-space buffer, and the text before
    ''' the first null is returned.
    ''' </summary>
    Private Function zzzRetornaNomeComputador() As String

        Dim strNome As String

        strNome = Space(255)

        Call GetComputerName(strNome, 255)

        zzzRetornaNomeComputador = Left(strNome, InStr(strNome, vbNullChar) - 1)
    End Function

    ''' <summary>
    ''' Makes a string of lstrlen characters and lets lstrcpyA copy the ANSI text at the address
    ''' into it; the result has the length that lstrlen reports.
    ''' </summary>
    Private Function zzzStrFromPtr(ByVal lpsz As Int32) As String

        Dim sRtn As String

        sRtn = VB6Methods.String6(lstrlen(lpsz), 0)

        lstrcpy(sRtn, lpsz)
        zzzStrFromPtr = sRtn

    End Function

    ''' <summary>
    ''' True when ParametrosRelatorioPCL has at least one row for the current report code; only the
    ''' CodigoRelatorio setter calls it.
    ''' </summary>
    Private Function zzzVerificaCompatibilidadePcl() As Boolean


        ' The code is added as an unquoted number, so the query compares cdRelatorio numerically.
        zzzVerificaCompatibilidadePcl = supExisteSQL("SELECT nrSequencia FROM ParametrosRelatorioPCL" & " WHERE cdRelatorio = " & glfCodigoRelatorio, 512, Nothing)

    End Function
End Class
