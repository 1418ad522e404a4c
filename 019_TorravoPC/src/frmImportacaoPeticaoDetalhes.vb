' A form that takes the target area, action type, subject and an optional agency code, then
' imports the petition ids passed to its constructor through the controller's ImportarPeticoesAR
' and shows the returned list in frmImportacaoPeticaoResultado. Area, action type, agency and
' subject are checked as focus leaves each field: an empty looked-up description rejects the code.
' Action type is looked up using the area text, and subject using both area and action type, so
' those fields depend on the ones before them. The Grava button is turned off by Limpa and turned
' on only when focus leaves the agency field. The progress control, controller and id list are
' each created on first use and then reused.
Imports System.ServiceModel
Imports LannoLia.modTALMERIA
Imports LannoLia.modSUSQL
Imports IXRORA.Controlador

Public Class frmImportacaoPeticaoDetalhes

#Region "Propriedades"

    Public ReadOnly Property ControleProgresso As TORRAVO.Utils.ControleProgresso
        Get
            ' Created and added to the form's Controls only on first access, so every later call
            ' reuses the same instance.
            If _controleProgresso Is Nothing Then
                _controleProgresso = New TORRAVO.Utils.ControleProgresso()
                Me.Controls.Add(_controleProgresso)
            End If
            Return _controleProgresso
        End Get
    End Property
    Private _controleProgresso As TORRAVO.Utils.ControleProgresso

    Private ReadOnly Property Controlador As IProcessoControlador
        Get
            ' One controller per form instance, created on first use.
            If _peticaoControlador Is Nothing Then
                _peticaoControlador = New ProcessoControlador()
            End If

            Return _peticaoControlador
        End Get
    End Property
    Private _peticaoControlador As IProcessoControlador

    Private Property IdsPeticoes As IList(Of Int32)
        Get
            ' The getter never returns Nothing: if the constructor was given Nothing, an empty
            ' list is created and used instead.
            If _idsPeticoes Is Nothing Then
                _idsPeticoes = New List(Of Int32)()
            End If

            Return _idsPeticoes
        End Get
        Set(value As IList(Of Int32))
            _idsPeticoes = value
        End Set
    End Property
    Private _idsPeticoes As IList(Of Int32)

    ''' <summary>
    ''' The petitions chosen in frmImportacaoPeticao, which Grava imports with the area, action type,
    ''' subject and agency typed here.
    ''' </summary>
    Public Sub New(ByVal pIdsPeticoes As IList(Of Int32))
        MyBase.New()
        IdsPeticoes = pIdsPeticoes
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        MyBase.ObjectIsInitializing = False
    End Sub

#End Region


