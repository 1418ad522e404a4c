' Partial controller for a users-and-groups screen. It declares the screen's controls as
' event-bound fields, and its constructor turns off web saving. One routine enables a sync button
' when the displayed name, CPF/CNPJ or registration number differ from their reference values. A
' validation function scans stored integrated-access names and rejects a name already held by
' another user.
Imports VBLibrary.VB6.Tools
Imports VBLibrary
Imports PrilaLio

Partial Public Class clrGruposUsuarios
    Inherits SUControlador

    ''' <summary>
    ''' Declared WithEvents so handlers in other parts of this partial class can attach to these
    ''' controls through Handles clauses.
    ''' </summary>
    Public WithEvents cmdLimpaImagem As ISUCommandButton
    Public WithEvents cmdSelecionaImagem As ISUCommandButton
    Public WithEvents fraGrupoUsuario As ISUFrame
    Public WithEvents fraUsuario As ISUFrame
    Public WithEvents mnuAlterarSenha As ISUMenu
    Public WithEvents mnuAssociarUsuarioGrupo As ISUMenu
    Public WithEvents mnuCombinarPermissoes As ISUMenu
    Public WithEvents mnuDuplicarGrupoUsuarios As ISUMenu
    Public WithEvents mnuDuplicarUsuario As ISUMenu
    Public WithEvents mnuImportaUsuarioAD As ISUMenu
    Public WithEvents mnuRemoverGrupoUsuarios As ISUMenu
    Public WithEvents mnuRemoverUsuario As ISUMenu
    Public WithEvents optExpiraEm As ISUOptionButton
    Public WithEvents Label1 As ISULabel
    ''' <summary>
    ''' These menu separators use the concrete WinForms type rather than the ISU interfaces used by
    ''' the other controls.
    ''' </summary>
    Public WithEvents mnuTraco1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuTraco2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuTraco3 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents cmdWNovoGrupoUsuarios As ISUCommandButton
    Public WithEvents cmdWDuplicarGrupoUsuarios As ISUCommandButton
    Public WithEvents cmdWNovoUsuario As ISUCommandButton
    Public WithEvents cmdWDuplicarUsuario As ISUCommandButton


    ''' <summary>
    ''' Only ever enables cmdSincronizaGP and never disables it. The name is compared with the GP
    ''' field, and the CPF/CNPJ and registration number are compared with the values kept in their
    ''' Tag.
    ''' </summary>
    Private Sub zzzVerificaSincroniaGP()
        If Me.mskFuncionarioGP.Text <> Me.mskNmCompletoUsuario.Text Then
            Me.cmdSincronizaGP.Enabled = True
        End If
        If Me.mskNrCNPJCPF.Text <> Me.mskNrCNPJCPF.Tag Then
            Me.cmdSincronizaGP.Enabled = True
        End If
        If Me.mskNrMatricula.Text <> Me.mskNrMatricula.Tag Then
            Me.cmdSincronizaGP.Enabled = True
        End If
    End Sub

    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
        ' Set after the base constructor has received the form, so this instance starts with web
        ' saving off.
        Me.HabilitaGravacaoWeb = False
    End Sub

    ''' <summary>
    ''' Returns True when the trimmed name is free. Each stored integrated-access name is decoded by
    ''' supDescriptografaXOR with its row's cdUsuario and compared case-insensitively. The first
    ''' match shows which user holds it and returns False.
    ''' </summary>
    Private Function zzzVerificaUsuarioAcessoIntegrado(ByVal parCodigo As Short, ByVal parNome As String) As Boolean
        'Variáveis --------------------------------------------------------------
        Dim objRecordset As DAORecordset = Nothing
        Dim strSQL As String

        '------------------------------------------------------------------------
        'Inicializa variáveis
        '------------------------------------------------------------------------
        strSQL = ""

        'Trata parâmetros
        parNome = Trim(parNome)

        '------------------------------------------------------------------------
        'Testa parâmetros
        '------------------------------------------------------------------------
        If parNome = "" Then
            ' A blank or whitespace-only name such as "  " trims to empty and passes without
            ' querying.
            zzzVerificaUsuarioAcessoIntegrado = True
            Exit Function
        End If

        'Ajusta permissões de administrador
        Call supUsuarioAdministrador(0)

        'Obtém todos os usuários com acesso integrado
        strSQL = "SELECT nmUsuario, nmUsuarioAcessoIntegrado, cdUsuario"
        strSQL = strSQL & " FROM Usuario"
        strSQL = strSQL & " WHERE NOT nmUsuarioAcessoIntegrado IS NULL"

        'Filtra os dados
        If parCodigo <> 0 Then
            ' A nonzero code excludes that user's own row, so it is not reported as a duplicate of
            ' itself. With 0, every user holding a name is checked.
            strSQL = strSQL & " AND cdUsuario <> " & parCodigo
        End If

        'Executa consulta
        If supConsultaSQL(strSQL, 512, Nothing, objRecordset) = False Then
            ' A failed query also returns False, but no duplicate message is shown here.
            zzzVerificaUsuarioAcessoIntegrado = False
            Exit Function
        End If

        'Loop de testes
        Do While objRecordset.EOF = False

            'Verifica se usuário deste acesso integrado já foi usado por um anteriormente cadastrado
            If StrComp(parNome, supDescriptografaXOR(objRecordset("nmUsuarioAcessoIntegrado").Value, objRecordset("CdUsuario").Value), vbTextCompare) = 0 Then

                'Exibe mensagem
                Call supSMsgBox("O nome '" & parNome & "' já é utilizado pelo usuário '" & objRecordset("nmUsuario").Value & "'.", vbExclamation)

                'Fecha Recordset
                objRecordset.Close()

                'Retorna
                zzzVerificaUsuarioAcessoIntegrado = False
                Exit Function

            End If

            'Próximo registro
            objRecordset.MoveNext()

        Loop

        'Fecha Recordset
        objRecordset.Close()

        'Retorna
        zzzVerificaUsuarioAcessoIntegrado = True
        ' Reached only after every row was scanned without a match.
        Exit Function

    End Function

End Class
