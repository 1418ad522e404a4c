' Holds the program's shared globals, constants and Windows API declarations, plus routines for a
' spreadsheet report section, a joined-process check, a server-side document-formatting function
' and database schema upgrade steps. Most routines build their SQL in the shared glbSQL buffer and
' pass it to supCreateRecordset, treating a return of -1 as success. The report routine advances a
' row cursor that the caller passes ByRef, so the sections it writes stack one after another. The
' schema steps each return -1 when every statement succeeded and 0 otherwise, and they run their
' statements in a fixed order.
Option Strict Off
Option Explicit On

Imports System.Math
Imports VB = Microsoft.VisualBasic
Imports LannoLia
Imports VBLibrary

Partial Module modPCPROJET

    Public Declare Function SetWindowPos Lib "user" (ByVal hwnd As Short, ByVal hWndInsertAfter As Short, ByVal x As Short, ByVal Y As Short, ByVal cx As Short, ByVal cy As Short, ByVal wFlags As Short) As Short

    Public Const ACERTO_HEIGHT_BARRA As Short = 165
    Public Const CDSISTEMA As String = "09876" 'Cdsistema para o ADVOCACIA PUBLICA

    Public glbControl As Object     'Define o objeto no qual a rotina SUPABRETELA irá posicionar a tela a ser aberta
    Public glbContextIDFuncao As Integer '******esta variável foi declarada no módulo modPCPROJET
    Public glbChamouConsultaAgenda As Boolean       'Testa se o chamado da tela consulta agenda
    Public glbPessoa As Integer 'Armazena cdPessoa obtido através da rotina de identificação do usuário
    Public glbData As Date    'Define a data que será utilizada para a Agenda
    Public glbHora As Date    'Define a hora que será utilizada para a Agenda
    Public glbCdAgenda As Short  'Armazena o código da agenda
    Public glbIndMatrizQueryProcesso As Short 'Armazena o índice da matriz da Query
    Public glbIndMatrizQueryCertidao As Short 'Armazena o índice da matriz da Query
    Public glbTipoDocumento As Short   'Indica tipo de documento para o box de impressão de requerimentos
    Public glbNrvias As Short 'Armazena o número de via que será listado no Relatório
    Public glbAtualizaDocEmitidos As Short 'Armazena se após uma emissão de documento a tela de documentos deve refletir o mesmo
    Public glbCdTipoDoctoConsulta As Short 'Armazena o tipo de Documento da tela de consulta agenda
    Public glbContadorNumVias As Short 'Armazena o número de vias da impressão.
    Public glbIdAlteraNrDistribuicao As Boolean 'Testa se é permitido alterar o nr. de distribuição
    Public glbIdAlteraCamposProcesso As Boolean 'Testa se é permitido alterar os reus/autores..
    Public glbIdImprimeLogoRelatorios As Boolean 'Testa se é permitido imprimir logo nos relatórios
    Public glbParametroEtiqueta As Object ' Recebe parâmetros para impressão de etiquetas
    Public glbHwnd As Short

    ''' <summary>
    ''' WM_LBUTTONUP (0x202) and WM_SYSCOMMAND (0x112) are the standard Windows message numbers.
    ''' </summary>
    Public Const WM_LBUTTONUP As Short = 514
    Public Const WM_SYSCOMMAND As Short = 274 'Busca o menu de sistema do formulário
    Public Const MOUSE_MOVE As Short = -4078
    ''' <summary>
    ''' These COLOR_ values are the system colour indices that GetSysColor, declared below, accepts.
    ''' </summary>
    Public Const COLOR_APPWORKSPACE As Short = 12
    Public Const COLOR_ACTIVECAPTION As Short = 2
    Public Const COLOR_CAPTIONTEXT As Short = 9
    Public Const COLOR_GRAYTEXT As Short = 17
    Public Const COLOR_INACTIVECAPTIONTEXT As Short = 19

    ' Colours of the spreadsheet reports' cells (Excel ColorIndex, as enuIndiceCores). HP1_PRETO is Excel's automatic
    ' colour (xlColorIndexAutomatic): black text and, as a fill, none (modSUEXCEL paints only an index above 0).
    Public Const HP1_PRETO As Integer = -4105
    Public Const HP1_BEGE As Integer = enuIndiceCores.MARROM_CLARO
    Public Const retNull As String = ""

    ''' <summary>
    ''' The alias points to the ANSI export, which matches the default Ansi string marshalling of a
    ''' Declare statement.
    ''' </summary>
    Public Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer

    'RELATORIO GLOBAL
    Public glbnrLinhasRelatorio As Short
    Public glbParametrosImpressoraAtual() As LannoLia.typDEVMODE

    Public glbLinhaSelecionada As Short 'Usado para marcar a linha selecionada no relatório de Processos

    Public glbArrayAgenda() As typAgenda 'Usada para armazenar linhas da Agenda
    Public glbAgendaQuebra As Short 'Armazena uma quebra de página nas folhas do relatório de Agenda
    Public glbAgendaClassificacao As Short

    Public glbAtualizacaoSilenciosa As Boolean 'Inibe todas as mensagens de atualização de versão na rotina supAtualizaVersao

    Public Const MSG_REGEXC As String = " - Registro foi excluído por outro usuário!"

    ''' <summary>
    ''' Option Strict Off lets the string be divided as a Double: "5220101001" / 1000 gives
    ''' 5220101.001, and CInt rounds this to 5220101.
    ''' </summary>
    Public ReadOnly VERSAO_ATUAL As Integer = CInt("5220101001" / 1000)
    ''' <summary>
    ''' The release is the fractional part scaled back up: (5220101.001 - 5220101) * 1000 comes out
    ''' near 0.99999 in floating point, and CShort rounds it to 1.
    ''' </summary>
    Public ReadOnly glbRelease As Short = CShort(("5220101001" / 1000 - VERSAO_ATUAL) * 1000)

    Public Declare Function GetSysColor Lib "user32" (ByVal nIndex As Integer) As Integer

    Public glbNmPrefeitura As New VBLibrary.VB6FixedString(42) 'NOME DA PREFEITURA A SER CONFIGURADO NO EXECUTÁVEL
    Public glbDataBaseNome As String = ""

    'Demais variaveis
    'Novas variaveis de caminho 
    Public glbProcesso As String = ""
    Public glbReuPrinc As String = ""
    Public glbReus As String = ""
    Public glbDebCert As String = ""
    Public glbCertidao As String = ""
    Public glbTribDeb As String = ""
    Public glbCadastro As String = ""
    Public glbCadastroCertProc As String = ""
    Public glbAutores As String = ""
    Public glbAutorPrinc As String = ""
    Public glbAdvogados As String = ""
    Public glbAdvogPrinc As String = ""
    Public glbSqlLog As String = ""

    Public glbUsuarioLogado As String = ""
    Public GlbnmImpressoraPadrao As String = ""
    Public GlbNomeImpressora As String = ""

    ''' <summary>
    ''' Writes a "Juntada de Processos" section for one process into the open spreadsheet, starting
    ''' at row parNrLinha. It writes one line per joined process: its code in column 4 and its
    ''' distribution number in column 8. parNrLinha is ByRef, so on return it holds the row after
    ''' the last line written.
    ''' </summary>
    Public Sub subImprimeJuntada(ByVal parcdProcesso As Integer, ByRef parNrLinha As Integer)

        Dim wrst As DAORecordset

        Dim vlTipoJuntada As String
        Dim vlNumeroDistribuicao As String
        Dim vlCodigoProcesso As Integer


        On Error GoTo EdmERRADO

        vlTipoJuntada = ""
        vlNumeroDistribuicao = ""

        ' Both halves of the UNION read the same table. The first half, tagged 0, holds rows where
        ' the process is the principal. The second half, tagged 1, holds rows where it was joined
        ' to another process. Ordering by that tag, then by type, then by code puts all
        ' "principal" rows first and groups each type together, which is what the label logic
        ' below depends on.
        glbSQL = "SELECT cdProcessoPrincipal, cdProcessoJuntado, IdTipoJuntada, DtJuntada, 0 As ProcessoJuntado"
        glbSQL = glbSQL & " From ProcessosJuntados"
        glbSQL = glbSQL & " Where cdProcessoPrincipal = " & parcdProcesso
        glbSQL = glbSQL & " Union"
        glbSQL = glbSQL & " SELECT cdProcessoPrincipal, cdProcessoJuntado, IdTipoJuntada, DtJuntada, 1 As ProcessoJuntado"
        glbSQL = glbSQL & " From ProcessosJuntados"
        glbSQL = glbSQL & " Where cdProcessoJuntado = " & parcdProcesso
        glbSQL = glbSQL & " ORDER BY ProcessoJuntado, IdTipoJuntada, cdProcessoJuntado"

        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, wrst) = -1 Then

            ' The header is written only when at least one join exists. With no rows, the section
            ' adds nothing and the row cursor is left unchanged.
            If Not wrst.EOF Then
                ' Title row: two rows down, the title is merged across columns 1 to 13 and painted
                ' with colour index 15. The column headings follow two rows below it.
                Call supXLSPulaLinha(2, parNrLinha)
                Call supXLSImprimeCelula("Juntada de Processos", parNrLinha, 1, "E", 10, 0, "", 0, 0, "", 0)
                Call supXLSAgrupaCelulas(parNrLinha, 1, parNrLinha, 13)
                Call supXLSPintaCelulas(parNrLinha, 1, parNrLinha, 1, 15)
                Call supXLSPulaLinha(2, parNrLinha)
                Call supXLSImprimeCelula("Número do Processo", parNrLinha, 4, "E", 10, 0, "", 0, 0, "", 0)
                Call supXLSImprimeCelula("Número da Distribuição", parNrLinha, 8, "E", 10, 0, "", 0, 0, "", 0)
                Call supXLSPulaLinha(1, parNrLinha)

                vlTipoJuntada = ""

                ' Special case: when the only row says this process was joined into another, a
                ' single "Processo Principal" line is written with the principal's code and
                ' distribution number, and the routine returns early.
                If wrst.RecordCount = 1 And wrst("CdProcessoJuntado").Value = parcdProcesso Then

                    Call supXLSImprimeCelula("Processo Principal ...:", parNrLinha, 1, "E", 10)
                    Call supXLSImprimeCelula(wrst("CdProcessoPrincipal"), parNrLinha, 4, "E", 10)
                    vlCodigoProcesso = wrst("CdProcessoPrincipal").Value
                    vlNumeroDistribuicao = funProcuraNrDistribuicao(CStr(vlCodigoProcesso))
                    Call supXLSImprimeCelula("'" & vlNumeroDistribuicao, parNrLinha, 8, "E", 10)
                    Call supXLSPulaLinha(1, parNrLinha)
                    Exit Sub

                End If

                Do While Not wrst.EOF

                    ' First group: this process is the principal, so the other code is the joined
                    ' one. A type label is written only when idTipoJuntada differs from the
                    ' previous row. "AN" gives the anexados label, and any other value gives the
                    ' apensados label.
                    If wrst("CdProcessoPrincipal").Value = parcdProcesso Then

                        If wrst("idTipoJuntada").Value <> vlTipoJuntada Then

                            If wrst("idTipoJuntada").Value = "AN" Then
                                Call supXLSImprimeCelula("Processos Anexados ...:", parNrLinha, 1, "E", 10)
                            Else
                                Call supXLSImprimeCelula("Processos Apensados ..:", parNrLinha, 1, "E", 10)
                            End If

                        End If

                        vlTipoJuntada = wrst("idTipoJuntada").Value
                        vlCodigoProcesso = wrst("CdProcessoJuntado").Value

                        Call supXLSImprimeCelula(wrst("CdProcessoJuntado"), parNrLinha, 4, "E", 10)
                        wrst.MoveNext()

                        ' After moving, if the next row belongs to the second group, vlTipoJuntada
                        ' is reset so that the second group's label prints even when its type
                        ' equals the last one. Example for process 10 with rows (10,20,AN),
                        ' (10,21,AN), (5,10,AN): the output is "Processos Anexados" with 20, a
                        ' bare line with 21, then "Anexado ao Processo" with 5.
                        If Not wrst.EOF Then

                            If wrst("CdProcessoPrincipal").Value <> parcdProcesso Then vlTipoJuntada = ""

                        End If

                    ElseIf wrst("CdProcessoJuntado").Value = parcdProcesso Then

                        If wrst("idTipoJuntada").Value <> vlTipoJuntada Then

                            If wrst("idTipoJuntada").Value = "AN" Then
                                Call supXLSImprimeCelula("Anexado ao Processo ..:", parNrLinha, 1, "E", 10)
                            Else
                                Call supXLSImprimeCelula("Apensado ao Processo .:", parNrLinha, 1, "E", 10)
                            End If

                        End If

                        vlTipoJuntada = wrst("idTipoJuntada").Value
                        vlCodigoProcesso = wrst("CdProcessoPrincipal").Value

                        Call supXLSImprimeCelula(wrst("CdProcessoPrincipal"), parNrLinha, 4, "E", 10)
                        wrst.MoveNext()

                    Else

                        wrst.MoveNext()

                    End If

                    ' This runs for every row, using the code kept in vlCodigoProcesso. The
                    ' leading apostrophe makes Excel store the distribution number as text,
                    ' keeping any leading zeros. Columns 8 to 13 are then merged so the number
                    ' fits.
                    vlNumeroDistribuicao = funProcuraNrDistribuicao(CStr(vlCodigoProcesso))
                    Call supXLSImprimeCelula("'" & vlNumeroDistribuicao, parNrLinha, 8, "E", 10)
                    Call supXLSAgrupaCelulas(parNrLinha, 8, parNrLinha, 13)
                    Call supXLSPulaLinha(1, parNrLinha)

                Loop

            End If

            Call wrst.Close()
            Exit Sub
        End If