#Region "Form"

    Private Sub frmImportacaoCDA_Load() Handles Me.Load

        Call subPoeHelpContexIdObjetos(Me)

        Call supAtribuiPermissaoBotoes(Me)

        Call supCentralizaForm(Me)

        ' Ends by running the Limpa handler, so the form opens with empty fields and Grava
        ' disabled.
        Call sbbButtonBar_Limpa()

    End Sub

    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa

        ' Grava stays off until focus leaves mskcdOrgao.
        sbbButtonBar.ButtonEnabled("Grava") = False

        Call mskArea.Clear()
        Call mskTipoAcao.Clear()
        Call mskcdOrgao.Clear()
        Call mskAssunto.Clear()

        mskArea.Focus()
    End Sub

    Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava

        Try
            If supCampoPreenchido(mskArea) = False Then Exit Sub
            If supCampoPreenchido(mskTipoAcao) = False Then Exit Sub
            If supCampoPreenchido(mskAssunto) = False Then Exit Sub

            ' The whole bar is disabled while the import runs so it cannot be started twice;
            ' Finally turns it back on on every path.
            sbbButtonBar.Enabled = False
            sbbButtonBar.ButtonEnabled("Grava") = False

            'valores necessários
            Dim cdAreaDestino As Int32 = Convert.ToInt32(mskArea.Text)
            Dim cdTipoAcao As Int32 = Convert.ToInt32(mskTipoAcao.Text)
            Dim cdAssunto As Int32 = Convert.ToInt32(mskAssunto.Text)
            ' The agency is optional: an empty text becomes 0 (for example "" gives 0 and "15"
            ' gives 15), while the other three codes must be filled in.
            Dim cdOrgao As Int32 = If(String.IsNullOrEmpty(mskcdOrgao.Text), 0, Convert.ToInt32(mskcdOrgao.Text))

            ControleProgresso.TipoControle = TORRAVO.Utils.TipoControleProgresso.Infinito
            ControleProgresso.Informacao = "Importando processos do GOVBR AR..."

            ControleProgresso.Show()

            ' Blocks until the import returns; the progress control is passed in so the controller
            ' can update it.
            Dim ret As IList(Of DTORetornoImportacaoPeticao) = Controlador.ImportarPeticoesAR(IdsPeticoes, cdAreaDestino, cdTipoAcao, cdAssunto, cdOrgao, ControleProgresso)

            ' resultado
            Dim resultado As New frmImportacaoPeticaoResultado(ret)
            resultado.ShowDialog()
            resultado.Dispose()

            ' Clears, closes the progress control and closes this form only after the result
            ' dialog has been dismissed.
            supLimpaForm(Nothing)
            ControleProgresso.Fechar()
            Me.Close()
        Catch ex As EndpointNotFoundException
            ControleProgresso.Fechar()
            sbbButtonBar.ButtonEnabled("Grava") = False
            supSMsgBox("O serviço GOVBR AR - Integração não foi inicializado ou o endereço de acesso não está configurado corretamente.", 16)
        Catch ex As Exception
            ControleProgresso.Fechar()
            sbbButtonBar.ButtonEnabled("Grava") = False

            ' Rolls back only when glbInTransacao shows a transaction is still open.
            If glbInTransacao Then Call supRollback()

            supSMsgBox(ex.Message, 16)
        Finally
            sbbButtonBar.Enabled = True
        End Try

    End Sub

    Private Sub mskArea_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskArea.Leave
        Try

            If supValidaCampo(mskArea) = False Then Exit Sub
            If supCampoPreenchido(mskArea) = False Then Exit Sub


            ' An empty description returned by a lookup means the code was not found, so the user
            ' is warned and the field is handed to supVoltaCampo.
            If String.IsNullOrWhiteSpace(mskArea.Text) = False Then
                mskArea.Description = ProcuraArea(mskArea.Text)

                If String.IsNullOrWhiteSpace(mskArea.Description) Then
                    supSMsgBox("Área não cadastrada!", 48)
                    supVoltaCampo(mskArea)
                    Exit Sub
                End If
            Else
                mskArea.Description = String.Empty
            End If

        Catch ex As Exception
            supSMsgBox(ex.Message, 16)
        End Try
    End Sub

    Private Sub mskTipoAcao_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskTipoAcao.Leave
        Try
            If supValidaCampo(mskTipoAcao) = False Then Exit Sub

            If supCampoPreenchido(mskTipoAcao) = False Then
                mskTipoAcao.Description = String.Empty
                Exit Sub
            End If

            ' The lookup uses the current area text, so changing the area afterwards does not
            ' recheck this description.
            mskTipoAcao.Description = ProcuraTipoAcao(mskArea.Text, mskTipoAcao.Text)
            If String.IsNullOrWhiteSpace(mskTipoAcao.Description) Then
                supSMsgBox("Tipo de Ação não cadastrado!", 48)
                supVoltaCampo(mskTipoAcao)
                Exit Sub
            End If

        Catch ex As Exception
            supSMsgBox(ex.Message, 16)
        End Try
    End Sub

    Private Sub mskcdOrgao_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskcdOrgao.Leave
        Try
            ' Grava is enabled before any check, and a failed lookup below turns it off again.
            sbbButtonBar.ButtonEnabled("Grava") = True

            If supValidaCampo(mskcdOrgao) = False Then Exit Sub

            ' Val returns 0 for blank or zero text, so no agency skips the lookup and leaves Grava
            ' enabled.
            If Val(mskcdOrgao.Text) = 0 Then
                mskcdOrgao.Description = String.Empty
                Exit Sub
            End If

            mskcdOrgao.Description = ProcuraOrgao(mskcdOrgao.Text)
            If String.IsNullOrWhiteSpace(mskcdOrgao.Description) Then
                sbbButtonBar.ButtonEnabled("Grava") = False
                supSMsgBox("Órgão não cadastrado!", 48)
                supVoltaCampo(mskcdOrgao)
                Exit Sub
            End If

        Catch ex As Exception
            supSMsgBox(ex.Message, 16)
        End Try
    End Sub

    Private Sub mskAssunto_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskAssunto.Leave
        Try
            If supValidaCampo(mskAssunto) = False Then Exit Sub
            If supCampoPreenchido(mskAssunto) = False Then
                mskAssunto.Description = String.Empty
                Exit Sub
            End If


            ' The lookup depends on both area and action type, so both should be valid before the
            ' subject is entered.
            mskAssunto.Description = ProcuraAssunto(mskArea.Text, mskTipoAcao.Text, mskAssunto.Text)
            If String.IsNullOrWhiteSpace(mskAssunto.Description) Then
                supSMsgBox("Assunto não cadastrado!", 48)
                supVoltaCampo(mskAssunto)
                Exit Sub
            End If


        Catch ex As Exception
            supSMsgBox(ex.Message, 16)
        End Try
    End Sub

#End Region

End Class
