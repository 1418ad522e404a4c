' Checks whether the user in glbCdUsuario can be deleted by looking for PessoaUsuario rows that
' link that user to a person. It returns 0 when a link exists or the recordset cannot be opened,
' and True otherwise, with errors routed through supVerificaErro.
Imports LannoLia
Imports VBLibrary
Imports VisualBasic6_Support

Partial Module modPCPROJET

    Public Function funExcluiRegistroUsuario() As Short

        Dim rdoQry As DAORecordset

        On Error GoTo funExcluiRegistroUsuario_Err

        ' Zero is the refusal value left in place on every early exit.
        funExcluiRegistroUsuario = 0

        glbSQL = "SELECT * FROM PessoaUsuario "
        glbSQL = glbSQL & " WHERE cdUsuario = " & glbCdUsuario

        'Abertura de cursor conforme SQL
        If Not supCreateRecordset(glbSQL, _
                              0, _
                              glbDatabase, _
                              glbDataBaseODBC, _
                               TipoRecordset.RECORDSET_SNAPSHOT, _
                               glbPlataforma, _
                               rdoQry) Then

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

            Exit Function

        End If

        ' Any row blocks deletion; how many links exist does not matter.
        If Not rdoQry.EOF Then

            supSMsgBox("Não é possível excluir o usuário. Existem vínculo deste usuário com uma pessoa!", _
                        MsgBoxStyle.Exclamation)

            rdoQry.Close()

            Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

            Exit Function

        End If

        rdoQry.Close()

        ' True assigned to a Short becomes -1, so callers see -1 on success.
        funExcluiRegistroUsuario = True

        Exit Function

funExcluiRegistroUsuario_Err:

        Screen6.MousePointer = VBRUN.MousePointerConstants.vbDefault

        ' COM_RESUME re-runs the statement that raised the error; SAIR calls supLimpaForm instead.
        Select Case supVerificaErro(Err)
            Case TrataErro.COM_RESUME : Resume
            Case TrataErro.SAIR : supLimpaForm(Nothing)
        End Select

        Exit Function

    End Function

End Module
