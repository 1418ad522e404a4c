''' <summary>
''' The program's hold on LannoLia: its start (glbRotinas.Inicializa), its clsGenericas and its SQL text, and
''' the routines of the program that go through it (formatted documents, attached documents).
''' </summary>
Partial Module modRotinas

    Public ReadOnly glbRotinas As New clsRotinas

    Public Property glbGenericas As LannoLia.clsGenericas
        Get
            Return LannoLia.modTALMERIA.glbGenericas
        End Get
        Set(value As LannoLia.clsGenericas)
            LannoLia.modTALMERIA.glbGenericas = value
        End Set
    End Property

    Public Property glbSQL As String
        Get
            Return LannoLia.modTALMERIA.glbSQL
        End Get
        Set(value As String)
            LannoLia.modTALMERIA.glbSQL = value
        End Set
    End Property

    ''' <summary>
    ''' Prints a formatted document (model parTipoDocumento/parDocumento, sequence parSequencia) through
    ''' LannoLia's document formatting: parinSaida and parnmArquivoSaida say where it goes (0 the
    ''' printer; 6 a copy into the folder given, to be attached to each process; 4 the file given, for
    ''' the court), parinRepeticao "S" where the screens attach a copy to each process (the formatting
    ''' repeats per process in any case): the formatting is started (its configuration window), given
    ''' the data of its fields, run once for each process of the screen's range (LannoLia's repetition
    ''' mode: each run adds the model filled with that process's data to the one document) and finished
    ''' (the document written, shown or printed); documents emitted (not cancelled) set
    ''' glbAtualizaDocEmitidos, which the emitting screens read. With "S", each process then gets its copy
    ''' (subAnexaDocumentos), once for the copies printed (the first, glbContadorNumVias).
    ''' </summary>
    Public Function funFormataDocumento(ByVal parTipoDocumento As Short, ByVal parDocumento As Short, ByVal parSequencia As Short,
                                        ByVal parnmArquivoSaida As String, ByVal parinSaida As Short, ByVal parinRepeticao As String) As Boolean
        Dim locProcessos As VBLibrary.DAORecordset = Nothing

        If Not LannoLia.modSUFDLIB.supInicializaImpressaoFormatacao(parTipoDocumento, parDocumento, parSequencia, parnmArquivoSaida, parinSaida, True) Then Return False
        ' The data of the fields: query 1 is the processos that the screen chose (glbProcesso), one run each; query
        ' 9999 the informative fields, whose answers the user gives once.
        If LannoLia.modSUFDLIB.supUtilizaQuery(1) Then
            If LannoLia.modSUSQL.supCreateRecordsetMatrizSnapshot(glbProcesso, 0, LannoLia.modTALMERIA.glbDatabase, LannoLia.modSUSQL.glbDataBaseODBC,
                                                                  LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, LannoLia.modSUSQL.glbPlataforma,
                                                                  LannoLia.modSUFDLIB.UBoundGlbMatrizSnapShot) Then
                locProcessos = LannoLia.modSUFDLIB.glbMatrizSnapShot(LannoLia.modSUFDLIB.UBoundGlbMatrizSnapShot)
                LannoLia.modSUFDLIB.glbFormataDocumento.nrRepeticoes = locProcessos.RecordCount
            End If
        End If
        If LannoLia.modSUFDLIB.supUtilizaQuery(9999) AndAlso LannoLia.modSUFDLIB.supCarregaCamposInformativos() Then
            LannoLia.modSUFDLIB.supProcessaCamposInformativos()
        End If
        Do
            LannoLia.modSUFDLIB.supProcessaImpressaoFormatacao()
            locProcessos?.MoveNext()
        Loop Until LannoLia.modSUPRINT.glbRelatorioCancelado OrElse locProcessos Is Nothing OrElse locProcessos.EOF
        LannoLia.modSUFDLIB.supFinalizaImpressaoFormatacao()
        If Not LannoLia.modSUPRINT.glbRelatorioCancelado Then glbAtualizaDocEmitidos = -1
        If parinRepeticao = "S" AndAlso glbContadorNumVias <= 1 AndAlso locProcessos IsNot Nothing AndAlso Not LannoLia.modSUPRINT.glbRelatorioCancelado Then
            ' The outputs that the user chose stay for the next formatting's configuration, not the copies' file.
            Dim locFormatacao As LannoLia.typFormataDocumento = LannoLia.modSUFDLIB.glbFormataDocumento
            subAnexaDocumentos(parTipoDocumento, parDocumento, parSequencia, parnmArquivoSaida, locProcessos)
            LannoLia.modSUFDLIB.glbFormataDocumento = locFormatacao
        End If
        Return True
    End Function

    ''' <summary>
    ''' The copy attached to each process of parProcessos (query 1 as the formatting just ran): the model formatted
    ''' again for that process alone, with the same data and answers, to a file of the folder parPasta named by its
    ''' code (begun with the screen as output, as one with a file asks for the configuration again, then given the
    ''' file output only), saved as PDF and kept in the process's documents (DocumentoProcesso), as Gera keeps a
    ''' petition.
    ''' </summary>
    Private Sub subAnexaDocumentos(ByVal parTipoDocumento As Short, ByVal parDocumento As Short, ByVal parSequencia As Short,
                                   ByVal parPasta As String, ByVal parProcessos As VBLibrary.DAORecordset)
        Dim locQuerys As Short() = LannoLia.modSUFDLIB.glbNumeroQuery
        Dim locDados As VBLibrary.DAORecordset() = LannoLia.modSUFDLIB.glbMatrizSnapShot
        Dim locRespostas As LannoLia.typCampoInformativo() = LannoLia.modSUFDLIB.glbCampoInformativo

        IO.Directory.CreateDirectory(parPasta)
        parProcessos.MoveFirst()
        Do Until parProcessos.EOF
            Dim locArquivo As String = parPasta & "\" & parProcessos("cdProcesso").Value
            If Not LannoLia.modSUFDLIB.supInicializaImpressaoFormatacao(parTipoDocumento, parDocumento, parSequencia, locArquivo, 1) Then Return
            LannoLia.modSUFDLIB.glbNumeroQuery = locQuerys
            LannoLia.modSUFDLIB.glbMatrizSnapShot = locDados
            LannoLia.modSUFDLIB.glbCampoInformativo = locRespostas
            LannoLia.modSUFDLIB.glbFormataDocumento.inSaida = 4
            LannoLia.modSUFDLIB.supProcessaImpressaoFormatacao()
            LannoLia.modSUFDLIB.supFinalizaImpressaoFormatacao()
            If LannoLia.modSUPRINT.glbRelatorioCancelado OrElse
               Not LannoLia.modSUFDLIB.supSalvaDocumentoComoPDF(LannoLia.modSUFDLIB.glbFormataDocumento.nmArquivoSaida, locArquivo & ".pdf") Then Return
            IXRORA.Negocio.DocumentoProcessoServico.Adicionar(New IXRORA.Dominio.DocumentoProcesso With {
                .Processo = New IXRORA.Dominio.Processo With {.Codigo = parProcessos("cdProcesso").Value},
                .Sequencia = IXRORA.Negocio.DocumentoProcessoServico.ObterProximaSequencia(parProcessos("cdProcesso").Value),
                .Descricao = LannoLia.modSUFDLIB.glbFormataDocumento.dsDocumento, .Data = Now,
                .TipoDocumento = IXRORA.Dominio.TipoDocumento.Outro, .Documento = IO.File.ReadAllBytes(locArquivo & ".pdf")})
            parProcessos.MoveNext()
        Loop
    End Sub

    ''' <summary>
    ''' Writes the attached document parSequencia of process parProcesso (DocumentoProcesso.sbDocumento)
    ''' into parArquivo, which the caller then opens. False when the document is not found or cannot be
    ''' written.
    ''' </summary>
    Public Function funLeArquivoDocumentoAnexo(ByVal parArquivo As String, ByVal parProcesso As Integer, ByVal parSequencia As Integer) As Boolean
        Dim locDocumento As VBLibrary.DAORecordset = Nothing

        glbSQL = "SELECT sbDocumento FROM DocumentoProcesso WHERE cdProcesso = " & parProcesso & " AND nrSequencia = " & parSequencia
        If Not LannoLia.modSUSQL.supCreateRecordset(glbSQL, 0, LannoLia.modTALMERIA.glbDatabase, LannoLia.modSUSQL.glbDataBaseODBC,
                                                    LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, LannoLia.modSUSQL.glbPlataforma, locDocumento) Then
            Return False
        End If

        Try
            If locDocumento.EOF Then
                LannoLia.modTALMERIA.supSMsgBox("Documento não encontrado!", vbExclamation)
                Return False
            End If
            Return LannoLia.modTALMERIA.supLeArquivoBanco(parArquivo, locDocumento("sbDocumento"))
        Finally
            locDocumento.Close()
        End Try
    End Function

    Public NotInheritable Class clsRotinas

        ''' <summary>
        ''' Hands LannoLia the program's App, Forms and Screen objects, its code and its version.
        ''' False when LannoLia does not know the code.
        ''' </summary>
        Public Function Inicializa(ByVal parSistema As String, ByVal parVersaoSistema As Integer) As Boolean
            Call (New LannoLia.JalbeniaInfra.UtilitarioInfra).InicializaRotinas(parSistema, parVersaoSistema)
            Return glbGenericas.CodigoIdentificadorSistema = parSistema
        End Function

    End Class

End Module
