' Writes the "Pessoas envolvidas" section of a process report into a spreadsheet and builds the
' person-type filter for it. funImprimePessoa queries the main people of the current process from
' snpProcesso's cdProcesso, and asks funFiltrosTipoPessoa to rebuild locCondicoes before appending
' it to the query. It then prints a title, a header and one row per person, moving the shared row
' counter locLinha down. locSentenca, locCondicoes and locLinha are declared outside these methods
' and shared with them, and if the filter fails nothing is printed.
Option Strict Off
Option Explicit On

Imports Torravo.Utils.VB6
Imports LannoLia.modTALMERIA
Imports LannoLia.modSUEXCEL
Imports LannoLia.modSUSQL
Imports LannoLia.TipoRecordset
Imports LannoLia.enuIndiceCores
Imports LannoLia.XL_FORMATO
Imports LannoLia.XL_ESTILO

Partial Friend Class frmConsultaProcessos
	Inherits PrilaLio.SUForm
	
	
	Function funImprimePessoa() As Boolean
        Dim snpPessoa As VBLibrary.DAORecordset

		On Error GoTo TrataErro

        ' Starts as False so each early Exit Function reports failure, and only the finished
        ' section returns True.
        funImprimePessoa = False

        locSentenca.Clear()
        locSentenca.Append(String.Format("SELECT PessoaProcesso.cdProcesso, Pessoa.naPessoa, PessoaProcesso.inTipoPessoa, PessoaProcesso.inPrincipalPessoa, Pessoa.nrCnpjCpf, 
                                    Pessoa.dtNascimento, PessoaProcesso.cdPessoa, PessoaProcesso.incliente, Pessoa.inNaturezaJuridica, TipoPessoa.dsTipoPessoa 
                               FROM PessoaProcesso 
                              INNER JOIN Pessoa On PessoaProcesso.cdPessoa = Pessoa.cdPessoa 
                              INNER JOIN TipoPessoa On PessoaProcesso.inTipoPessoa = TipoPessoa.inTipoPessoa 
                              WHERE cdProcesso = {0}
                                And PessoaProcesso.inPrincipalPessoa = 'S'", snpProcesso("cdProcesso").Value))
        ' The filter is built here, between the base WHERE and the ORDER BY, because
        ' funFiltrosTipoPessoa clears locCondicoes first; a False result ends the section before
        ' any cell is written.
        If Not funFiltrosTipoPessoa() Then Exit Function
        locSentenca.Append(String.Format(" AND {0} ", locCondicoes.ToString()))
        locSentenca.Append(" ORDER BY PessoaProcesso.inTipoPessoa, PessoaProcesso.inPrincipalPessoa DESC")
        glbSQL = locSentenca.ToString()

        ' On failure only the mouse pointer is restored, and the function returns False.
        If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, LannoLia.TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, snpPessoa) Then
            VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
            Exit Function
        End If

        ' Leaves two rows before the title, which is merged across columns 1 to 13.
        supXLSPulaLinha(2, locLinha)
		
		supXLSImprimeCelula("Pessoas envolvidas", locLinha, 1, "E", 10, 1, "", 0, 0, "", 0, "", False)
		supXLSAgrupaCelulas(locLinha, 1, locLinha, 13)
		supXLSPintaCelulas(locLinha, 1, locLinha, 1, 15)
		supXLSPulaLinha(2, locLinha)
		
		' The header row is written only when at least one person was found; otherwise a single
		' message row merged over columns 1 to 6 takes its place.
		If Not snpPessoa.EOF Then
			supXLSImprimeCelula("Nome", locLinha, 1, "E", 10, 1, "", 0, 0, "", 0, "")
			supXLSAgrupaCelulas(locLinha, 1, locLinha, 4)
			supXLSImprimeCelula("Tipo de Pessoa", locLinha, 5, "E", 10, 1)
			supXLSAgrupaCelulas(locLinha, 5, locLinha, 8)
			supXLSImprimeCelula("CPF/CNPJ", locLinha, 9, "E", 10, 1)
			supXLSImprimeCelula("Nascto./Abertura", locLinha, 11, "E", 10, 1)
			supXLSPulaLinha(1, locLinha)
			While Not snpPessoa.EOF
				' Clients get a "(C) " prefix, and the displayed name comes from ProcuraPessoa by
				' cdPessoa rather than from the selected naPessoa column.
				If snpPessoa("inCliente").Value = "S" Then
					supXLSImprimeCelula("(C) " & ProcuraPessoa(snpPessoa("cdPessoa").Value), locLinha, 1)
				Else
					supXLSImprimeCelula(ProcuraPessoa(snpPessoa("cdPessoa").Value), locLinha, 1)
				End If
				supXLSAgrupaCelulas(locLinha, 1, locLinha, 4)
				supXLSImprimeCelula(Trim(snpPessoa("dsTipoPessoa").Value), locLinha, 5)
				supXLSAgrupaCelulas(locLinha, 5, locLinha, 8)
				' Nature "F" uses the 11-digit mask, so 12345678901 becomes 123.456.789-01; any
				' other value uses the 14-digit mask, so 12345678000195 becomes
				' 12.345.678/0001-95.
				If snpPessoa("inNaturezaJuridica").Value = "F" Then
					supXLSImprimeCelula(VBLibrary.VB6Methods.Format6(snpPessoa("nrCnpjCpf").Value, "@@@.@@@.@@@\-@@", 0, 0), locLinha, 9)
				Else
					supXLSImprimeCelula(VBLibrary.VB6Methods.Format6(snpPessoa("nrCnpjCpf").Value, "@@.@@@.@@@/@@@@-@@", 0, 0), locLinha, 9)
				End If
				supXLSImprimeCelula(VBLibrary.VB6Methods.Format6(snpPessoa("dtNascimento").Value, "dd/mm/yyyy", 0, 0), locLinha, 11, "E", 10, 0, "", 0, 0, "", XL_FORMATO.XL_DATA2)
				' The cursor moves before the row counter does, so each person fills exactly one
				' spreadsheet row.
				snpPessoa.MoveNext()
				supXLSPulaLinha(1, locLinha)
			End While
		Else
			supXLSImprimeCelula("Não existem pessoas envolvidas neste processo!", locLinha, 1)
			supXLSAgrupaCelulas(locLinha, 1, locLinha, 6)
			supXLSPulaLinha(1, locLinha)
		End If
        snpPessoa.Close()

        Return True

TrataErro: 
        VisualBasic6_Support.Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        ' A result of 1 retries the failing statement through Resume, and 2 clears the form,
        ' closes the recordset and exits with False.
        Select Case supVerificaErro(Err())
            Case 1 : Resume
            Case 2 : supLimpaForm(Me)
                If snpPessoa IsNot Nothing Then snpPessoa.Close()
                Exit Function
        End Select

    End Function

    ''' <summary>
    ''' Rebuilds locCondicoes as an OR list of the chosen person types, returning False when nothing
    ''' is chosen or an error occurs.
    ''' </summary>
    Public Function funFiltrosTipoPessoa() As Boolean

        Dim locTipoPessoa As String = ""
        Dim locTiposPessoa As String()

        Try
            locCondicoes.Clear()

            ' With no items and chTodos unchecked, the else branch applies a default restriction
            ' to types 1, 2, 14 and 15.
            If chTodos.Value = VBLibrary.VBRUN.CheckBoxConstants.vbChecked OrElse lstTipoPessoa.ListCount > 0 Then
                For locContador = 0 To (lstTipoPessoa.ListCount - 1)
                    ' When chTodos is checked every item gets selected, so the empty check below
                    ' then fires only when the list has no items.
                    If chTodos.Value = VBLibrary.VBRUN.CheckBoxConstants.vbChecked Then
                        lstTipoPessoa.Selected(locContador) = True
                    End If
                    If lstTipoPessoa.Selected(locContador) Then
                        ' Each selected code is prefixed with "#", so items with codes 3 and 7
                        ' give "#3#7".
                        locTipoPessoa = locTipoPessoa & "#" & lstTipoPessoa.ItemData(locContador)
                    End If
                Next

                If locTipoPessoa = "" Then
                    supSMsgBox("Nenhum Tipo de Pessoa foi selecionado!", 48)
                    supVoltaCampo(lstTipoPessoa)
                    Return False
                End If

                ' The leading "#" leaves an empty element 0, so codes start at index 1: "#3#7"
                ' splits into "", "3" and "7". The result is "(PessoaProcesso.inTipoPessoa = 3",
                ' then the "= 7" term joined by OR, then ")".
                locTiposPessoa = VBLibrary.VB6Methods.Split6(locTipoPessoa, "#", -1, CompareMethod.Binary)

                AdicionarANDouOR(locCondicoes, " AND ")
                locCondicoes.Append(String.Format("(PessoaProcesso.inTipoPessoa = {0}", locTiposPessoa(1)))
                For locContador = 2 To VBLibrary.VB6ArrayMethods.UBound6(locTiposPessoa, 1)
                    AdicionarANDouOR(locCondicoes, " OR ")
                    locCondicoes.Append(String.Format("PessoaProcesso.inTipoPessoa = {0}", locTiposPessoa(locContador)))
                Next
                locCondicoes.Append(")")

            Else
                AdicionarANDouOR(locCondicoes, " AND ")
                locCondicoes.Append("(PessoaProcesso.inTipoPessoa = 1 Or PessoaProcesso.inTipoPessoa = 2 Or PessoaProcesso.inTipoPessoa = 14 Or PessoaProcesso.inTipoPessoa = 15)")
            End If

            Return True

        Catch ex As Exception
            ' The translated error is shown, and False tells funImprimePessoa to skip printing.
            supSMsgBox(supRetornaErroTraduzido(Err(), True), vbCritical)
            Return False
        End Try
    End Function

End Class
