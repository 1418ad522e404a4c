' Three upgrade steps change the database schema. Each one sends a fixed series of DDL and data
' statements through supCreateRecordset, using the shared globals glbDatabase, glbDataBaseODBC and
' glbPlataforma, and builds each statement in the shared glbSQL first. glbPlataforma chooses
' between dialect variants: value 2 adds NONCLUSTERED to primary keys, and value 3 uses the MODIFY
' form when a column is made NOT NULL. The order of statements inside each function matters,
' because tables and columns must exist before any constraint, update or NOT NULL change refers to
' them. Each function returns -1 when every statement succeeds; a failed call jumps to a handler
' that resets the mouse pointer and lets supVerificaErro choose what happens next.
Imports LannoLia
Imports VBLibrary
Imports VisualBasic6_Support

Partial Module modPCPROJET

''' <summary>
''' Adds the TipoCompromisso lookup table, links Agenda rows to it through two new nullable columns
''' and a composite foreign key, and adds cdJulgamento to Processo.
''' </summary>
Public Function funAlteraBase5040500() As Short
    On Error GoTo funAlteraBase5040500_Error
    
    ' The CREATE TABLE text stays open after the last column, so the platform-specific primary key
    ' clause below can close it with the final parenthesis.
    glbSQL = "CREATE TABLE TipoCompromisso ( " & _
             "cdTipoCompromisso SMALLINT NOT NULL, " & _
             "cdCompromisso SMALLINT NOT NULL, " & _
             "dsCompromisso varchar(30) NOT NULL, "
              
    ' Only the NONCLUSTERED keyword differs between the two branches; the key columns and the
    ' constraint name are the same.
    If glbPlataforma = 2 Then
        glbSQL = glbSQL & _
             "Constraint XPKTipoCompromisso PRIMARY KEY NONCLUSTERED " & _
             "(cdTipoCompromisso, cdCompromisso))"
    Else
        glbSQL = glbSQL & _
             "Constraint XPKTipoCompromisso PRIMARY KEY " & _
             "(cdTipoCompromisso, cdCompromisso))"
    End If
    
    ' The table has to exist before the foreign key added further down can reference it.
    If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
        GoTo funAlteraBase5040500_Error
    End If
    
    glbSQL = "ALTER TABLE Agenda " & _
             "ADD COLUMN cdTipoCompromisso SMALLINT NULL"

    If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
        GoTo funAlteraBase5040500_Error
    End If
    
    glbSQL = "ALTER TABLE Agenda " & _
             "ADD COLUMN cdCompromisso SMALLINT NULL"

    If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
        GoTo funAlteraBase5040500_Error
    End If

    ' REFERENCES has no column list, so the key points at TipoCompromisso's primary key. The two
    ' Agenda columns must stay in the same order as that key, cdTipoCompromisso then
    ' cdCompromisso.
    glbSQL = "ALTER TABLE Agenda " & _
             "ADD Constraint FK_TipoCompromisso " & _
             "Foreign Key(cdTipoCompromisso, cdCompromisso) REFERENCES TipoCompromisso "

    If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
        GoTo funAlteraBase5040500_Error
    End If
    
    glbSQL = "ALTER TABLE Processo " & _
             "ADD cdJulgamento SMALLINT NULL"

    If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
        GoTo funAlteraBase5040500_Error
    End If

    ' -1 is the success value. If the handler runs and does not resume, the Short result keeps its
    ' default of 0.
    funAlteraBase5040500 = -1
    Exit Function

' This label is reached both by runtime errors and by GoTo when supCreateRecordset reports
' failure. Statements that ran before the failure are not undone by anything here.
funAlteraBase5040500_Error:

    Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
    ' A result of 1 re-runs the statement that raised the error, and 2 calls supLimpaForm with no
    ' form. Any other value simply ends the function.
    Select Case supVerificaErro(Err)
        Case 1:
            Resume
        Case 2:
            Call supLimpaForm(Nothing)
    End Select

End Function

