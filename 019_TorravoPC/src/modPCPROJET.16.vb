' Migrates an existing database to a new tax layout through one long sequence of SQL statements.
' Each statement is built into the shared glbSQL buffer and run through supCreateRecordset, and
' glbPlataforma picks between syntax variants: sp_rename, NONCLUSTERED keys and CAST on platform
' 2, and MODIFY on platform 3. The old Tributos table becomes TributoDebito and the old
' TipoTributo catalogue becomes Tributo; then new TipoCadastro and TipoTributo lookup tables are
' created and filled with fixed rows. Tributo is rebuilt so each tribute exists once per cadastro
' type it is used with in TributoDebito, after which keys, foreign keys and indexes tie Tributo,
' TributoDebito, Cadastro and Divida to the lookups. Processo columns then move to new names, and
' report field metadata in FD_FormataCampoQuery is updated to match.
Imports Torravo.PC.Controlador
Imports Torravo.PC.Dominio
Imports VBLibrary
Imports VBLibrary.VBConstantes
Imports System.Reflection
Imports System.Linq
Imports LannoLia.modTALMERIA
Imports LannoLia.modSUSQL
Imports System.Transactions
Imports System.Runtime.InteropServices

Partial Module modPCPROJET

    ''' <summary>
    ''' Returns 0 on any failure and -1 (True stored into a Short) when every statement ran. Each
    ''' statement is executed as soon as it is built, so when a later step fails, the earlier ones
    ''' remain applied to the database.
    ''' </summary>
    Public Function funAlteraBase5030300() As Short

        ' Runtime errors jump to the handler at the end, and every failed supCreateRecordset call
        ' is routed to the same label with GoTo, so all failures leave through one place.
        On Error GoTo Err_funAlteraBase5030300

        ' Snapshot recordset holding the distinct tribute and cadastro-type pairs read from the
        ' old tables; it is opened once and closed after the copy loop.
        Dim TabTributo As DAORecordset
        Dim nrTipoCadastro As Short

        ' Preset to 0 so that every path leaving through the error handler reports failure.
        funAlteraBase5030300 = 0

        ' Both tables must pass supTrataDependenciaTabela before anything is renamed; if either
        ' call returns False, no rename has happened yet.
        If Not supTrataDependenciaTabela(glbDatabase, glbDataBaseODBC, glbPlataforma, "Tributos", "", 2) Then
            GoTo Err_funAlteraBase5030300
        End If
        If Not supTrataDependenciaTabela(glbDatabase, glbDataBaseODBC, glbPlataforma, "TipoTributo", "", 2) Then
            GoTo Err_funAlteraBase5030300
        End If

        ' Platform 2 renames with the sp_rename procedure, the other platforms with a RENAME ...
        ' TO statement. Afterwards the debit lines sit in TributoDebito and the old catalogue sits
        ' under the name Tributo, which frees the name TipoTributo for the new lookup table
        ' created below.
        If glbPlataforma = 2 Then
            glbSQL = "sp_rename 'Tributos', 'TributoDebito'"
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                                  glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                                  glbPlataforma) Then
                GoTo Err_funAlteraBase5030300
            End If
            glbSQL = "sp_rename 'TipoTributo', 'Tributo'"
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                                  glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                                  glbPlataforma) Then
                GoTo Err_funAlteraBase5030300
            End If
        Else
            glbSQL = "RENAME Tributos TO TributoDebito"
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                                  glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                                  glbPlataforma) Then
                GoTo Err_funAlteraBase5030300
            End If
            glbSQL = "RENAME TipoTributo TO Tributo"
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                                  glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                                  glbPlataforma) Then
                GoTo Err_funAlteraBase5030300
            End If
        End If

        ' New lookup of cadastro types whose key will be referenced from Tributo, Cadastro, Divida
        ' and TributoDebito, so it must exist and be filled before any of those foreign keys is
        ' added.
        glbSQL = "CREATE TABLE TipoCadastro ( "
        glbSQL = glbSQL & "cdTipoCadastro SMALLINT NOT NULL, "
        glbSQL = glbSQL & "dsTipoCadastro VARCHAR(30) NOT NULL, "
        ' naTipoCadastro allows only 20 characters but receives the same text as dsTipoCadastro;
        ' the longest value, Estabelecimento(ISS), is 15 + 5 = 20 characters, so it fits with
        ' nothing to spare.
        glbSQL = glbSQL & "naTipoCadastro varchar(20) NOT NULL, "
        ' Only platform 2 marks the primary key NONCLUSTERED; the other platforms get a plain
        ' PRIMARY KEY.
        If glbPlataforma = 2 Then
            glbSQL = glbSQL & "Constraint XPKTipoCadastro PRIMARY KEY NONCLUSTERED (cdTipoCadastro))"
        Else
            glbSQL = glbSQL & "Constraint XPKTipoCadastro PRIMARY KEY (cdTipoCadastro))"
        End If
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                              glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                              glbPlataforma) Then
            GoTo Err_funAlteraBase5030300
        End If

        ' LoopI drives both fill loops; its value only selects which fixed row the Select Case
        ' builds.
        Dim LoopI As Short
        Dim dsTipoCadastro As String = ""

        ' Writes three fixed rows with codes 1, 2 and 3. Any cdTipoCadastro already stored in
        ' Cadastro, Divida or TributoDebito outside this set will make the later foreign keys
        ' fail.
        For LoopI = 1 To 3

            Select Case LoopI

                Case 1
                    nrTipoCadastro = 1
                    dsTipoCadastro = "Imobiliário"

                Case 2
                    nrTipoCadastro = 2
                    dsTipoCadastro = "Estabelecimento(ISS)"

                Case 3
                    nrTipoCadastro = 3
                    dsTipoCadastro = "Taxas Diversas"

            End Select

            ' Values are concatenated straight into the statement: the numeric code unquoted, the
            ' text wrapped in Chr(34) double quotes.
            glbSQL = "INSERT INTO TipoCadastro ("
            glbSQL = glbSQL & "cdTipoCadastro, "
            glbSQL = glbSQL & "dsTipoCadastro, "
            glbSQL = glbSQL & "naTipoCadastro) "
            glbSQL = glbSQL & "VALUES ("
            glbSQL = glbSQL & nrTipoCadastro
            glbSQL = glbSQL & ", " & Chr(34) & dsTipoCadastro & Chr(34)
            glbSQL = glbSQL & ", " & Chr(34) & dsTipoCadastro & Chr(34)
            glbSQL = glbSQL & ")"
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                                  glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                                  glbPlataforma) Then
                GoTo Err_funAlteraBase5030300
            End If

        Next

        ' Second lookup, keyed by a one-letter code; Tributo.cdTipoTributo is later added and
        ' pointed here with a foreign key.
        glbSQL = "CREATE TABLE TipoTributo ( "
        glbSQL = glbSQL & "dsTipoTributo VARCHAR(30) NOT NULL, "
        glbSQL = glbSQL & "naTipoTributo varchar(20) NOT NULL, "
        ' The key here is VARCHAR(1), while the matching column added to Tributo below is CHAR(1).
        glbSQL = glbSQL & "cdTipoTributo VARCHAR(1) NOT NULL, "
        If glbPlataforma = 2 Then
            glbSQL = glbSQL & "Constraint I_TipoTributo_PK PRIMARY KEY NONCLUSTERED (cdTipoTributo))"
        Else
            glbSQL = glbSQL & "Constraint I_TipoTributo_PK PRIMARY KEY (cdTipoTributo))"
        End If
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                              glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                              glbPlataforma) Then
            GoTo Err_funAlteraBase5030300
        End If

        Dim cdTipoTributo As String = ""
        Dim dsTipoTributo As String = ""
        LoopI = 0

        ' Nine fixed type codes: I, T, M, S, V, A, D, H and U. Every tpTributo value in the old
        ' catalogue is copied into Tributo.cdTipoTributo below, so each must be one of these
        ' letters or FK_TipoTributo_Tributo cannot be created.
        For LoopI = 1 To 9

            Select Case LoopI

                Case 1
                    cdTipoTributo = "I"
                    dsTipoTributo = "Imposto"

                Case 2
                    cdTipoTributo = "T"
                    dsTipoTributo = "Taxa"

                Case 3
                    cdTipoTributo = "M"
                    dsTipoTributo = "Melhoria"

                Case 4
                    cdTipoTributo = "S"
                    dsTipoTributo = "Serviço"

                Case 5
                    cdTipoTributo = "V"
                    dsTipoTributo = "Verba"

                Case 6
                    cdTipoTributo = "A"
                    dsTipoTributo = "Acréscimo"

                Case 7
                    cdTipoTributo = "D"
                    dsTipoTributo = "Diligência"

                Case 8
                    cdTipoTributo = "H"
                    dsTipoTributo = "Honorário"

                Case 9
                    cdTipoTributo = "U"
                    dsTipoTributo = "Multa"

            End Select

            glbSQL = "INSERT INTO TipoTributo ("
            glbSQL = glbSQL & "cdTipoTributo, "
            glbSQL = glbSQL & "dsTipoTributo, "
            glbSQL = glbSQL & "naTipoTributo) "
            glbSQL = glbSQL & "VALUES ("
            ' The one-letter code is quoted as text, unlike cdTipoCadastro in the loop above,
            ' which goes in as a bare number.
            glbSQL = glbSQL & Chr(34) & cdTipoTributo & Chr(34)
            glbSQL = glbSQL & ", " & Chr(34) & dsTipoTributo & Chr(34)
            glbSQL = glbSQL & ", " & Chr(34) & dsTipoTributo & Chr(34)
            glbSQL = glbSQL & ")"
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                                  glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                                  glbPlataforma) Then
                GoTo Err_funAlteraBase5030300
            End If

        Next

        ' Both new columns start as NULL because the rows already in Tributo have no value for
        ' them; they become NOT NULL only after those rows are deleted.
        glbSQL = "ALTER TABLE Tributo ADD cdTipoCadastro SMALLINT NULL"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                              glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                              glbPlataforma) Then
            GoTo Err_funAlteraBase5030300
        End If

        glbSQL = "ALTER TABLE Tributo ADD cdTipoTributo CHAR(1) NULL"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                              glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                              glbPlataforma) Then
            GoTo Err_funAlteraBase5030300
        End If

        ' Reads one row per distinct tribute and cadastro-type combination actually used in
        ' TributoDebito, with the catalogue fields from the old Tributo row. The inner join drops
        ' debits whose cdTributo has no catalogue row, and catalogue rows never used in a debit.
        ' The later primary key is (cdTipoCadastro, cdTributo), so each such pair must come out of
        ' this query only once.
        glbSQL = "SELECT distinct TributoDebito.cdtributo, TributoDebito.cdTipoCadastro, dsTributo, naTributo, sgTributo, tpTributo "
        glbSQL = glbSQL & "FROM TributoDebito INNER JOIN Tributo ON TributoDebito.cdTributo = Tributo.cdTributo "
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                              glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, _
                              glbPlataforma, _
                              TabTributo) Then
            GoTo Err_funAlteraBase5030300
        End If
        ' Example: if tribute 5 appears in debits with cadastro types 1 and 3, new rows (1, 5) and
        ' (3, 5) are inserted next to the original untyped row for 5. When the query returns
        ' nothing, no row is inserted, and the delete below then leaves Tributo empty.
        If Not TabTributo.EOF Then
            Do Until TabTributo.EOF

                glbSQL = "INSERT INTO Tributo ("
                glbSQL = glbSQL & "cdTipoCadastro, "
                glbSQL = glbSQL & "cdTributo, "
                glbSQL = glbSQL & "tpTributo, "
                glbSQL = glbSQL & "dsTributo, "
                glbSQL = glbSQL & "naTributo, "
                glbSQL = glbSQL & "sgTributo, "
                glbSQL = glbSQL & "cdTipoTributo) "
                glbSQL = glbSQL & "VALUES ("
                ' cdTipoCadastro and cdTributo go in unquoted as read; text fields are trimmed
                ' after supDuplicaAspas and then wrapped in double quotes.
                glbSQL = glbSQL & TabTributo!cdTipoCadastro.Value
                glbSQL = glbSQL & (", " & TabTributo!cdTributo.Value)
                glbSQL = glbSQL & ", " & Chr(34) & Trim(supDuplicaAspas(TabTributo!tpTributo.Value)) & Chr(34)
                glbSQL = glbSQL & ", " & Chr(34) & Trim(supDuplicaAspas(TabTributo!dsTributo.Value)) & Chr(34)
                glbSQL = glbSQL & ", " & Chr(34) & Trim(supDuplicaAspas(TabTributo!naTributo.Value)) & Chr(34)
                glbSQL = glbSQL & ", " & Chr(34) & Trim(supDuplicaAspas(TabTributo!sgTributo.Value)) & Chr(34)
                ' tpTributo is written twice, into the old tpTributo column and into the new
                ' cdTipoTributo column; this is how the type code survives when tpTributo is
                ' dropped further down.
                glbSQL = glbSQL & ", " & Chr(34) & Trim(supDuplicaAspas(TabTributo!tpTributo.Value)) & Chr(34)
                glbSQL = glbSQL & ")"

                If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                                      glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                                      glbPlataforma) Then
                    GoTo Err_funAlteraBase5030300
                End If

                TabTributo.MoveNext()

            Loop
        End If

        ' Closed before the schema statements that follow; the recordset is not used again.
        TabTributo.Close()

        '---- Exclui Tributos que não estão em TributoDebito
        glbSQL = "DELETE FROM Tributo where cdTipoCadastro is null"
        ' Only rows inserted by the loop have cdTipoCadastro set, so this also removes every
        ' original untyped row, not only unused tributes. What remains is exactly the copied set.
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                              glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                              glbPlataforma) Then
            GoTo Err_funAlteraBase5030300
        End If

        ' Dropped only after its value has been copied into cdTipoTributo for every remaining row.
        glbSQL = "ALTER TABLE Tributo DROP COLUMN tpTributo"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                              glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                              glbPlataforma) Then
            GoTo Err_funAlteraBase5030300
        End If

        ' Platform 3 uses MODIFY, the others ALTER COLUMN with the full type repeated. These must
        ' run after the delete above has removed the null rows, and before the primary key, whose
        ' columns have to be NOT NULL.
        If glbPlataforma = 3 Then
            glbSQL = "ALTER TABLE Tributo MODIFY cdTipoCadastro NOT NULL"
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                                  glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                                  glbPlataforma) Then
                GoTo Err_funAlteraBase5030300
            End If

            glbSQL = "ALTER TABLE Tributo MODIFY cdTipoTributo NOT NULL"
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                                  glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                                  glbPlataforma) Then
                GoTo Err_funAlteraBase5030300
            End If
        Else
            glbSQL = "ALTER TABLE Tributo ALTER COLUMN cdTipoCadastro SMALLINT NOT NULL"
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                                  glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                                  glbPlataforma) Then
                GoTo Err_funAlteraBase5030300
            End If

            glbSQL = "ALTER TABLE Tributo ALTER COLUMN cdTipoTributo CHAR(1) NOT NULL"
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                                  glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                                  glbPlataforma) Then
                GoTo Err_funAlteraBase5030300
            End If
        End If

        ' Platform 2 adds the key and both foreign keys in one ALTER statement; the other
        ' platforms add them one per statement. REFERENCES without a column list points at the
        ' referenced table's primary key.
        If glbPlataforma = 2 Then
            glbSQL = "ALTER TABLE Tributo ADD Constraint I_Tributo_PK PRIMARY KEY NONCLUSTERED (cdTipoCadastro, cdTributo), "
            glbSQL = glbSQL & "Constraint FK_TipoTributo_Tributo Foreign Key(cdTipoTributo) REFERENCES TipoTributo, "
            glbSQL = glbSQL & "Constraint FK_TipoCadastro_Tributo Foreign Key(cdTipoCadastro) References TipoCadastro"
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                                  glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                                  glbPlataforma) Then
                GoTo Err_funAlteraBase5030300
            End If
        Else
            glbSQL = "ALTER TABLE Tributo ADD Constraint I_Tributo_PK PRIMARY KEY (cdTipoCadastro, cdTributo) "
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                                  glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                                  glbPlataforma) Then
                GoTo Err_funAlteraBase5030300
            End If

            glbSQL = "ALTER TABLE Tributo ADD Constraint FK_TipoTributo_Tributo Foreign Key(cdTipoTributo) REFERENCES TipoTributo "
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                                  glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                                  glbPlataforma) Then
                GoTo Err_funAlteraBase5030300
            End If

            glbSQL = "ALTER TABLE Tributo ADD Constraint FK_TipoCadastro_Tributo Foreign Key(cdTipoCadastro) References TipoCadastro"
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                                  glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                                  glbPlataforma) Then
                GoTo Err_funAlteraBase5030300
            End If

        End If

        ' One index on each foreign-key column of Tributo.
        glbSQL = "CREATE INDEX I_Tributo_TipoCadastro ON Tributo(cdTipoCadastro)"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                              glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                              glbPlataforma) Then
            GoTo Err_funAlteraBase5030300
        End If

        glbSQL = "CREATE INDEX I_Tributo_TipoTributo ON Tributo(cdTipoTributo)"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                              glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                              glbPlataforma) Then
            GoTo Err_funAlteraBase5030300
        End If

        '---- Cria Index em Cadastro para TipoCadastro

        glbSQL = "ALTER TABLE Cadastro ADD Constraint FK_TipoCadastro_Cadastro Foreign Key(cdTipoCadastro) REFERENCES TipoCadastro "
        ' Adding this foreign key fails if any Cadastro row holds a cdTipoCadastro other than 1, 2
        ' or 3.
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                              glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                              glbPlataforma) Then
            GoTo Err_funAlteraBase5030300
        End If

        glbSQL = "CREATE INDEX I_Cadastro_TipoCadastro ON Cadastro(cdTipoCadastro)"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                              glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                              glbPlataforma) Then
            GoTo Err_funAlteraBase5030300
        End If

        '---- Cria Index em Divida para TipoCadastro

        glbSQL = "ALTER TABLE Divida ADD Constraint FK_TipoCadastro_Divida Foreign Key(cdTipoCadastro) References TipoCadastro "
        ' Same requirement for Divida: all of its cdTipoCadastro values must exist in
        ' TipoCadastro.
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                              glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                              glbPlataforma) Then
            GoTo Err_funAlteraBase5030300
        End If

        glbSQL = "CREATE INDEX I_Divida_TipoCadastro ON Divida(cdTipoCadastro)"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                              glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                              glbPlataforma) Then
            GoTo Err_funAlteraBase5030300
        End If

        '---- cria index em TribudoDebito para DebitoCertidao

        If glbPlataforma = 2 Then
            ' Nine-column key on TributoDebito. The composite foreign key on (cdTipoCadastro,
            ' cdTributo) needs every debit's pair to exist among the rows copied into Tributo
            ' above, and the eight leading columns of each debit must match a DebitoCertidao row.
            glbSQL = "ALTER TABLE TributoDebito ADD Constraint I_TributoDebito_PK PRIMARY KEY NONCLUSTERED (dtAnoCertidao, nrCertidao, cdTipoCadastro, nrCadastro, dtAnoDebito, cdDivida, cdSubDivida, nrParcela, cdTributo), "
            glbSQL = glbSQL & "Constraint FK_Tributo_TributoDebito Foreign Key(cdTipoCadastro, cdTributo) REFERENCES Tributo, "
            glbSQL = glbSQL & "Constraint FK_DebitoCertidao_TributoDebit FOREIGN KEY (dtAnoCertidao, nrCertidao, cdTipoCadastro, nrCadastro, dtAnoDebito, cdDivida, cdSubDivida, nrParcela) References DebitoCertidao"
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                                  glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                                  glbPlataforma) Then
                GoTo Err_funAlteraBase5030300
            End If
        Else
            ' Same key and constraints as the platform 2 branch, split into three statements and
            ' without NONCLUSTERED.
            glbSQL = "ALTER TABLE TributoDebito ADD Constraint I_TributoDebito_PK PRIMARY KEY (dtAnoCertidao, nrCertidao, cdTipoCadastro, nrCadastro, dtAnoDebito, cdDivida, cdSubDivida, nrParcela, cdTributo) "
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                                  glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                                  glbPlataforma) Then
                GoTo Err_funAlteraBase5030300
            End If

            glbSQL = "ALTER TABLE TributoDebito ADD Constraint FK_Tributo_TributoDebito Foreign Key(cdTipoCadastro, cdTributo) REFERENCES Tributo "
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                                  glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                                  glbPlataforma) Then
                GoTo Err_funAlteraBase5030300
            End If

            glbSQL = "ALTER TABLE TributoDebito ADD Constraint FK_DebitoCertidao_TributoDebit FOREIGN KEY (dtAnoCertidao, nrCertidao, cdTipoCadastro, nrCadastro, dtAnoDebito, cdDivida, cdSubDivida, nrParcela) References DebitoCertidao"
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                                  glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                                  glbPlataforma) Then
                GoTo Err_funAlteraBase5030300
            End If
        End If

        ' Indexes matching the two foreign keys just added to TributoDebito.
        glbSQL = "CREATE INDEX I_TributoDebito_DebitoCertidao ON TributoDebito(dtAnoCertidao, nrCertidao, cdTipoCadastro, nrCadastro, dtAnoDebito, cdDivida, cdSubDivida, nrParcela)"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                              glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                              glbPlataforma) Then
            GoTo Err_funAlteraBase5030300
        End If

        glbSQL = "CREATE INDEX I_TributoDebito_Tributo ON TributoDebito(cdTipoCadastro, cdTributo)"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                              glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                              glbPlataforma) Then
            GoTo Err_funAlteraBase5030300
        End If

        '---- Inclusão das Colunas novas e alteração de outras

        glbSQL = "ALTER TABLE Processo ADD COLUMN dtInclusao DATE NULL"
        ' dtInclusao is added as nullable so existing Processo rows are accepted before it is
        ' filled.
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                              glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                              glbPlataforma) Then
            GoTo Err_funAlteraBase5030300
        End If

        ' The copy must run before dtProtocolo is dropped in the next statement; reversing the two
        ' would lose every stored date.
        glbSQL = "UPDATE Processo SET dtInclusao = dtProtocolo"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                              glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                              glbPlataforma) Then
            GoTo Err_funAlteraBase5030300
        End If

        glbSQL = "ALTER TABLE Processo DROP COLUMN dtprotocolo"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                              glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                              glbPlataforma) Then
            GoTo Err_funAlteraBase5030300
        End If

        glbSQL = "ALTER TABLE Processo ADD COLUMN nrDistribuicao VARCHAR(25) NULL"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                              glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                              glbPlataforma) Then
            GoTo Err_funAlteraBase5030300
        End If

        ' nrDistribuicao (VARCHAR(25)) receives every nrProcesso value before nrProcesso is
        ' dropped.
        glbSQL = "UPDATE Processo SET nrDistribuicao = nrProcesso"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                              glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                              glbPlataforma) Then
            GoTo Err_funAlteraBase5030300
        End If

        glbSQL = "ALTER TABLE Processo DROP COLUMN nrProcesso"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                              glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                              glbPlataforma) Then
            GoTo Err_funAlteraBase5030300
        End If

        ' Added as nullable and left unset for existing rows.
        glbSQL = "ALTER TABLE Processo ADD COLUMN inRejeitadoGeracao char(1) NULL"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                              glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                              glbPlataforma) Then
            GoTo Err_funAlteraBase5030300
        End If

        '---- Alteração dos Relatórios

        If glbPlataforma = 2 Then
            ' FD_FormataCampoQuery rows still name the dropped Processo columns. Each field is
            ' renamed first, and its user label is then set by matching the new name, so swapping
            ' the two statements would make the label update match nothing. Platform 2 compares a
            ' CAST of nmCampo to VARCHAR(100).
            glbSQL = "UPDATE FD_FormataCampoQuery SET nmCampo = " & Chr(34) & "dtInclusao" & Chr(34)
            glbSQL = glbSQL & "WHERE CAST(nmCampo as VARCHAR(100)) = " & Chr(34) & "dtProtocolo" & Chr(34)
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                              glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                              glbPlataforma) Then
                GoTo Err_funAlteraBase5030300
            End If

            glbSQL = "UPDATE FD_FormataCampoQuery SET dsCampoUsuario = " & Chr(34) & "Data de Inclusão" & Chr(34)
            glbSQL = glbSQL & "WHERE CAST(nmCampo as VARCHAR(100)) = " & Chr(34) & "dtInclusao" & Chr(34)
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                              glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                              glbPlataforma) Then
                GoTo Err_funAlteraBase5030300
            End If

            glbSQL = "UPDATE FD_FormataCampoQuery SET nmCampo = " & Chr(34) & "nrDistribuicao" & Chr(34)
            glbSQL = glbSQL & "WHERE CAST(nmCampo as VARCHAR(100)) = " & Chr(34) & "nrprocesso" & Chr(34)
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                              glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                              glbPlataforma) Then
                GoTo Err_funAlteraBase5030300
            End If

            glbSQL = "UPDATE FD_FormataCampoQuery SET dsCampoUsuario = " & Chr(34) & "Número da Distribuição do Processo" & Chr(34)
            glbSQL = glbSQL & "WHERE CAST(nmCampo as VARCHAR(100)) = " & Chr(34) & "nrDistribuicao" & Chr(34)
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                              glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                              glbPlataforma) Then
                GoTo Err_funAlteraBase5030300
            End If

            ' Same rename-then-label pair for the XX_NumeroProcesso field, which becomes
            ' XX_NrDistribuicao.
            glbSQL = "UPDATE FD_FormataCampoQuery SET nmCampo = " & Chr(34) & "XX_NrDistribuicao" & Chr(34)
            glbSQL = glbSQL & "WHERE CAST(nmCampo as VARCHAR(100)) = " & Chr(34) & "XX_NumeroProcesso" & Chr(34)
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                              glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                              glbPlataforma) Then
                GoTo Err_funAlteraBase5030300
            End If

            glbSQL = "UPDATE FD_FormataCampoQuery SET dsCampoUsuario = " & Chr(34) & "Número Distrib. do Processo (Código de Barras)" & Chr(34)
            glbSQL = glbSQL & "WHERE CAST(nmCampo as VARCHAR(100)) = " & Chr(34) & "XX_NrDistribuicao" & Chr(34)
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                              glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                              glbPlataforma) Then
                GoTo Err_funAlteraBase5030300
            End If

        Else
            ' These platforms match with LCASE against all-lowercase literals, so a stored name is
            ' found whatever its case; the new names are written in mixed case.
            glbSQL = "UPDATE FD_FormataCampoQuery SET nmCampo = " & Chr(34) & "dtInclusao" & Chr(34)
            glbSQL = glbSQL & " WHERE LCASE(nmCampo) = " & Chr(34) & "dtprotocolo" & Chr(34)
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                              glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                              glbPlataforma) Then
                GoTo Err_funAlteraBase5030300
            End If

            glbSQL = "UPDATE FD_FormataCampoQuery SET dsCampoUsuario = " & Chr(34) & "Data de Inclusão" & Chr(34)
            glbSQL = glbSQL & " WHERE LCASE(nmCampo) = " & Chr(34) & "dtinclusao" & Chr(34)
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                              glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                              glbPlataforma) Then
                GoTo Err_funAlteraBase5030300
            End If

            glbSQL = "UPDATE FD_FormataCampoQuery SET nmCampo = " & Chr(34) & "nrDistribuicao" & Chr(34)
            glbSQL = glbSQL & " WHERE LCASE(nmCampo) = " & Chr(34) & "nrprocesso" & Chr(34)
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                              glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                              glbPlataforma) Then
                GoTo Err_funAlteraBase5030300
            End If

            glbSQL = "UPDATE FD_FormataCampoQuery SET dsCampoUsuario = " & Chr(34) & "Número da Distribuição do Processo" & Chr(34)
            glbSQL = glbSQL & " WHERE LCASE(nmCampo) = " & Chr(34) & "nrdistribuicao" & Chr(34)
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                              glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                              glbPlataforma) Then
                GoTo Err_funAlteraBase5030300
            End If

            glbSQL = "UPDATE FD_FormataCampoQuery SET nmCampo = " & Chr(34) & "XX_NrDistribuicao" & Chr(34)
            glbSQL = glbSQL & " WHERE LCASE(nmCampo) = " & Chr(34) & "xx_numeroprocesso" & Chr(34)
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                              glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                              glbPlataforma) Then
                GoTo Err_funAlteraBase5030300
            End If

            glbSQL = "UPDATE FD_FormataCampoQuery SET dsCampoUsuario = " & Chr(34) & "Número Distrib. do Processo (Código de Barras)" & Chr(34)
            glbSQL = glbSQL & " WHERE LCASE(nmCampo) = " & Chr(34) & "xx_nrdistribuicao" & Chr(34)
            If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                              glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                              glbPlataforma) Then
                GoTo Err_funAlteraBase5030300
            End If

        End If

        ' Adds a new field, XX_ValordaCausa, to query 1 as field number 13 with tpCampo 10. This
        ' plain INSERT runs on every platform.
        glbSQL = "INSERT INTO FD_FormataCampoQuery (nrQuery, nrCampo, nmCampo, dsCampoUsuario, "
        glbSQL = glbSQL & "tpCampo) "
        glbSQL = glbSQL & " VALUES ("
        glbSQL = glbSQL & 1
        glbSQL = glbSQL & ", " & 13
        glbSQL = glbSQL & ", " & Chr(34) & "XX_ValordaCausa" & Chr(34)
        glbSQL = glbSQL & ", " & Chr(34) & "Valor da Causa (por extenso)" & Chr(34)
        glbSQL = glbSQL & ", " & 10
        glbSQL = glbSQL & ")"
        If Not supCreateRecordset(glbSQL, 128, glbDatabase, _
                              glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_EXECUTE, _
                              glbPlataforma) Then
            GoTo Err_funAlteraBase5030300
        End If

        ' Reached only when every statement succeeded; True converted to Short gives -1.
        funAlteraBase5030300 = True

        Exit Function


' Both runtime errors and the explicit GoTo jumps land here. The result stays 0 unless Resume
' retries and the function later completes.
Err_funAlteraBase5030300:

        ' Restores the default mouse pointer before supVerificaErro is consulted.
        VisualBasic6_Support.Screen6.MousePointer = vbDefault
        ' supVerificaErro decides from the current Err object. A result of 1 retries the statement
        ' that raised the error with Resume, 2 calls supLimpaForm(Nothing), and any other value
        ' falls through to the exit.
        Select Case supVerificaErro(Err())
            Case 1
                Resume
            Case 2
                supLimpaForm(Nothing)
        End Select
        ' Leaves with the result still 0 on this path; statements that already ran are not undone
        ' here.
        Exit Function

    End Function


End Module
