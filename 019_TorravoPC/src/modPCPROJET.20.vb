' Builds the settings for a generic search dialog, one lookup type at a time. The caller names a
' lookup, funConsultaTabela writes its title, table, shown fields, returned fields, SQL text,
' headers and widths into shared glb variables, and then calls supConsultaTabela. Filter values
' come from state set before the call: glbItemSelect passed through Val, values taken in order
' from supRetiraRetorno, or glbCdTipoDoctoConsulta and glbTipoDocumento. A few lookups also change
' the width of frmConsultaTabela, and Pessoa_CPFCNPJ clears glbItemSelect after using it. Errors
' go to supVerificaErro, which decides between running the failed statement again, clearing the
' form and leaving.
Imports LannoLia
Imports VisualBasic6_Support
Imports VBLibrary

Partial Module modPCPROJET

#Region "Funções do Projeto"

    ''' <summary>
    ''' Fills the shared glb lookup settings for the given lookup type and then opens the search
    ''' dialog. The dialog reads these settings, not parameters. glbCampo, glbNomeColunas and
    ''' glbTamanhoColunas list one entry per column, in the same order, and the three must keep the
    ''' same count. An unknown parTabela matches no Case, so every setting keeps the value left by
    ''' the previous lookup. Several cases filter on glbItemSelect or on supRetiraRetorno, so the
    ''' caller sets those first.
    ''' </summary>
    Public Sub funConsultaTabela(ByVal parTabela As String)
        ' The handler covers every statement of the routine, including the query building inside
        ' the Select Case, the supRetiraRetorno calls and the dialog call, so any error raised
        ' there lands at TrataErro.
        On Error GoTo TrataErro

        ' When glbPlataforma is 1 the connect string is left empty. Any other value takes it from
        ' the ODBC database object.
        If glbPlataforma <> 1 Then
            ' glbConnect is rewritten on every call, before FunCriaFuncaoBancoSQL runs, so no
            ' connect string from an earlier call carries over to this one.
            glbConnect = glbDataBaseODBC.Connect
        Else
            glbConnect = ""
        End If

        ' The lookup settings are written and the dialog is opened only when FunCriaFuncaoBancoSQL
        ' returns True.
        If FunCriaFuncaoBancoSQL() Then

            ' The hourglass is reset both before the dialog opens and in the error handler, so it
            ' is not left on after either path.
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbHourglass

            ' Each Case writes its own settings and none reads a setting written by another Case,
            ' so the order of the Case blocks does not matter. Keys are literal texts, and some
            ' hold spaces, such as "Tipo Documento Formatado" and "Tipo Diversa Documento".
            Select Case parTabela
                ' The INNER JOIN lists only people who have an Advogado row. The alias
                ' Pessoa.cdPessoa as cdPessoa gives the result a single plain cdPessoa column even
                ' though both joined tables hold one, so glbRetorno can name it without a table
                ' prefix.
                Case "Advogado"
                    glbTituloConsulta = "Advogado"
                    glbNomeTabela = "Pessoa"
                    ' glbCampo is a list of field names separated by spaces, and the @ prefix
                    ' marks one field per lookup, here nmPessoa. Headers and widths pair with
                    ' glbCampo by position, so [Nome] gets width 40, [Código] 7, [OAB] 20 and [UF
                    ' OAB] 7.
                    glbCampo = "@nmPessoa cdPessoa nrOAB sgUF"
                    glbRetorno = "cdPessoa"
                    glbSQL = "Select nmPessoa, Pessoa.cdPessoa as cdPessoa, nrOAB, Advogado.Sguf from Pessoa "
                    glbSQL = glbSQL & " INNER JOIN Advogado ON Pessoa.cdPessoa = Advogado.cdPessoa "
                    glbSQL = glbSQL & " order by nmPessoa"
                    glbNomeColunas = "[Nome] [Código] [OAB] [UF OAB]"
                    glbTamanhoColunas = "40 7 20 7"

                Case "Area"
                    glbTituloConsulta = "Área"
                    glbNomeTabela = "Area"
                    glbCampo = "cdArea @dsArea"
                    glbRetorno = "cdArea"
                    ' No WHERE clause, so every Area row is listed, sorted by description.
                    glbSQL = "Select cdArea, dsArea from Area order by dsArea"
                    glbNomeColunas = "[Código] [Descrição]"
                    glbTamanhoColunas = "7 45"

                Case "Envio"
                    glbTituloConsulta = "Número do Envio"
                    glbNomeTabela = "Envio"
                    ' Here the @ marks the code itself, not a description, so cdEnvio is both the
                    ' marked field and the returned value.
                    glbCampo = "@cdEnvio dtEnvio"
                    glbRetorno = "cdEnvio"
                    ' Newest shipment codes come first.
                    glbSQL = "Select cdEnvio, dtEnvio from Envio order by cdEnvio DESC"
                    glbNomeColunas = "[Código] [Data]"
                    glbTamanhoColunas = "25 20"

                Case "Assunto"
                    glbTituloConsulta = "Assunto"
                    glbNomeTabela = "Assunto"
                    glbCampo = "cdassunto @dsAssunto"
                    glbRetorno = "cdAssunto"
                    glbSQL = "Select cdAssunto, dsAssunto from Assunto "
                    ' The first supRetiraRetorno result filters cdArea and the second cdTipoAcao.
                    ' The order of these two lines must match the order in which the caller
                    ' supplies the values.
                    glbSQL = glbSQL & "Where cdArea = " & supRetiraRetorno()
                    glbSQL = glbSQL & " AND cdTipoAcao = " & supRetiraRetorno()
                    glbSQL = glbSQL & " order by dsAssunto"
                    glbNomeColunas = "[Código] [Descrição]"
                    glbTamanhoColunas = "7 45"

                Case "Bairro"
                    glbTituloConsulta = "Bairro"
                    glbNomeTabela = "Bairro"
                    ' The @ is on the name, and the code is what comes back to the caller.
                    glbCampo = "cdBairro @nmBairro"
                    glbRetorno = "cdBairro"
                    ' Val turns glbItemSelect into a number, so only a number reaches the SQL
                    ' text. Empty or non-numeric text gives 0, and the filter becomes CdMunicipio
                    ' = 0.
                    glbSQL = "Select cdBairro, nmBairro from Bairro " &
                            "Where CdMunicipio = " & Val(glbItemSelect) &
                            " order by nmBairro"
                    glbNomeColunas = "[Código] [Nome]"
                    glbTamanhoColunas = "7 45"

                Case "Cadastro"
                    glbTituloConsulta = "Cadastro"
                    glbNomeTabela = "Cadastro"
                    glbCampo = "nrCadastro @nmProprietRazao"
                    glbRetorno = "nrCadastro"
                    ' The SELECT lists nmProprietRazao before nrCadastro, but glbCampo and the
                    ' headers both put the number first, and the headers follow glbCampo. The
                    ' filter works as in Bairro: "3" gives cdTipoCadastro = 3, and an empty
                    ' glbItemSelect gives 0.
                    glbSQL = "Select nmProprietRazao, nrCadastro from Cadastro " &
                            "Where cdTipoCadastro = " & Val(glbItemSelect) &
                            " order by nmProprietRazao"
                    glbNomeColunas = "[Número do cadastro] [Proprietário]"
                    glbTamanhoColunas = "22 35"

                Case "Certidao"
                    ' The first supRetiraRetorno result is used as the person code and the second
                    ' as the year. Swapping the two calls swaps the filters.
                    Dim iCdPessoa As Integer = supRetiraRetorno()
                    ' iAno is a Short, which holds -32768 to 32767. A value outside that range, or
                    ' text that is not a number, fails the conversion and goes to TrataErro. Both
                    ' variables exist only inside this Case.
                    Dim iAno As Short = supRetiraRetorno()
                    glbTituloConsulta = "Certidão"
                    glbNomeTabela = "Certidao"
                    glbCampo = "@nrCertidao dtAnoCertidao dtEmissao Pessoa.naPessoa"
                    ' Two return fields, the year first and the number second. Together they
                    ' identify a certificate.
                    glbRetorno = "dtAnoCertidao nrCertidao"
                    glbSQL = "Select Certidao.nrCertidao, Certidao.dtAnoCertidao, Certidao.dtEmissao, "
                    glbSQL = glbSQL & "Pessoa.naPessoa "
                    glbSQL = glbSQL & "FROM Certidao INNER JOIN Pessoa On "
                    glbSQL = glbSQL & "Certidao.cdPessoa = Pessoa.cdPessoa "
                    ' For person 57 and a nonzero year Y the filter reads Where Certidao.cdPessoa
                    ' = 57 And Certidao.dtAnoCertidao = Y. With year 0 it ends after the person
                    ' code.
                    glbSQL = glbSQL & " Where Certidao.cdPessoa = " & iCdPessoa
                    ' A year of 0 leaves out the year filter, so all certificates of the person
                    ' are listed.
                    If iAno <> 0 Then
                        glbSQL = glbSQL & " And Certidao.dtAnoCertidao = " & iAno
                    End If
                    glbNomeColunas = "[Nº Certidão] [Ano] [Data Emissão] [Pessoa]"
                    glbTamanhoColunas = "11 6 12 30"

                Case "ContribuinteGlobal"
                    glbTituloConsulta = "Contribuinte Global"
                    glbNomeTabela = "Pessoa"
                    glbCampo = "@nrContribuinteGlobal nmPessoa cdPessoa"
                    glbRetorno = "nrContribuinteGlobal"
                    ' The @ in the SQL text follows nrContribuinteGlobal, the field that glbCampo
                    ' marks with @. This is the same pairing as in the Pessoa lookups.
                    glbSQL = "Select nrContribuinteGlobal, nmPessoa, cdPessoa from Pessoa where nrContribuinteGlobal @ order by nrContribuinteGlobal"
                    glbNomeColunas = "[Contribuinte Global] [Nome Do Contribuinte Global] [Código da Pessoa]"
                    glbTamanhoColunas = "22 45 20"

                Case "Data_Regeracao_Arquivo"
                    glbTituloConsulta = "Regerar arquivo para o TJ"
                    glbNomeTabela = "AcordoValores"
                    ' This is the only lookup with a single column and the only one whose glbCampo
                    ' has no @ field. The one field shown is also the value returned.
                    glbCampo = "dtGeracaoTJ"
                    glbRetorno = "dtGeracaoTJ"
                    ' distinct gives one row per generation date, newest first.
                    glbSQL = "Select distinct dtGeracaoTJ from AcordoValores order by dtGeracaoTJ DESC"
                    glbNomeColunas = "[Data de Geração Do arquivo ao TJRJ]"
                    glbTamanhoColunas = "20"

                Case "Divida"
                    glbTituloConsulta = "Tipo de Dívida"
                    glbNomeTabela = "Divida"
                    glbCampo = "cdDivida @dsDividaReduz"
                    glbRetorno = "CdDivida"
                    ' Filtered by the cdTipoCadastro value in glbItemSelect, the same filter that
                    ' Cadastro and Tributo use, so all three need that value set before the call.
                    glbSQL = "Select cdDivida, dsDividaReduz from Divida " &
                            "Where cdTipoCadastro = " & Val(glbItemSelect) &
                            " order by dsDividaReduz"
                    glbNomeColunas = "[Código] [Descrição Reduzida]"
                    glbTamanhoColunas = "7 45"

                Case "Documento"
                    glbTituloConsulta = "Documento"
                    glbNomeTabela = "Documento"
                    glbCampo = "cdDocumento @naDocumento"
                    glbRetorno = "CdDocumento"
                    ' Unfiltered, sorted by the abbreviated description, and the code is returned.
                    glbSQL = "Select cdDocumento, naDocumento from Documento order by naDocumento"
                    glbNomeColunas = "[Código] [Descrição Abreviada]"
                    glbTamanhoColunas = "7 45"

                Case "Fase"
                    glbTituloConsulta = "Fase Do Processo"
                    glbNomeTabela = "Fase"
                    glbCampo = "cdFase @dsFase"
                    glbRetorno = "cdFase"
                    ' Fase and Fase2 run the same query and show the same columns. Only glbRetorno
                    ' differs.
                    glbSQL = "Select cdFase, dsFase from Fase order by dsFase"
                    glbNomeColunas = "[Código] [Descrição]"
                    glbTamanhoColunas = "7 45"

                Case "Fase2"
                    glbTituloConsulta = "Fase Do Processo"
                    glbNomeTabela = "Fase"
                    glbCampo = "cdFase @dsFase"
                    ' Same lookup as Fase, except that the description is returned together with
                    ' the code.
                    glbRetorno = "cdFase dsFase"
                    glbSQL = "Select cdFase, dsFase from Fase order by dsFase"
                    glbNomeColunas = "[Código] [Descrição]"
                    glbTamanhoColunas = "7 45"

                Case "Logradouro"
                    glbTituloConsulta = "Logradouro"
                    glbNomeTabela = "Logradouro"
                    glbCampo = "cdLogradouro @naLogradouro"
                    glbRetorno = "CdLogradouro"
                    ' The municipality filter comes from glbItemSelect through Val, the same
                    ' source that Bairro uses.
                    glbSQL = "Select cdLogradouro, naLogradouro " &
                            "from Logradouro WHERE cdMunicipio = " & Val(glbItemSelect) &
                            " order by nmLogradouro"
                    glbNomeColunas = "[Código] [Descrição]"
                    glbTamanhoColunas = "7 55"

                Case "Municipio"
                    glbTituloConsulta = "Município"
                    glbNomeTabela = "Municipio"
                    glbCampo = "cdMunicipio @nmMunicipio"
                    glbRetorno = "cdMunicipio"
                    ' Bairro and Logradouro filter on a cdMunicipio taken from glbItemSelect, the
                    ' same column that this unfiltered lookup returns.
                    glbSQL = "Select cdMunicipio, nmMunicipio from Municipio order by nmMunicipio"
                    glbNomeColunas = "[Código] [Nome]"
                    glbTamanhoColunas = "7 45"

                Case "Orgao"
                    glbTituloConsulta = "Órgão"
                    glbNomeTabela = "Orgao"
                    glbCampo = "cdOrgao @dsOrgao"
                    glbRetorno = "cdOrgao"
                    ' Vara filters on a CdOrgao taken from glbItemSelect, the same column that
                    ' this lookup returns.
                    glbSQL = "Select cdOrgao, dsOrgao from Orgao order by dsOrgao"
                    glbNomeColunas = "[Código] [Descrição]"
                    glbTamanhoColunas = "7 45"

                Case "Pessoa"
                    glbTituloConsulta = "Pessoa"
                    glbNomeTabela = "Pessoa"
                    ' The @ is on nmPessoa, but cdPessoa is what comes back. nrContribuinteGlobal
                    ' is only shown.
                    glbCampo = "cdPessoa @nmPessoa nrContribuinteGlobal"
                    glbSQL = "Select cdPessoa, nmPessoa, nrContribuinteGlobal "
                    ' The @ after nmPessoa stays in the query text. It sits next to the field
                    ' marked with @ in glbCampo.
                    glbSQL = glbSQL & " From Pessoa where nmPessoa @ order by nmPessoa"
                    glbNomeColunas = "[Código] [Nome] [Contribuinte Global]"
                    glbRetorno = "cdPessoa"
                    glbTamanhoColunas = "12 55 24"
                    ' Only the wider lookups set the form width. The other cases leave the width
                    ' unchanged.
                    CType(modSUFORMS.frmConsultaTabela, VB6Form).Width = 9000

                Case "Pessoa_Agenda"
                    glbTituloConsulta = "Pessoas que autorizaram a ver a agenda"
                    glbNomeTabela = "Pessoa"
                    glbCampo = "cdPessoaAGENDA @nmPessoa"
                    glbRetorno = "cdPessoaAGENDA"
                    ' The SELECT has three columns and glbCampo has two. CDPESSOAAUTORIZADA is
                    ' read for the filter but has no glbCampo entry. There is no ORDER BY, so the
                    ' database decides the row order.
                    glbSQL = "Select AGENDAAUTORIZACAO.CDPESSOAAGENDA, "
                    glbSQL = glbSQL & " PESSOA.NMPESSOA, AGENDAAUTORIZACAO.CDPESSOAAUTORIZADA "
                    glbSQL = glbSQL & " FROM PESSOA "
                    glbSQL = glbSQL & " INNER JOIN AGENDAAUTORIZACAO "
                    glbSQL = glbSQL & " On PESSOA.CDPESSOA = AGENDAAUTORIZACAO.CDPESSOAAGENDA "
                    ' Lists only the people whose agenda the person in glbItemSelect is authorised
                    ' to see.
                    glbSQL = glbSQL & " WHERE AGENDAAUTORIZACAO.CDPESSOAAUTORIZADA = " & Val(glbItemSelect)
                    glbNomeColunas = "[Código] [Nome]"
                    glbTamanhoColunas = "7 45"

                Case "Pessoa_CPFCNPJ"
                    glbTituloConsulta = "Pessoa"
                    glbNomeTabela = "Pessoa"
                    ' The computed CPF/CNPJ column keeps the name nrCnpjCpf through its alias, and
                    ' glbCampo lists that name as its fourth entry.
                    glbCampo = "cdPessoa @naPessoa dtNascimento nrCnpjCpf"
                    glbSQL = "Select cdPessoa, naPessoa, dtNascimento, "
                    ' Rows with InNaturezaJuridica 'F' are formatted with mode 2. All others,
                    ' including a null, use mode 1. COALESCE shows a missing number as an empty
                    ' cell instead of null.
                    glbSQL = glbSQL & " COALESCE((Case When Pessoa.InNaturezaJuridica = 'F' THEN dbo.FUNFORMATACPFCNPJ(nrCNPJCPF, 2)"
                    glbSQL = glbSQL & " ELSE dbo.FUNFORMATACPFCNPJ(nrCNPJCPF, 1) END), '') AS nrCnpjCpf"
                    ' WHERE is always written here, so one of the two branches below must add its
                    ' condition.
                    glbSQL = glbSQL & " From Pessoa where"
                    ' A non-empty glbItemSelect gives an exact CPF/CNPJ search with no ORDER BY
                    ' and no @ marker. An empty one gives a search by name, ordered by name.
                    If Not String.IsNullOrEmpty(glbItemSelect) Then
                        ' Val reads digits only up to the first character that is not part of a
                        ' number, so the CPF/CNPJ must be passed as bare digits. "12345678909"
                        ' gives 12345678909, but "123.456.789-09" gives 123.456 and matches
                        ' nothing.
                        glbSQL = glbSQL & " nrCNPJCPF = " & Val(glbItemSelect)
                    Else
                        glbSQL = glbSQL & " naPessoa @ Order by naPessoa"
                    End If
                    ' glbItemSelect is cleared here so the next lookup does not reuse this
                    ' CPF/CNPJ as its filter.
                    glbItemSelect = ""
                    glbNomeColunas = "[Código] [Nome da Pessoa] [Nascimento] [CPF/CNPJ]"
                    glbRetorno = "cdPessoa"
                    ' cdPessoa is returned whichever branch built the filter.
                    glbTamanhoColunas = "8 50 12 22"
                    ' Width set for the four columns of this lookup.
                    CType(modSUFORMS.frmConsultaTabela, VB6Form).Width = 8800

                Case "Pessoa_Usuario"
                    glbTituloConsulta = "Pessoa"
                    glbNomeTabela = "Pessoa"
                    ' A person linked to several users appears once per linked user, because the
                    ' LEFT JOIN gives one row per PessoaUsuario link.
                    glbCampo = "cdPessoa @nmPessoa nmUsuario cdUsuario"
                    glbRetorno = "cdPessoa"
                    ' The aliases keep CdPessoa and cdUsuario as plain column names, so glbCampo
                    ' and glbRetorno can name them without table prefixes.
                    glbSQL = "SELECT Pessoa.cdPessoa as CdPessoa, Pessoa.nmPessoa, PessoaUsuario.cdUsuario as cdUsuario, "
                    glbSQL = glbSQL & " Usuario.NmUsuario "
                    ' The LEFT JOINs keep people that have no linked user. In that case the user
                    ' columns are null.
                    glbSQL = glbSQL & " FROM (Pessoa LEFT JOIN "
                    glbSQL = glbSQL & " PessoaUsuario ON Pessoa.cdPessoa = PessoaUsuario.cdPessoa) "
                    glbSQL = glbSQL & " LEFT JOIN Usuario "
                    glbSQL = glbSQL & " ON PessoaUsuario.cdUsuario = Usuario.CdUsuario "
                    glbSQL = glbSQL & " where nmPessoa @ order by nmPessoa"
                    glbNomeColunas = "[Código] [Pessoa] [Usuário] [Código]"
                    ' The first [Código] header pairs with cdPessoa and the last with cdUsuario,
                    ' following the glbCampo order.
                    glbTamanhoColunas = "7 32 18 7"

                Case "Pessoa_Juiz"
                    glbTituloConsulta = "Juiz"
                    glbNomeTabela = "Pessoa"
                    ' Unlike Advogado, this lookup filters on a flag in Pessoa itself and needs no
                    ' join.
                    glbCampo = "cdPessoa @nmPessoa"
                    glbRetorno = "cdPessoa"
                    ' The doubled quotes make the SQL text read inJuiz = "S".
                    glbSQL = "Select cdPessoa, nmPessoa from Pessoa where inJuiz = ""S"""
                    glbSQL = glbSQL & " order by nmPessoa"
                    glbNomeColunas = "[Código] [Nome]"
                    glbTamanhoColunas = "7 45"

                Case "Pessoa_Processo"
                    glbTituloConsulta = "Processo"
                    glbNomeTabela = "Pessoa"
                    ' The @ field nmPessoa sits third, yet glbRetorno is cdProcesso, so picking a
                    ' person row returns the process it is linked to. A person with several
                    ' processes appears once per process.
                    glbCampo = "cdProcesso nrDistribuicao @nmPessoa nrCnpjCpf nrContribuinteGlobal"
                    glbSQL = "Select "
                    glbSQL = glbSQL & " Pessoa.cdPessoa as cdPessoa, nmPessoa, nrContribuinteGlobal, nrDistribuicao, Processo.cdProcesso as cdProcesso, "
                    ' Same CPF/CNPJ formatting as Pessoa_CPFCNPJ: mode 2 for 'F', mode 1
                    ' otherwise, '' when null.
                    glbSQL = glbSQL & " COALESCE((Case When Pessoa.InNaturezaJuridica = 'F' THEN dbo.FUNFORMATACPFCNPJ(nrCNPJCPF, 2) ELSE dbo.FUNFORMATACPFCNPJ(nrCNPJCPF, 1) END), '') AS nrCnpjCpf "
                    glbSQL = glbSQL & "From "
                    ' The inCliente condition sits in the ON clause of this inner join, so it
                    ' removes links before Processo is joined.
                    glbSQL = glbSQL & " Pessoa inner join PessoaProcesso On "
                    glbSQL = glbSQL & "     Pessoa.cdPessoa = PessoaProcesso.cdPessoa "
                    ' A null inCliente is turned into '' before the comparison, so those links are
                    ' kept. A bare null <> 'S' is never true and would drop them. Only links with
                    ' inCliente = 'S' are left out.
                    glbSQL = glbSQL & "     and ( "
                    glbSQL = glbSQL & "         Case "
                    glbSQL = glbSQL & "             When PessoaProcesso.inCliente IS NULL Then '' "
                    glbSQL = glbSQL & "             Else PessoaProcesso.inCliente "
                    glbSQL = glbSQL & "         End "
                    glbSQL = glbSQL & "     ) <> 'S' "
                    ' The second INNER JOIN keeps only the links whose process exists in Processo.
                    glbSQL = glbSQL & " inner join Processo On "
                    glbSQL = glbSQL & "     PessoaProcesso.cdProcesso = Processo.cdProcesso "
                    glbSQL = glbSQL & "Where "
                    glbSQL = glbSQL & " nmPessoa @ "
                    glbSQL = glbSQL & "Order By "
                    glbSQL = glbSQL & " nmPessoa "
                    glbNomeColunas = "[Processo] [Distribuição] [Nome] [CPF/CNPJ] [Contribuinte Global]"
                    glbRetorno = "cdProcesso"
                    ' Five widths for the five glbCampo entries, with the name column the widest
                    ' at 55.
                    glbTamanhoColunas = "9 24 55 20 20"
                    ' Width set for the five columns of this lookup.
                    CType(modSUFORMS.frmConsultaTabela, VB6Form).Width = 13000

                Case "PosicaoLogradouro"
                    glbTituloConsulta = "Posição do Logradouro"
                    ' This is the only lookup whose glbNomeTabela is a bracketed list of two
                    ' tables, in the same bracket form used for the headers.
                    glbNomeTabela = "[PosicaoLogradouro] [Bairro]"
                    glbNomeColunas = "[Segmento] [Descrição] [Bairro] [CEP]"
                    glbCampo = "NrSegmento @DsSegmento nmBairro cdCep"
                    glbTamanhoColunas = "10 20 24 10"
                    glbRetorno = "NrSegmento"
                    ' The four SELECT columns appear in the same order as glbCampo and the
                    ' headers, and the segment number is returned.
                    glbSQL = "SELECT PosicaoLogradouro.nrSegmento, PosicaoLogradouro.dsSegmento, "
                    glbSQL = glbSQL & "Bairro.nmBairro, PosicaoLogradouro.cdCep "
                    glbSQL = glbSQL & "FROM PosicaoLogradouro INNER JOIN Bairro ON "
                    ' The join matches both cdBairro and cdMunicipio, so a Bairro of another
                    ' municipality with the same code does not match.
                    glbSQL = glbSQL & "(PosicaoLogradouro.cdBairro = Bairro.cdBairro) AND "
                    glbSQL = glbSQL & "(PosicaoLogradouro.cdMunicipio = Bairro.cdMunicipio) "
                    ' The first supRetiraRetorno result is the municipality and the second the
                    ' street, in this order.
                    glbSQL = glbSQL & "where PosicaoLogradouro.cdMunicipio = " & supRetiraRetorno()
                    glbSQL = glbSQL & " AND PosicaoLogradouro.cdLogradouro = " & supRetiraRetorno()
                    ' This repeats the cdBairro condition of the join, so it does not change which
                    ' rows match.
                    glbSQL = glbSQL & " and PosicaoLogradouro.CdBairro = Bairro.CdBairro "
                    glbSQL = glbSQL & "order by nrSegmento"

                Case "Processo"
                    glbTituloConsulta = "Processo"
                    glbNomeTabela = "PessoaProcesso"
                    ' The @ is on cdProcesso, the first field, and the same code is returned.
                    glbCampo = "@cdProcesso nrDistribuicao dsTipoPessoa InPessoa dsArea dsTipoAcao dsAssunto"
                    glbRetorno = "cdProcesso"
                    ' PessoaProcesso.cdProcesso is aliased to CdProcesso so glbCampo and
                    ' glbRetorno can name it without the table prefix.
                    glbSQL = "SELECT PessoaProcesso.cdProcesso as CdProcesso, Processo.nrDistribuicao, dsTipoPessoa, "
                    ' InPessoa turns inPrincipalPessoa 'S' into 'Sim' and 'N' into 'Não'. It is
                    ' shown under [Principal].
                    glbSQL = glbSQL & "iif(PessoaProcesso.inPrincipalPessoa = 'S', 'Sim', "
                    glbSQL = glbSQL & "iif(PessoaProcesso.inPrincipalPessoa = 'N', 'Não')) as InPessoa, "
                    glbSQL = glbSQL & "Area.dsArea, TipoAcao.dsTipoAcao, Assunto.dsAssunto "
                    glbSQL = glbSQL & "FROM (Processo INNER JOIN PessoaProcesso ON "
                    glbSQL = glbSQL & "Processo.cdProcesso = PessoaProcesso.cdProcesso) "
                    ' Assunto is joined to TipoAcao on cdArea and cdTipoAcao, and then matched to
                    ' the process on cdArea, cdTipoAcao and cdAssunto. A process is listed only
                    ' when its area, action type and subject form an existing chain.
                    glbSQL = glbSQL & "INNER JOIN ((Area INNER JOIN TipoAcao ON "
                    glbSQL = glbSQL & "Area.cdArea = TipoAcao.cdArea) INNER JOIN Assunto ON "
                    glbSQL = glbSQL & "(TipoAcao.cdArea = Assunto.cdArea) AND "
                    glbSQL = glbSQL & "(TipoAcao.cdTipoAcao = Assunto.cdTipoAcao)) ON "
                    glbSQL = glbSQL & "(Processo.cdTipoAcao = TipoAcao.cdTipoAcao) AND "
                    glbSQL = glbSQL & "(Processo.cdArea = Area.cdArea) AND "
                    glbSQL = glbSQL & "(Processo.cdAssunto = Assunto.cdAssunto) "
                    glbSQL = glbSQL & "INNER JOIN TipoPessoa ON "
                    glbSQL = glbSQL & "PessoaProcesso.inTipoPessoa = TipoPessoa.inTipoPessoa "
                    ' Only the processes linked to the person code in glbItemSelect are listed. An
                    ' empty value gives person 0.
                    glbSQL = glbSQL & "Where PessoaProcesso.cdPessoa = " & Val(glbItemSelect)
                    ' The GROUP BY covers every selected column, so repeated rows collapse into
                    ' one. A process appears once for each distinct set of role, principal flag
                    ' and classification.
                    glbSQL = glbSQL & " GROUP BY PessoaProcesso.cdProcesso, Processo.nrDistribuicao, "
                    glbSQL = glbSQL & "PessoaProcesso.inTipoPessoa, PessoaProcesso.inPrincipalPessoa, "
                    glbSQL = glbSQL & "Area.dsArea, TipoAcao.dsTipoAcao, Assunto.dsAssunto, TipoPessoa.dsTipoPessoa"
                    glbNomeColunas = "[Processo] [Núm. da Distribuição] [Envolvimento] [Principal] [Área] [Tipo de Ação] [Assunto]"
                    glbTamanhoColunas = "9 26 16 7 30 30 30"
                    ' Width set for the seven columns of this lookup.
                    CType(modSUFORMS.frmConsultaTabela, VB6Form).Width = 15000

                Case "Processo_Distribuicao"
                    glbTituloConsulta = "Processos X Distribuição"
                    glbNomeTabela = "PessoaProcesso"
                    ' InPessoa is selected but has no glbCampo entry, so the grid has seven fields
                    ' and seven headers.
                    glbCampo = "@cdProcesso nrDistribuicao naPessoa dsTipoPessoa dsArea dsTipoAcao dsAssunto"
                    ' Two values are returned: the process code first and the distribution number
                    ' second.
                    glbRetorno = "cdProcesso nrDistribuicao"
                    glbSQL = "SELECT DISTINCT Processo.cdProcesso as CdProcesso, Processo.nrDistribuicao, "
                    glbSQL = glbSQL & "iif(PessoaProcesso.inPrincipalPessoa = 'S', 'Sim', "
                    glbSQL = glbSQL & "iif(PessoaProcesso.inPrincipalPessoa = 'N', 'Não')) as InPessoa, "
                    glbSQL = glbSQL & " Pessoa.naPessoa, TipoAcao.dsTipoAcao, Assunto.dsAssunto, "
                    glbSQL = glbSQL & " TipoPessoa.dsTipoPessoa, Area.dsArea "
                    glbSQL = glbSQL & " FROM Processo INNER JOIN "
                    glbSQL = glbSQL & " PessoaProcesso "
                    glbSQL = glbSQL & " ON Processo.cdProcesso = PessoaProcesso.cdProcesso "
                    glbSQL = glbSQL & " INNER JOIN Pessoa "
                    glbSQL = glbSQL & " ON PessoaProcesso.cdPessoa = Pessoa.cdPessoa "
                    glbSQL = glbSQL & " INNER JOIN TipoAcao "
                    ' TipoAcao is joined on cdArea alone. The Assunto join then ties both
                    ' Processo.cdTipoAcao and TipoAcao.cdTipoAcao to the same Assunto row, which
                    ' narrows TipoAcao to the action type of the process.
                    glbSQL = glbSQL & " ON Processo.cdArea = TipoAcao.cdArea "
                    glbSQL = glbSQL & " INNER JOIN Assunto "
                    glbSQL = glbSQL & " ON Processo.cdArea = Assunto.cdArea "
                    glbSQL = glbSQL & " AND Processo.cdTipoAcao = Assunto.cdTipoAcao "
                    glbSQL = glbSQL & " AND Processo.cdAssunto = Assunto.cdAssunto "
                    glbSQL = glbSQL & " AND TipoAcao.cdArea = Assunto.cdArea "
                    glbSQL = glbSQL & " AND TipoAcao.cdTipoAcao = Assunto.cdTipoAcao "
                    glbSQL = glbSQL & " INNER JOIN TipoPessoa "
                    glbSQL = glbSQL & " ON PessoaProcesso.inTipoPessoa = TipoPessoa.inTipoPessoa "
                    glbSQL = glbSQL & " INNER JOIN Area "
                    glbSQL = glbSQL & " ON TipoAcao.cdArea = Area.cdArea "
                    ' Only person links whose inTipoPessoa is 2 or 15 are listed.
                    glbSQL = glbSQL & " Where (PessoaProcesso.inTipoPessoa = 2 OR PessoaProcesso.inTipoPessoa = 15)"
                    ' The same glbItemSelect is tried both as a process code and as a distribution
                    ' number. Val stops at the first character that is not a digit, so
                    ' "0012345-67" also matches process code 12345.
                    glbSQL = glbSQL & " AND (Processo.cdprocesso = " & Val(glbItemSelect)
                    ' Double quotes inside the value are doubled so the quoted literal stays
                    ' closed. For example ab"c becomes "ab""c".
                    glbSQL = glbSQL & " OR nrDistribuicao = """ & Replace(CStr(glbItemSelect), """", """""") & """"
                    ' The closing parenthesis ends the OR group, so the inTipoPessoa filter
                    ' applies to both alternatives. For glbItemSelect abc the tail reads AND
                    ' (Processo.cdprocesso = 0 OR nrDistribuicao = "abc" ).
                    glbSQL = glbSQL & " )"
                    glbNomeColunas = "[Processo] [Núm. da Distribuição] [Pessoa] [Tipo Pessoa] [Área] [Tipo Ação] [Assunto]"
                    glbTamanhoColunas = "9 26 40 20 30 30 50"
                    ' Width set for the seven columns of this lookup.
                    CType(modSUFORMS.frmConsultaTabela, VB6Form).Width = 12000

                Case "Procurador"
                    glbTituloConsulta = "Procurador"
                    glbNomeTabela = "Pessoa"
                    glbCampo = "@nmPessoa cdPessoa nrOAB sgUF"
                    ' The name is returned second, after the code, unlike Advogado, which returns
                    ' the code alone.
                    glbRetorno = "cdPessoa nmPessoa"
                    glbSQL = "Select nmPessoa, Pessoa.cdPessoa as cdPessoa, nrOAB, Advogado.Sguf from Pessoa "
                    glbSQL = glbSQL & " INNER JOIN Advogado ON Pessoa.cdPessoa = Advogado.cdPessoa "
                    ' Same query as Advogado, limited to inProcurador = "S". The name is returned
                    ' together with the code.
                    glbSQL = glbSQL & " WHERE inProcurador = ""S"""
                    glbSQL = glbSQL & " order by nmPessoa"
                    glbNomeColunas = "[Nome] [Código] [OAB] [UF OAB]"
                    glbTamanhoColunas = "40 7 20 7"

                Case "Sequencia_Andamento_Processo"
                    glbTituloConsulta = "Andamento do Processo"
                    glbNomeTabela = "Andamento"
                    glbCampo = "@nrsequencia dtInicioFase dtTerminoFase dsFase"
                    glbRetorno = "nrSequencia"
                    ' cdProcesso is selected but has no glbCampo entry. The three dates and the
                    ' phase are shown next to the sequence number.
                    glbSQL = "SELECT Andamento.nrSequencia, Andamento.cdProcesso, Fase.dsFase, Andamento.dtInicioFase, "
                    glbSQL = glbSQL & "Andamento.dtTerminoFase "
                    glbSQL = glbSQL & "FROM Andamento INNER JOIN Fase ON "
                    glbSQL = glbSQL & "Andamento.cdFase = Fase.cdFase "
                    ' Only the steps of the process whose code is in glbItemSelect are listed.
                    ' There is no ORDER BY, so the database decides the row order.
                    glbSQL = glbSQL & "WHERE cdProcesso = " & Val(glbItemSelect)
                    glbNomeColunas = "[Seqüência] [Data Início] [Data Término] [Fase]"
                    glbTamanhoColunas = "13 12 14 50 "

                Case "Sequencia_Anexa_Documento"
                    glbTituloConsulta = "Documentos Anexados"
                    glbNomeTabela = "DocumentoProcesso"
                    glbCampo = "@nrsequencia dsArquivo dsDocumento "
                    glbRetorno = "nrSequencia"
                    glbSQL = "SELECT nrSequencia,"
                    ' A record with any cdTipoDocumento above 0 is shown as 'PDF' whatever its
                    ' file type. The LEFT JOIN keeps records with no TipoArquivo, and their
                    ' dsArquivo is null. The COALESCE column has no alias and no entry in
                    ' glbCampo.
                    glbSQL = glbSQL & " COALESCE(DocumentoProcesso.cdArquivo, 0), CASE WHEN COALESCE(DocumentoProcesso.cdTipoDocumento,0) > 0 THEN 'PDF' ELSE dsArquivo END dsArquivo,"
                    glbSQL = glbSQL & " dsDocumento"
                    glbSQL = glbSQL & " FROM DocumentoProcesso "
                    glbSQL = glbSQL & " LEFT JOIN TipoArquivo "
                    glbSQL = glbSQL & " ON DocumentoProcesso.cdArquivo = TipoArquivo.cdArquivo "
                    ' Only the documents of the process whose code is in glbItemSelect are listed.
                    ' An empty value gives process 0.
                    glbSQL = glbSQL & " WHERE cdProcesso = " & Val(glbItemSelect)
                    glbNomeColunas = "[Sequência] [Arquivo] [Descrição]"
                    glbTamanhoColunas = "13 19 100 "

                Case "TipoAcao"
                    glbTituloConsulta = "Tipo de Ação"
                    glbNomeTabela = "TipoAcao"
                    glbCampo = "cdTipoAcao @dsTipoAcao"
                    glbRetorno = "cdTipoAcao"
                    ' Filtered by the area code in glbItemSelect, the column that the Area lookup
                    ' returns.
                    glbSQL = "Select cdTipoAcao, dsTipoAcao from TipoAcao " &
                            "Where Cdarea = " & Val(glbItemSelect) &
                            " order by dsTipoAcao"
                    glbNomeColunas = "[Código] [Descrição]"
                    glbTamanhoColunas = "7 45"

                Case "TipoArquivo"
                    glbTituloConsulta = "Tipo de Arquivo"
                    glbNomeTabela = "TipoArquivo"
                    glbCampo = "cdArquivo @dsArquivo dsExtensao"
                    glbRetorno = "cdArquivo"
                    ' Unfiltered. dsExtensao is shown, but only cdArquivo is returned.
                    glbSQL = "Select cdArquivo, dsArquivo, dsExtensao FROM TipoArquivo order by dsArquivo"
                    glbNomeColunas = "[Código] [Descrição] [Extensão]"
                    glbTamanhoColunas = "10 40 10"

                Case "TipoCadastro"
                    glbTituloConsulta = "Tipo de Cadastro"
                    glbNomeTabela = "TipoCadastro"
                    glbCampo = "cdTipoCadastro @naTipoCadastro"
                    glbRetorno = "cdTipoCadastro"
                    ' cdTipoCadastro is the column that Cadastro, Divida and Tributo compare with
                    ' glbItemSelect.
                    glbSQL = "Select cdTipoCadastro, naTipoCadastro from TipoCadastro order by naTipoCadastro"
                    glbNomeColunas = "[Código] [Descrição]"
                    glbTamanhoColunas = "7 45"

                Case "TipoCompromisso"
                    glbTituloConsulta = "Tipo de Compromisso"
                    glbNomeTabela = "TipoCompromisso"
                    ' The @ is on dsCompromisso, and two values are returned, the code first and
                    ' the description second.
                    glbCampo = "@dsCompromisso cdTipoCompromisso cdCompromisso"
                    glbRetorno = "cdCompromisso dsCompromisso"
                    ' The code is replaced by its label under the same column name
                    ' cdTipoCompromisso, so that column holds text. Codes other than 1 to 3 give
                    ' null.
                    glbSQL = "Select (CASE cdTipoCompromisso"
                    ' For example, with glbItemSelect 2 every row shows 'Audiência' in the type
                    ' column.
                    glbSQL = glbSQL & "  WHEN 1 THEN 'Prazo'"
                    glbSQL = glbSQL & "  WHEN 2 THEN 'Audiência'"
                    glbSQL = glbSQL & "  WHEN 3 THEN 'Intimação'"
                    glbSQL = glbSQL & " END) as cdTipoCompromisso, "
                    glbSQL = glbSQL & " cdCompromisso, dsCompromisso "
                    glbSQL = glbSQL & " from TipoCompromisso "
                    ' The filter allows a single compromisso type, so every row shows the same
                    ' label.
                    glbSQL = glbSQL & " WHERE cdTipoCompromisso = " & Val(glbItemSelect)
                    glbSQL = glbSQL & " order by dsCompromisso "
                    ' [Tipo] pairs with cdTipoCompromisso, which holds the label from the CASE and
                    ' not a number.
                    glbNomeColunas = "[Descrição] [Tipo] [Código]"
                    glbTamanhoColunas = "30 15 9"

                Case "TipoCustas"
                    glbTituloConsulta = "Tipo de Custas"
                    glbNomeTabela = "TipoCustas"
                    glbCampo = "cdTipoCustas @dsTipoCustas"
                    glbRetorno = "cdTipoCustas"
                    ' Unfiltered, sorted by description, and the code is returned.
                    glbSQL = "Select cdTipoCustas, dsTipoCustas from TipoCustas order by dsTipoCustas"
                    glbNomeColunas = "[Código] [Descrição]"
                    glbTamanhoColunas = "7 45"

                Case "TipoLogradouro"
                    glbTituloConsulta = "Tipo de Logradouro"
                    glbNomeTabela = "TipoLogradouro"
                    glbCampo = "cdTpLogradouro @naTpLogradouro"
                    glbRetorno = "cdTpLogradouro"
                    ' Unfiltered, sorted by name, and the code is returned.
                    glbSQL = "Select cdTpLogradouro, naTpLogradouro from TipoLogradouro order by naTpLogradouro"
                    glbNomeColunas = "[Código] [Nome]"
                    glbTamanhoColunas = "7 45"

                Case "TipoTributo"
                    glbTituloConsulta = "Tipo de Tributo"
                    glbNomeTabela = "TipoTributo"
                    glbCampo = "cdTipoTributo @naTipoTributo"
                    glbRetorno = "cdTipoTributo"
                    ' The Tributo lookup shows this table's naTipoTributo through its join on
                    ' cdTipoTributo.
                    glbSQL = "Select cdTipoTributo, naTipoTributo from TipoTributo order by naTipoTributo"
                    glbNomeColunas = "[Código] [Nome]"
                    glbTamanhoColunas = "7 45"

                Case "Tributo"
                    glbTituloConsulta = "Tributo"
                    glbNomeTabela = "Tributo"
                    glbCampo = "@dsTributo cdTributo naTipoTributo"
                    glbRetorno = "cdTributo"
                    ' The INNER JOIN drops any Tributo whose cdTipoTributo has no TipoTributo row.
                    ' cdTipoCadastro comes from glbItemSelect through Val, as in Cadastro and
                    ' Divida.
                    glbSQL = "Select dsTributo, cdTributo, naTipoTributo FROM Tributo INNER JOIN TipoTributo ON Tributo.cdTipoTributo = TipoTributo.cdTipoTributo Where cdTipoCadastro = " & Val(glbItemSelect) & " order by dsTributo"
                    glbNomeColunas = "[Descrição] [Código] [Tipo do Tributo]"
                    glbTamanhoColunas = "40 7 15"

                Case "TipoPessoa"
                    glbTituloConsulta = "Tipo de Pessoa"
                    glbNomeTabela = "TipoPessoa"
                    ' The @ is on the description, and the code is returned.
                    glbCampo = "@dsTipoPessoa intipoPessoa"
                    glbRetorno = "inTipoPessoa"
                    glbSQL = "Select dsTipoPessoa, inTipoPessoa FROM TipoPessoa order by dsTipoPessoa"
                    glbNomeColunas = "[Descrição] [Código]"
                    glbTamanhoColunas = "22 7"

                Case "TipoPessoa_ManutProcesso"
                    glbTituloConsulta = "Tipo de Pessoa"
                    glbNomeTabela = "TipoPessoa"
                    glbCampo = "@dsTipoPessoa intipoPessoa"
                    ' Same lookup as TipoPessoa, except that the description is returned instead
                    ' of the code.
                    glbRetorno = "dsTipoPessoa"
                    glbSQL = "Select dsTipoPessoa, inTipoPessoa FROM TipoPessoa"
                    glbSQL = glbSQL & " order by dsTipoPessoa"
                    glbNomeColunas = "[Descrição] [Código]"
                    glbTamanhoColunas = "22 7"

                Case "UnidadeFederacao"
                    glbTituloConsulta = "Unidade da Federação"
                    glbNomeTabela = "UnidadeFederacao"
                    glbCampo = "@nmuf sguf"
                    ' Returns the sguf code, the same column that the Advogado and Procurador
                    ' lookups show as [UF OAB].
                    glbRetorno = "sguf"
                    glbSQL = "Select nmuf, sguf from UnidadeFederacao order by nmuf"
                    glbNomeColunas = "[Nome] [Código]"
                    glbTamanhoColunas = "45 7"

                Case "Usuario"
                    glbTituloConsulta = "Usuário"
                    glbNomeTabela = "Usuario"
                    glbCampo = "@nmusuario cdusuario"
                    glbRetorno = "cdusuario"
                    ' The @ is on the user name, and the user code is returned.
                    glbSQL = "Select nmusuario, cdusuario from Usuario order by nmusuario"
                    glbNomeColunas = "[Nome] [Código]"
                    glbTamanhoColunas = "45 7"

                Case "Usuario_Pessoa"
                    glbTituloConsulta = "Usuário"
                    glbNomeTabela = "Usuário"
                    glbCampo = "@nmUsuario cdUsuario nmPessoa cdPessoa"
                    glbRetorno = "cdUsuario"
                    ' The SELECT lists the person fields first, but glbCampo and the headers put
                    ' the user fields first. A user linked to several people appears once per
                    ' linked person.
                    glbSQL = "SELECT Pessoa.cdPessoa, Pessoa.nmPessoa, Usuario.cdUsuario, "
                    glbSQL = glbSQL & " Usuario.NmUsuario "
                    ' The LEFT JOINs keep users that have no linked person. In that case the
                    ' person columns are null.
                    glbSQL = glbSQL & " FROM (Usuario LEFT JOIN "
                    glbSQL = glbSQL & " PessoaUsuario ON Usuario.cdUsuario = PessoaUsuario.cdUsuario) "
                    glbSQL = glbSQL & " LEFT JOIN Pessoa "
                    glbSQL = glbSQL & " ON PessoaUsuario.cdPessoa = Pessoa.CdPessoa "
                    glbSQL = glbSQL & " order by nmUsuario"
                    glbNomeColunas = "[Usuário] [Código] [Pessoa] [Código]"
                    glbTamanhoColunas = "18 7 32 7"

                Case "Vara"
                    glbTituloConsulta = "Vara"
                    glbNomeTabela = "Vara"
                    glbCampo = "cdVara @dsVara"
                    glbRetorno = "cdVara"
                    ' Filtered by the CdOrgao value in glbItemSelect, the code that the Orgao
                    ' lookup returns.
                    glbSQL = "Select cdVara, dsVara from Vara " &
                        "Where CdOrgao = " & Val(glbItemSelect) &
                            " order by dsVara"
                    glbNomeColunas = "[Código] [Descrição]"
                    glbTamanhoColunas = "7 45"

                Case "Tipo Documento Formatado"
                    glbTituloConsulta = "Tipo de Formulário"
                    glbNomeTabela = "FD_TipoDocumento"
                    glbCampo = "@dsTipoDocumento cdTipoDocumentoReduzido"
                    ' Both the description and the reduced code are returned, in that order.
                    glbRetorno = "dsTipoDocumento cdTipoDocumentoReduzido"
                    glbSQL = "Select dsTipoDocumento, cdTipoDocumentoReduzido from FD_TipoDocumento "

                    ' Only the exact text "Processo" selects types below 5. Any other value,
                    ' including an empty one, selects type 5.
                    If glbItemSelect = "Processo" Then
                        glbSQL = glbSQL & " WHERE cdTipoDocumento < 5 "
                    Else
                        glbSQL = glbSQL & " WHERE cdTipoDocumento = 5 "
                    End If
                    glbSQL = glbSQL & " order by dsTipoDocumento"
                    glbNomeColunas = "[Descrição] [Código]"
                    glbTamanhoColunas = "50 5"

                Case "Documento Formatado"
                    glbTituloConsulta = "Documento Formatado"
                    glbNomeTabela = "FD_FormataDocumento"
                    ' The text in braces is a single glbCampo entry even though it contains
                    ' spaces. It maps inTipoFormatacao 1, 2 and 3 to an editor name and anything
                    ' else to "Inválido", and it fills the [Editor] column.
                    glbCampo = "@dsDocumento nmArquivoFisico {Iif(inTipoFormatacao =" & 1 & ", ""Word"", Iif(inTipoFormatacao =" & 2 & ", ""Jalbenia"", Iif(inTipoFormatacao =" & 3 & ", ""OpenOffice"",""Inválido"")))} nrDocumento nrSequencia"
                    ' Three values are returned: description, document number and sequence.
                    glbRetorno = "dsDocumento nrDocumento nrSequencia"
                    ' inTipoFormatacao has no glbCampo entry of its own and is read only by the
                    ' braces entry. For example, a row with inTipoFormatacao 4 shows Inválido
                    ' under [Editor].
                    glbSQL = "Select dsDocumento, nrDocumento, nrSequencia, nmArquivoFisico, inTipoFormatacao from FD_FormataDocumento"
                    ' glbCdTipoDoctoConsulta goes into the SQL text as it is. Rows with
                    ' nrSequencia 0 are always excluded.
                    glbSQL = glbSQL & " WHERE (nrSequencia <> 0 ) AND cdTipoDocumento = " & glbCdTipoDoctoConsulta
                    glbSQL = glbSQL & " order by dsDocumento"
                    glbNomeColunas = "[Descrição] [Arquivo Físico] [Editor] [Código] [Sequência]"
                    glbTamanhoColunas = "46 15 10 10 10"
                    ' glbMensagemConsulta is set only in this case. No other case here resets it.
                    glbMensagemConsulta = "Não há Formulários formatados"

                Case "Formulario"
                    glbTituloConsulta = "Formulários"
                    glbNomeTabela = "fd_FormataDocumento"
                    glbCampo = "@dsDocumento nmArquivoFisico {IIf(inTipoFormatacao =" & 1 & ", ""Word"", IIf(inTipoFormatacao =" & 2 & ", ""Jalbenia"",  IIf(inTipoFormatacao =" & 3 & ", ""OpenOffice"", ""Inválido"")))} nrDocumento nrSequencia"
                    ' Only nrDocumento and nrSequencia are returned. Documento Formatado also
                    ' returns the description.
                    glbRetorno = "nrDocumento nrSequencia"
                    glbSQL = "Select dsDocumento, nrDocumento, nrSequencia, nmArquivoFisico, inTipoFormatacao from fd_FormataDocumento where "
                    ' This case filters on glbTipoDocumento, not on glbCdTipoDoctoConsulta as
                    ' "Documento Formatado" does.
                    glbSQL = glbSQL & "cdTipoDocumento = " & " " & glbTipoDocumento & " and (nrSequencia <> 0 )"
                    glbSQL = glbSQL & " order by dsDocumento "
                    glbNomeColunas = "[Descrição] [Arquivo Físico] [Editor] [Código] [Sequência]"
                    ' Same five columns as Documento Formatado, with a narrower description
                    ' column, 30 instead of 46.
                    glbTamanhoColunas = "30 15 11 10 10"

                Case "Distribuicao_Processo"
                    glbTituloConsulta = "Processos X Distribuição"
                    glbNomeTabela = "PessoaProcesso"
                    ' Same joins and filter as Processo_Distribuicao, plus dtAnoExercicio. Only
                    ' cdProcesso is returned.
                    glbCampo = "@cdProcesso nrDistribuicao dtAnoExercicio naPessoa dsTipoPessoa dsArea dsTipoAcao dsAssunto"
                    glbRetorno = "cdProcesso"
                    glbSQL = "SELECT DISTINCT Processo.cdProcesso as CdProcesso, Processo.nrDistribuicao, Processo.dtAnoExercicio, "
                    glbSQL = glbSQL & "iif(PessoaProcesso.inPrincipalPessoa = 'S', 'Sim', "
                    glbSQL = glbSQL & "iif(PessoaProcesso.inPrincipalPessoa = 'N', 'Não')) as InPessoa, "
                    glbSQL = glbSQL & " Pessoa.naPessoa, TipoAcao.dsTipoAcao, Assunto.dsAssunto, "
                    glbSQL = glbSQL & " TipoPessoa.dsTipoPessoa, Area.dsArea "
                    glbSQL = glbSQL & " FROM Processo INNER JOIN "
                    glbSQL = glbSQL & " PessoaProcesso "
                    glbSQL = glbSQL & " ON Processo.cdProcesso = PessoaProcesso.cdProcesso "
                    glbSQL = glbSQL & " INNER JOIN Pessoa "
                    glbSQL = glbSQL & " ON PessoaProcesso.cdPessoa = Pessoa.cdPessoa "
                    glbSQL = glbSQL & " INNER JOIN TipoAcao "
                    glbSQL = glbSQL & " ON Processo.cdArea = TipoAcao.cdArea "
                    glbSQL = glbSQL & " INNER JOIN Assunto "
                    glbSQL = glbSQL & " ON Processo.cdArea = Assunto.cdArea "
                    glbSQL = glbSQL & " AND Processo.cdTipoAcao = Assunto.cdTipoAcao "
                    glbSQL = glbSQL & " AND Processo.cdAssunto = Assunto.cdAssunto "
                    glbSQL = glbSQL & " AND TipoAcao.cdArea = Assunto.cdArea "
                    glbSQL = glbSQL & " AND TipoAcao.cdTipoAcao = Assunto.cdTipoAcao "
                    glbSQL = glbSQL & " INNER JOIN TipoPessoa "
                    glbSQL = glbSQL & " ON PessoaProcesso.inTipoPessoa = TipoPessoa.inTipoPessoa "
                    glbSQL = glbSQL & " INNER JOIN Area "
                    glbSQL = glbSQL & " ON TipoAcao.cdArea = Area.cdArea "
                    ' 1=1 lets every following condition start with AND.
                    glbSQL = glbSQL & " Where 1=1"
                    glbSQL = glbSQL & " AND (PessoaProcesso.inTipoPessoa = 2 OR PessoaProcesso.inTipoPessoa = 15)"
                    ' For glbItemSelect 123 the tail reads AND (Processo.cdprocesso = 123 OR
                    ' nrDistribuicao = "123").
                    glbSQL = glbSQL & " AND (Processo.cdprocesso = " & Val(glbItemSelect)
                    ' Same matching as Processo_Distribuicao: the number from Val is compared with
                    ' the process code and the quoted, escaped text with the distribution number.
                    glbSQL = glbSQL & " OR nrDistribuicao = """ & Replace(CStr(glbItemSelect), """", """""") & """)"
                    glbNomeColunas = "[Processo] [Núm. da Distribuição] [Ano Exercício] [Pessoa] [Tipo Pessoa] [Área] [Tipo Ação] [Assunto]"
                    glbTamanhoColunas = "9 26 15 40 20 30 30 50"
                    ' Width set for the eight columns of this lookup.
                    CType(modSUFORMS.frmConsultaTabela, VB6Form).Width = 12000

                Case "DocumentoSAJ"
                    glbTituloConsulta = "Documento"
                    glbNomeTabela = "FD_FormataDocumento"
                    glbCampo = "dsTipoDocumento @dsDocumento"
                    ' Four values are returned, in this order: cdTipoDocumento, nrDocumento,
                    ' nrSequencia and dsDocumento. Only dsTipoDocumento and dsDocumento are shown.
                    glbRetorno = "cdTipoDocumento nrDocumento nrSequencia dsDocumento"
                    glbSQL = "SELECT FD.cdTipoDocumento, FD.nrDocumento, FD.nrSequencia, TD.dsTipoDocumento, FD.dsDocumento "
                    glbSQL = glbSQL & " FROM FD_FormataDocumento FD"
                    ' The join matches FD_TipoDocumento.cdTipoDocumentoReduzido with
                    ' FD_FormataDocumento.cdTipoDocumento.
                    glbSQL = glbSQL & " INNER JOIN FD_TipoDocumento TD ON TD.cdTipoDocumentoReduzido = FD.cdTipoDocumento"
                    ' Sorted by type description first and then by document description within
                    ' each type.
                    glbSQL = glbSQL & " ORDER BY TD.dsTipoDocumento, FD.dsDocumento"
                    glbNomeColunas = "[Tipo] [Documento]"
                    glbTamanhoColunas = "25 25"

                Case "SAJ_Competencia"
                    glbTituloConsulta = "Competência - Código TJ"
                    glbNomeTabela = "SAJ_Competencia"
                    glbCampo = "cdCompetenciaSAJ @nmCompetenciaSAJ"
                    glbRetorno = "cdCompetenciaSAJ"
                    ' Unfiltered and sorted by name. SAJ_Classe, SAJ_Assunto and SAJ_Foro follow
                    ' the same pattern.
                    glbSQL = "Select cdCompetenciaSAJ, nmCompetenciaSAJ from SAJ_Competencia order by nmCompetenciaSAJ"
                    glbNomeColunas = "[Código] [Descrição]"
                    glbTamanhoColunas = "10 30"

                Case "SAJ_Classe"
                    glbTituloConsulta = "Classe - Código TJ"
                    glbNomeTabela = "SAJ_Classe"
                    glbCampo = "cdClasseSAJ @nmClasseSAJ"
                    glbRetorno = "cdClasseSAJ"
                    glbSQL = "Select cdClasseSAJ, nmClasseSAJ from SAJ_Classe order by nmClasseSAJ"
                    glbNomeColunas = "[Código] [Descrição]"
                    glbTamanhoColunas = "10 30"

                Case "SAJ_Assunto"
                    glbTituloConsulta = "Assunto - Código TJ"
                    glbNomeTabela = "SAJ_Assunto"
                    glbCampo = "cdAssuntoSAJ @nmAssuntoSAJ"
                    glbRetorno = "cdAssuntoSAJ"
                    glbSQL = "Select cdAssuntoSAJ, nmAssuntoSAJ from SAJ_Assunto order by nmAssuntoSAJ"
                    glbNomeColunas = "[Código] [Descrição]"
                    glbTamanhoColunas = "10 30"

                Case "SAJ_Foro"
                    glbTituloConsulta = "Foro - Código TJ"
                    glbNomeTabela = "SAJ_Foro"
                    glbCampo = "cdForoSAJ @nmForoSAJ"
                    glbRetorno = "cdForoSAJ"
                    glbSQL = "Select cdForoSAJ, nmForoSAJ from SAJ_Foro order by nmForoSAJ"
                    glbNomeColunas = "[Código] [Descrição]"
                    glbTamanhoColunas = "10 30"

                Case "SAJ_TipoDiversa"
                    glbTituloConsulta = "Tipo Diversa"
                    glbNomeTabela = "SAJ_TipoDiversa"
                    glbCampo = "cdTipoDiversa @nmTipoDiversa"
                    glbRetorno = "cdTipoDiversa"
                    ' Unlike the other SAJ code tables here, this one is sorted by code, not by
                    ' name.
                    glbSQL = "Select cdTipoDiversa, nmTipoDiversa from SAJ_TipoDiversa order by cdTipoDiversa"
                    glbNomeColunas = "[Código] [Descrição]"
                    glbTamanhoColunas = "10 30"

                Case "Tipo Diversa Documento"
                    glbTituloConsulta = "Documento"
                    glbNomeTabela = "FD_FORMATADOCUMENTO"
                    glbCampo = "dsTipoDocumento @dsDocumento"
                    ' Only the document description is returned.
                    glbRetorno = "dsDocumento"
                    glbSQL = "SELECT FD_TIPODOCUMENTO.dsTipoDocumento, FD_FORMATADOCUMENTO.dsDocumento FROM FD_FORMATADOCUMENTO"
                    glbSQL = glbSQL & " INNER JOIN FD_TIPODOCUMENTO ON"
                    ' This join uses FD_TIPODOCUMENTO.cdTipoDocumento. DocumentoSAJ joins on
                    ' cdTipoDocumentoReduzido instead.
                    glbSQL = glbSQL & " FD_FORMATADOCUMENTO.cdTipoDocumento = FD_TIPODOCUMENTO.cdTipoDocumento"
                    ' The type is fixed at 2, and there is no ORDER BY.
                    glbSQL = glbSQL & " WHERE FD_FORMATADOCUMENTO.cdTipoDocumento = 2"
                    glbNomeColunas = "[Tipo] [Documento]"
                    glbTamanhoColunas = "30 30"

                Case "SAJ_TipoDocumento"
                    glbTituloConsulta = "Tipo de Documento"
                    glbNomeTabela = "SAJ_TipoDocumento"
                    glbCampo = "cdTipoDocumentoSAJ @nmTipoDocumentoSAJ"
                    ' There is no ORDER BY. Both the code and the name are returned.
                    glbRetorno = "cdTipoDocumentoSAJ nmTipoDocumentoSAJ"
                    glbSQL = "SELECT cdTipoDocumentoSAJ, nmTipoDocumentoSAJ FROM SAJ_TipoDocumento"
                    glbNomeColunas = "[Tipo] [Documento]"
                    glbTamanhoColunas = "10 30"

                Case "NivelSigilo"
                    glbTituloConsulta = "Nível de Sigilo"
                    glbNomeTabela = "NivelSigilo"
                    glbCampo = "idNivelSigilo @dsNivelSigilo"
                    ' Every level is listed, and both the id and the description are returned.
                    glbRetorno = "idNivelSigilo dsNivelSigilo"
                    glbSQL = "SELECT idNivelSigilo, dsNivelSigilo FROM NivelSigilo"
                    glbNomeColunas = "[Código] [Descrição]"
                    glbTamanhoColunas = "10 30"

                Case "NivelSigiloTJE"
                    glbTituloConsulta = "Nível de Sigilo"
                    glbNomeTabela = "NivelSigilo"
                    glbCampo = "idNivelSigilo @dsNivelSigilo"
                    glbRetorno = "idNivelSigilo dsNivelSigilo"
                    ' Same as NivelSigilo, but keeps only the levels that have a cdNivelSigiloTJE.
                    glbSQL = "SELECT idNivelSigilo, dsNivelSigilo FROM NivelSigilo WHERE cdNivelSigiloTJE IS NOT NULL"
                    glbNomeColunas = "[Código] [Descrição]"
                    glbTamanhoColunas = "10 30"

                Case "TJE_NivelSigilo"
                    glbTituloConsulta = "Nível de Sigilo TJE"
                    glbNomeTabela = "TJE_NivelSigilo"
                    glbCampo = "cdNivelSigiloTJE @dsNivelSigiloTJE"
                    glbRetorno = "cdNivelSigiloTJE"
                    glbSQL = "SELECT cdNivelSigiloTJE, dsNivelSigiloTJE FROM TJE_NivelSigilo"
                    glbNomeColunas = "[Código] [Descrição]"
                    glbTamanhoColunas = "10 30"

                Case "TJE_Motivo_GRERJ_Ausente"
                    glbTituloConsulta = "Motivo GRERJ Ausente"
                    glbNomeTabela = "TJE_Motivo_GRERJ_Ausente"
                    glbCampo = "cdMotivo @nmMotivo"
                    ' Three values are returned. idMotivo is one of them, even though glbCampo
                    ' does not show it.
                    glbRetorno = "idMotivo cdMotivo nmMotivo"
                    glbSQL = "SELECT idMotivo, cdMotivo, nmMotivo FROM TJE_Motivo_GRERJ_Ausente"
                    glbNomeColunas = "[Código] [Nome]"
                    glbTamanhoColunas = "10 50"

                Case "FundamentoLegalTributo"
                    glbTituloConsulta = "Fundamento Legal"
                    glbNomeTabela = "FundamentoLegalTributo"
                    glbCampo = "dtLancamentoAte @dsFatoGerador"
                    ' The value returned is the dd/mm/yyyy text produced by the SELECT, not a
                    ' date.
                    glbRetorno = "dtLancamentoAte"
                    ' Style 103 turns the date into dd/mm/yyyy text, so the returned
                    ' dtLancamentoAte is a string, not a date. char without a length is char(30),
                    ' so the text carries trailing spaces.
                    glbSQL = "SELECT Convert(char, dtLancamentoAte, 103) dtLancamentoAte, dsFatoGerador "
                    glbSQL = glbSQL & "  FROM FundamentoLegalTributo "
                    ' The first supRetiraRetorno result filters cdTipoCadastro and the second
                    ' cdTributo.
                    glbSQL = glbSQL & " WHERE cdTipoCadastro = " & supRetiraRetorno()
                    glbSQL = glbSQL & "   AND cdTributo = " & supRetiraRetorno()
                    glbNomeColunas = "[Data] [Fato Gerador]"
                    glbTamanhoColunas = "11 80"

                Case "FundamentoLegalAcrescimo"
                    glbTituloConsulta = "Fundamento Legal"
                    glbNomeTabela = "FundamentoLegalAcrescimo"
                    glbCampo = "dtLancamentoAte @dsFatoGeradorCorrecao"
                    glbRetorno = "dtLancamentoAte"
                    ' Same text date as FundamentoLegalTributo, but with no filter, so every row
                    ' is listed.
                    glbSQL = "SELECT Convert(char, dtLancamentoAte, 103) dtLancamentoAte, dsFatoGeradorCorrecao FROM FundamentoLegalAcrescimo"
                    glbNomeColunas = "[Data] [Correção]"
                    glbTamanhoColunas = "11 80"

                Case "TipoPrefixoPasta"
                    glbTituloConsulta = "Tipo de Prefixo de Pasta"
                    glbNomeTabela = "TipoPrefixoPasta"
                    glbCampo = "cdTipoPrefixoPasta @dsTipoPrefixoPasta"
                    ' Both the code and the description are returned. There is no ORDER BY.
                    glbRetorno = "cdTipoPrefixoPasta dsTipoPrefixoPasta"
                    glbSQL = "SELECT cdTipoPrefixoPasta, dsTipoPrefixoPasta FROM TipoPrefixoPasta"
                    glbNomeColunas = "[Código] [Descrição]"
                    glbTamanhoColunas = "10 30"
            End Select

            ' The cursor is restored before the dialog opens, because the dialog takes over the
            ' user interaction.
            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            ' This runs for every parTabela, including one that matches no Case, so an unknown key
            ' still opens the dialog with the settings of the previous lookup.
            supConsultaTabela("", Nothing)
            ' Exit Sub keeps a successful run from falling into the error handler below.
            Exit Sub
        End If

' The cursor is reset before supVerificaErro is asked how to continue.
TrataErro:
        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        ' Err carries the error raised anywhere in this routine, and also any error that a called
        ' routine does not handle itself.
        Select Case supVerificaErro(Err)
            Case 1
                ' Resume runs the statement that failed again.
                Resume
            ' Because Resume runs the failed statement again, an error that keeps repeating comes
            ' back here each time. The cycle stops only when supVerificaErro returns something
            ' other than 1.
            Case 2
                ' Any result other than 1 or 2 just leaves the routine.
                supLimpaForm(Nothing)
        End Select
    End Sub
#End Region

End Module
