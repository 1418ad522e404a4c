' Resolves the person code of an executed party against the Pessoa table. If a positive code is
' already supplied, it only confirms that the code exists. Otherwise it searches by global
' taxpayer number, then by CPF/CNPJ, then by upper-cased name, each search switched on by its own
' module-level flag. The first match writes cdPessoa back through the ByRef argument. All queries
' share glbSQL and the database globals through supCreateRecordset.
Imports LannoLia
Imports VBLibrary
Imports VisualBasic6_Support

Partial Module modPCARCETIL


    Public Function FunBuscaCodExecutado(ByVal ParnmExecutado As String, ByVal ParinFisicaJuridica As String, ByVal ParnrContribuinteGlobal As String, ByVal parnrCnpjCpf As Double, ByRef ParCdExecutado As Integer) As Boolean

        Dim objOutrasPessoas As DAORecordset

        On Error GoTo fun_Erro

        FunBuscaCodExecutado = False

        ' A positive incoming code is only checked for existence, and the searches below are
        ' skipped; the result is True only if that row exists.
        If ParCdExecutado > 0 Then
            glbSQL = "SELECT cdPessoa FROM Pessoa WHERE cdPessoa = " & ParCdExecutado
            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, objOutrasPessoas) Then
                Exit Function
            End If

            If Not objOutrasPessoas.EOF Then
                FunBuscaCodExecutado = True
                objOutrasPessoas.Close()
            Else
                objOutrasPessoas.Close()
            End If

            Exit Function
        End If

        ' The number is cut to its leading 11 digits for "F" and 14 otherwise, so 123456789012 as
        ' "F" becomes 12345678901; zero stays zero and disables the CPF/CNPJ search.
        If ParinFisicaJuridica = "F" Then
            parnrCnpjCpf = If(Val(parnrCnpjCpf) = 0, 0, Mid(CStr(Val(parnrCnpjCpf)), 1, 11))
        Else
            parnrCnpjCpf = If(Val(parnrCnpjCpf) = 0, 0, Mid(CStr(Val(parnrCnpjCpf)), 1, 14))
        End If

        If locinExeContrGlobal <> 0 Then
            If Val(ParnrContribuinteGlobal) <> 0 Then
                ' The number is enclosed in double quotes, so the column is compared as text, not
                ' as a number.
                glbSQL = "SELECT nrContribuinteGlobal, cdpessoa FROM Pessoa WHERE nrContribuinteGlobal = " & Chr(34) & Val(ParnrContribuinteGlobal) & Chr(34)
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, objOutrasPessoas) Then
                    Exit Function
                End If

                If Not objOutrasPessoas.EOF Then
                    ParCdExecutado = objOutrasPessoas("cdPessoa").Value
                    objOutrasPessoas.Close()
                    FunBuscaCodExecutado = True
                    Exit Function
                Else
                    objOutrasPessoas.Close()
                End If
            End If
        End If

        If locinExeCPFCNPJ <> 0 Then
            If parnrCnpjCpf > 0 Then
                glbSQL = "SELECT cdPessoa FROM Pessoa WHERE nrCnpjCpf = " & parnrCnpjCpf
                If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, objOutrasPessoas) Then
                    Exit Function
                End If

                If Not objOutrasPessoas.EOF Then
                    ParCdExecutado = objOutrasPessoas("cdPessoa").Value
                    objOutrasPessoas.Close()
                    FunBuscaCodExecutado = True
                    Exit Function
                Else
                    objOutrasPessoas.Close()
                End If
            End If
        End If

        If locinExeNome <> 0 Then
            ' Embedded double quotes are doubled so the name stays a single quoted literal, and
            ' both sides are upper-cased for a case-insensitive match.
            glbSQL = "SELECT cdPessoa FROM Pessoa WHERE UCASE(nmPessoa) = " & Chr(34) & Replace(UCase(Trim(ParnmExecutado)), Chr(34), Chr(34) & Chr(34)) & Chr(34)

            If Not supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC_xxJALBENIA, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, objOutrasPessoas) Then
                Exit Function
            End If

            If Not objOutrasPessoas.EOF Then
                ParCdExecutado = objOutrasPessoas("cdPessoa").Value
                objOutrasPessoas.Close()
                FunBuscaCodExecutado = True
                Exit Function
            Else
                objOutrasPessoas.Close()
            End If
        End If

        ' Reaching here means no enabled search matched, yet the result is True with the code
        ' unchanged.
        FunBuscaCodExecutado = True
        Exit Function

fun_Erro:
        ' A result of 1 retries the failing statement; other results return whatever value the
        ' function held when the error occurred.
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2
                supLimpaForm(Nothing)
                Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault
        End Select

    End Function

End Module
