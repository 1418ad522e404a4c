' Holds database schema upgrade steps as Boolean functions that share the module globals glbSQL,
' glbDatabase, glbDataBaseODBC and glbPlataforma. Each function writes one SQL text into glbSQL
' and passes it to supCreateRecordset, one statement or batch after another. The first call that
' returns False stops the function, so it returns True only when every statement ran. Only
' funAlteraBase5120101 wraps its work in supBeginTrans, supCommitTrans and supRollback; the other
' functions keep whatever succeeded before a failure. Every error handler resets the mouse pointer
' and lets supVerificaErro choose between Resume and supLimpaForm.
Imports LannoLia

Partial Module modPCPROJET

  ''' <summary>
  ''' Registers eleven field descriptions for query 14 in FD_FormataCampoQuery, with nrCampo running
  ''' 16 to 26 without gaps. Each INSERT is sent alone and no transaction is opened. If, say, the
  ''' sixth insert (nrCampo 21) fails, rows 16 to 20 stay in the table and the function returns
  ''' False.
  ''' </summary>
  Public Function funAlteraBase5140102() As Boolean

    On Error GoTo funAlteraBase5140102_Err

    ' Set first so that every Exit Function taken before the final assignment reports failure.
    funAlteraBase5140102 = False

    glbSQL = "INSERT INTO FD_FormataCampoQuery"
    glbSQL = glbSQL & " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)"
    ' In this list tpCampo is 4 for the code and number columns and 10 for the description
    ' columns. For example, cdMunicipio gets 4 and nmMunicipio gets 10.
    glbSQL = glbSQL & " VALUES (14, 16, 'cdMunicipio', 'Pessoa - Município - Código', 4)"
    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
      Exit Function
    End If

    glbSQL = "INSERT INTO FD_FormataCampoQuery"
    glbSQL = glbSQL & " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)"
    glbSQL = glbSQL & " VALUES (14, 17, 'nmMunicipio', 'Pessoa - Município - Descrição', 10)"
    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
      Exit Function
    End If

    glbSQL = "INSERT INTO FD_FormataCampoQuery"
    glbSQL = glbSQL & " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)"
    glbSQL = glbSQL & " VALUES (14, 18, 'cdLogradouro', 'Pessoa - Logradouro - Código', 4)"
    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
      Exit Function
    End If

    glbSQL = "INSERT INTO FD_FormataCampoQuery"
    glbSQL = glbSQL & " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)"
    glbSQL = glbSQL & " VALUES (14, 19, 'dsLogradouro', 'Pessoa - Logradouro - Descrição', 10)"
    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
      Exit Function
    End If

    glbSQL = "INSERT INTO FD_FormataCampoQuery"
    glbSQL = glbSQL & " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)"
    glbSQL = glbSQL & " VALUES (14, 20, 'dsBairro', 'Pessoa - Bairro - Descrição', 10)"
    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
      Exit Function
    End If

    glbSQL = "INSERT INTO FD_FormataCampoQuery"
    glbSQL = glbSQL & " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)"
    glbSQL = glbSQL & " VALUES (14, 21, 'cdCEP', 'Pessoa - CEP - Código', 4)"
    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
      Exit Function
    End If

    glbSQL = "INSERT INTO FD_FormataCampoQuery"
    glbSQL = glbSQL & " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)"
    ' The telephone and fax number columns take tpCampo 4, the same as the code columns, not 10.
    glbSQL = glbSQL & " VALUES (14, 22, 'nrTelefoneResidencial', 'Pessoa - Telefone Residencial - Número', 4)"
    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
      Exit Function
    End If

    glbSQL = "INSERT INTO FD_FormataCampoQuery"
    glbSQL = glbSQL & " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)"
    glbSQL = glbSQL & " VALUES (14, 23, 'nrTelefoneComercial', 'Pessoa - Telefone Comercial - Número', 4)"
    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
      Exit Function
    End If

    glbSQL = "INSERT INTO FD_FormataCampoQuery"
    glbSQL = glbSQL & " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)"
    glbSQL = glbSQL & " VALUES (14, 24, 'nrFax', 'Pessoa - Fax - Número', 4)"
    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
      Exit Function
    End If

    glbSQL = "INSERT INTO FD_FormataCampoQuery"
    glbSQL = glbSQL & " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)"
    glbSQL = glbSQL & " VALUES (14, 25, 'nrTelefoneCelular', 'Pessoa - Telefone Celular - Número', 4)"
    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
      Exit Function
    End If

    glbSQL = "INSERT INTO FD_FormataCampoQuery"
    glbSQL = glbSQL & " (nrQuery, nrCampo, nmCampo, dsCampoUsuario, tpCampo)"
    glbSQL = glbSQL & " VALUES (14, 26, 'dsEmail', 'Pessoa - E-mail - Descrição', 10)"
    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
      Exit Function
    End If

    ' Reached only after all eleven inserts have succeeded.
    funAlteraBase5140102 = True

    Exit Function