' This label is also reached by falling through when the recordset call returns anything but -1.
' When supVerificaErro gives 1, Resume retries the statement that failed. When it gives 2, the
' form is cleared and the routine ends. Any other value exits.
EdmERRADO:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : supLimpaForm(Nothing)
            Case Else : Exit Sub
        End Select

    End Sub


    ''' <summary>
    ''' Returns True only when the process is not annexed ("AN") to another one. An apensado join
    ''' does not block it. When it is annexed, a warning naming the principal process is shown and
    ''' the result is False. A failed query shows the translated error and also returns False.
    ''' </summary>
    Public Function FunVerificaJuntadaProcessos(ByVal parcdProcesso As Integer) As Boolean

        Dim vlstSql As String
        Dim wrsProcessosAnexados As DAORecordset

        Dim vlRetorno As Boolean
        vlRetorno = False


        vlstSql = "SELECT CdProcessoPrincipal FROM ProcessosJuntados"

        If supCreateRecordset(vlstSql & " WHERE CdProcessoJuntado = " & Val(parcdProcesso) & " AND IdTipoJuntada = 'AN'", 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, wrsProcessosAnexados) = -1 Then

            If Not wrsProcessosAnexados.EOF Then

                Call supSMsgBox("O processo informado encontra-se anexado ao processo " & wrsProcessosAnexados("CdProcessoPrincipal").Value & ".", vbExclamation)
                Call wrsProcessosAnexados.Close()

            Else

                Call wrsProcessosAnexados.Close()
                vlRetorno = True

            End If

        Else
            Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)
        End If

        FunVerificaJuntadaProcessos = vlRetorno

    End Function

    ''' <summary>
    ''' Makes sure the scalar function FUNFORMATACPFCNPJ exists in the database. It looks it up in
    ''' sysobjects (xtype 'FN') and creates it only when that lookup finds nothing. The result is
    ''' True when the function was already there or was just created. Otherwise it is False and the
    ''' error is shown.
    ''' </summary>
    Public Function FunCriaFuncaoBancoSQL() As Boolean

        Dim wrst As DAORecordset

        On Error GoTo EdmERRADO

        FunCriaFuncaoBancoSQL = False

        If supCreateRecordset("SELECT name FROM sysobjects WHERE xtype = 'FN' AND name = 'FUNFORMATACPFCNPJ'", 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, wrst) = -1 Then

            If wrst.EOF Then
                ' The function left-pads the number with zeros and inserts the mask. Type 1 pads
                ' to 14 digits: 12345678000195 becomes 12.345.678/0001-95. Type 2 pads to 11
                ' digits: 12345678901 becomes 123.456.789-01. For any other type @RETORNO is never
                ' set, so the function returns NULL.
                If supCreateRecordset("CREATE FUNCTION [dbo].[FUNFORMATACPFCNPJ](@DOCUMENTO NUMERIC(18,0),@TIPO_DOC INTEGER)" & _
                                     " RETURNS VARCHAR(18)" & _
                                     " AS" & _
                                     " BEGIN" & _
                                     "   DECLARE @STDOCUMENTO VARCHAR(18)" & _
                                     "   DECLARE @RETORNO     VARCHAR(18)" & _
                                     "   IF (@TIPO_DOC = 1)" & _
                                     "     BEGIN" & _
                                     "       SET @STDOCUMENTO = REPLICATE('0',14 - LEN(@DOCUMENTO)) + CONVERT(VARCHAR,@DOCUMENTO)" & _
                                     "       SET @RETORNO = SUBSTRING(@STDOCUMENTO,1,2) + '.' + SUBSTRING(@STDOCUMENTO,3,3) + '.' + SUBSTRING(@STDOCUMENTO,6,3) + '/' + SUBSTRING(@STDOCUMENTO,9,4) + '-' + SUBSTRING(@STDOCUMENTO,13,2)" & _
                                     "     END" & _
                                     "   ELSE" & _
                                     "     IF (@TIPO_DOC = 2)" & _
                                     "       BEGIN" & _
                                     "         SET @STDOCUMENTO = REPLICATE('0',11-LEN(@DOCUMENTO)) + CONVERT(VARCHAR,@DOCUMENTO)" & _
                                     "         SET @RETORNO = SUBSTRING(@STDOCUMENTO,1,3) + '.' + SUBSTRING(@STDOCUMENTO,4,3) + '.' + SUBSTRING(@STDOCUMENTO,7,3) + '-' + SUBSTRING(@STDOCUMENTO,10,2)" & _
                                     "       END" & _
                                     "   RETURN @RETORNO" & _
                                     " END", 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) = -1 Then

                    Call wrst.Close()
                    FunCriaFuncaoBancoSQL = True

                    Exit Function

                End If

            Else
                Call wrst.Close()
                FunCriaFuncaoBancoSQL = True

                Exit Function
            End If
        End If

' This is also reached by falling through when either recordset call returns something other than
' -1. In that case the message is shown and the result stays False.
EdmERRADO:
        Call supSMsgBox(supRetornaErroTraduzido(Err, True), vbCritical)

    End Function

    ''' <summary>
    ''' A linear scan that returns the index of the first entry whose ItemData equals the value.
    ''' With duplicate ItemData values, the lowest index wins. The result is -1 for an empty list or
    ''' when there is no match.
    ''' </summary>
    Public Function FunRetornaListIndexComboBox(ByVal parComboBox As VB6ComboBox, ByVal parConteudoComboBox As Integer) As Short

        'Função criada para retornar um valor existente nas propriedades list e item Data.
        Dim i As Short

        FunRetornaListIndexComboBox = -1

        For i = 0 To parComboBox.ListCount - 1
            If parComboBox.ItemData(i) = parConteudoComboBox Then
                FunRetornaListIndexComboBox = i
                Exit For
            End If
        Next i


    End Function

    ''' <summary>
    ''' A schema step that adds inUltimoOrder to ParametroSistema. It returns -1 only after the
    ''' ALTER succeeds. A non -1 result from the ALTER jumps straight to the handler.
    ''' </summary>
    Public Function funAlteraBase5050200() As Short

        On Error GoTo EdmERRADO

        funAlteraBase5050200 = 0

        glbSQL = "ALTER TABLE ParametroSistema ADD COLUMN inUltimoOrder SMALLINT"

        If supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) <> -1 Then GoTo EdmERRADO

        funAlteraBase5050200 = -1

        Exit Function

