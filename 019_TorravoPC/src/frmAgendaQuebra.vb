' Lets the user choose page-break and sort options for the agenda printout, keeping them in the
' shared globals glbAgendaQuebra and glbAgendaClassificacao. Form_Load resets both to defaults and
' centers the form, each option click overwrites one global with the clicked index, and OK or
' Cancel only unload the form, leaving the values as set.
Imports LannoLia.modTALMERIA

Partial Friend Class frmAgendaQuebra

    '*********************************************************************************************
    'Nome: frmAgendaQuebra
    'Data: 29 de março de 2001
    'Objetivo: Permitir escolher os parâmetros para a impressão da agenda
    '*********************************************************************************************
    'Procedimentos implementados
    '   -  cmdCancela_Click :
    '           Descarrega o formulário;
    '**********************************************************************************************
    'Procedimento: cmdCancela_Click
    'Objetivo: Cancelar
    '*******************************************************************
    Private Sub cmdCancela_Click() Handles cmdCancela.Click

        VBLibrary.VB6Methods.Unload6(Me)

    End Sub
    '************************************************************
    'Procedimento: cmdOK_Click
    'Objetivo: Inicializar a impressão
    '*******************************************************************
    Private Sub cmdOK_Click() Handles cmdOK.Click
        On Error GoTo TrataErro

        ' The choices already sit in the globals written by the option clicks, so closing the form
        ' is all OK does.
        VBLibrary.VB6Methods.Unload6(Me)

ExitTrataErro:
        Exit Sub

TrataErro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        ' supVerificaErro decides: 1 retries the failing statement with Resume, 2 clears the form,
        ' and any other result just leaves the sub.
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
        Exit Sub

    End Sub

    Private Sub Form_Load()
        On Error GoTo TrataErro

        Call subPoeHelpContexIdObjetos(Me)

        supAtribuiPermissaoBotoes(Me)

        ' With ScaleHeight 6000 and form Height 2000, Top = 3000 - 1000 = 2000, which centers the
        ' form over the MDI area.
        Me.top = mdiPrincipal.ScaleHeight / 2 - Me.height / 2
        Me.Left = mdiPrincipal.ScaleWidth / 2 - Me.Width / 2

        'Variáveis globais
        glbAgendaClassificacao = 0
        ' Reset on every load, so choices made in an earlier opening do not carry into a new one.
        glbAgendaQuebra = 1

ExitTrataErro:
        Exit Sub

TrataErro:
        VisualBasic6_Support.Screen6.MousePointer = VBLibrary.VBRUN.MousePointerConstants.vbDefault
        Select Case supVerificaErro(Err)
            Case 1
                Resume
            Case 2
                supLimpaForm(Me)
        End Select
        Exit Sub
    End Sub

    Private Sub optQuebrapagina_Click(ByRef Index As Short)

        glbAgendaQuebra = Index

    End Sub

    Private Sub optClassificacao_Click(ByRef Index As Short)

        glbAgendaClassificacao = Index

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        MyBase.ObjectIsInitializing = True
        InitializeComponent()
        optQuebraPagina = New VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)(New PrilaLio.SUOptionButton() {optQuebraPagina_001, optQuebraPagina_000})
        optClassificacao = New VBLibrary.VB6ControlArray(Of PrilaLio.SUOptionButton)(New PrilaLio.SUOptionButton() {optClassificacao_000, optClassificacao_001})
        MyBase.ObjectIsInitializing = False
    End Sub

End Class