' An error jumps here instead of taking the Exit Function path. If supVerificaErro returns 1,
' Resume retries the statement that raised the error. If it returns 2, supLimpaForm(Nothing) runs.
' Any other value falls through to End Function, which returns the False set at the start.
funAlteraBase5140102_Err:
    VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
    Select Case supVerificaErro(Err)
      Case 1
        Resume
      Case 2
        supLimpaForm(Nothing)
    End Select

  End Function

  ''' <summary>
  ''' Adds the idImprimeLogo column to ParametroSistema and sets it to 0 on every existing row, so
  ''' after success no row holds NULL there. The two statements run outside a transaction, so a
  ''' failed UPDATE leaves the column added but unfilled.
  ''' </summary>
  Public Function funAlteraBase5110201() As Boolean

    On Error GoTo funAlteraBase5110201_Err

    funAlteraBase5110201 = False

    glbSQL = "ALTER TABLE ParametroSistema ADD COLUMN idImprimeLogo SMALLINT"
    If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
      Exit Function
    End If

    ' Must follow the ALTER, because the column does not exist until that statement succeeds.
    glbSQL = "UPDATE ParametroSistema Set idImprimeLogo = 0"
    If Not supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
      Exit Function
    End If

    funAlteraBase5110201 = True

    Exit Function

funAlteraBase5110201_Err:
    VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
    Select Case supVerificaErro(Err)
      Case 1
        Resume
      Case 2
        supLimpaForm(Nothing)
    End Select

  End Function

  ''' <summary>
  ''' Redefines nrCadastro as float not null default 0 in DebitoCertidao, Estabelecimento,
  ''' Imobiliario, TributoDebito and Cadastro. A column cannot be dropped while a key or index lists
  ''' it. So the steps run in a fixed order: foreign keys, primary keys and indexes are removed,
  ''' each column is rebuilt, and then indexes, primary keys and foreign keys are added back in
  ''' reverse order.
  ''' </summary>
  Public Function funAlteraBase5120101() As Boolean

    On Error GoTo funAlteraBase5120101_Err

    funAlteraBase5120101 = False

    ' The error handler rolls this transaction back, and a step that fails goes to
    ' funAlteraBase5120101_Falha, which does the same. supCommitTrans is reached only after the last
    ' foreign key has been added.
    Call supBeginTrans

    ' Foreign keys go first, because a primary key that a foreign key references cannot be
    ' dropped. For example, FK_DebitoCertidao_TributoDebit depends on I_DebitoCertidao_PK, and
    ' three of these keys depend on I_Cadastro_PK.
    glbSQL = "ALTER TABLE DebitoCertidao DROP CONSTRAINT FK_Cadastro_DebitoCertidao;"
    glbSQL = glbSQL & "ALTER TABLE DebitoCertidao DROP CONSTRAINT FK_Certidao_DebitoCertidao;"
    glbSQL = glbSQL & "ALTER TABLE DebitoCertidao DROP CONSTRAINT FK_Divida_DebitoCertidao;"
    glbSQL = glbSQL & "ALTER TABLE Estabelecimento DROP CONSTRAINT FK_Cadastro_Estabelecimento;"
    glbSQL = glbSQL & "ALTER TABLE Imobiliario DROP CONSTRAINT FK_Cadastro_Imobiliario;"
    glbSQL = glbSQL & "ALTER TABLE TributoDebito DROP CONSTRAINT FK_DebitoCertidao_TributoDebit;"
    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
      GoTo funAlteraBase5120101_Falha
    End If

    ' Every one of these primary keys includes nrCadastro, as their re-creation further down
    ' shows, so they must go before that column can be dropped.
    glbSQL = "ALTER TABLE DebitoCertidao DROP CONSTRAINT I_DebitoCertidao_PK;"
    glbSQL = glbSQL & "ALTER TABLE Estabelecimento DROP CONSTRAINT I_Estabelecimento_PK;"
    glbSQL = glbSQL & "ALTER TABLE Imobiliario DROP CONSTRAINT I_Imobiliario_PK;"
    glbSQL = glbSQL & "ALTER TABLE Cadastro DROP CONSTRAINT I_Cadastro_PK;"
    glbSQL = glbSQL & "ALTER TABLE TributoDebito DROP CONSTRAINT I_TributoDebito_PK;"
    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
      GoTo funAlteraBase5120101_Falha
    End If

    ' Both indexes list nrCadastro among their keys, so they are dropped here and rebuilt once the
    ' new column is in place.
    glbSQL = "drop index I_DebitoCertidao_Cadastro on DebitoCertidao"
    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
      GoTo funAlteraBase5120101_Falha
    End If

    glbSQL = "drop index I_TributoDebito_DebitoCertidao on TributoDebito"
    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
      GoTo funAlteraBase5120101_Falha
    End If

    ' Each table goes through the same swap. A nullable temporary float column is added, the
    ' values are copied into it, and the original column is dropped. The column is then re-added
    ' as not null with default 0, the values are copied back, and the temporary column is dropped.
    ' The temporary column is nullable so it can be added to a table that already has rows.
    glbSQL = "alter table DebitoCertidao add nrCadastro_tmp float;"
    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
      GoTo funAlteraBase5120101_Falha
    End If
    ' The old nrCadastro has to be dropped before a column with the same name can be added at the
    ' next step.
    glbSQL = "update DebitoCertidao set nrCadastro_tmp = nrCadastro;"
    glbSQL = glbSQL & "alter table DebitoCertidao drop column nrCadastro;"
    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
      GoTo funAlteraBase5120101_Falha
    End If
    ' The default 0 lets a NOT NULL column be added to a table that already has rows. The
    ' copy-back below then replaces the 0, so a row whose nrCadastro was 1234 goes 1234 →
    ' nrCadastro_tmp 1234 → 0 → 1234.
    glbSQL = "alter table DebitoCertidao add nrCadastro float not null default 0;"
    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
      GoTo funAlteraBase5120101_Falha
    End If
    glbSQL = "update DebitoCertidao set nrCadastro = nrCadastro_tmp;"
    glbSQL = glbSQL & "alter table DebitoCertidao drop column nrCadastro_tmp;"
    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
      GoTo funAlteraBase5120101_Falha
    End If

    glbSQL = "alter table Estabelecimento add nrCadastro_tmp float;"
    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
      GoTo funAlteraBase5120101_Falha
    End If
    glbSQL = "update Estabelecimento set nrCadastro_tmp = nrCadastro;"
    glbSQL = glbSQL & "alter table Estabelecimento drop column nrCadastro;"
    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
      GoTo funAlteraBase5120101_Falha
    End If
    glbSQL = "alter table Estabelecimento add nrCadastro float not null default 0;"
    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
      GoTo funAlteraBase5120101_Falha
    End If
    glbSQL = "update Estabelecimento set nrCadastro = nrCadastro_tmp;"
    glbSQL = glbSQL & "alter table Estabelecimento drop column nrCadastro_tmp;"
    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
      GoTo funAlteraBase5120101_Falha
    End If

    glbSQL = "alter table Imobiliario add nrCadastro_tmp float;"
    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
      GoTo funAlteraBase5120101_Falha
    End If
    glbSQL = "update Imobiliario set nrCadastro_tmp = nrCadastro;"
    glbSQL = glbSQL & "alter table Imobiliario drop column nrCadastro;"
    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
      GoTo funAlteraBase5120101_Falha
    End If
    glbSQL = "alter table Imobiliario add nrCadastro float not null default 0;"
    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
      GoTo funAlteraBase5120101_Falha
    End If
    glbSQL = "update Imobiliario set nrCadastro = nrCadastro_tmp;"
    glbSQL = glbSQL & "alter table Imobiliario drop column nrCadastro_tmp;"
    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
      GoTo funAlteraBase5120101_Falha
    End If

    glbSQL = "alter table TributoDebito add nrCadastro_tmp float;"
    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
      GoTo funAlteraBase5120101_Falha
    End If
    glbSQL = "update TributoDebito set nrCadastro_tmp = nrCadastro;"
    glbSQL = glbSQL & "alter table TributoDebito drop column nrCadastro;"
    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
      GoTo funAlteraBase5120101_Falha
    End If
    glbSQL = "alter table TributoDebito add nrCadastro float not null default 0;"
    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
      GoTo funAlteraBase5120101_Falha
    End If
    glbSQL = "update TributoDebito set nrCadastro = nrCadastro_tmp;"
    glbSQL = glbSQL & "alter table TributoDebito drop column nrCadastro_tmp;"
    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
      GoTo funAlteraBase5120101_Falha
    End If

    ' Cadastro is handled last, though its primary key was already free once the three foreign
    ' keys referencing it were dropped at the start.
    glbSQL = "alter table Cadastro add nrCadastro_tmp float;"
    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
      GoTo funAlteraBase5120101_Falha
    End If
    glbSQL = "update Cadastro set nrCadastro_tmp = nrCadastro;"
    glbSQL = glbSQL & "alter table Cadastro drop column nrCadastro;"
    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
      GoTo funAlteraBase5120101_Falha
    End If
    glbSQL = "alter table Cadastro add nrCadastro float not null default 0;"
    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
      GoTo funAlteraBase5120101_Falha
    End If
    glbSQL = "update Cadastro set nrCadastro = nrCadastro_tmp;"
    glbSQL = glbSQL & "alter table Cadastro drop column nrCadastro_tmp;"
    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
      GoTo funAlteraBase5120101_Falha
    End If

    ' Rebuilt only after every table has its new nrCadastro column, because both indexes list that
    ' column.
    glbSQL = "create nonclustered index I_DebitoCertidao_Cadastro ON DebitoCertidao ( cdTipoCadastro ASC, nrCadastro ASC)"
    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
      GoTo funAlteraBase5120101_Falha
    End If

    glbSQL = "create nonclustered index I_TributoDebito_DebitoCertidao ON dbo.TributoDebito ( dtAnoCertidao ASC, nrCertidao ASC, cdTipoCadastro ASC, nrCadastro ASC, dtAnoDebito ASC, cdDivida ASC, cdSubDivida ASC, nrParcela ASC)"
    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
      GoTo funAlteraBase5120101_Falha
    End If

    ' Primary keys must exist before the foreign keys below, because each of those references
    ' either Cadastro's key or DebitoCertidao's key. The Certidao and Divida keys are referenced
    ' too, but this function never drops them.
    glbSQL = "alter table DebitoCertidao add constraint I_DebitoCertidao_PK primary key nonclustered ( dtAnoCertidao asc , nrCertidao asc , cdTipoCadastro asc , nrCadastro asc , dtAnoDebito asc , cdDivida asc , cdSubDivida asc , nrParcela asc );"
    glbSQL = glbSQL & "alter table Estabelecimento add constraint I_Estabelecimento_PK primary key nonclustered ( cdTipoCadastro asc , nrCadastro asc );"
    glbSQL = glbSQL & "alter table Imobiliario add constraint I_Imobiliario_PK primary key nonclustered ( cdTipoCadastro asc , nrCadastro asc );"
    glbSQL = glbSQL & "alter table Cadastro add constraint I_Cadastro_PK primary key nonclustered ( cdTipoCadastro asc , nrCadastro asc );"
    glbSQL = glbSQL & "alter table TributoDebito add constraint I_TributoDebito_PK primary key nonclustered ( dtAnoCertidao asc , nrCertidao asc , cdTipoCadastro asc , nrCadastro asc , dtAnoDebito asc , cdDivida asc , cdSubDivida asc , nrParcela asc , cdTributo asc );"
    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
      GoTo funAlteraBase5120101_Falha
    End If

    ' Added last, after every referenced key exists. If the existing data violates any of these
    ' references, this batch fails and the work goes to the rollback path.
    glbSQL = "alter table DebitoCertidao add constraint FK_Cadastro_DebitoCertidao foreign key ( cdTipoCadastro , nrCadastro ) references Cadastro ( cdTipoCadastro , nrCadastro );"
    glbSQL = glbSQL & "alter table DebitoCertidao add constraint FK_Certidao_DebitoCertidao foreign key ( dtAnoCertidao , nrCertidao ) references Certidao ( dtAnoCertidao , nrCertidao );"
    glbSQL = glbSQL & "alter table DebitoCertidao add constraint FK_Divida_DebitoCertidao foreign key ( cdTipoCadastro , cdDivida ) references Divida ( cdTipoCadastro , cdDivida );"
    glbSQL = glbSQL & "alter table Estabelecimento add constraint FK_Cadastro_Estabelecimento foreign key ( cdTipoCadastro , nrCadastro ) references Cadastro ( cdTipoCadastro , nrCadastro );"
    glbSQL = glbSQL & "alter table Imobiliario add constraint FK_Cadastro_Imobiliario foreign key ( cdTipoCadastro , nrCadastro ) references Cadastro ( cdTipoCadastro , nrCadastro );"
    glbSQL = glbSQL & "alter table TributoDebito add constraint FK_DebitoCertidao_TributoDebit foreign key ( dtAnoCertidao , nrCertidao , cdTipoCadastro , nrCadastro , dtAnoDebito , cdDivida , cdSubDivida , nrParcela ) references DebitoCertidao ( dtAnoCertidao , nrCertidao , cdTipoCadastro , nrCadastro , dtAnoDebito , cdDivida , cdSubDivida , nrParcela );"
    If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
      GoTo funAlteraBase5120101_Falha
    End If

    ' Reached only when every step above has returned True.
    Call supCommitTrans

    funAlteraBase5120101 = True

    Exit Function

