' Maintains a per-printer table that maps each font used by the report definitions to a substitute
' font and size chosen by the user. On load it reads the default printer name from the Windows
' profile. It collects the distinct font/size pairs from ParametrosRelatorio into the 1-based
' array glfEquivalencia, which backs the grid through the Fetch callback. Limpa fills the
' configured columns from EquivalenciaFontesImpressora. Grava replaces that printer's rows in one
' transaction: it deletes them all, then inserts one row per font that has a substitute. Exclui
' only deletes.
Option Strict Off
Option Explicit On

Imports VBLibrary.VBConstantes.DAOConstantes
Imports VBLibrary.VBConstantes.GeneralConstantes
Imports VBLibrary.VBConstantes.MsgBoxReply
Imports VBLibrary.VBConstantes.MsgBoxStyle
Imports VBLibrary.VBConstantes.windowState
Imports PrilaLio
Imports LannoLia.modTALMERIA
Imports LannoLia.modSUSQL
Imports VBLibrary
<VB6ObjectAttribute("dorsaBex.frmEquivalenciaFontes")>
Public Class clrEquivalenciaFontes
    Inherits SUControlador

    ''' <summary>
    ''' Default printer name: used as the key for the delete and for the first lookup, and copied
    ''' into msknmImpressora.
    ''' </summary>
    Private glfNomeImpressora As String = ""
    ''' <summary>
    ''' Slot 0 is never filled; real entries run from 1 to UBound, so UBound equals the number of
    ''' fonts and the grid row count.
    ''' </summary>
    Private glfEquivalencia() As tyfEquivalencia
    ''' <summary>
    ''' One grid row: the font as defined in the report parameters, and the substitute chosen for
    ''' this printer (both empty when none is set).
    ''' </summary>
    Friend Structure tyfEquivalencia
        Dim nmFonteOriginal As String
        Dim tmFonteOriginal As String
        Dim nmFonteConfigurado As String
        Dim tmFonteConfigurado As String
    End Structure

    Public Sub Form_Load()
        Try
            ' The marker makes the first Form_Paint run supLimpaForm once, after the form is
            ' shown.
            Form.Tag = "#LIMPAR#"
            supCentralizaForm(Form)
            'Obter o nome da impressora default
            glfNomeImpressora = Space(80)
            Dim lfTamanho As Short
            ' GetProfileString reads the device entry of the [windows] section of the Windows
            ' profile and returns the number of characters copied. The "*" default comes back when
            ' no default printer is registered.
            lfTamanho = GetProfileString("windows", "device", "*", glfNomeImpressora, 80)
            If Trim(Left(glfNomeImpressora, lfTamanho)) = "*" Then
                supSMsgBox("Não existe uma impressora cadastrada como padrão.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation)
                VB6Methods.Unload6(Form)
                Exit Sub
            Else
                ' The device entry has the form name,driver,port, so only the part before the
                ' first comma is kept. For example "Printer A,winspool,Ne00:" gives "Printer A".
                If InStr(glfNomeImpressora, ",") > 0 Then
                    glfNomeImpressora = Left(glfNomeImpressora, (InStr(glfNomeImpressora, ",") - 1))
                End If
                msknmImpressora.Text = glfNomeImpressora
            End If

            'Carregar os fontes existentes nos parâmetros
            Dim lfc_Relatorio As DAORecordset
            If Not xxxConsulta_ParametrosRelatorios(lfc_Relatorio) Then Exit Sub
            If lfc_Relatorio.EOF Then
                lfc_Relatorio.Close()
                supSMsgBox("Não existe nenhuma definição de relatório cadastrada.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation)
                VB6Methods.Unload6(Form)
                Exit Sub
            Else
                ' Resetting to a single empty slot 0 makes UBound 0, so the check after the loop
                ' can tell that no usable font was found.
                ReDim glfEquivalencia(0)
                While Not lfc_Relatorio.EOF
                    ' The title and header fonts count only when their text column is not null;
                    ' the data font is always offered to zzzAdicionaFonte, which drops empty names
                    ' and zero sizes.
                    If Not VB6VariantMethods.IsNull6(lfc_Relatorio("dsTituloPrincipal").Value) Then
                        zzzAdicionaFonte(lfc_Relatorio("nmFonteTitulo").Value & "", lfc_Relatorio("tmFonteTitulo").Value & "")
                    End If
                    If Not VB6VariantMethods.IsNull6(lfc_Relatorio("dsCabecalho1").Value) Then
                        zzzAdicionaFonte(lfc_Relatorio("nmFonteCabecalho1").Value & "", lfc_Relatorio("tmFonteCabecalho1").Value & "")
                    End If
                    If Not VB6VariantMethods.IsNull6(lfc_Relatorio("dsCabecalho2").Value) Then
                        zzzAdicionaFonte(lfc_Relatorio("nmFonteCabecalho2").Value & "", lfc_Relatorio("tmFonteCabecalho2").Value & "")
                    End If
                    zzzAdicionaFonte(lfc_Relatorio("nmFonteDados").Value & "", lfc_Relatorio("tmFonteDados").Value & "")
                    lfc_Relatorio.MoveNext()
                End While
                lfc_Relatorio.Close()
                ' UBound still 0 means every report had blank font names or zero sizes, so there
                ' is nothing to map.
                If VB6ArrayMethods.UBound6(glfEquivalencia, 1) = 0 Then
                    supSMsgBox("Não existem fontes cadastradas para a equivalência.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation)
                    VB6Methods.Unload6(Form)
                    Exit Sub
                End If
            End If

            supAtribuiPermissaoBotoes(Form)
            sbbButtonBar.Buttons("Grava").Enabled = True

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    Public Sub Form_Paint()
        Try
            If Form.Tag = "#LIMPAR#" Then
                Form.Tag = ""
                supLimpaForm(Nothing)
            End If
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub
    Public Sub grdFontes_ButtonClick()
        grdFontes_DblClick()
    End Sub
    Public Sub grdFontes_DblClick()
        'Called when Double-Click or AxtE is clicked on one of the cells of the Grid
        Try
            ' Preloads the dialog with the current substitute, if any, so the user starts from it
            ' rather than from the dialog's last font.
            If Trim(glfEquivalencia(grdFontes.RowIndex).nmFonteConfigurado) <> "" Then
                dlgFontes.FontName = glfEquivalencia(grdFontes.RowIndex).nmFonteConfigurado
                dlgFontes.FontSize = Val(glfEquivalencia(grdFontes.RowIndex).tmFonteConfigurado)
            End If
            dlgFontes.DialogTitle = "Seleção de Fontes"
            dlgFontes.Flags = 82946
            If zzzExibeDialogoFonte() Then
                glfEquivalencia(grdFontes.RowIndex).nmFonteConfigurado = dlgFontes.FontName
                ' The size is rounded to a whole number before being stored as text. For example
                ' 11.25 is stored as "11". It is later written unquoted into the INSERT as a
                ' number.
                glfEquivalencia(grdFontes.RowIndex).tmFonteConfigurado = Trim(VB6Methods.Round6(dlgFontes.FontSize, 0))
                ' The array is changed directly, so the grid must be told to re-fetch this row
                ' before the change shows.
                grdFontes.Refresh(grdFontes.RowIndex)
                sbbButtonBar.Buttons("Grava").Enabled = True
            End If
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub
    ''' <summary>
    ''' Deleting a row only clears its substitute (the Row argument is not used; RowIndex is). Grava
    ''' then skips the row, so saving removes that mapping for the printer.
    ''' </summary>
    Public Sub grdFontes_RowDelete(ByVal Row As Integer)
        Try
            glfEquivalencia(grdFontes.RowIndex).nmFonteConfigurado = ""
            glfEquivalencia(grdFontes.RowIndex).tmFonteConfigurado = ""
            grdFontes.Refresh(grdFontes.RowIndex)
            sbbButtonBar.Buttons("Grava").Enabled = True
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub
    ''' <summary>
    ''' Virtual-grid callback: the grid asks for each cell value, and Row is used directly as the
    ''' array index. Columns 1-2 show the report font and columns 3-4 show the substitute.
    ''' </summary>
    Public Sub grdFontes_Fetch(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String)
        Try
            Select Case Col
                Case 1 'Nome fonte
                    Value = glfEquivalencia(Row).nmFonteOriginal
                Case 2 'Tamanho fonte
                    Value = glfEquivalencia(Row).tmFonteOriginal
                Case 3 'Nome fonte
                    Value = glfEquivalencia(Row).nmFonteConfigurado
                Case 4 'Tamanho fonte
                    Value = glfEquivalencia(Row).tmFonteConfigurado
            End Select
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub
    Public Sub grdFontes_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        'Called when a key is pressed at any cell of the grid
        If KeyCode = 113 Then grdFontes_DblClick() 'F2
        Exit Sub
    End Sub
    Public Sub sbbButtonBar_Exclui()
        ' L1 handles errors from the permission and confirmation checks, before any transaction is
        ' open.
        On Error GoTo L1
        If Not supPermiteExclusao(Form, False, True) Then Exit Sub
        If Not supConfirmaExclusao() Then Exit Sub
        If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Exclui") Then Exit Sub

        ' From here errors go to L0, which runs inside the transaction; when supVerificaErro
        ' returns 2 the form is cleared.
        On Error GoTo L0
        supBeginTrans()
        ' If the delete returns False the sub leaves without reaching supCommitTrans.
        If Not xxxApaga_EquivalenciaFontesImpressora(glfNomeImpressora) Then Exit Sub
        supCommitTrans()
        supLimpaForm(Form)
        Exit Sub

L0:
        If supVerificaErro(Err) <> 2 Then Exit Sub
        supLimpaForm(Form)
        Exit Sub

L1:
        If supTrataErro(Err, "") Then Stop
    End Sub
    Public Sub sbbButtonBar_Grava()
        On Error GoTo L1
        ' Lets pending UI events finish, such as an edit in progress, before the checks read the
        ' form.
        VB6Methods.DoEvents6()
        If Not supPermiteGravacao(Form, False, True) Then Exit Sub
        If Not supVerificaAutorizacao(sbbButtonBar.Menu, "Grava") Then Exit Sub
        On Error GoTo L0
        supBeginTrans()
        ' Saving is delete-then-insert: all rows of this printer are removed first. A font left
        ' without a substitute therefore ends up with no row at all.
        If Not xxxApaga_EquivalenciaFontesImpressora(glfNomeImpressora) Then Exit Sub
        Dim lfnFonte As Short
        ' Starts at 1 because slot 0 of glfEquivalencia is always empty.
        For lfnFonte = 1 To VB6ArrayMethods.UBound6(glfEquivalencia, 1)
            If Trim(glfEquivalencia(lfnFonte).nmFonteConfigurado) = "" Then
                'Não inseri
            Else
                ' Uses the mask text as the printer name while the delete uses glfNomeImpressora.
                ' Form_Load sets both to the same value. Any failed insert leaves the sub before
                ' the commit.
                If Not xxxInsere_EquivalenciaFontesImpressora(msknmImpressora.Text,
                        glfEquivalencia(lfnFonte).nmFonteOriginal,
                        glfEquivalencia(lfnFonte).tmFonteOriginal,
                        glfEquivalencia(lfnFonte).nmFonteConfigurado,
                        glfEquivalencia(lfnFonte).tmFonteConfigurado) Then Exit Sub
            End If
        Next
        supCommitTrans()
        supLimpaForm(Form)

        Exit Sub

L0:
        If supVerificaErro(Err) <> 2 Then Exit Sub
        supLimpaForm(Form)
        Exit Sub

L1:
        If supTrataErro(Err, "") Then Stop
    End Sub
    Public Sub sbbButtonBar_Limpa()
        Try
            Dim lfc_Equivalencia As DAORecordset
            ' Exclui is enabled only when rows for this printer already exist, so it is offered
            ' only for something stored.
            If Not xxxConsulta_EquivalenciaImpressora_nmImpressora(glfNomeImpressora, lfc_Equivalencia) Then Exit Sub
            sbbButtonBar.Buttons("Exclui").Enabled = Not lfc_Equivalencia.EOF
            lfc_Equivalencia.Close()

            ' Reloads the substitutes from the database, discarding unsaved grid edits.
            zzzCarregaEquivalencia()
            grdFontes.Rows = VB6ArrayMethods.UBound6(glfEquivalencia, 1)
            grdFontes.Refresh(0)
            ' Grava stays off until a font is changed or cleared in the grid.
            sbbButtonBar.Buttons("Grava").Enabled = False
            supVoltaCampo(msknmImpressora)
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

#Region " Rotinas de Acesso ao Banco de Dados "
    ''' <summary>
    ''' The printer name is trimmed and its apostrophes doubled before it is put into the SQL
    ''' literal. The result is supExecutaSQL's success flag.
    ''' </summary>
    Friend Function xxxApaga_EquivalenciaFontesImpressora(ByVal parnmImpressora As String) As Boolean
        'OBSERVAÇÃO: ESTA FUNÇÃO RETORNA FALSE SE HOUVER UM ERRO DE EXECUÇÃO
        Dim lfnOpcoesSQL As Integer
        lfnOpcoesSQL = 512

        Dim lfsComando As String
        lfsComando = ""
        lfsComando = lfsComando & "DELETE FROM EquivalenciaFontesImpressora"
        lfsComando = lfsComando & " WHERE nmImpressora = '" & supDuplicaApostrofo(Trim(parnmImpressora)) & "'"

        xxxApaga_EquivalenciaFontesImpressora = supExecutaSQL(lfsComando, lfnOpcoesSQL, Nothing)
    End Function
    Friend Function xxxConsulta_EquivalenciaImpressora_nmImpressora(ByVal parnmImpressora As String, ByRef parRetorno As DAORecordset) As Object
        Dim lfsComando As String
        lfsComando = ""
        lfsComando = lfsComando & "SELECT *"
        lfsComando = lfsComando & " FROM EquivalenciaFontesImpressora"
        lfsComando = lfsComando & " WHERE nmImpressora = '" & supDuplicaApostrofo(Trim(parnmImpressora)) & "'"

        xxxConsulta_EquivalenciaImpressora_nmImpressora = supConsultaSQL(lfsComando, 512, Nothing, parRetorno)
    End Function
    ''' <summary>
    ''' Looks up the substitute for one printer/font/size. The size is concatenated unquoted, so it
    ''' must be numeric text; sizes come from zzzAdicionaFonte, which stores Val of the size.
    ''' </summary>
    Friend Function xxxConsulta_EquivalenciaImpressora_nmImpressora_nmFonteOriginal(ByVal parnmImpressora As String, ByVal parnmFonteOriginal As String, ByVal parnrTamanhoFonteOriginal As String, ByRef parRetorno As DAORecordset) As Object
        Dim lfsComando As String
        lfsComando = ""
        lfsComando = lfsComando & "SELECT nmFonteConfigurado, nrTamanhoFonteconfigurado"
        lfsComando = lfsComando & " FROM EquivalenciaFontesImpressora"
        lfsComando = lfsComando & " WHERE nmImpressora = '" & supDuplicaApostrofo(Trim(parnmImpressora)) & "'"
        lfsComando = lfsComando & " AND nmFonteOriginal = '" & supDuplicaApostrofo(parnmFonteOriginal) & "'"
        lfsComando = lfsComando & " AND nrTamanhoFonteOriginal = " & parnrTamanhoFonteOriginal

        xxxConsulta_EquivalenciaImpressora_nmImpressora_nmFonteOriginal = supConsultaSQL(lfsComando, 512, Nothing, parRetorno)

    End Function
    ''' <summary>
    ''' Reads every report definition; Form_Load takes the title, two header and data fonts of each.
    ''' </summary>
    Friend Function xxxConsulta_ParametrosRelatorios(ByRef parRetorno As DAORecordset) As Boolean
        Dim lfsComando As String
        lfsComando = ""
        lfsComando = lfsComando & "SELECT *"
        lfsComando = lfsComando & " FROM ParametrosRelatorio"

        xxxConsulta_ParametrosRelatorios = supConsultaSQL(lfsComando, 512, Nothing, parRetorno)

    End Function
    ''' <summary>
    ''' Builds the INSERT with quoted, apostrophe-doubled names and trimmed, unquoted sizes. An
    ''' empty size would leave a gap in the VALUES list.
    ''' </summary>
    Friend Function xxxInsere_EquivalenciaFontesImpressora(ByVal parnmImpressora As String,
        ByVal parnmFonteOriginal As String,
        ByVal parnrTamanhoFonteOriginal As String,
        ByVal parnmFonteConfigurado As String,
        ByVal parnrTamanhoFonteConfigurado As String) As Boolean
        Dim lfnOpcoesSQL As Integer
        lfnOpcoesSQL = 512

        Dim lfsComando As String
        lfsComando = ""
        lfsComando = lfsComando & "INSERT INTO EquivalenciaFontesImpressora (nmImpressora, nmFonteOriginal, nrTamanhoFonteOriginal, nmFonteConfigurado, nrTamanhoFonteConfigurado)"
        lfsComando = lfsComando & " VALUES ('" & supDuplicaApostrofo(Trim(parnmImpressora)) & "'"
        lfsComando = lfsComando & ", '" & supDuplicaApostrofo(Trim(parnmFonteOriginal)) & "'"
        lfsComando = lfsComando & ", " & Trim(parnrTamanhoFonteOriginal)
        lfsComando = lfsComando & ", '" & supDuplicaApostrofo(Trim(parnmFonteConfigurado)) & "'"
        lfsComando = lfsComando & ", " & Trim(parnrTamanhoFonteConfigurado) & ")"

        xxxInsere_EquivalenciaFontesImpressora = supExecutaSQL(lfsComando, lfnOpcoesSQL, Nothing)
    End Function
#End Region

#Region " Rotinas locais "
    ''' <summary>
    ''' Adds a font/size pair only if it is not already in the list. Names are compared
    ''' case-insensitively after trimming, and sizes numerically. For example "ARIAL ","10.0"
    ''' matches an existing "Arial","10", because Val gives 10 for both.
    ''' </summary>
    Private Sub zzzAdicionaFonte(ByVal parNome As String, ByVal parTamanho As String)

        If Trim(parNome) = "" Then Exit Sub
        ' Val of a blank or non-numeric size is 0, so such entries are skipped.
        If Val(parTamanho) = 0 Then Exit Sub

        Dim lfnFonte As Short
        For lfnFonte = 1 To VB6ArrayMethods.UBound6(glfEquivalencia, 1)
            If UCase(glfEquivalencia(lfnFonte).nmFonteOriginal) = UCase(Trim(parNome)) And
                    Val(glfEquivalencia(lfnFonte).tmFonteOriginal) = Val(parTamanho) Then
                Exit Sub
            End If
        Next
        ' Grows the array by one, keeping existing entries. The new pair takes the last slot, so
        ' the order follows first appearance in the report definitions.
        ReDim Preserve glfEquivalencia(VB6ArrayMethods.UBound6(glfEquivalencia, 1) + 1)
        glfEquivalencia(VB6ArrayMethods.UBound6(glfEquivalencia, 1)).nmFonteOriginal = Trim(parNome)
        ' Under Option Strict Off the numeric Val result is converted back to text, so "10.0" is
        ' stored as "10".
        glfEquivalencia(VB6ArrayMethods.UBound6(glfEquivalencia, 1)).tmFonteOriginal = Val(parTamanho)
    End Sub
    Private Sub zzzCarregaEquivalencia()
        Dim lfnFonte As Short
        ' Runs one query per font. A failed query exits the loop, leaving the remaining fonts with
        ' their substitutes cleared.
        For lfnFonte = 1 To VB6ArrayMethods.UBound6(glfEquivalencia, 1)
            ' Clears first so a font with no stored row shows an empty substitute instead of a
            ' stale one.
            glfEquivalencia(lfnFonte).nmFonteConfigurado = ""
            glfEquivalencia(lfnFonte).tmFonteConfigurado = ""
            Dim lfc_Equivalencia As DAORecordset
            If Not xxxConsulta_EquivalenciaImpressora_nmImpressora_nmFonteOriginal(msknmImpressora.Text,
                    glfEquivalencia(lfnFonte).nmFonteOriginal,
                    glfEquivalencia(lfnFonte).tmFonteOriginal, lfc_Equivalencia) Then Exit For
            If Not lfc_Equivalencia.EOF Then
                glfEquivalencia(lfnFonte).nmFonteConfigurado = lfc_Equivalencia("nmFonteConfigurado").Value
                glfEquivalencia(lfnFonte).tmFonteConfigurado = lfc_Equivalencia("nrTamanhoFonteconfigurado").Value
            End If
            lfc_Equivalencia.Close()
        Next
    End Sub
    Private Function zzzExibeDialogoFonte() As Boolean
        ' Errors from showing the dialog are not raised; the result reports them instead.
        On Error Resume Next
        dlgFontes.Action = 4
        ' True only when showing the dialog raised no error and a font name came back, so callers
        ' change nothing otherwise.
        zzzExibeDialogoFonte = (Err.Number = 0 And dlgFontes.FontName <> "")
    End Function
#End Region

    Public Sub New(ByVal parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    Public Property msknmImpressora As ISUMask
    Public Property sbbButtonBar As ISUButtonBar
    Public Property grdFontes As ISUGrid
    Public Property dlgFontes As SUCommonDialog

End Class
