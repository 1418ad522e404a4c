' Drives a form that saves a SQL script against one of the configured connections and loads saved
' scripts back into the form. Form_Load fills the database list from the connection recordset held
' in glfConexoes, so the Conexoes property has to be set before the form loads. Saving takes the
' script either from the text box or from a .sql file, tags the description with the current user
' and hands it to GravaScript. Outside the desktop environment, opening shows a path frame that
' cmdWProcessaArquivoScript_Click completes or cmdWFechaArquivoScript_Click cancels. Both the
' desktop and frame paths refill the fields through zzzConfirmaProcessamentoScript.
Imports LannoLia.modTALMERIA, PrilaLio

Public Class clrGeradorScript
    Inherits SUControlador

    Public Sub New(parForm As ISUForm)
        MyBase.New(parForm)
    End Sub

    ''' <summary>
    ''' Used by every handler but set only through Conexoes; if it is still Nothing, Form_Load fails
    ''' at its first use and the error goes to supTrataErro.
    ''' </summary>
    Dim glfConexoes As clsConexoes

    Public WriteOnly Property Conexoes As clsConexoes
        Set(value As clsConexoes)
            glfConexoes = value
        End Set
    End Property

    Public WithEvents lblAutor As PrilaLio.ISULabel
    Public WithEvents cboDatabase As PrilaLio.ISUComboBox
    Public WithEvents mskArquivo As PrilaLio.ISUMask
    Public WithEvents optArquivo As PrilaLio.ISUOptionButton
    Public WithEvents mskScript As PrilaLio.ISUMask
    Public WithEvents optScript As PrilaLio.ISUOptionButton
    Public WithEvents sbbButtonBar As PrilaLio.ISUButtonBar
    Public WithEvents mskDescricao As PrilaLio.ISUMask
    Public WithEvents fraWDetalhamento As PrilaLio.ISUFrame
    Public WithEvents fraWObterArquivoScript As PrilaLio.ISUFrame
    Public WithEvents mskWObterArquivoScript As PrilaLio.ISUMask
    Public WithEvents cmdWFechaArquivoScript As PrilaLio.ISUCommandButton
    Public WithEvents cmdWProcessaArquivoScript As PrilaLio.ISUCommandButton

