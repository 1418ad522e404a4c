' Validates one executado record already parsed into locRegExecutado during a certidão import,
' then writes it to the Pessoa and Endereco tables. Checks run in a fixed order: names, person
' type from the CPF/CNPJ length, civil status, nationality, address indicator and fields,
' municipality, then the registered street segment. The first failed check jumps to FUN_FIN, which
' reads the following input line into locRegCertidao and writes a log line naming that certidão
' and the reason. When all checks pass, an existing person is looked up by the enabled matching
' flags; otherwise a new Pessoa with a MAX+1 code is inserted with its address, or the existing
' one is updated unless locinMantemExecutado is set. All state is shared through module-level loc*
' and glb* variables, so the record, the open input and log files and the flags must be set before
' the call.
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6FileMethods
Imports LannoLia
Imports VisualBasic6_Support

Partial Module modPCARCETIL

    ''' <summary>
    ''' Returns True only after every check passes and the person is inserted, updated or
    ''' deliberately kept. Every other exit returns the Boolean default False. That includes
    ''' FUN_FIN, the three Exit Function exits taken when a lookup query cannot be opened, and the
    ''' L_ERRO handler when it does not resume. Only the FUN_FIN path consumes an input line and
    ''' writes to the log.
    ''' </summary>
    Function funTrataRegExecutado() As Boolean
    
    ' rs_rec_acao is reused for two lookups in turn: the Municipio check and then the
    ' PosicaoLogradouro check. Each use closes it before the next one opens it.
    Dim rs_rec_acao As DAORecordset
    Dim rs_exe_codigo As DAORecordset
    Dim rs_exe_endereco As DAORecordset
    
       On Error GoTo L_ERRO
    
        'resetando variaveis!
        locCdExecutado = 0
        ' These module-level values describe the certidão being imported; zeroing them here keeps
        ' a previous record's values from surviving into this one.
        LocDtAnoCertidao = 0
        locNrCertidao = 0
        locCdTipoCadastro = 0
        locNrCadastro = 0
        LocdtAnoDebito = 0
        LoccdDivida = 0
        LoccdSubDivida = 0
        LocnrParcela = 0
        ' Cleared so that a successful run leaves locDescOcorrencia empty, apart from the
        ' blank-street warning set further down.
        locDescOcorrencia = ""
        
        ' The log column is the trimmed name cut to 30 characters and padded with spaces to 32.
        ' For example, "JOSE" becomes "JOSE" followed by 28 spaces.
        locLOGExecutado = Mid(Trim(locRegExecutado.nmExecutado.Value), 1, 30) & Space(32 - Len6(Mid(Trim(locRegExecutado.nmExecutado.Value), 1, 30)))
        
        ' A record needs both the full and the abbreviated name. When the full name is missing,
        ' the message identifies the person by the abbreviation, else by the CPF/CNPJ, else by a
        ' blank 32-column field.
        If Trim(locRegExecutado.nmExecutado.Value) = "" Then
           If Trim(locRegExecutado.nmExecutadoAbrev.Value) <> "" Then
           
              ' Messages follow one layout: an optional 32-column identifier, the reason padded to
              ' 60 columns, then the outcome text. Here "Nome Abrev.: " is 13 characters, plus at
              ' most 13 from the abbreviation, giving 26, which is padded by 6 to 32.
              locDescOcorrencia = "Nome Abrev.: " & Mid(Trim(locRegExecutado.nmExecutadoAbrev.Value), 1, 13) & Space(32 - Len6("Nome Abrev.: " & Mid(Trim(locRegExecutado.nmExecutadoAbrev.Value), 1, 13))) & _
                                  "Nome do executado invalido! ()" & String6(60 - Len6("Nome do executado invalido! ()"), " ") & _
                                  "Certidão não importada!"
              GoTo FUN_FIN
           Else
              If Val(locRegExecutado.nrCnpjCpf.Value) <> 0 Then
                 locDescOcorrencia = "CPF/CNPJ: " & Val(locRegExecutado.nrCnpjCpf.Value) & Space(32 - Len6("CPF/CNPJ: " & Val(locRegExecutado.nrCnpjCpf.Value))) & _
                                     "Nome do executado invalido! ()" & Space(60 - Len6("Nome do executado invalido! ()")) & _
                                     "Certidão não importada!"
                    GoTo FUN_FIN
              Else
                  locDescOcorrencia = Space(32) & "Nome do executado invalido! ()" & Space(60 - Len6("Nome do executado invalido! ()")) & "Certidão não importada"
                GoTo FUN_FIN
              End If
           End If
        Else
           If Trim(locRegExecutado.nmExecutadoAbrev.Value) = "" Then
              ' This branch is reached only when the full name is present, so only the missing
              ' abbreviation is reported.
              locDescOcorrencia = "Nome abreviado do executado invalido! ()" & Space(60 - Len6("Nome abreviado do executado invalido! ()")) & "Certidão não importada!"
              GoTo FUN_FIN
           End If
        End If
      
        ' The document number is replaced by its Val result, which drops leading zeros. For
        ' example, "00012345678" becomes 12345678, so the length test below counts significant
        ' digits only.
        locRegExecutado.nrCnpjCpf.Value = Val(locRegExecutado.nrCnpjCpf.Value)
      
        ' Fewer than 12 digits is treated as a CPF (person type F); 12 or more as a CNPJ (type J).
        ' For example, 11 digits with type "J" is rejected, while "O" or a blank type is
        ' overwritten with the letter the length implies. A zero or empty number has length 1 and
        ' so counts as F.
        If Len6(Trim(locRegExecutado.nrCnpjCpf.Value)) < 12 Then
             If (locRegExecutado.inNaturezaJuridica.Value = "F") Or (locRegExecutado.inNaturezaJuridica.Value = "O") Or (Trim(locRegExecutado.inNaturezaJuridica.Value) = "") Then
                  locRegExecutado.inNaturezaJuridica.Value = "F"
             Else
                  locDescOcorrencia = "Tipo de Pessoa inválido. Era esperado (F) ou (J)!" & Space(60 - Len6("Tipo de Pessoa inválido. Era esperado (F) ou (J)!")) & "Certidão não importada!"
                  GoTo FUN_FIN
             End If
        Else
             If (locRegExecutado.inNaturezaJuridica.Value = "J") Or (locRegExecutado.inNaturezaJuridica.Value = "O") Or (Trim(locRegExecutado.inNaturezaJuridica.Value) = "") Then
                  locRegExecutado.inNaturezaJuridica.Value = "J"
             Else
                  locDescOcorrencia = "Tipo de Pessoa inválido. Era esperado (F) ou (J)!" & Space(60 - Len6("Tipo de Pessoa inválido. Era esperado (F) ou (J)!")) & "Certidão não importada!"
                  GoTo FUN_FIN
             End If
      
      End If
      
      ' InStr tests for a substring, so any single digit 1 to 6 passes, as does a run of
      ' consecutive digits such as "34". The value is later written unquoted into the SQL, so only
      ' numeric text keeps that statement valid.
      If InStr("123456", locRegExecutado.cdEstadoCivil.Value) = 0 Then
         locDescOcorrencia = "Estado Civil do Executado inválido! ()" & Space(60 - Len6("Estado Civil do Executado inválido! ()")) & "Certidão não importada!"
         GoTo FUN_FIN
      End If
      
      ' The same substring test as the civil-status check: nationality must be 1 or 2, and the
      ' value is also inserted into the SQL unquoted.
      If InStr("12", locRegExecutado.cdNacionalidade.Value) = 0 Then
         locDescOcorrencia = "Nacionalidade do Executado inválida! ()" & Space(60 - Len6("Nacionalidade do Executado inválida! ()")) & "Certidão não importada!"
         GoTo FUN_FIN
      End If
      
      ' inLocalExtra must be S or N. It decides which address fields are required here and which
      ' columns are filled or nulled when the address is written.
      If InStr("SN", locRegExecutado.inLocalExtra.Value) = 0 Then
         locDescOcorrencia = "Indicador de Endereço do Executado inválido! ()" & Space(60 - Len6("Indicador de Endereço do Executado inválido! ()")) & "Certidão não importada!"
         GoTo FUN_FIN
      End If
      
      Dim mun As Integer

      ' "S" requires a free-text neighbourhood; a blank street is stored as "Não informado". "N"
      ' requires a registered street code and segment, which are checked against PosicaoLogradouro
      ' further down.
      If Trim(locRegExecutado.inLocalExtra.Value) <> "N" Then
         ' A blank street does not reject the record: the text is substituted and processing
         ' continues. The warning stays in locDescOcorrencia for later readers unless a subsequent
         ' failure overwrites it.
         If Trim(locRegExecutado.dsLogradouro.Value) = "" Then
            locDescOcorrencia = "Endereço do Executado não foi informado! ()" & Space(60 - Len6("Endereço do Executado não foi informado! ()")) & "Foi assumido na descrição do Logradouro a seguinte informação: Não infomado."
            locRegExecutado.dsLogradouro.Value = "Não informado"
         End If
         If Trim(locRegExecutado.dsBairro.Value) = "" Then
            locDescOcorrencia = "Bairro Extra do Executado inválido! ()" & Space(60 - Len6("Bairro Extra do Executado Inválido! ()")) & "Certidão não importada!"
            GoTo FUN_FIN
         End If
      Else
         ' For a registered address, zero or non-numeric street code or segment values fail here.
         ' Only the existence check against PosicaoLogradouro, run after the municipality is
         ' known, confirms the pair.
         If Val(Trim(locRegExecutado.CdLogradouro.Value)) = 0 Then
            locDescOcorrencia = "Endereço do Executado inválido! ()" & Space(60 - Len6("Endereço do Executado inválido! ()")) & "Certidão não importada!"
            GoTo FUN_FIN
         End If
         If Val(Trim(locRegExecutado.nrSegmento.Value)) = 0 Then
            locDescOcorrencia = "Número do Segmento do Executado inválido! ()" & Space(60 - Len6("Número do Segmento do Executado inválido! ()")) & "Certidão não importada!"
            GoTo FUN_FIN
         End If
      End If
      
      ' Municipality resolution order: a positive code must exist in Municipio; otherwise a
      ' non-blank name is matched within the default state (locUFPadrao); otherwise
      ' locMunicipioPadrao is used. The result in mun feeds both the segment check and the address
      ' write.
      mun = 0
      If Val(Trim(locRegExecutado.cdMuncipio.Value)) > 0 Then
         glbSQL = "SELECT cdMunicipio FROM Municipio WHERE cdMunicipio = " & Val(Trim(locRegExecutado.cdMuncipio.Value))
         If Not supCreateRecordset(glbSQL, _
                 0, _
                 glbDatabase, _
                 glbDataBaseODBC_xxJALBENIA, _
                 TipoRecordset.RECORDSET_SNAPSHOT, _
                 glbPlataforma, _
                 rs_rec_acao _
           ) Then
           ' Returns False without reading the next input line or writing a log entry, unlike the
           ' FUN_FIN exits.
           Exit Function
         End If
         If rs_rec_acao.EOF Then
            locDescOcorrencia = "Município não cadastrado no Sistema! (" & Val(locRegExecutado.cdMuncipio.Value) & ")" & Space(60 - Len6("Município não cadastrado no Sistema! (" & Val(locRegExecutado.cdMuncipio.Value) & ")")) & "Certidão não importada!"
            rs_rec_acao.Close()
            GoTo FUN_FIN
         End If
         mun = Val(Trim(locRegExecutado.cdMuncipio.Value))
         rs_rec_acao.Close()
      Else
         If Trim(locRegExecutado.nmMuncipio.Value) <> "" Then
            ' mun is handed to the name lookup, and whatever it holds afterwards is used as the
            ' municipality code. A False result rejects the record, quoting at most 20 characters
            ' of the name.
            If funBuscaMunicipioPorNome(mun, locRegExecutado.nmMuncipio.Value, locUFPadrao.Value) = False Then
              locDescOcorrencia = "Não foi possível associar o municipio (" & Mid(Trim(locRegExecutado.nmMuncipio.Value), 1, 20) & ")" & Space(60 - Len6("Não foi possível associar o municipio (" & Mid(Trim(locRegExecutado.nmMuncipio.Value), 1, 20) & ")")) & "Certidão não importada!"
              GoTo FUN_FIN
            End If
         Else
           mun = locMunicipioPadrao
         End If
      End If
      
      
      ' The street code and segment must exist together for the resolved municipality. A code that
      ' exists in another municipality still fails here.
      If Trim(locRegExecutado.inLocalExtra.Value) = "N" Then
          glbSQL = "SELECT nrSegmento FROM PosicaoLogradouro"
          glbSQL = glbSQL & " WHERE cdMunicipio = " & mun
          glbSQL = glbSQL & " AND cdLogradouro = " & Val(Trim(locRegExecutado.CdLogradouro.Value))
          glbSQL = glbSQL & " AND nrSegmento = " & Val(Trim(locRegExecutado.nrSegmento.Value))
          If Not supCreateRecordset(glbSQL, _
                  0, _
                  glbDatabase, _
                  glbDataBaseODBC_xxJALBENIA, _
                  TipoRecordset.RECORDSET_SNAPSHOT, _
                  glbPlataforma, _
                  rs_rec_acao _
            ) Then
            Exit Function
          End If
          If rs_rec_acao.EOF Then
             locDescOcorrencia = "Logradouro Associado ao Executado inválido" & Space(60 - Len6("Logradouro Associado ao Executado inválido")) & "Certidão não importada!"
             rs_rec_acao.Close()
             GoTo FUN_FIN
          End If
          rs_rec_acao.Close()
      End If
      
      'iniciando AJUSTES
      'buscando o codigo do executado
      locCdExecutado = 0
      ' The lookup runs only when at least one matching criterion (CPF/CNPJ, name or global
      ' contributor number) is enabled. With none enabled, locCdExecutado stays 0 and a new Pessoa
      ' is always inserted.
      If locinExeCPFCNPJ Or locinExeNome Or locinExeContrGlobal Then
          If Not FunBuscaCodExecutado( _
                      Trim(locRegExecutado.nmExecutado.Value), _
                      Trim(locRegExecutado.inNaturezaJuridica.Value), _
                      Val(Trim(locRegExecutado.nrContribuinteGlobal.Value)), _
                      Val(Trim(locRegExecutado.nrCnpjCpf.Value)), _
                      locCdExecutado _
                  ) _
             Then
             locDescOcorrencia = "Erro buscando código do executado!" & Space(60 - Len6("Erro buscando código do executado!")) & "Certidão não importada!"
             GoTo FUN_FIN
          End If
      End If
      
      'tratando executado
      If locCdExecutado = 0 Then
          'incluindo o executado
          If Not locinExeContrGlobal Then
             ' With matching by global contributor number disabled, the number is zeroed, so the
             ' insert below writes Null for it.
             locRegExecutado.nrContribuinteGlobal.Value = 0
          End If
          ' The new code is one above the current maximum: a maximum of 57 gives 58. An empty
          ' table returns Null, handled below as code 1.
          glbSQL = "SELECT MAX(cdPessoa) as MaiorPessoa FROM Pessoa"
      
          If Not supCreateRecordset( _
                 glbSQL, _
                 0, _
                 glbDatabase, _
                 glbDataBaseODBC_xxJALBENIA, _
                 TipoRecordset.RECORDSET_SNAPSHOT, _
                 glbPlataforma, _
                 rs_exe_codigo _
            ) Then
            locDescOcorrencia = "Erro Buscando código disponível para Executado!" & Space(60 - Len6("Erro Buscando código disponível para Executado!")) & "Certidão não importada!"
            GoTo FUN_FIN
          End If
      
          If IsNull(rs_exe_codigo("MaiorPessoa")) Then
             locCdExecutado = 1
          Else
             locCdExecutado = rs_exe_codigo("MaiorPessoa").Value + 1
          End If
          rs_exe_codigo.Close()
      
           glbSQL = "INSERT INTO Pessoa ("
           glbSQL = glbSQL & "cdPessoa, "
           glbSQL = glbSQL & "nrContribuinteGlobal, "
           glbSQL = glbSQL & "nmPessoa, "
           glbSQL = glbSQL & "naPessoa, "
           glbSQL = glbSQL & "inNaturezaJuridica, "
           glbSQL = glbSQL & "nrCnpjCpf, "
           glbSQL = glbSQL & "nridentidade, "
           glbSQL = glbSQL & "nmOrgaoIdentidade, "
           glbSQL = glbSQL & "sgEstadoIdentidade, "
           glbSQL = glbSQL & "nrCarteiraProf, "
           glbSQL = glbSQL & "nrSerieCarteiraProf, "
           glbSQL = glbSQL & "dtExpedicaoCarteiraProf, "
           glbSQL = glbSQL & "nrPis, "
           glbSQL = glbSQL & "dtCadastroPisPasep, "
           glbSQL = glbSQL & "nrTituloEleitoral, "
           glbSQL = glbSQL & "nrZonaEleitoral, "
           glbSQL = glbSQL & "nrSecaoEleitoral, "
           glbSQL = glbSQL & "cdEstadoCivil, "
           glbSQL = glbSQL & "cdNacionalidade, "
           glbSQL = glbSQL & "sgEstadoNaturalidade, "
           glbSQL = glbSQL & "inSexo, "
           glbSQL = glbSQL & "dtNascimento, "
           glbSQL = glbSQL & "nmMae, "
           glbSQL = glbSQL & "nmPai, "
           glbSQL = glbSQL & "dtUltimaAtualizacao, "
           glbSQL = glbSQL & "nrInscricaoEstadual, "
           glbSQL = glbSQL & "inJuiz) "
           glbSQL = glbSQL & "VALUES ("
           glbSQL = glbSQL & locCdExecutado
           ' Columns must stay in the same order as the field list above. The contributor number
           ' is written as a quoted string of its numeric value, or Null when it is 0.
           glbSQL = glbSQL & ", " & If(Val(locRegExecutado.nrContribuinteGlobal.Value) = 0, "Null", """" & Val(locRegExecutado.nrContribuinteGlobal.Value) & """")
           glbSQL = glbSQL & ", """ & supDuplicaAspas(Trim(locRegExecutado.nmExecutado.Value)) & """"
           glbSQL = glbSQL & ", """ & supDuplicaAspas(Trim(locRegExecutado.nmExecutadoAbrev.Value)) & """"
           glbSQL = glbSQL & ", """ & locRegExecutado.inNaturezaJuridica.Value & """"
           If locRegExecutado.inNaturezaJuridica.Value = "F" Then
             ' The number goes in unquoted and cut to 11 characters for type F, or 14 for type J.
             ' Since F implies fewer than 12 digits, only a CNPJ longer than 14 digits is actually
             ' shortened.
             glbSQL = glbSQL & ", " & If(Val(locRegExecutado.nrCnpjCpf.Value) = 0, "Null", Mid(Val(locRegExecutado.nrCnpjCpf.Value), 1, 11))
           Else
             glbSQL = glbSQL & ", " & If(Val(locRegExecutado.nrCnpjCpf.Value) = 0, "Null", Mid(Val(locRegExecutado.nrCnpjCpf.Value), 1, 14))
           End If
           
           glbSQL = glbSQL & ", " & If(Trim(locRegExecutado.nrIdentidade.Value) = "", "Null", """" & supDuplicaAspas(Trim(locRegExecutado.nrIdentidade.Value)) & """")
           glbSQL = glbSQL & ", " & If(Trim(locRegExecutado.nmOrgaoIdentidade.Value) = "", "Null", """" & supDuplicaAspas(Trim(locRegExecutado.nmOrgaoIdentidade.Value)) & """")
           glbSQL = glbSQL & ", " & If(Trim(locRegExecutado.sgEstadoIdentidade.Value) = "", "Null", """" & supDuplicaAspas(Trim(locRegExecutado.sgEstadoIdentidade.Value)) & """")
           glbSQL = glbSQL & ", " & If(Trim(locRegExecutado.nrCarteiraProf.Value) = "", "Null", """" & supDuplicaAspas(Trim(locRegExecutado.nrCarteiraProf.Value)) & """")
           glbSQL = glbSQL & ", " & If(Trim(locRegExecutado.nrSerieCarteiraProf.Value) = "", "Null", """" & supDuplicaAspas(Trim(locRegExecutado.nrSerieCarteiraProf.Value)) & """")
           ' Dates are written as #MM/DD/YYYY# literals, the month-first form used by Jet/Access
           ' SQL. A blank value becomes Null.
           glbSQL = glbSQL & ", " & If(Trim(locRegExecutado.dtExpedicaoCarteiraProf.Value) = "", "Null", "#" & Format6(locRegExecutado.dtExpedicaoCarteiraProf.Value, "MM/DD/YYYY", 0, 0) & "# ")
           ' PIS is tested for Null by its numeric value but stored as the trimmed original text.
           ' So "000" is written as Null, while "12.3" keeps its punctuation.
           glbSQL = glbSQL & ", " & If(Val(locRegExecutado.nrPis.Value) = 0, "Null", """" & supDuplicaAspas(Trim(locRegExecutado.nrPis.Value)) & """")
           glbSQL = glbSQL & ", " & If(Trim(locRegExecutado.dtCadastroPisPasep.Value) = "", "Null", "#" & Format6(locRegExecutado.dtCadastroPisPasep.Value, "MM/DD/YYYY", 0, 0) & "# ")
           glbSQL = glbSQL & ", " & If(Val(locRegExecutado.nrTituloEleitoral.Value) = 0, "Null", Val(locRegExecutado.nrTituloEleitoral.Value))
           glbSQL = glbSQL & ", " & If(Val(locRegExecutado.nrZonaEleitoral.Value) = 0, "Null", Val(locRegExecutado.nrZonaEleitoral.Value))
           glbSQL = glbSQL & ", " & If(Val(locRegExecutado.nrSecaoEleitoral.Value) = 0, "Null", Val(locRegExecutado.nrSecaoEleitoral.Value))
           glbSQL = glbSQL & ", " & locRegExecutado.cdEstadoCivil.Value
           glbSQL = glbSQL & ", " & locRegExecutado.cdNacionalidade.Value
           glbSQL = glbSQL & ", " & If(Trim(locRegExecutado.sgEstadoNaturalidade.Value) = "", "Null", """" & supDuplicaAspas(locRegExecutado.sgEstadoNaturalidade.Value) & """")
           glbSQL = glbSQL & ", " & If(Trim(locRegExecutado.inSexo.Value) = "", "Null", """" & supDuplicaAspas(locRegExecutado.inSexo.Value) & """")
           glbSQL = glbSQL & ", " & If(Trim(locRegExecutado.dtNascimento.Value) = "", "Null", "#" & Format6(locRegExecutado.dtNascimento.Value, "MM/DD/YYYY", 0, 0) & "#")
           glbSQL = glbSQL & ", " & If(Trim(locRegExecutado.nmMae.Value) = "", "Null", """" & supDuplicaAspas(locRegExecutado.nmMae.Value) & """")
           glbSQL = glbSQL & ", " & If(Trim(locRegExecutado.nmPai.Value) = "", "Null", """" & supDuplicaAspas(locRegExecutado.nmPai.Value) & """")
           ' dtUltimaAtualizacao takes the date returned by funRetornaDataServidor, not a value
           ' from the record.
           glbSQL = glbSQL & ", #" & Format6(funRetornaDataServidor(), "MM/DD/YYYY", 0, 0) & "# "
           glbSQL = glbSQL & ", " & If(Trim(locRegExecutado.nrInscricaoEstadual.Value) = "", "Null", """" & supDuplicaAspas(locRegExecutado.nrInscricaoEstadual.Value) & """")
           ' inJuiz is always inserted as "N". The UPDATE branch never touches this column.
           glbSQL = glbSQL & ", ""N"""
           glbSQL = glbSQL & " )"
      
          ' supCreateRecordset is called without a recordset argument to run the INSERT as an
          ' action query; a False result is logged as a write error.
          If Not supCreateRecordset( _
                  glbSQL, _
                  0, _
                  glbDatabase, _
                  glbDataBaseODBC_xxJALBENIA, _
                  TipoRecordset.RECORDSET_DYNASET, _
                  glbPlataforma _
              ) Then
              locDescOcorrencia = "Erro Gravando Executado" & Space(60 - Len6("Erro Gravando Executado")) & "Certidão não importada!"
              GoTo FUN_FIN
          End If
          ' A new person always gets its address inserted. When that fails, the log shows whatever
          ' locDescOcorrencia holds at that point.
          If funTrataRegExecutado_InsereEndereco(mun) = False Then
             GoTo FUN_FIN
          End If
      Else
          'atualizando o executado
          If Not locinMantemExecutado Then
             If Not locinExeContrGlobal Then
                locRegExecutado.nrContribuinteGlobal.Value = 0
             End If
             
             ' Sets the same columns, with the same Null and quoting rules, as the INSERT, except
             ' cdPessoa and inJuiz.
             glbSQL = "UPDATE Pessoa SET"
             glbSQL = glbSQL & " nrContribuinteGlobal = " & If(Val(locRegExecutado.nrContribuinteGlobal.Value) = 0, "Null", """" & Val(locRegExecutado.nrContribuinteGlobal.Value) & """")
             glbSQL = glbSQL & ", nmPessoa = """ & supDuplicaAspas(Trim(locRegExecutado.nmExecutado.Value)) & """"
             glbSQL = glbSQL & ", naPessoa = """ & supDuplicaAspas(Trim(locRegExecutado.nmExecutadoAbrev.Value)) & """"
             glbSQL = glbSQL & ", inNaturezaJuridica = """ & locRegExecutado.inNaturezaJuridica.Value & """"
           
             If locRegExecutado.inNaturezaJuridica.Value = "F" Then
                glbSQL = glbSQL & ", nrCnpjCpf = " & If(Val(locRegExecutado.nrCnpjCpf.Value) = 0, "Null", Mid(Val(locRegExecutado.nrCnpjCpf.Value), 1, 11))
             Else
                glbSQL = glbSQL & ", nrCnpjCpf = " & If(Val(locRegExecutado.nrCnpjCpf.Value) = 0, "Null", Mid(Val(locRegExecutado.nrCnpjCpf.Value), 1, 14))
             End If
             
             glbSQL = glbSQL & ", nridentidade = " & If(Trim(locRegExecutado.nrIdentidade.Value) = "", "Null", """" & supDuplicaAspas(Trim(locRegExecutado.nrIdentidade.Value)) & """")
             glbSQL = glbSQL & ", nmOrgaoIdentidade = " & If(Trim(locRegExecutado.nmOrgaoIdentidade.Value) = "", "Null", """" & supDuplicaAspas(Trim(locRegExecutado.nmOrgaoIdentidade.Value)) & """")
             glbSQL = glbSQL & ", sgEstadoIdentidade = " & If(Trim(locRegExecutado.sgEstadoIdentidade.Value) = "", "Null", """" & supDuplicaAspas(Trim(locRegExecutado.sgEstadoIdentidade.Value)) & """")
             glbSQL = glbSQL & ", nrCarteiraProf =  " & If(Trim(locRegExecutado.nrCarteiraProf.Value) = "", "Null", """" & supDuplicaAspas(Trim(locRegExecutado.nrCarteiraProf.Value)) & """")
             glbSQL = glbSQL & ", nrSerieCarteiraProf = " & If(Trim(locRegExecutado.nrSerieCarteiraProf.Value) = "", "Null", """" & supDuplicaAspas(Trim(locRegExecutado.nrSerieCarteiraProf.Value)) & """")
             glbSQL = glbSQL & ", dtExpedicaoCarteiraProf = " & If(Trim(locRegExecutado.dtExpedicaoCarteiraProf.Value) = "", "Null", "#" & Format6(locRegExecutado.dtExpedicaoCarteiraProf.Value, "MM/DD/YYYY", 0, 0) & "# ")
             glbSQL = glbSQL & ", nrPis = " & If(Val(locRegExecutado.nrPis.Value) = 0, "Null", """" & supDuplicaAspas(Trim(locRegExecutado.nrPis.Value)) & """")
             glbSQL = glbSQL & ", dtCadastroPisPasep = " & If(Trim(locRegExecutado.dtCadastroPisPasep.Value) = "", "Null", "#" & Format6(locRegExecutado.dtCadastroPisPasep.Value, "MM/DD/YYYY", 0, 0) & "# ")
             glbSQL = glbSQL & ", nrTituloEleitoral = " & If(Val(locRegExecutado.nrTituloEleitoral.Value) = 0, "Null", Val(locRegExecutado.nrTituloEleitoral.Value))
             glbSQL = glbSQL & ", nrZonaEleitoral = " & If(Val(locRegExecutado.nrZonaEleitoral.Value) = 0, "Null", Val(locRegExecutado.nrZonaEleitoral.Value))
             glbSQL = glbSQL & ", nrSecaoEleitoral = " & If(Val(locRegExecutado.nrSecaoEleitoral.Value) = 0, "Null", Val(locRegExecutado.nrSecaoEleitoral.Value))
             glbSQL = glbSQL & ", cdEstadoCivil = " & locRegExecutado.cdEstadoCivil.Value
             glbSQL = glbSQL & ", cdNacionalidade = " & locRegExecutado.cdNacionalidade.Value
             glbSQL = glbSQL & ", sgEstadoNaturalidade = " & If(Trim(locRegExecutado.sgEstadoNaturalidade.Value) = "", "Null", """" & supDuplicaAspas(locRegExecutado.sgEstadoNaturalidade.Value) & """")
             glbSQL = glbSQL & ", inSexo = " & If(Trim(locRegExecutado.inSexo.Value) = "", "Null", """" & supDuplicaAspas(locRegExecutado.inSexo.Value) & """")
             glbSQL = glbSQL & ", dtNascimento = " & If(Trim(locRegExecutado.dtNascimento.Value) = "", "Null", "#" & Format6(locRegExecutado.dtNascimento.Value, "MM/DD/YYYY", 0, 0) & "#")
             glbSQL = glbSQL & ", nmMae = " & If(Trim(locRegExecutado.nmMae.Value) = "", "Null", """" & supDuplicaAspas(locRegExecutado.nmMae.Value) & """")
             glbSQL = glbSQL & ", nmPai = " & If(Trim(locRegExecutado.nmPai.Value) = "", "Null", """" & supDuplicaAspas(locRegExecutado.nmPai.Value) & """")
             glbSQL = glbSQL & ", dtUltimaAtualizacao = #" & Format6(funRetornaDataServidor(), "MM/DD/YYYY", 0, 0) & "# "
             glbSQL = glbSQL & ", nrInscricaoEstadual = " & If(Trim(locRegExecutado.nrInscricaoEstadual.Value) = "", "Null", """" & supDuplicaAspas(locRegExecutado.nrInscricaoEstadual.Value) & """")
             glbSQL = glbSQL & " WHERE cdPessoa = " & locCdExecutado
             If Not supCreateRecordset( _
                     glbSQL, _
                     0, _
                     glbDatabase, _
                     glbDataBaseODBC_xxJALBENIA, _
                     TipoRecordset.RECORDSET_DYNASET, _
                     glbPlataforma _
                 ) Then
                 locDescOcorrencia = "Erro atualizando Executado!" & Space(60 - Len6("Erro atualizando Executado!")) & "Certidão não importada!"
                GoTo FUN_FIN
             End If
        
             'atualizando ENDEREÇO do executado
             
             glbSQL = "SELECT cdPessoa FROM Endereco"
             ' Only the address with inTipoEndereco "1" is checked and maintained; other address
             ' types of the person are not read.
             glbSQL = glbSQL & " WHERE cdPessoa = " & locCdExecutado
             glbSQL = glbSQL & " AND inTipoEndereco = ""1"""
      
             If Not supCreateRecordset( _
                    glbSQL, _
                    0, _
                    glbDatabase, _
                    glbDataBaseODBC_xxJALBENIA, _
                    TipoRecordset.RECORDSET_SNAPSHOT, _
                    glbPlataforma, _
                    rs_exe_endereco _
                ) Then
                Exit Function
             End If
      
             ' An existing person with no type-1 address gets one inserted; otherwise that row is
             ' updated in place.
             If rs_exe_endereco.EOF Then
                   rs_exe_endereco.Close()
                   If funTrataRegExecutado_InsereEndereco(mun) = False Then
                      GoTo FUN_FIN
                   End If
             Else
                rs_exe_endereco.Close()
                   glbSQL = "UPDATE Endereco SET"
                   glbSQL = glbSQL & " cdMunicipio = " & mun
                   glbSQL = glbSQL & ", inLocalExtra = """ & Trim(locRegExecutado.inLocalExtra.Value) & """"
                   glbSQL = glbSQL & ", dsComplemento = " & If(Trim(locRegExecutado.complementoEnder.Value) = "", "Null", """" & supDuplicaAspas(Trim(locRegExecutado.complementoEnder.Value)) & """")
                   glbSQL = glbSQL & ", nrImovel = " & If(Trim(locRegExecutado.nrEnder.Value) = "", "Null", """" & supDuplicaAspas(Trim(locRegExecutado.nrEnder.Value)) & """")
                   glbSQL = glbSQL & ", nrTelefoneResidencial =  " & If(Trim(locRegExecutado.nrFoneResidencial.Value) = "", "Null", """" & supDuplicaAspas(Trim(locRegExecutado.nrFoneResidencial.Value)) & """")
                   glbSQL = glbSQL & ", nrTelefoneCelular = " & If(Trim(locRegExecutado.nrFoneCelular.Value) = "", "Null", """" & supDuplicaAspas(Trim(locRegExecutado.nrFoneCelular.Value)) & """")
                   glbSQL = glbSQL & ", nrTelefoneComercial = " & If(Trim(locRegExecutado.nrFoneComercial.Value) = "", "Null", """" & supDuplicaAspas(Trim(locRegExecutado.nrFoneComercial.Value)) & """")
                   glbSQL = glbSQL & ", nrFax = " & If(Trim(locRegExecutado.nrFoneFax.Value) = "", "Null", """" & supDuplicaAspas(Trim(locRegExecutado.nrFoneFax.Value)) & """")
                   glbSQL = glbSQL & ", dsEmail = " & If(Trim(locRegExecutado.eMail.Value) = "", "Null", """" & supDuplicaAspas(Trim(locRegExecutado.eMail.Value)) & """")
                   ' The two address modes are kept exclusive. "N" stores the street code and
                   ' segment and nulls the free-text street, neighbourhood and CEP. "S" does the
                   ' reverse, so switching mode clears the old mode's columns.
                   If Trim(locRegExecutado.inLocalExtra.Value) = "N" Then
                      glbSQL = glbSQL & ", dsBairro = Null"
                      glbSQL = glbSQL & ", dsLogradouro = Null"
                      glbSQL = glbSQL & ", cdCep = Null"
                      glbSQL = glbSQL & ", cdLogradouro = " & Val(Trim(locRegExecutado.CdLogradouro.Value))
                      glbSQL = glbSQL & ", nrSegmento = " & Val(Trim(locRegExecutado.nrSegmento.Value))
                   Else
                      glbSQL = glbSQL & ", dsBairro = " & If(Trim(locRegExecutado.dsBairro.Value) = "", "Null", """" & supDuplicaAspas(Trim(locRegExecutado.dsBairro.Value)) & """")
                      If locRegExecutado.dsLogradouro.Value <> "" Then
                        glbSQL = glbSQL & ", dsLogradouro = " & If(Trim(locRegExecutado.dsLogradouro.Value) = "", "Null", """" & supDuplicaAspas(Trim(locRegExecutado.dsLogradouro.Value)) & """")
                      Else
                         glbSQL = glbSQL & ", dsLogradouro = ""Não informado"""
                      End If
                      ' CEP is stored as its unquoted numeric value; 0 or a non-numeric value
                      ' becomes Null.
                      glbSQL = glbSQL & ", cdCep = " & If(Val(Trim(locRegExecutado.CEP.Value)) = 0, "Null", Val(Trim(locRegExecutado.CEP.Value)))
                      glbSQL = glbSQL & ", cdLogradouro = Null"
                      glbSQL = glbSQL & ", nrSegmento = Null"
                   End If
                   glbSQL = glbSQL & " WHERE cdPessoa = " & locCdExecutado
                   glbSQL = glbSQL & " AND inTipoEndereco = ""1"""
                   If Not supCreateRecordset( _
                           glbSQL, _
                           0, _
                           glbDatabase, _
                           glbDataBaseODBC_xxJALBENIA, _
                           TipoRecordset.RECORDSET_DYNASET, _
                           glbPlataforma _
                       ) Then
                       locDescOcorrencia = "Erro Atualizando Executado! " & Space(60 - Len6("Erro Atualizando Executado! ")) & "Certidão não importada!"
                       GoTo FUN_FIN
                   End If
             End If
          End If
      End If
      
      ' Reached only by the insert path or the update paths; every rejection jumps past it.
      funTrataRegExecutado = True
      Exit Function
      
FUN_FIN:
    
    ' The input line after the executado record is read and parsed as the certidão record so the
    ' log can name it. The line is consumed, leaving the input file positioned after it for the
    ' caller.
    locLinha = FileLineInput6(locNumeroArquivo)
    LimpaEstrutura(locRegCertidao)
    PreencheEstrutura(locRegCertidao, locLinha)
    ' The certidão column is the number and year joined by "/" and padded with spaces to 32
    ' columns. For number 15 it begins "15/" followed by the year. The reason text from
    ' locDescOcorrencia follows it on the same log line.
    locLOGCertidao = locRegCertidao.nrCertidao.Value & "/" & locRegCertidao.dtAnoCertidao.Value & Space(32 - Len6(locRegCertidao.nrCertidao.Value & "/" & locRegCertidao.dtAnoCertidao.Value))
    FilePrintLine6(locNumArqLog, locLOGCertidao & locDescOcorrencia)
    
    Exit Function
    
L_ERRO:

    ' supVerificaErro decides the handling. Code 1 resumes at the statement that failed, so the
    ' same step is retried. Code 2 clears the form and restores the default mouse pointer. Any
    ' other code just leaves. Every path except resume returns False without logging.
    Select Case supVerificaErro(Err)
           Case 1
                Resume
           Case 2
                supLimpaForm(Nothing)
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
    End Select

    
    End Function
  
End Module
