' Windows form whose behaviour lives almost entirely in a clrFormatacaoDocumento controller, which
' is built lazily the first time Controlador is read. CriaAssociaControlador passes the form to
' the controller and hands it references to the form's controls, plus a new rich text box that is
' not placed on the form. The Caminho and IgnoraLog properties and every event handler pass
' straight through to that one cached controller. Form_Load lays out three full-size panels before
' it calls the controller's own Form_Load.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmFormatacaoDocumento : Inherits PrilaLio.SUForm
    Implements ISUFormControlado(Of clrFormatacaoDocumento)

    ''' <summary>
    ''' Backing field for Controlador. It stays Nothing until the getter first runs, and only that
    ''' getter assigns it.
    ''' </summary>
    Private glfControlador As clrFormatacaoDocumento

#Region "Métodos Gerados por Windows Form Designer"
#Region "Códigos gerados pelo Windows Form Designer"

    Private components As System.ComponentModel.IContainer
#End Region 'Fim dos códigos gerados pelo Windows Form Designer
#End Region 'Fim dos Métodos Gerados por Windows Form Designer

#Region "Controlador"
    ''' <summary>
    ''' Shadows hides the base form's member of the same name. Code that reaches this form through a
    ''' PrilaLio.SUForm reference gets the base member, not this controller. Only references typed
    ''' as this class or as ISUFormControlado see this property.
    ''' </summary>
    Public Shadows ReadOnly Property Controlador As clrFormatacaoDocumento Implements ISUFormControlado(Of clrFormatacaoDocumento).Controlador
        Get
            ' The first read from any handler or property creates the controller, and later reads
            ' return the same instance. If nothing touched Controlador earlier, the
            ' Controlador.Form_Load call in Form_Load is what creates it.
            If glfControlador Is Nothing Then
                glfControlador = CriaAssociaControlador()
            End If
            Return glfControlador
        End Get
    End Property
    ''' <summary>
    ''' Each call builds a new controller. Only the one created through the Controlador getter is
    ''' stored, so a direct call gives back a separate instance that the event handlers never use.
    ''' </summary>
    Public Function CriaAssociaControlador() As clrFormatacaoDocumento Implements ISUFormControlado(Of clrFormatacaoDocumento).CriaAssociaControlador
        Dim lclControlador As clrFormatacaoDocumento

        ' The controller receives this form as a reference, so it can reach the form itself as
        ' well as the controls assigned below.
        lclControlador = New clrFormatacaoDocumento(Me)

        ' Each assignment copies the control reference held by the field at this moment. The
        ' controls must therefore already exist when the controller is first created, or the
        ' controller is left holding Nothing for them.
        With lclControlador
            .cmdCancelaCopia = cmdCancelaCopia
            .cmdCancelaPropriedades = cmdCancelaPropriedades
            .cmdCancelar = cmdCancelar
            .timConsultaEditor = timConsultaEditor
            .cmdOpenFinalizaFormatacao = cmdOpenFinalizaFormatacao
            .cmdConfirmaCopia = cmdConfirmaCopia
            .msknmDocumentoPara = msknmDocumentoPara
            .msknmArquivoFisico = msknmArquivoFisico
            .tvwDocumentos = tvwDocumentos
            .lstChaves = lstChaves
            .lblTipoDocumentoDe = lblTipoDocumentoDe
            .lblDocumentoDe = lblDocumentoDe
            .lblArquivoFisicoDe = lblArquivoFisicoDe
            .cmdConverteOpenHtml = cmdConverteOpenHtml
            .tvwConversao = tvwConversao
            .cmdConverteWordHtml = cmdConverteWordHtml
            .cmdConverteWordOpen = cmdConverteWordOpen
            .cmdExporta = cmdExporta
            .optFormatadorP_000 = optFormatadorP_000
            .optFormatadorP_001 = optFormatadorP_001
            .optFormatadorP_002 = optFormatadorP_002
            .lblnmArquivoFisicoP = lblnmArquivoFisicoP
            .cmdImporta = cmdImporta
            .cmdImportaTudo = cmdImportaTudo
            .lvwDocumentos = lvwDocumentos
            .picBotoesOpenOffice = picBotoesOpenOffice
            .cmdOpenIncluiCampoInformativo = cmdOpenIncluiCampoInformativo
            .cmdOpenIncluiCampoTabela = cmdOpenIncluiCampoTabela
            .cmdOpenRelatorioInformacoes = cmdOpenRelatorioInformacoes
            .cmdOpenRelatorioIntegridade = cmdOpenRelatorioIntegridade
            .cmdOpenVerificaIntegridade = cmdOpenVerificaIntegridade
            .cmdVolta = cmdVolta
            .panFormatacao = panFormatacao
            .panCopiar = panCopiar
            .panPropriedades = panPropriedades
            .picFormatadorP = picFormatadorP
            .sbbButtonBar = sbbButtonBar
            .panMensagem = panMensagem
            .fraDocumento = fraDocumento
            .fraAviso = fraAviso
            .fraOperacao = fraOperacao
            .lblCancelarOperacao = lblCancelarOperacao
            .lblnmArquivoFisico = lblnmArquivoFisico
            .lbldtAtualizacao = lbldtAtualizacao
            .lblNrVersao = lblNrVersao
            .lblnrVersaoWord = lblnrVersaoWord
            .lblnrGravacao = lblnrGravacao
            .lblTipoDocumentoPara = lblTipoDocumentoPara
            .lblTipoDocumentoP = lblTipoDocumentoP
            .lblnmDocumentoP = lblnmDocumentoP
            .lblinPermiteCopiaP = lblinPermiteCopiaP
            .lblinEspecieP = lblinEspecieP
            .lblnrVersaoP = lblnrVersaoP
            .lblnrCamposIncluidosP = lblnrCamposIncluidosP
            .lbldsTipoFormatadorP = lbldsTipoFormatadorP
            .lblnrVersaoInternaP = lblnrVersaoInternaP
            .lblnrVersaoModeloP = lblnrVersaoModeloP
            .lbldtAtualizacaoModeloP = lbldtAtualizacaoModeloP
            .lblnmFormatador = lblnmFormatador
            .lblMensagemFormatacao = lblMensagemFormatacao
            .lblMeCaption = lblMeCaption
            .lblEtapa = lblEtapa
            ' This is the only entry that is not an existing form control. The new SURichTextBox
            ' is handed to the controller and is not added to the form's controls here.
            .rtbEditorHTML = New PrilaLio.SURichTextBox
        End With

        Return lclControlador
    End Function
#End Region

#Region "Propriedades"
    ''' <summary>
    ''' Reading or writing this property goes through the Controlador getter. A value set before the
    ''' form loads therefore lands in the same controller that the handlers use later.
    ''' </summary>
    Public Property Caminho As String
        Get
            Return Controlador.Caminho
        End Get
        Set(value As String)
            Controlador.Caminho = value
        End Set
    End Property

    ''' <summary>
    ''' Typed as String and passed through unchanged. Its meaning is whatever the controller gives
    ''' IgnoraLog.
    ''' </summary>
    Public Property IgnoraLog As String
        Get
            Return Controlador.IgnoraLog
        End Get
        Set(value As String)
            Controlador.IgnoraLog = value
        End Set
    End Property
#End Region

#Region "Eventos"
    ''' <summary>
    ''' Every click handler takes no parameters and calls the controller method with the matching
    ''' name. To add a button, the control goes in CriaAssociaControlador and gets a forwarding
    ''' handler like these.
    ''' </summary>
    Private Sub cmdCancelaCopia_Click() Handles cmdCancelaCopia.Click
        Controlador.cmdCancelaCopia_Click()
    End Sub

    Private Sub cmdCancelaPropriedades_Click() Handles cmdCancelaPropriedades.Click
        Controlador.cmdCancelaPropriedades_Click()
    End Sub

    Private Sub cmdCancelar_Click() Handles cmdCancelar.Click
        Controlador.cmdCancelar_Click()
    End Sub

    Private Sub cmdConfirmaCopia_Click() Handles cmdConfirmaCopia.Click
        Controlador.cmdConfirmaCopia_Click()
    End Sub

    Private Sub cmdConverteOpenHtml_Click() Handles cmdConverteOpenHtml.Click
        Controlador.cmdConverteOpenHtml_Click()
    End Sub

    Private Sub cmdConverteWordHtml_Click() Handles cmdConverteWordHtml.Click
        Controlador.cmdConverteWordHtml_Click()
    End Sub

    Private Sub cmdConverteWordOpen_Click() Handles cmdConverteWordOpen.Click
        Controlador.cmdConverteWordOpen_Click()
    End Sub

    Private Sub cmdExporta_Click() Handles cmdExporta.Click
        Controlador.cmdExporta_Click()
    End Sub

    Private Sub cmdImporta_Click() Handles cmdImporta.Click
        Controlador.cmdImporta_Click()
    End Sub

    Private Sub cmdImportaTudo_Click() Handles cmdImportaTudo.Click
        Controlador.cmdImportaTudo_Click()
    End Sub

    Private Sub cmdOpenFinalizaFormatacao_Click() Handles cmdOpenFinalizaFormatacao.Click
        Controlador.cmdOpenFinalizaFormatacao_Click()
    End Sub

    Private Sub cmdOpenIncluiCampoInformativo_Click() Handles cmdOpenIncluiCampoInformativo.Click
        Controlador.cmdOpenIncluiCampoInformativo_Click()
    End Sub

    Private Sub cmdOpenIncluiCampoTabela_Click() Handles cmdOpenIncluiCampoTabela.Click
        Controlador.cmdOpenIncluiCampoTabela_Click()
    End Sub

    Private Sub cmdOpenRelatorioInformacoes_Click() Handles cmdOpenRelatorioInformacoes.Click
        Controlador.cmdOpenRelatorioInformacoes_Click()
    End Sub

    Private Sub cmdOpenRelatorioIntegridade_Click() Handles cmdOpenRelatorioIntegridade.Click
        Controlador.cmdOpenRelatorioIntegridade_Click()
    End Sub

    Private Sub cmdOpenVerificaIntegridade_Click() Handles cmdOpenVerificaIntegridade.Click
        Controlador.cmdOpenVerificaIntegridade_Click()
    End Sub

    Private Sub cmdVolta_Click() Handles cmdVolta.Click
        Controlador.cmdVolta_Click()
    End Sub

    ''' <summary>
    ''' KeyCode and Shift are passed ByRef to the controller. Any value it changes is visible to the
    ''' code that raised the event.
    ''' </summary>
    Private Sub Form_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short) Handles Me.KeyDown
        Controlador.Form_KeyDown(KeyCode, Shift)
    End Sub

    ''' <summary>
    ''' All three panels are stacked at the origin and sized to the form's scale area, so they
    ''' occupy the same space. This happens before the controller's Form_Load, so the controller
    ''' sees the final panel sizes.
    ''' </summary>
    Private Sub Form_Load() Handles MyBase.Load
        panFormatacao.Top = 0
        panCopiar.Top = 0
        panPropriedades.Top = 0
        panFormatacao.Left = 0
        panCopiar.Left = 0
        panPropriedades.Left = 0
        panFormatacao.Width = ScaleWidth
        panCopiar.Width = ScaleWidth
        panPropriedades.Width = ScaleWidth
        panFormatacao.Height = ScaleHeight
        panCopiar.Height = ScaleHeight
        panPropriedades.Height = ScaleHeight

        Controlador.Form_Load()
    End Sub

    ''' <summary>
    ''' Cancel and UnloadMode are passed ByRef. A value the controller writes to Cancel flows back
    ''' to the code that raised QueryUnload.
    ''' </summary>
    Private Sub Form_QueryUnload(ByRef Cancel As Short, ByRef UnloadMode As Short) Handles Me.QueryUnload
        Controlador.Form_QueryUnload(Cancel, UnloadMode)
    End Sub
#End Region

End Class
