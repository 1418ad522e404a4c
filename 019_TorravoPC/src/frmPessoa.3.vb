' Saves a person edited on this form by building SQL text from the form's controls in the shared
' glbSQL string. The update builder only assembles an UPDATE for the Pessoa row keyed by
' mskcdPessoa and leaves running it to its caller. The lawyer and address routines each delete the
' person's existing child rows, insert fresh rows from the form, and run every statement through
' supCreateRecordset, returning False at the first failed step. A private helper decides whether a
' form value goes into the SQL as a bare number or as a double-quoted string. Each routine
' reassigns glbSQL, so the UPDATE must be run before either insert routine is called, or its text
' is lost.
Option Strict Off
Option Explicit On
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports PrilaLio
Imports System.Windows.Forms
Imports LannoLia
Imports IXRORA.Negocio
Partial Friend Class frmPessoa
    Inherits PrilaLio.SUForm

    'down** cariaveis de controle de instancia das mascaras
#Region "Cariaveis de controle de instancia das mascaras"

#End Region

    'up** cariaveis de controle de instancia das mascaras
    ''' <summary>
    ''' Builds the UPDATE for the person in mskcdPessoa into glbSQL but does not run it. Each branch
    ''' below sets its own fields and clears the fields of the other person type, so switching
    ''' between individual and company leaves no stale values.
    ''' </summary>
    Public Sub subAlterarPessoas()

        ' Assigning rather than appending discards whatever statement glbSQL held before. Every
        ' later step appends a ", column = value" pair, so this must stay the first assignment.
        glbSQL = "UPDATE Pessoa SET "

        'Inclui o contribuinte global
        '---------------------------------------------------------------------------
        glbSQL = glbSQL & "nrContribuinteGlobal = " & If(mskContrGlobal.Text = "", "Null", """" & Trim(supDuplicaAspas(mskContrGlobal.Text)) & """")

        'Inclui o nome da pessoa
        '---------------------------------------------------------------------------
        glbSQL = glbSQL & ", nmPessoa = """ & Trim(supDuplicaAspas(msknmPessoa.Text)) & """"

        'Inclui a natureza abreviada da pessoa
        '---------------------------------------------------------------------------
        glbSQL = glbSQL & ", naPessoa = """ & Trim(supDuplicaAspas(msknaPessoa.Text)) & """"

        ' When optFisica is selected the row is saved as an individual ("F") with the personal
        ' document fields. Otherwise it is saved as a company ("J"), and the individual-only
        ' columns are written as Null so that values left from an earlier type do not survive.
        If optFisica.Value Then

            'Inclui a natureza juridica da pessoa
            '---------------------------------------------------------------------------
            glbSQL = glbSQL & ", inNaturezaJuridica = ""F"""

            'Inclui o cpf
            '---------------------------------------------------------------------------
            glbSQL = glbSQL & ", nrCnpjCpf = " & If(msknrCPF.Text = "", "Null", funValorNumerico(msknrCPF.Text))

            'Inclui a numero da identidade da pessoa
            '---------------------------------------------------------------------------
            glbSQL = glbSQL & ", nrIdentidade = " & If(msknrIdentidade.Text = "", "Null", """" & Trim(supDuplicaAspas(msknrIdentidade.Text)) & """")

            'Inclui o orgao da identidade
            '---------------------------------------------------------------------------
            glbSQL = glbSQL & ", nmOrgaoIdentidade = " & If(msknmOrgaoIdentidade.Text = "", "Null", """" & Trim(supDuplicaAspas(msknmOrgaoIdentidade.Text)) & """")

            'Inclui o estado do orgao da identidade
            '---------------------------------------------------------------------------
            glbSQL = glbSQL & ", sgEstadoIdentidade = " & If(msksgIdentidade.Text = "", "Null", """" & Trim(supDuplicaAspas(msksgIdentidade.Text)) & """")

            'Inclui o numero da carteira profissional
            '---------------------------------------------------------------------------
            glbSQL = glbSQL & ", nrCarteiraProf = " & If(msknrCartProfissional.Text = "", "Null", """" & Trim(supDuplicaAspas(msknrCartProfissional.Text)) & """")

            'Inclui o numero da serie da carteira profissional
            '---------------------------------------------------------------------------
            glbSQL = glbSQL & ", nrSerieCarteiraProf = " & If(msknrSerieCartProfissional.Text = "", "Null", """" & Trim(supDuplicaAspas(msknrSerieCartProfissional.Text)) & """")

            'Inclui a data da carteira profissional
            '---------------------------------------------------------------------------
            glbSQL = glbSQL & ", dtExpedicaoCarteiraProf = " & If(mskdtCartProfissional.Text = "", "Null", "#" & Format6(mskdtCartProfissional.Text, "MM/DD/YYYY", 0, 0) & "# ")

            'Inclui o numero do pis
            '---------------------------------------------------------------------------
            glbSQL = glbSQL & ", nrPis = " & If(msknrPIS.Text = "", "Null", funValorNumerico(msknrPIS.Text))

            'Inclui o numero da data pis
            '---------------------------------------------------------------------------
            glbSQL = glbSQL & ", dtCadastroPisPasep = " & If(mskdtCadastroPIS.Text = "", "Null", "#" & Format6(mskdtCadastroPIS.Text, "MM/DD/YYYY", 0, 0) & "# ")

            'Inclui o numero do titulo
            '---------------------------------------------------------------------------
            glbSQL = glbSQL & ", nrTituloEleitoral = " & If(msknrTitulo.Text = "", "Null", funValorNumerico(msknrTitulo.Text))

            'Inclui o numero da zona
            '---------------------------------------------------------------------------
            glbSQL = glbSQL & ", nrZonaEleitoral = " & If(msknrZona.Text = "", "Null", funValorNumerico(msknrZona.Text))

            'Inclui o numero da secao
            '---------------------------------------------------------------------------
            glbSQL = glbSQL & ", nrSecaoEleitoral = " & If(msknrSecao.Text = "", "Null", funValorNumerico(msknrSecao.Text))

            'Inclui o estado civil
            '---------------------------------------------------------------------------
            If cmbEstadoCivil.ListIndex = 1 Then
                ' Only list positions 1 to 6 produce a code, and each position is written as the
                ' same number. Position 0, or no selection, appends nothing, so cdEstadoCivil
                ' keeps whatever the row already holds.
                glbSQL = glbSQL & ", cdEstadoCivil = " & "1"
            ElseIf cmbEstadoCivil.ListIndex = 2 Then
                glbSQL = glbSQL & ", cdEstadoCivil = " & "2"
            ElseIf cmbEstadoCivil.ListIndex = 3 Then
                glbSQL = glbSQL & ", cdEstadoCivil = " & "3"
            ElseIf cmbEstadoCivil.ListIndex = 4 Then
                glbSQL = glbSQL & ", cdEstadoCivil = " & "4"
            ElseIf cmbEstadoCivil.ListIndex = 5 Then
                glbSQL = glbSQL & ", cdEstadoCivil = " & "5"
            ElseIf cmbEstadoCivil.ListIndex = 6 Then
                glbSQL = glbSQL & ", cdEstadoCivil = " & "6"
            End If

            'Inclui o nacionalidade
            '---------------------------------------------------------------------------
            If cmbNacionalidade.ListIndex = 1 Then
                ' Unlike marital status, this column is always written. Positions 1 and 2 give
                ' codes 1 and 2, and any other position, including 0 or no selection, falls to
                ' code 3.
                glbSQL = glbSQL & ", cdNacionalidade = " & "1"
            ElseIf cmbNacionalidade.ListIndex = 2 Then
                glbSQL = glbSQL & ", cdNacionalidade = " & "2"
            Else
                glbSQL = glbSQL & ", cdNacionalidade = " & "3"
            End If

            'Inclui a estado da naturalidade
            '---------------------------------------------------------------------------
            glbSQL = glbSQL & ", sgEstadoNaturalidade = """ & supDuplicaAspas(msksgEstadoNaturalidade.Text) & """"

            'Inclui a sexo da pessoa
            '---------------------------------------------------------------------------
            If cmbSexo.ListIndex = 1 Then
                ' Position 1 gives "M" and position 2 gives "F". Any other position, including no
                ' selection, is stored as "N".
                glbSQL = glbSQL & ", inSexo = ""M"""
            ElseIf cmbSexo.ListIndex = 2 Then
                glbSQL = glbSQL & ", inSexo = ""F"""
            Else
                glbSQL = glbSQL & ", inSexo = ""N"""
            End If

            'Inclui a data da nascimento da pessoa
            '---------------------------------------------------------------------------
            glbSQL = glbSQL & ", dtNascimento = " & If(mskdtNascimento.Text = "", "Null", "#" & Format6(mskdtNascimento.Text, "MM/DD/YYYY", 0, 0) & "# ")

            'Inclui a nome da mãe
            '---------------------------------------------------------------------------
            glbSQL = glbSQL & ", nmMae = " & If(msknmMae.Text = "", "Null", """" & Trim(supDuplicaAspas(msknmMae.Text)) & """")

            'Inclui a nome do pai
            '---------------------------------------------------------------------------
            glbSQL = glbSQL & ", nmPai = " & If(msknmPai.Text = "", "Null", """" & Trim(supDuplicaAspas(msknmPai.Text)) & """")

            'Inclui a data da ultima atualizacao
            '---------------------------------------------------------------------------
            glbSQL = glbSQL & ", dtUltimaAtualizacao = #" & Format6(Now, "MM/DD/YYYY", 0, 0) & "# "

            'Inclui a inscricao estadual
            '---------------------------------------------------------------------------
            glbSQL = glbSQL & ", nrInscricaoEstadual = Null"

            'Inclui o indicador de juiz
            '---------------------------------------------------------------------------
            glbSQL = glbSQL & If(cmbJuiz.Text = "Sim", ", inJuiz = ""S""", ", inJuiz = ""N""")

            ' The text of the combo, not its index, chooses the stored code. Blank gives NULL,
            ' "Não" gives 1 and "Sim" gives 2. Any other text, for example a typed value, gives 0.
            If cmbDefienteFisico.Text = "" Then
                glbSQL = glbSQL & ", inDeficienteFisico = NULL"
            ElseIf cmbDefienteFisico.Text = "Não" Then
                glbSQL = glbSQL & ", inDeficienteFisico = 1"
            ElseIf cmbDefienteFisico.Text = "Sim" Then
                glbSQL = glbSQL & ", inDeficienteFisico = 2"
            Else
                glbSQL = glbSQL & ", inDeficienteFisico = 0"
            End If
        Else
            'Inclui a natureza juridica da pessoa
            '---------------------------------------------------------------------------
            glbSQL = glbSQL & ", inNaturezaJuridica = ""J"""

            'Inclui o cnpj
            '---------------------------------------------------------------------------
            glbSQL = glbSQL & ", nrCnpjCpf = " & If(msknrCNPJ.Text = "", "Null", funValorNumerico(msknrCNPJ.Text))

            'Inclui numero da identidade
            '---------------------------------------------------------------------------
            glbSQL = glbSQL & ", nrIdentidade = Null"

            'Inclui orgao da identidade
            '---------------------------------------------------------------------------
            glbSQL = glbSQL & ", nmOrgaoIdentidade = Null"

            'Inclui estado do orgao da identidade
            '---------------------------------------------------------------------------
            glbSQL = glbSQL & ", sgEstadoIdentidade = Null"

            'Inclui numero da carteira profissional
            '---------------------------------------------------------------------------
            glbSQL = glbSQL & ", nrCarteiraProf = Null"

            'Inclui numero da serie da carteira profissional
            '---------------------------------------------------------------------------
            glbSQL = glbSQL & ", nrSerieCarteiraProf = Null"

            'Inclui data da carteira profissional
            '---------------------------------------------------------------------------
            glbSQL = glbSQL & ", dtExpedicaoCarteiraProf = Null"

            'Inclui numero do pis
            '---------------------------------------------------------------------------
            glbSQL = glbSQL & ", nrPis = Null"

            'Inclui a data do pis
            '---------------------------------------------------------------------------
            glbSQL = glbSQL & ", dtCadastroPisPasep = Null"

            'Inclui o numero do titulo
            '---------------------------------------------------------------------------
            glbSQL = glbSQL & ", nrTituloEleitoral = Null"

            'Inclui o numero da zona
            '---------------------------------------------------------------------------
            glbSQL = glbSQL & ", nrZonaEleitoral = Null"

            'Inclui o numero da secao
            '---------------------------------------------------------------------------
            glbSQL = glbSQL & ", nrSecaoEleitoral = Null"

            'Inclui o estado civil
            '---------------------------------------------------------------------------
            glbSQL = glbSQL & ", cdEstadoCivil = Null"

            'Inclui o nacionalidade
            '---------------------------------------------------------------------------
            glbSQL = glbSQL & ", cdNacionalidade = Null"

            'Inclui a estado da naturalidade
            '---------------------------------------------------------------------------
            glbSQL = glbSQL & ", sgEstadoNaturalidade = Null"

            'Inclui a sexo da pessoa
            '---------------------------------------------------------------------------
            glbSQL = glbSQL & ", inSexo = Null"

            'Inclui a data de abertura como data de nascimento
            '---------------------------------------------------------------------------
            glbSQL = glbSQL & ", dtNascimento = " & If(mskdtAbertura.Text = "", "Null", "#" & Format6(mskdtAbertura.Text, "MM/DD/YYYY", 0, 0) & "# ")

            'Inclui a nome da mãe
            '---------------------------------------------------------------------------
            glbSQL = glbSQL & ", nmMae = Null"

            'Inclui a nome do pai
            '---------------------------------------------------------------------------
            glbSQL = glbSQL & ", nmPai = Null"

            'Inclui a data da ultima atualizacao
            '---------------------------------------------------------------------------
            glbSQL = glbSQL & ", dtUltimaAtualizacao = #" & Format6(Now, "MM/DD/YYYY", 0, 0) & "# "

            'Inclui a inscricao estadual
            '---------------------------------------------------------------------------
            glbSQL = glbSQL & ", nrInscricaoEstadual = """ & Trim(supDuplicaAspas(mskinscEstadual.Text)) & """"

            'Inclui o indicador de juiz
            '---------------------------------------------------------------------------
            glbSQL = glbSQL & ", inJuiz = Null"
            ' Company rows always clear the judge and disability flags, matching the Null pairs
            ' written above for the individual-only columns.
            glbSQL = glbSQL & ", inDeficienteFisico = NULL"
        End If

        ' Both branches end up here, so a single WHERE clause serves both person types. Dates in
        ' this statement are written between # marks in month-first order, which Format6 produces
        ' with the "MM/DD/YYYY" pattern.
        glbSQL = glbSQL & " WHERE "

        ' The key passes through funValorNumerico. For example, "42" becomes cdPessoa = 42, but a
        ' key holding any non-digit would be compared as a quoted string.
        glbSQL = glbSQL & "cdPessoa = " & funValorNumerico(mskcdPessoa.Text)

    End Sub
    ''' <summary>
    ''' Replaces the lawyer data of the person in mskcdPessoa. All of the person's Advogado rows are
    ''' deleted first, then at most one row is inserted from the OAB fields. Clearing either OAB
    ''' field therefore removes the person's lawyer record. Returns True only when the delete and
    ''' any insert both succeed.
    ''' </summary>
    Public Function funIncluirAdvogados() As Boolean

        ' False is set up front so that each Exit Function below reports failure without assigning
        ' the result again.
        funIncluirAdvogados = False

        'DELETA OS ADVOGADOS DA PESSOA
        '------------------------------------------------------------------------
        glbSQL = "Delete from Advogado WHERE cdPessoa = " & funValorNumerico(mskcdPessoa.Text)

        ' The insert is attempted only when this check on the delete's result passes. If the check
        ' fails, the Else branch leaves with False and nothing is inserted.
        If (Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma)) = 0 Then

            'down** somente inclui advogado caso seja preenchido o campo nrOAB e o campo sgOAB**
            If Trim(msknrOAB.Text) <> "" And Trim(msksgOAB.Text) <> "" Then

                'INCLUI O ADVOGADO DA PESSOA
                '-----------------------------------------------------------
                glbSQL = "INSERT INTO Advogado ("
                ' The column order here must match the value order appended after VALUES: number,
                ' state, attorney flag, then person key.
                glbSQL = glbSQL & "nrOAB, "
                glbSQL = glbSQL & "sgUF, "
                glbSQL = glbSQL & "inProcurador, "
                glbSQL = glbSQL & "cdPessoa) "
                glbSQL = glbSQL & "VALUES ("
                ' The OAB number is always stored as quoted text, so leading zeros and letters are
                ' kept.
                glbSQL = glbSQL & """" & Trim(supDuplicaAspas(msknrOAB.Text)) & """"
                glbSQL = glbSQL & ", """ & Trim(supDuplicaAspas(msksgOAB.Text)) & """"
                ' A ticked checkbox stores "S". An unticked or grey (indeterminate) box stores
                ' "N".
                glbSQL = glbSQL & ", " & If(chkProcurador.Value = VBRUN.CheckBoxConstants.vbChecked, """S""", """N""")
                glbSQL = glbSQL & ", " & funValorNumerico(mskcdPessoa.Text)
                glbSQL = glbSQL & ")"
                ' A result above zero is treated as a failed insert, which leaves the function
                ' returning False. The delete above has already removed the old row by this point.
                If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) > 0 Then
                    Exit Function
                End If

            End If

        Else
            ' Reached when the delete check fails, so no insert is attempted.
            Exit Function
        End If

        ' Also reached when the OAB fields are blank, which counts as success once the old rows
        ' are deleted.
        funIncluirAdvogados = True

    End Function
    ''' <summary>
    ''' Replaces the person's addresses. All Endereco rows for mskcdPessoa are deleted, then each of
    ''' the three on-screen address slots that has a municipality is inserted as a new row. It stops
    ''' with False at the first failed statement, so rows inserted before a failure stay in the
    ''' table.
    ''' </summary>
    Public Function funIncluirEnderecos() As Boolean

        ' Defaults to failure so the early exits below need no extra assignment.
        funIncluirEnderecos = False

        'DELETA OS ENDERECOS DA PESSOA
        '------------------------------------------------------------------------
        glbSQL = "Delete from Endereco WHERE cdPessoa = " & funValorNumerico(mskcdPessoa.Text)

        ' Inserts only follow when this check on the delete's result passes. Otherwise the Else
        ' branch returns False.
        If (Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma)) = 0 Then

            ' This sets the loop's upper bound to 2, so indexes 0, 1 and 2 cover three address
            ' slots in each control array.
            glfContador = 2

            ' Every control array read in this loop is indexed by locIndex, so all fields of one
            ' address come from the same slot.
            For locIndex = 0 To glfContador

                ' A slot with an empty municipality is skipped entirely, even if its other fields
                ' are filled. The slot numbering of the rows still follows the screen position.
                If mskcdMunicipio.Item(locIndex).Text <> "" Then

                    'VAI APONTANDO OS ENDERECOS EM TELA
                    '------------------------------------------------------------------------
                    locinTipoEndereco = CShort(1 + locIndex)

                    'INCLUI O ENDERECO DA PESSOA
                    '-----------------------------------------------------------
                    glbSQL = "INSERT INTO Endereco ("
                    ' Sixteen columns are listed here, and the values appended below must follow
                    ' this exact order.
                    glbSQL = glbSQL & "cdPessoa, "
                    glbSQL = glbSQL & "inTipoEndereco, "
                    glbSQL = glbSQL & "cdMunicipio, "
                    glbSQL = glbSQL & "inLocalExtra, "
                    glbSQL = glbSQL & "dsComplemento, "
                    glbSQL = glbSQL & "nrImovel, "
                    glbSQL = glbSQL & "nrTelefoneResidencial, "
                    glbSQL = glbSQL & "nrTelefoneCelular, "
                    glbSQL = glbSQL & "nrTelefoneComercial, "
                    glbSQL = glbSQL & "nrFax, "
                    glbSQL = glbSQL & "dsEmail, "
                    glbSQL = glbSQL & "dsBairro, "
                    glbSQL = glbSQL & "dsLogradouro, "
                    glbSQL = glbSQL & "cdCep, "
                    glbSQL = glbSQL & "cdLogradouro, "
                    glbSQL = glbSQL & "nrSegmento) "
                    glbSQL = glbSQL & "VALUES ("
                    ' Slot index plus one gives the address type. For example, the second slot
                    ' (locIndex 1) is saved with inTipoEndereco 2.
                    glbSQL = glbSQL & funValorNumerico(mskcdPessoa.Text)
                    glbSQL = glbSQL & ", " & locinTipoEndereco
                    glbSQL = glbSQL & ", " & funValorNumerico(mskcdMunicipio.Item(locIndex).Text)
                    ' Choosing a street code marks the address as not extra ("N"). A slot with no
                    ' street code is stored as an extra, free-typed location ("S").
                    If mskcdLogradouro.Item(locIndex).Text <> "" Then
                        glbSQL = glbSQL & ", ""N"""
                    Else
                        glbSQL = glbSQL & ", ""S"""
                    End If
                    ' Each optional text field becomes Null when blank. Otherwise it is trimmed
                    ' and written as a quoted string.
                    glbSQL = glbSQL & ", " & If(mskdsComplemento.Item(locIndex).Text = "", "Null", """" & Trim(supDuplicaAspas(mskdsComplemento.Item(locIndex).Text)) & """")

                    ' The same street-code test that set inLocalExtra decides which house-number
                    ' box is read: msknrImovel for coded streets, msknrImovelExtra for extra
                    ' locations.
                    If mskcdLogradouro.Item(locIndex).Text <> "" Then
                        glbSQL = glbSQL & ", " & If(msknrImovel.Item(locIndex).Text = "", "Null", """" & Trim(supDuplicaAspas(msknrImovel.Item(locIndex).Text)) & """")
                    Else
                        glbSQL = glbSQL & ", " & If(msknrImovelExtra.Item(locIndex).Text = "", "Null", """" & Trim(supDuplicaAspas(msknrImovelExtra.Item(locIndex).Text)) & """")
                    End If

                    ' Phone numbers are stored as quoted text rather than numbers, so any
                    ' punctuation in them is kept.
                    glbSQL = glbSQL & ", " & If(msknrTelResidencial.Item(locIndex).Text = "", "Null", """" & Trim(supDuplicaAspas(msknrTelResidencial.Item(locIndex).Text)) & """")

                    glbSQL = glbSQL & ", " & If(msknrCel.Item(locIndex).Text = "", "Null", """" & Trim(supDuplicaAspas(msknrCel.Item(locIndex).Text)) & """")

                    glbSQL = glbSQL & ", " & If(msknrTelComercial.Item(locIndex).Text = "", "Null", """" & Trim(supDuplicaAspas(msknrTelComercial.Item(locIndex).Text)) & """")

                    glbSQL = glbSQL & ", " & If(msknrFax.Item(locIndex).Text = "", "Null", """" & Trim(supDuplicaAspas(msknrFax.Item(locIndex).Text)) & """")

                    glbSQL = glbSQL & ", " & If(mskdsEmail.Item(locIndex).Text = "", "Null", """" & Trim(supDuplicaAspas(mskdsEmail.Item(locIndex).Text)) & """")

                    ' Neighbourhood and street name are always read from the Extra boxes,
                    ' whichever kind of location the slot holds.
                    glbSQL = glbSQL & ", " & If(mskdsBairroExtra.Item(locIndex).Text = "", "Null", """" & Trim(supDuplicaAspas(mskdsBairroExtra.Item(locIndex).Text)) & """")

                    glbSQL = glbSQL & ", " & If(mskdsLogradouroExtra.Item(locIndex).Text = "", "Null", """" & Trim(supDuplicaAspas(mskdsLogradouroExtra.Item(locIndex).Text)) & """")

                    ' CEP, street code and segment go through funValorNumerico. A value of only
                    ' digits is written bare, and a masked value with separators is written
                    ' quoted.
                    glbSQL = glbSQL & ", " & If(mskcdCep.Item(locIndex).Text = "", "Null", funValorNumerico(mskcdCep.Item(locIndex).Text))

                    glbSQL = glbSQL & ", " & If(mskcdLogradouro.Item(locIndex).Text = "", "Null", funValorNumerico(mskcdLogradouro.Item(locIndex).Text))

                    glbSQL = glbSQL & ", " & If(msknrSegmento.Item(locIndex).Text = "", "Null", funValorNumerico(msknrSegmento.Item(locIndex).Text))

                    glbSQL = glbSQL & ")"

                    ' As with the other statements, a result above zero counts as failure, and the
                    ' loop stops before the remaining slots.
                    If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma) > 0 Then
                        Exit Function
                    End If

                End If

            Next locIndex
        Else
            ' The old addresses could not be deleted, so no slot is inserted and the result stays
            ' False.
            Exit Function
        End If

        ' Also returned when every slot was empty. In that case the person ends up with no address
        ' rows.
        funIncluirEnderecos = True

    End Function
    ''' <summary>
    ''' Turns a form value into an SQL literal. It returns the trimmed text bare when it is made
    ''' only of the ASCII digits 0 to 9, and otherwise returns it wrapped in double quotes after
    ''' supDuplicaAspas. For example, " 0123 " gives 0123, while "12.345-6" gives "12.345-6" in
    ''' quotes.
    ''' </summary>
    Private Function funValorNumerico(ByVal texto As String) As String

        ' Trimming comes first, so surrounding spaces neither block the digit test nor reach the
        ' SQL.
        Dim valor As String = Trim(texto)
        ' Blank input starts as not numeric, so it takes the quoted branch instead of returning
        ' nothing.
        Dim somenteDigitos As Boolean = (valor <> "")

        ' The scan stops at the first character outside 0 to 9. Signs, decimal points and mask
        ' separators all force quoting.
        For Each caractere As Char In valor
            If caractere < "0"c Or caractere > "9"c Then
                somenteDigitos = False
                Exit For
            End If
        Next

        ' The digits are returned unchanged, so leading zeros remain in the SQL text.
        If somenteDigitos Then
            Return valor
        End If

        ' Any value that is not purely digits is quoted, so the same column may receive either a
        ' number or a string, depending on what the user typed.
        Return """" & supDuplicaAspas(valor) & """"

    End Function

End Class