#Region "EVENTOS DE CONTROLE"
    Public Sub cmdWFechaArquivoScript_Click()
        ' Cancels the path prompt and hands the detail frame back without loading anything.
        fraWObterArquivoScript.Visible = False
        fraWDetalhamento.Enabled = True
    End Sub
    Public Sub cmdWProcessaArquivoScript_Click()
        Dim vsConexao As String = ""
        Dim vsDescricao As String = ""
        Dim vsScript As String = ""
        Dim vsObjeto As String = ""

        Try

            If Not supCampoPreenchido(mskWObterArquivoScript) Then Exit Sub

            ' When LerArquivoScript returns False the prompt stays open and the detail frame stays
            ' disabled, so the user can correct the path.
            If Not glfConexoes.LerArquivoScript(mskWObterArquivoScript.Text, vsDescricao, vsScript, vsConexao, vsObjeto) Then
                Exit Sub
            End If

            zzzConfirmaProcessamentoScript(vsConexao, vsScript, vsObjeto)

            fraWDetalhamento.Enabled = True
            fraWObterArquivoScript.Visible = False

            supVoltaCampo(mskDescricao)

        Catch ex As Exception
            ' A True result from supTrataErro reaches Stop, which breaks into an attached
            ' debugger.
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub
    Public Sub Form_Load()
        Try
            supAtribuiIcone(Form)
            supCentralizaForm(Form)

            lblAutor.Caption = supRetornaNomeUsuarioComputador()

            ' Rewinds the shared recordset so every connection is listed even if an earlier reader
            ' left it at the end.
            glfConexoes.Conexoes.MoveFirst()

            Do While Not glfConexoes.Conexoes.EOF
                cboDatabase.AddItem(glfConexoes.Conexoes.FieldByName("Nome").AsString, -1)
                glfConexoes.Conexoes.MoveNext()
            Loop

            ' A single connection is selected for the user; otherwise nothing is selected and
            ' sbbButtonBar_Grava refuses to save until one is chosen.
            If cboDatabase.ListCount = 1 Then
                cboDatabase.ListIndex = 0
            Else
                cboDatabase.ListIndex = -1
            End If

            optScript.Value = True
            optArquivo.Value = False

            ' Outside the desktop the path prompt starts hidden and the details editable, which is
            ' the state sbbButtonBar_OutrosEventos later reverses.
            If Not supAmbienteDesktop() Then
                fraWDetalhamento.Enabled = True
                fraWObterArquivoScript.Visible = False
            End If

            supVoltaCampo(mskDescricao)

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub
    Public Sub mskArquivo_ButtonClick()
        Dim objDialogos As New clsDialogos()

        Try
            objDialogos.Filtro = "Arquivos de script SQL (*.sql)|*.sql|Todos os arquivos (*.*)|*.*"
            mskArquivo.Text = objDialogos.SelecionaArquivo(0)

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub
    Public Sub optArquivo_Click() Handles optArquivo.Click
        Try
            mskArquivo.Enabled = True
            mskScript.Enabled = False

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub
    Public Sub optScript_Click() Handles optScript.Click
        Try
            mskArquivo.Enabled = False
            mskScript.Enabled = True

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub
    Public Sub sbbButtonBar_Grava()
        Dim vsCodigo As String = ""
        Dim vsDescricao As String = ""
        Dim vsScript As String = ""

        Try

            If cboDatabase.ListIndex = -1 Then
                supSMsgBox("Este campo tem conteúdo obrigatório.", vbExclamation)
                supVoltaCampo(cboDatabase)
                Exit Sub
            End If

            ' The option buttons decide the source here, so text left in the disabled field is
            ' ignored.
            If optScript.Value Then
                If Not supCampoPreenchido(mskScript) Then Exit Sub

                vsScript = mskScript.Text
            Else
                If Not supCampoPreenchido(mskArquivo) Then Exit Sub

                ' An empty result from Dir6 is taken as the file being absent.
                If VBLibrary.VB6Methods.Dir6(mskArquivo.Text, FileAttribute.Normal) = "" Then
                    supSMsgBox("O arquivo não existe ou foi excluído.", vbExclamation)
                    Exit Sub
                End If

                ' A zero-length file is rejected before it is read, so an empty script is never
                ' saved from a file.
                If FileLen(mskArquivo.Text) = 0 Then
                    supSMsgBox("O arquivo está vazio.", vbExclamation)
                    Exit Sub

                End If

                vsScript = zzzLeTodoTexto(mskArquivo.Text)

            End If

            ' The connection code is the 1-based list position: the third entry, ListIndex 2, is
            ' saved as "3", and zzzConfirmaProcessamentoScript reverses this.
            vsCodigo = cboDatabase.ListIndex + 1
            vsDescricao = mskDescricao.Text

            ' The author line added here is what zzzConfirmaProcessamentoScript cuts off when the
            ' script is loaded again.
            vsDescricao = vsDescricao & vbCrLf & "Por: " & lblAutor.Caption

            If glfConexoes.GravaScript(vsCodigo, vsDescricao, vsScript) Then
                ' The form closes after a successful save only outside the desktop environment; on
                ' the desktop it stays open.
                If Not supAmbienteDesktop() Then
                    supFechaForm(Form)
                End If
            End If

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub
    Public Sub sbbButtonBar_OutrosEventos(parEvento As String)
        Dim vsDescricao As String = ""
        Dim vsScript As String = ""
        Dim vsRetorno As String = ""
        Dim vsBanco As String = ""
        Dim vsObjeto As String = ""

        Try

            If Not glfConexoes.AbreScript(vsDescricao, vsScript, vsRetorno, vsBanco, vsObjeto) Then Exit Sub

            ' Outside the desktop nothing is loaded yet: the details are locked and the path frame
            ' is shown until one of its two buttons closes it.
            If Not supAmbienteDesktop() Then
                fraWDetalhamento.Enabled = False
                fraWObterArquivoScript.Visible = True
            Else
                zzzConfirmaProcessamentoScript(vsBanco, vsRetorno, vsObjeto)
            End If

        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub
#End Region

#Region "FUNCOES PRIVADAS"

    Private Function zzzConfirmaProcessamentoScript(parBanco As String,
                                                    parDescricao As String,
                                                    parScript As String) As String

        If supInStr(parDescricao, "Por: ") Then
            ' Keeps only the text before the first "Por: ", matched case-insensitively, and drops
            ' the line break that precedes it. Any "Por: " the user typed in the description also cuts
            ' it there.
            parDescricao = Left(parDescricao, InStr(1, parDescricao, "Por: ", vbTextCompare) - 1)
            If Right(parDescricao, 2) = vbCrLf Then parDescricao = Left(parDescricao, Len(parDescricao) - 2)
        End If

        ' Reverses the 1-based code: "3" gives Val 3 and ListIndex 2, while an empty or
        ' non-numeric code gives Val 0 and ListIndex -1, leaving no database selected.
        cboDatabase.ListIndex = CShort(Val(parBanco)) - 1
        mskDescricao.Text = parDescricao
        mskScript.Text = parScript

    End Function
    Private Function zzzLeTodoTexto(parCaminho As String) As String

        ' Reads the whole file in one call, as UTF-8 unless a byte-order mark indicates another
        ' encoding.
        zzzLeTodoTexto = System.IO.File.ReadAllText(parCaminho)

    End Function

#End Region

End Class