' Exit Function here keeps control from falling into the error handler below, so the function
' returns the False set at the start.
funAlteraBase5120101_Falha:
    Call supRollback
    Exit Function

funAlteraBase5120101_Err:
    Call supRollback
    VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
    Select Case supVerificaErro(Err)
      Case 1
        Resume
      Case 2
        supLimpaForm(Nothing)
    End Select

  End Function

  ''' <summary>
  ''' Runs no SQL and always returns True.
  ''' </summary>
  Public Function funAlteraBase5130100() As Boolean

    On Error GoTo funAlteraBase5130100_Err

    funAlteraBase5130100 = True

    Exit Function

funAlteraBase5130100_Err:
    Call supRollback
    VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
    Select Case supVerificaErro(Err)
      Case 1
        Resume
      Case 2
        supLimpaForm(Nothing)
    End Select

  End Function

  ''' <summary>
  ''' Runs no SQL and always returns True.
  ''' </summary>
  Public Function funAlteraBase5140100() As Boolean

    On Error GoTo funAlteraBase5140100_Err

    funAlteraBase5140100 = True

    Exit Function

funAlteraBase5140100_Err:
    Call supRollback
    VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
    Select Case supVerificaErro(Err)
      Case 1
        Resume
      Case 2
        supLimpaForm(Nothing)
    End Select

  End Function

  ''' <summary>
  ''' Widens Pessoa.nmPessoa and Cadastro.nmProprietRazao to VARCHAR(150). The function never
  ''' assigns False, so an early Exit Function returns the Boolean default, False. No transaction is
  ''' begun here, so if the second ALTER fails, the first one stays applied.
  ''' </summary>
  Public Function funAlteraBase5140101() As Boolean

    On Error GoTo funAlteraBase5140101_Err

    glbSQL = "ALTER TABLE Pessoa ALTER COLUMN nmPessoa VARCHAR(150)"
    If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
      Exit Function
    End If

    glbSQL = "ALTER TABLE Cadastro ALTER COLUMN nmProprietRazao VARCHAR(150)"
    If Not supCreateRecordset(glbSQL, 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) Then
      Exit Function
    End If

    ' Reached only after both columns have been altered.
    funAlteraBase5140101 = True

    Exit Function

funAlteraBase5140101_Err:
    Call supRollback
    VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
    Select Case supVerificaErro(Err)
      Case 1
        Resume
      Case 2
        supLimpaForm(Nothing)
    End Select

  End Function

End Module
