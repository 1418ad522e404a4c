' Updates one user row inside a single transaction and audits the change before writing it.
' GravaUsuario reads the stored row and asks the optional callback for approval. It then builds a
' change log by comparing the stored values with the incoming container and writes it through
' supLogAtualizacao. A password or integrated-login change adds a second log under a separate key.
' Next it imports the term file, runs the UPDATE, stores a new photo if one is requested, asks the
' callback again and commits; every failure or refusal rolls back and returns False.
Imports VBLibrary

Partial Public Class clrGruposUsuarios
    Inherits SUControlador

    ''' <summary>
    ''' Returns True only when the logs, the row and any photo were all written and committed.
    ''' parEventoInclui receives a stage (1 before writing, 2 after), a constant 1 and the user code
    ''' as Short, and returning False vetoes and rolls back everything.
    ''' </summary>
    Public Shared Function GravaUsuario(ByVal parDados As clsContainer, ByVal parEventoInclui As Func(Of Short, Short, Short, Boolean)) As Boolean
        ' Starts False, so each early Return reports failure without setting it.
        Dim vlRetorno As Boolean

        Dim vlResultADO As DAORecordset
        Dim vlStNmUsuarioIntegrado As String

        Dim vlCPFCGCAnterior As String
        Dim vlLog As String

        Dim vlAlterouUsuarioIntegrado As Boolean
        Dim vlAlterouSenha As Boolean

        ' Opened before the first read so that the logs, file import, update and photo all commit
        ' or roll back as one unit. Every exit path below must call supRollback or supCommitTrans.
        Call supBeginTrans()

        Dim vlComando As String = "SELECT nmCompletoUsuario, nrMatricula, nrCPFCGC, nmUsuario, nmUsuarioAcessoIntegrado, dsSenha,"
        vlComando &= " inIntegradoGP, cdEmpresaGP, cdMatriculaGP, sqContratoGP"
        vlComando &= " , cdAutorizador, cdArquivoTermo"
        ' Val keeps only the leading number, so the key is always numeric in the SQL text: "42abc"
        ' becomes 42, and a value with no leading digits becomes 0.
        vlComando &= " FROM Usuario WHERE cdUsuario = " & CStr(Val(parDados.Fields("cdUsuario").AsString))
        If Not supConsultaSQL(vlComando, 512, Nothing, vlResultADO) Then
            Call supRollback()
            Return vlRetorno
        End If

        'Verifica se ocorreu alguma alteração nos dados, comparando com o banco
        If parEventoInclui IsNot Nothing AndAlso Not parEventoInclui(1, 1, parDados.Fields("cdUsuario").AsShort) Then
            ' The stored row stays open past this point because the logs and the integrated-login
            ' comparison read from it, so each exit taken before it is closed must close it first.
            vlResultADO.Close()
            Call supRollback()
            Return vlRetorno
        End If

        ' CPF/CNPJ is stored signed, because the UPDATE below negates inputs longer than 11
        ' characters. A non-positive stored value is therefore made positive to compare with the
        ' input: 12345678901234 is saved as -12345678901234 and read back here as 12345678901234.
        ' NULL becomes an empty string.
        vlCPFCGCAnterior = Trim(If(
            supIsNull(vlResultADO.Fields("NrCPFCGC")),
            "",
            If(vlResultADO.Fields("NrCPFCGC").Value > 0, vlResultADO.Fields("NrCPFCGC").Value, VB6Methods.Abs6(vlResultADO.Fields("NrCPFCGC").Value))))

        'Grava o log na atualização do ítem
        vlLog = "Tipo de serviço: Alteração de usuário" & vbNewLine
        vlLog &= "Código do usuário: " & parDados.Fields("cdUsuario").AsString & vbNewLine

        ' The short name is always logged, either as old and new or once as it stands, so every
        ' entry names the user; the other fields appear only when they changed.
        If Trim(vlResultADO.Fields("nmUsuario").Value) <> parDados.Fields("nmUsuario").AsString Then
            vlLog &= "Nome abreviado anterior: " & Trim(vlResultADO.Fields("nmUsuario").Value) & vbNewLine
            vlLog &= "Novo nome abreviado: " & parDados.Fields("nmUsuario").AsString & vbNewLine
        Else
            vlLog &= "Nome abreviado do usuário: " & parDados.Fields("nmUsuario").AsString & vbNewLine
        End If

        If Trim(vlResultADO.Fields("nmCompletoUsuario").Value) <> parDados.Fields("nmCompletoUsuario").AsString Then
            vlLog &= "Nome completo anterior: " & Trim(vlResultADO.Fields("nmCompletoUsuario").Value) & vbNewLine
            vlLog &= "Novo nome completo: " & parDados.Fields("nmCompletoUsuario").AsString & vbNewLine
        End If

        If vlCPFCGCAnterior <> parDados.Fields("nrCPFCGC").AsString Then
            vlLog &= "CPF/CNPJ anterior: " & supDuplicaApostrofo(vlCPFCGCAnterior) & vbNewLine
            vlLog &= "Novo CPF/CNPJ: " & parDados.Fields("nrCPFCGC").AsString & vbNewLine
        End If

        ' Appending an empty string turns NULL into text, so a NULL stored value equals an empty
        ' input and is not logged as a change.
        If Trim(vlResultADO.Fields("nrMatricula").Value & "") <> parDados.Fields("nrMatricula").AsString Then
            vlLog &= "Matrícula anterior: " & Trim(vlResultADO.Fields("NrMatricula").Value & "") & vbNewLine
            vlLog &= "Nova matrícula: " & parDados.Fields("nrMatricula").AsString & vbNewLine
        End If

        ' Val of the text form makes NULL compare as 0, so NULL and zero count as unchanged; the
        ' flag is logged as enabled for any nonzero value.
        If Val(vlResultADO.Fields("inIntegradoGP").Value & "") <> parDados.Fields("inIntegradoGP").AsInteger Then
            vlLog &= "Integração com o GP anterior: " & If(Val(vlResultADO.Fields("inIntegradoGP").Value & "") <> 0, "Habilitada", "Desabilitada") & vbNewLine
            vlLog &= "Nova integração com o GP: " & If(parDados.Fields("inIntegradoGP").AsInteger <> 0, "Habilitada", "Desabilitada") & vbNewLine
        End If

        If Val(vlResultADO.Fields("cdEmpresaGP").Value & "") <> parDados.Fields("cdEmpresaGP").AsInteger Then
            vlLog &= "Empresa GP anterior: " & Val(vlResultADO.Fields("cdEmpresaGP").Value & "") & vbNewLine
            vlLog &= "Nova empresa GP: " & parDados.Fields("cdEmpresaGP").AsInteger & vbNewLine
        End If

        If Val(vlResultADO.Fields("cdMatriculaGP").Value & "") <> parDados.Fields("cdMatriculaGP").AsInteger Then
            vlLog &= "Matrícula GP anterior: " & Val(vlResultADO.Fields("cdMatriculaGP").Value & "") & vbNewLine
            vlLog &= "Nova matrícula GP: " & parDados.Fields("cdMatriculaGP").AsInteger & vbNewLine
        End If

        If Val(vlResultADO.Fields("sqContratoGP").Value & "") <> parDados.Fields("sqContratoGP").AsShort Then
            vlLog &= "Contrato GP anterior: " & Val(vlResultADO.Fields("sqContratoGP").Value & "") & vbNewLine
            vlLog &= "Novo contrato GP: " & parDados.Fields("sqContratoGP").AsShort & vbNewLine
        End If

        If Val(vlResultADO.Fields("cdAutorizador").Value & "") <> parDados.Fields("cdAutorizador").AsInteger Then
            vlLog &= "Autorizador anterior: " & Val(vlResultADO.Fields("cdAutorizador").Value & "") & vbNewLine
            vlLog &= "Novo autorizador: " & parDados.Fields("cdAutorizador").AsInteger & vbNewLine
        End If

        If Not String.IsNullOrWhiteSpace(parDados.Fields("cdArquivoTermo_Tag").AsString) Then
            vlLog &= "Termo de resposabilidade: " & parDados.Fields("cdArquivoTermo_Tag").AsString & vbNewLine
        End If

        ' The whole text is apostrophe-doubled before it is handed to supLogAtualizacao, as is the
        ' elevated log below.
        vlLog = supDuplicaApostrofo(vlLog)

        If Not supLogAtualizacao("GruposUsuarios", vlLog) Then
            vlResultADO.Close()
            Call supRollback()
            Return vlRetorno
        End If

        ' The integrated login name is stored XOR-encrypted with the user code as the second
        ' argument. With an empty input the variable stays Nothing, which VB string comparison
        ' treats as empty, so a blank stored name is not seen as changed.
        If parDados.Fields("nmUsuarioAcessoIntegrado").AsString <> "" Then
            vlStNmUsuarioIntegrado = supCriptografaXOR(parDados.Fields("nmUsuarioAcessoIntegrado").AsString, parDados.Fields("cdUsuario").AsString)
        End If
        vlAlterouUsuarioIntegrado = vlResultADO.Fields("nmUsuarioAcessoIntegrado").Value & "" <> vlStNmUsuarioIntegrado
        ' The password is compared as text against the stored column, so the container must carry
        ' it in the same form as the column holds.
        vlAlterouSenha = vlResultADO.Fields("dsSenha").Value & "" <> parDados.Fields("dsSenha").AsString

        ' Password or integrated-login changes get an extra log under the <NAO_REMOVIVEL>-prefixed
        ' key. For the password, only the fact that it changed is recorded.
        If vlAlterouUsuarioIntegrado OrElse vlAlterouSenha Then
            vlLog = "Tipo de serviço: Alteração de usuário com nível de segurança elevado" & vbNewLine
            vlLog &= "Usuário: " & parDados.Fields("cdUsuario").AsString & vbNewLine

            If vlAlterouSenha Then
                vlLog &= "Troca de senha" & vbNewLine
            End If
            If vlAlterouUsuarioIntegrado Then
                ' The previous name is decrypted with the same user-code argument, so the old and
                ' new names both appear readable in the log.
                vlLog &= "Nome do usuário integrado anterior: " & If(
                    supIsNull(vlResultADO.Fields("nmUsuarioAcessoIntegrado")), "", supDescriptografaXOR(CStr(vlResultADO.Fields("nmUsuarioAcessoIntegrado").Value), parDados.Fields("cdUsuario").AsString)) & vbNewLine
                vlLog &= "Novo nome do usuário integrado: " & parDados.Fields("nmUsuarioAcessoIntegrado").AsString
            End If

            vlLog = supDuplicaApostrofo(vlLog)
            If Not supLogAtualizacao("<NAO_REMOVIVEL>GruposUsuarios", vlLog) Then
                vlResultADO.Close()
                Call supRollback()
                Return vlRetorno
            End If
        End If

        ' Closed here because the variable is reused for the photo recordset.
        vlResultADO.Close()

        'Grava o arquivo do termo de responsabilidade no banco de dados
        If Not String.IsNullOrWhiteSpace(parDados.Fields("cdArquivoTermo_Tag").AsString) Then
            ' Runs only when a term file tag is present. The returned code replaces cdArquivoTermo
            ' so the UPDATE can reference it, and the third argument names the table, key column
            ' and user row.
            parDados.Fields("cdArquivoTermo").AsInteger = supImportaArquivoBanco(parDados.Fields("cdArquivoTermo").AsInteger,
                                                              parDados.Fields("cdArquivoTermo_Tag").AsString,
                                                              "Usuario;cdUsuario;" & parDados.Fields("cdUsuario").AsString)
        End If

        vlComando = "UPDATE Usuario SET"
        vlComando &= "  nmUsuario = " & parDados.Fields("nmUsuario").SQLString2
        vlComando &= ", dsSenha = " & parDados.Fields("dsSenha").SQLString2
        vlComando &= ", nmCompletoUsuario = " & parDados.Fields("nmCompletoUsuario").SQLString2
        vlComando &= ", dsEmail = " & parDados.Fields("dsEmail").SQLString2
        vlComando &= ", nrCelular = " & parDados.Fields("nrCelular").SQLString2
        vlComando &= ", inAcessoIntegrado = " & parDados.Fields("inAcessoIntegrado").AsInteger
        vlComando &= ", inIntegradoAD = " & parDados.Fields("inIntegradoAD").AsInteger
        vlComando &= ", nmUsuarioAcessoIntegrado = " & supSQLStringNull(vlStNmUsuarioIntegrado)
        vlComando &= ", nrMatricula = " & parDados.Fields("nrMatricula").SQLString2
        ' An empty input writes NULL. More than 11 characters (a CNPJ rather than a CPF) is stored
        ' negated, which is how the read above tells the two apart.
        vlComando &= ", nrCPFCGC = " & If(
            parDados.Fields("nrCPFCGC").AsString = "",
            "NULL",
            If(VB6Methods.Len6(parDados.Fields("nrCPFCGC").AsString) > 11, CStr(Val(parDados.Fields("nrCPFCGC").AsString) * -1), CStr(Val(parDados.Fields("nrCPFCGC").AsString))))
        vlComando &= ", nrDiasExpiracao = " & parDados.Fields("nrDiasExpiracao").AsInteger
        vlComando &= ", dtExpiracaoAnterior = " & parDados.Fields("dtExpiracaoAnterior").SQLStringNull
        vlComando &= ", inIntegradoGP = " & parDados.Fields("inIntegradoGP").AsInteger
        vlComando &= ", cdEmpresaGP = " & parDados.Fields("cdEmpresaGP").AsInteger
        vlComando &= ", cdMatriculaGP = " & parDados.Fields("cdMatriculaGP").AsInteger
        vlComando &= ", sqContratoGP = " & parDados.Fields("sqContratoGP").AsShort
        vlComando &= ", dsObservacoes = " & parDados.Fields("dsObservacoes").SQLStringNull
        ' The timestamp comes from the database server, not the client.
        vlComando &= ", dtAtualizacao = " & "GETDATE()"
        vlComando &= ", inIntegradoGD = " & parDados.Fields("inIntegradoGD").AsInteger
        vlComando &= ", dsTokenGD = " & parDados.Fields("dsTokenGD").SQLStringNull
        vlComando &= ", cdAutorizador = " & parDados.Fields("cdAutorizador").AsInteger

        ' Zero leaves the existing term reference untouched instead of clearing it.
        If parDados.Fields("cdArquivoTermo").AsInteger <> 0 Then
            vlComando &= ", cdArquivoTermo = " & parDados.Fields("cdArquivoTermo").AsInteger
        End If

        ' The image tag chooses the photo action: "Limpa" clears the photo in this UPDATE, "Nova"
        ' stores a new one afterwards, and any other value leaves it as it is.
        If parDados.Fields("sbImagem_Tag").AsString = "Limpa" Then
            vlComando &= ", sbImagem = " & "NULL"
        End If

        vlComando &= " WHERE cdUsuario = " & CStr(Val(parDados.Fields("cdUsuario").AsString))

        If Not supExecutaSQL(vlComando, 512, Nothing) Then
            Call supRollback()
            Return vlRetorno
        End If

        'Verifica se a imagem foi alterada
        If parDados.Fields("sbImagem_Tag").AsString = "Nova" Then
            vlComando = "SELECT cdUsuario, sbImagem FROM Usuario WHERE cdUsuario = " & CStr(Val(parDados.Fields("cdUsuario").AsString))
            ' The photo is written through an editable dynamic recordset after the UPDATE, still
            ' inside the same transaction.
            If Not supCreateRecordset(vlComando, 0, Nothing, glbDataBaseODBC, TipoRecordset.RECORDSET_DYNAMIC, 0, vlResultADO) Then
                Call supRollback()
                Return vlRetorno
            End If

            ' If the row is not found, nothing is stored, but the method still goes on to the
            ' final callback and commit.
            If Not vlResultADO.EOF Then
                Dim vlNomeArquivo As String
                ' The image is saved as a JPEG temporary file so that supGravaArquivoBanco can
                ' load it into the sbImagem field; the file is deleted after Update.
                vlNomeArquivo = supGeraNomeTemporario("img", -1)
                DirectCast(parDados.Fields("sbImagem").AsObject, System.Drawing.Image).Save(vlNomeArquivo, System.Drawing.Imaging.ImageFormat.Jpeg)

                vlResultADO.Edit()
                supGravaArquivoBanco(vlNomeArquivo, vlResultADO.Fields("sbImagem"))
                vlResultADO.Update(1, False)
                supExcluiArquivo(vlNomeArquivo)
            End If
            vlResultADO.Close()
        End If

        ' The second callback stage runs after all writes, so a refusal here still undoes the
        ' update, the logs and the photo.
        If parEventoInclui IsNot Nothing AndAlso Not parEventoInclui(2, 1, parDados.Fields("cdUsuario").AsShort) Then
            Call supRollback()
            Return vlRetorno
        End If

        Call supCommitTrans()

        vlRetorno = True

        Return vlRetorno
    End Function

End Class