''' <summary>
''' Creates AcordoValores, keyed by cdProcesso, nrNossoNumero and dtEnvioBanco together. It then
''' adds seven nullable VARCHAR(12) columns to ParametroSistema, one statement each, so a failure
''' stops at the first column that cannot be added.
''' </summary>
Public Function funAlteraBase5050100() As Short
    On Error GoTo funAlteraBase5050100_Error

    glbSQL = "CREATE TABLE AcordoValores ( " & _
             "cdProcesso INTEGER NOT NULL, " & _
             "nrNossoNumero INTEGER NOT NULL, " & _
             "dtEnvioBanco DATETIME NOT NULL, " & _
             "anCertidao SMALLINT NULL, " & _
             "nrCertidao INTEGER NULL, " & _
             "vlTotalTributo MONEY NOT NULL, " & _
             "nrParcela SMALLINT NOT NULL, " & _
             "nrTotalParcelas SMALLINT NOT NULL, " & _
             "VlAtosOficiaisjustica MONEY NULL, " & _
             "vlAtosEscDividaAtiva MONEY NULL, " & _
             "vlAtosDistribuidores1 MONEY NULL, " & _
             "vlCAARJ MONEY NULL, " & _
             "vlAtosDistribuidores2 MONEY NULL, " & _
             "vlAcrescimo MONEY NULL, " & _
             "vlTaxajudiciaria MONEY NULL, " & _
             "dtGeracaoTJ DATETIME NULL, "

    ' As in the other new tables, only the primary key clause varies by platform, and it supplies
    ' the closing parenthesis of the CREATE text.
    If glbPlataforma = 2 Then
        glbSQL = glbSQL & _
                 "Constraint PK_IntegracaoARcetil PRIMARY KEY NONCLUSTERED (cdProcesso, nrNossoNumero, dtEnvioBanco))"
    Else
        glbSQL = glbSQL & _
                 "Constraint PK_IntegracaoARcetil PRIMARY KEY (cdProcesso, nrNossoNumero, dtEnvioBanco))"
    End If

    If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
        GoTo funAlteraBase5050100_Error
    End If

    ' Each column is added in its own statement and checked on its own; the columns are nullable,
    ' so existing ParametroSistema rows need no values.
    glbSQL = "ALTER TABLE ParametroSistema ADD COLUMN cdAtosOficiaisJustica VARCHAR(12) NULL"

    If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
        GoTo funAlteraBase5050100_Error
    End If

    glbSQL = "ALTER TABLE ParametroSistema ADD COLUMN cdAtosEscDividaAtiva VARCHAR(12) NULL"

    If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
        GoTo funAlteraBase5050100_Error
    End If

    glbSQL = "ALTER TABLE ParametroSistema ADD COLUMN cdAtosDistribuidores1 VARCHAR(12) NULL"

    If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
        GoTo funAlteraBase5050100_Error
    End If

    glbSQL = "ALTER TABLE ParametroSistema ADD COLUMN cdCAARJ VARCHAR(12) NULL"

    If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
        GoTo funAlteraBase5050100_Error
    End If

    glbSQL = "ALTER TABLE ParametroSistema ADD COLUMN cdAtosDistribuidores2 VARCHAR(12) NULL"

    If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
        GoTo funAlteraBase5050100_Error
    End If

    glbSQL = "ALTER TABLE ParametroSistema ADD COLUMN nrContaCorrente VARCHAR(12) NULL"

    If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
        GoTo funAlteraBase5050100_Error
    End If

    glbSQL = "ALTER TABLE ParametroSistema ADD COLUMN cdTaxaJudiciaria VARCHAR(12) NULL"

    If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
        GoTo funAlteraBase5050100_Error
    End If

    funAlteraBase5050100 = -1
    Exit Function

funAlteraBase5050100_Error:

    Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
    Select Case supVerificaErro(Err)
        Case 1:
            Resume
        Case 2:
            Call supLimpaForm(Nothing)
    End Select


End Function

''' <summary>
''' Creates ProcessosFavoritos and registers report 12 in ParametrosRelatorio. It adds and backfills
''' Andamento.dtUltimoMovimento before making it required, then adds inAnexaDocAutomaticamente and
''' creates ParametroFormulario. Last, it adds Advogado.inProcurador, sets it to N and makes it
''' required.
''' </summary>
Public Function funAlteraBase5040600() As Short
On Error GoTo funAlteraBase5040600_Error

    ' Both recordsets are declared at the top so the error handler at the end can close whichever
    ' one is still open.
    Dim rsProcesso  As DAORecordset
    Dim rsFase      As DAORecordset
    
    glbSQL = "CREATE TABLE ProcessosFavoritos ( " & _
             "cdUsuario SMALLINT NOT NULL, " & _
             "cdProcesso INTEGER NOT NULL, "
             
    If glbPlataforma = 2 Then
        glbSQL = glbSQL & _
                 "Constraint XP_ProcessosFavoritos PRIMARY KEY NONCLUSTERED " & _
                 "(cdUsuario, cdProcesso))"
    Else
        glbSQL = glbSQL & _
                 "Constraint XP_ProcessosFavoritos PRIMARY KEY " & _
                 "(cdUsuario, cdProcesso))"
    End If
    
    If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
        GoTo funAlteraBase5040600_Error
    End If
    
    ' The Usuario foreign key is created only on platform 2. WITH NOCHECK skips checking existing
    ' rows, and the table was just created empty anyway.
    If glbPlataforma = 2 Then
        glbSQL = "ALTER TABLE ProcessosFavoritos " & _
                 "WITH NOCHECK " & _
                 "ADD " & _
                 "Constraint FK_ProcessosFavoritosUsuario " & _
                 "Foreign Key(cdUsuario) REFERENCES Usuario (cdUsuario)"

        If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
            GoTo funAlteraBase5040600_Error
        End If
    End If
    
    ' This foreign key is added on every platform; with no column list, REFERENCES targets
    ' Processo's primary key.
    glbSQL = "ALTER TABLE ProcessosFavoritos " & _
             "ADD " & _
             "Constraint FK_ProcessosFavoritosProcesso " & _
             "Foreign Key(cdProcesso) REFERENCES Processo "

    If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
        GoTo funAlteraBase5040600_Error
    End If
    
    ' Column names and values are appended as two parallel lists of 41 entries each and are
    ' matched by position. Adding or removing a column means changing the same position in the
    ' VALUES list.
    glbSQL = "INSERT INTO ParametrosRelatorio ("
    glbSQL = glbSQL & "cdRelatorio, "
    glbSQL = glbSQL & "nmRelatorio, "
    glbSQL = glbSQL & "tmLinha, "
    glbSQL = glbSQL & "nrLinhasPagina, "
    glbSQL = glbSQL & "nrColunas, "
    glbSQL = glbSQL & "inImpressaoGrade, "
    glbSQL = glbSQL & "inUsaTrueGrid, "
    glbSQL = glbSQL & "dsTituloPrincipal, "
    glbSQL = glbSQL & "nmFonteTitulo, "
    glbSQL = glbSQL & "tmFonteTitulo, "
    glbSQL = glbSQL & "inAlinhamentoTitulo, "
    glbSQL = glbSQL & "nrLinhasAposTitulo, "
    glbSQL = glbSQL & "dsCabecalho1, "
    glbSQL = glbSQL & "nmFonteCabecalho1, "
    glbSQL = glbSQL & "tmFonteCabecalho1, "
    glbSQL = glbSQL & "inAlinhamentoCabecalho1, "
    glbSQL = glbSQL & "nrLinhasAposCabecalho1, "
    glbSQL = glbSQL & "dsCabecalho2, "
    glbSQL = glbSQL & "nmFonteCabecalho2, "
    glbSQL = glbSQL & "tmFonteCabecalho2, "
    glbSQL = glbSQL & "inAlinhamentoCabecalho2, "
    glbSQL = glbSQL & "nrLinhasAposCabecalho2, "
    glbSQL = glbSQL & "nmFonteDados, "
    glbSQL = glbSQL & "tmFonteDados, "
    glbSQL = glbSQL & "inSaidaPadrao, "
    glbSQL = glbSQL & "dsNomeArquivo, "
    glbSQL = glbSQL & "inAcentuacao, "
    glbSQL = glbSQL & "inVisualizacao, "
    glbSQL = glbSQL & "inSaidaCriptografada, "
    glbSQL = glbSQL & "inImprimeRodape, "
    glbSQL = glbSQL & "dsTextoFinal, "
    glbSQL = glbSQL & "dsCaminhoFigura, "
    glbSQL = glbSQL & "vlComprimentoFigura, "
    glbSQL = glbSQL & "vlAlturaFigura, "
    glbSQL = glbSQL & "vlCoordenadaXFigura, "
    glbSQL = glbSQL & "vlCoordenadaYFigura, "
    glbSQL = glbSQL & "nrCopias, "
    glbSQL = glbSQL & "vlMargemEsquerda, "
    glbSQL = glbSQL & "vlMargemSuperior, "
    glbSQL = glbSQL & "inImprimePanoFundo, "
    glbSQL = glbSQL & "inOrientacao) "
    
    ' String values are wrapped in Chr(34) double quotes. Blank headers use a single space, while
    ' inAcentuacao, inVisualizacao, dsTextoFinal and dsCaminhoFigura get an empty string.
    glbSQL = glbSQL & "VALUES ("
    glbSQL = glbSQL & 12
    glbSQL = glbSQL & ", " & Chr(34) & "Andamentos Processuais" & Chr(34)
    glbSQL = glbSQL & ", " & 0
    glbSQL = glbSQL & ", " & 0
    glbSQL = glbSQL & ", " & 0
    glbSQL = glbSQL & ", " & Chr(34) & "N" & Chr(34)
    glbSQL = glbSQL & ", " & Chr(34) & "N" & Chr(34)
    glbSQL = glbSQL & ", " & Chr(34) & "Andamentos Processuais" & Chr(34)
    glbSQL = glbSQL & ", " & Chr(34) & "Courier New" & Chr(34)
    glbSQL = glbSQL & ", " & 8
    glbSQL = glbSQL & ", " & 0
    glbSQL = glbSQL & ", " & 0
    glbSQL = glbSQL & ", " & Chr(34) & " " & Chr(34)
    glbSQL = glbSQL & ", " & Chr(34) & " " & Chr(34)
    glbSQL = glbSQL & ", " & 0
    glbSQL = glbSQL & ", " & 0
    glbSQL = glbSQL & ", " & 0
    glbSQL = glbSQL & ", " & Chr(34) & " " & Chr(34)
    glbSQL = glbSQL & ", " & Chr(34) & " " & Chr(34)
    glbSQL = glbSQL & ", " & 0
    glbSQL = glbSQL & ", " & 0
    glbSQL = glbSQL & ", " & 0
    glbSQL = glbSQL & ", " & Chr(34) & "Courier New" & Chr(34)
    glbSQL = glbSQL & ", " & 8
    glbSQL = glbSQL & ", " & 2
    glbSQL = glbSQL & ", " & Chr(34) & "Rel0012.xls" & Chr(34)
    glbSQL = glbSQL & ", " & Chr(34) & Chr(34)
    glbSQL = glbSQL & ", " & Chr(34) & Chr(34)
    glbSQL = glbSQL & ", " & 0
    ' CInt(True) gives -1, which is stored in inImprimeRodape; the 1 a few lines below goes to
    ' nrCopias.
    glbSQL = glbSQL & ", " & CInt(True)
    glbSQL = glbSQL & ", " & Chr(34) & Chr(34)
    glbSQL = glbSQL & ", " & Chr(34) & Chr(34)
    glbSQL = glbSQL & ", " & 0
    glbSQL = glbSQL & ", " & 0
    glbSQL = glbSQL & ", " & 0
    glbSQL = glbSQL & ", " & 0
    glbSQL = glbSQL & ", " & 1
    glbSQL = glbSQL & ", " & 0
    glbSQL = glbSQL & ", " & 0
    glbSQL = glbSQL & ", " & 0
    glbSQL = glbSQL & ", " & 0
    glbSQL = glbSQL & ")"

    If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) Then
        GoTo funAlteraBase5040600_Error
    End If
    
    ' The column is added as nullable so existing Andamento rows are accepted. The loop below
    ' fills it in, and only then is it made NOT NULL.
    glbSQL = "ALTER TABLE Andamento ADD COLUMN dtUltimoMovimento DATE NULL"
    
    If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
        GoTo funAlteraBase5040600_Error
    End If
    
    ' Holds the cdProcesso of the previous row; the starting value 0 stands for "no process seen
    ' yet".
    Dim vUltimoProcesso As Integer
    
    vUltimoProcesso = 0
    
    ' Sorting by process, then by sequence descending, puts each process's highest nrSequencia
    ' first. The first row of every group therefore carries the start date of the latest phase.
    glbSQL = "SELECT cdprocesso, dtinicioFase FROM Andamento ORDER BY cdProcesso, nrSequencia DESC"
    
    If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rsFase) Then
        GoTo funAlteraBase5040600_Error
    End If
    
    ' An empty Andamento skips straight to closing the recordset and tightening the column.
    If rsFase.EOF Then
        GoTo FechaFase
    End If
        
    Do While Not rsFase.EOF
    
        ' Only the first row of each process group does any work. For example, rows for process 7
        ' with sequences 3, 2 and 1 cause one update, taken from sequence 3; sequences 2 and 1
        ' then match vUltimoProcesso and are skipped.
        If vUltimoProcesso <> rsFase("cdProcesso").Value Then
        
            ' When the latest phase has a start date, every Andamento row of that process gets
            ' that date, and LimpaFase skips the fallback lookup.
            If Not IsNull(rsFase("dtinicioFase")) Then
            
                ' Dates are written as MM/DD/YYYY literals between # delimiters, and the WHERE
                ' clause below applies the date to the whole process.
                glbSQL = "UPDATE Andamento SET " & _
                            "dtUltimoMovimento = #" & VB6Methods.Format6(rsFase("dtinicioFase").Value, "MM/DD/YYYY", 0, 0) & "# "
                        
                glbSQL = glbSQL & " WHERE cdProcesso = " & rsFase("cdProcesso").Value
                    
                If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                    GoTo funAlteraBase5040600_Error
                End If
                
                GoTo LimpaFase
                
            End If
        
            ' If the latest phase has no start date, earlier phases are not consulted. The date
            ' comes from the process itself: dtDistribuicao when it is present, otherwise
            ' dtInclusao.
            glbSQL = "SELECT dtDistribuicao, dtInclusao FROM Processo "
            
            glbSQL = glbSQL & " WHERE cdProcesso = " & rsFase("cdProcesso").Value
            
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rsProcesso) Then
                GoTo funAlteraBase5040600_Error
            End If
            
            If Not IsNull(rsProcesso("dtDistribuicao")) Then
            
                glbSQL = "UPDATE Andamento SET " & _
                            "dtUltimoMovimento = #" & VB6Methods.Format6(rsProcesso("dtDistribuicao").Value, "MM/DD/YYYY", 0, 0) & "# "
                        
            Else
            
                glbSQL = "UPDATE Andamento SET " & _
                            "dtUltimoMovimento = #" & VB6Methods.Format6(rsProcesso("dtInclusao").Value, "MM/DD/YYYY", 0, 0) & "# "
                        
            End If
           
            glbSQL = glbSQL & " WHERE cdProcesso = " & rsFase("cdProcesso").Value
               
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
                GoTo funAlteraBase5040600_Error
            End If
            
            ' The recordset is closed and cleared in each pass, so the next group opens a new one
            ' and the handler's Is Nothing check skips it.
            rsProcesso.Close
            rsProcesso = Nothing

        End If

' Both paths arrive here, the update from the phase date and the skipped later rows. The current
' process is recorded before the cursor moves on.
LimpaFase:
        
        vUltimoProcesso = rsFase("cdProcesso").Value
        
        rsFase.MoveNext
    
    Loop

FechaFase:
    
    rsFase.Close
    rsFase = Nothing
    
    ' This change succeeds only if the loop gave every Andamento row a date. Platform 3 uses
    ' MODIFY; the other platforms restate the DATE type with ALTER COLUMN.
    If glbPlataforma = 3 Then
        glbSQL = "ALTER TABLE Andamento MODIFY dtUltimoMovimento NOT NULL"
    Else
        glbSQL = "ALTER TABLE Andamento ALTER COLUMN dtUltimoMovimento DATE NOT NULL"
    End If
    
    If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
        GoTo funAlteraBase5040600_Error
    End If

    glbSQL = "ALTER TABLE ParametroSistema " & _
             "ADD COLUMN inAnexaDocAutomaticamente CHAR(1)"
             
    If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
        GoTo funAlteraBase5040600_Error
    End If
    
    ' Built in pieces and closed by the platform-specific primary key clause, like the other new
    ' tables.
    glbSQL = "CREATE TABLE ParametroFormulario  ( "
    glbSQL = glbSQL & "cdTipoDocumento SMALLINT NOT NULL, "
    glbSQL = glbSQL & "nrDocumento SMALLINT NOT NULL, "
    glbSQL = glbSQL & "nrSequencia SMALLINT NOT NULL, "
    glbSQL = glbSQL & "nrVias SMALLINT NOT NULL, "
    glbSQL = glbSQL & "idOndeImprime CHAR(1) NOT NULL, "
    
    If glbPlataforma = 2 Then
        glbSQL = glbSQL & _
             "Constraint XP_ParametroFormulario PRIMARY KEY NONCLUSTERED (cdTipoDocumento, nrDocumento, nrSequencia))"
    Else
        glbSQL = glbSQL & _
             "Constraint XP_ParametroFormulario PRIMARY KEY (cdTipoDocumento, nrDocumento, nrSequencia))"
    End If
    
    If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
        GoTo funAlteraBase5040600_Error
    End If
             
    glbSQL = "ALTER TABLE Advogado " & _
             "ADD COLUMN inProcurador CHAR(1) NULL"
             
    If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
        GoTo funAlteraBase5040600_Error
    End If
             
    ' Setting every existing Advogado row to N before the NOT NULL change lets that change pass;
    ' this is the same add-nullable, fill, then require order used for dtUltimoMovimento.
    glbSQL = "UPDATE Advogado SET " & _
                "inProcurador = " & Chr(34) & "N" & Chr(34)
                
    If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
        GoTo funAlteraBase5040600_Error
    End If
    
    ' This is the same platform split as for dtUltimoMovimento, here restating CHAR(1) on the
    ' platforms that are not 3.
    If glbPlataforma = 3 Then
        glbSQL = "ALTER TABLE Advogado MODIFY inProcurador NOT NULL"
    Else
        glbSQL = "ALTER TABLE Advogado ALTER COLUMN inProcurador CHAR(1) NOT NULL"
    End If
    
    If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
        GoTo funAlteraBase5040600_Error
    End If
             
    funAlteraBase5040600 = -1
    Exit Function

' Besides the shared retry and form-clearing logic, this handler closes any recordset still open.
' A Resume in case 1 returns before those closes are reached.
funAlteraBase5040600_Error:

    Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
    Select Case supVerificaErro(Err)
        Case 1:
            Resume
        Case 2:
            Call supLimpaForm(Nothing)
    End Select

    If Not rsProcesso Is Nothing Then rsProcesso.Close
    If Not rsFase Is Nothing Then rsFase.Close

End Function

End Module