EdmERRADO:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : supLimpaForm(Nothing)
            Case Else : Exit Function
        End Select
    End Function

    ''' <summary>
    ''' A schema step that adds cdProcessoSP to ParametroSistema and to Processo, then seeds the
    ''' parameter.
    ''' </summary>
    Public Function funAlteraBase5050300() As Short

        On Error GoTo EdmERRADO

        funAlteraBase5050300 = 0

        glbSQL = "ALTER TABLE ParametroSistema ADD COLUMN cdProcessoSP INTEGER"
        If supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) <> -1 Then GoTo EdmERRADO

        glbSQL = "ALTER TABLE Processo ADD COLUMN cdProcessoSP INTEGER"
        If supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) <> -1 Then GoTo EdmERRADO

        ' This must come after the ALTER on ParametroSistema, because the column has to exist
        ' first. With no WHERE clause, every row of ParametroSistema receives 500001.
        glbSQL = "UPDATE ParametroSistema SET cdProcessoSP = " & 500001
        If supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) <> -1 Then GoTo EdmERRADO

        funAlteraBase5050300 = -1

        Exit Function

EdmERRADO:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : supLimpaForm(Nothing)
            Case Else : Exit Function
        End Select
    End Function

    ''' <summary>
    ''' A schema step that makes AcordoValores.nrNossoNumero a non-null float and rebuilds the
    ''' table's primary key on (cdProcesso, nrNossoNumero, dtEnvioBanco). The dependency call must
    ''' succeed before the column is touched; if it fails, the step returns 0.
    ''' </summary>
    Public Function funAlteraBase5050400() As Short

        On Error GoTo EdmERRADO

        funAlteraBase5050400 = 0

        If supTrataDependenciaTabela(glbDatabase, glbDataBaseODBC, glbPlataforma, "AcordoValores", "", 2) = False Then GoTo EdmERRADO

        ' Platform 3 uses the MODIFY form of the column change, and every other platform uses
        ' ALTER COLUMN. NOT NULL is required because a primary key column cannot hold nulls.
        If glbPlataforma = 3 Then
            glbSQL = "ALTER TABLE AcordoValores MODIFY nrNossoNumero float NOT NULL"
            If supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) <> -1 Then GoTo EdmERRADO
        Else
            glbSQL = "ALTER TABLE AcordoValores ALTER COLUMN nrNossoNumero float NOT NULL"
            If supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) <> -1 Then GoTo EdmERRADO
        End If

        ' Platform 2 gets NONCLUSTERED, so the key is not the table's clustered index. The
        ' constraint is added under a fixed name, so this succeeds only if no constraint of that
        ' name is left on the table at this point.
        If glbPlataforma = 2 Then
            glbSQL = "ALTER TABLE AcordoValores ADD Constraint PK_IntegracaoARcetil PRIMARY KEY NONCLUSTERED (cdProcesso, nrNossoNumero, dtEnvioBanco)"
        Else
            glbSQL = "ALTER TABLE AcordoValores ADD Constraint PK_IntegracaoARcetil PRIMARY KEY (cdProcesso, nrNossoNumero, dtEnvioBanco)"
        End If
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) <> -1 Then GoTo EdmERRADO

        funAlteraBase5050400 = -1

        Exit Function

EdmERRADO:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : supLimpaForm(Nothing)
            Case Else : Exit Function
        End Select
    End Function

    ''' <summary>
    ''' A schema step that turns nrNossoNumero into VARCHAR(17) NOT NULL and then recreates the same
    ''' primary key. Like the earlier step, it first runs the dependency handling on AcordoValores.
    ''' </summary>
    Public Function funAlteraBase5060101() As Short

        On Error GoTo EdmERRADO

        funAlteraBase5060101 = 0

        If supTrataDependenciaTabela(glbDatabase, glbDataBaseODBC, glbPlataforma, "AcordoValores", "", 2) = False Then GoTo EdmERRADO

        ' Platform 3 changes the type in one MODIFY. The other platforms go through two ALTER
        ' statements.
        If glbPlataforma = 3 Then
            glbSQL = "ALTER TABLE AcordoValores MODIFY nrNossoNumero VARCHAR(17) NOT NULL"
            If supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) <> -1 Then GoTo EdmERRADO
        Else
            ' float goes to text with at most six digits (1.23457e+016), so the numbers pass through
            ' bigint first and keep all their digits.
            glbSQL = "ALTER TABLE AcordoValores ALTER COLUMN nrNossoNumero bigint NOT NULL"
            If supCreateRecordset(glbSQL, 640, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) <> -1 Then GoTo EdmERRADO
            glbSQL = "ALTER TABLE AcordoValores ALTER COLUMN nrNossoNumero VARCHAR(17) NOT NULL"
            If supCreateRecordset(glbSQL, 128, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) <> -1 Then GoTo EdmERRADO
        End If

        ' The key is rebuilt over the new text column. From here on, key values compare as
        ' strings, not as numbers.
        If glbPlataforma = 2 Then
            glbSQL = "ALTER TABLE AcordoValores ADD Constraint PK_IntegracaoARcetil PRIMARY KEY NONCLUSTERED (cdProcesso, nrNossoNumero, dtEnvioBanco)"
        Else
            glbSQL = "ALTER TABLE AcordoValores ADD Constraint PK_IntegracaoARcetil PRIMARY KEY (cdProcesso, nrNossoNumero, dtEnvioBanco)"
        End If
        If supCreateRecordset(glbSQL, 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma) <> -1 Then GoTo EdmERRADO

        funAlteraBase5060101 = -1

        Exit Function

EdmERRADO:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1 : Resume
            Case 2 : supLimpaForm(Nothing)
            Case Else : Exit Function
        End Select
    End Function

End Module
