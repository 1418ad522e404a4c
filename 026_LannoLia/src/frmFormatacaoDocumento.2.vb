' Most events from this form's controls are passed unchanged to Controlador, and key arguments go
' by reference so the controller may rewrite them. The three formatter option buttons are handled
' here instead: each copies the image of its matching picture box into picFormatadorP, so the
' preview follows the selected option. Construction runs the designer setup with
' ObjectIsInitializing raised. Disposal releases the designer's component container before the
' base form cleans up.
Imports LannoLia.modTALMERIA

Partial Public Class frmFormatacaoDocumento
    Inherits PrilaLio.SUForm
    Implements ISUFormControlado(Of clrFormatacaoDocumento)

    'Exigido pelo Windows Form Designer

    Private Sub msknmArquivoFisico_KeyPress(ByRef KeyAscii As Short) Handles msknmArquivoFisico.KeyPress
        ' KeyAscii is ByRef, so whatever value the controller leaves in it is what this handler's
        ' caller sees afterwards.
        Controlador.msknmArquivoFisico_KeyPress(KeyAscii)
    End Sub

    '----------------------------------------------------------------------------------------
    Private Sub msknmArquivoFisico_LostFocus() Handles msknmArquivoFisico.LostFocus
        ' Leaving the physical-file field hands any checking of its value to the controller.
        Controlador.msknmArquivoFisico_LostFocus()
    End Sub

    '----------------------------------------------------------------------------------------
    Private Sub msknmDocumentoPara_LostFocus() Handles msknmDocumentoPara.LostFocus
        Controlador.msknmDocumentoPara_LostFocus()
    End Sub

    '----------------------------------------------------------------------------------------
    Private Sub optFormatadorP_000_Click() Handles optFormatadorP_000.Click
        ' Any failure while copying the image goes to supTrataErro rather than escaping the click
        ' handler.
        Try
            'UPGRADE_WARNING: Couldn't resolve default property of object spiFormatador.Picture. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            picFormatadorP.Picture = picFormatador_000.Picture
        Catch ex As Exception
            ' Stop breaks into the debugger only when supTrataErro returns True; otherwise the
            ' click simply ends with the preview unchanged.
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    '----------------------------------------------------------------------------------------
    Private Sub optFormatadorP_001_Click() Handles optFormatadorP_001.Click
        ' Same pattern as option 000, using the second source picture box.
        Try
            'UPGRADE_WARNING: Couldn't resolve default property of object spiFormatador.Picture. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            picFormatadorP.Picture = picFormatador_001.Picture
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    '----------------------------------------------------------------------------------------
    Private Sub optFormatadorP_002_Click() Handles optFormatadorP_002.Click
        ' Same pattern again, using the third source picture box.
        Try
            'UPGRADE_WARNING: Couldn't resolve default property of object spiFormatador.Picture. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            picFormatadorP.Picture = picFormatador_002.Picture
        Catch ex As Exception
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

    '----------------------------------------------------------------------------------------
    Private Sub sbbButtonBar_Exclui() Handles sbbButtonBar.Exclui
        Controlador.sbbButtonBar_Exclui()
    End Sub

    '----------------------------------------------------------------------------------------
    Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
        Controlador.sbbButtonBar_Limpa()
    End Sub

    '----------------------------------------------------------------------------------------
    Private Sub sbbButtonBar_OutrosEventos(ByVal parEvento As String) Handles sbbButtonBar.OutrosEventos
        ' Button bar events without a dedicated handler arrive here, identified only by the
        ' parEvento string, which the controller interprets.
        Controlador.sbbButtonBar_OutrosEventos(parEvento)
    End Sub

    '----------------------------------------------------------------------------------------
    Private Sub timConsultaEditor_Timer() Handles timConsultaEditor.Timer
        ' Each timer tick is forwarded; whatever polling happens on it is done by the controller.
        Controlador.timConsultaEditor_Timer()
    End Sub

    '----------------------------------------------------------------------------------------
    Private Sub tvwDocumentos_Click() Handles tvwDocumentos.Click
        Controlador.tvwDocumentos_Click()
    End Sub

    '----------------------------------------------------------------------------------------
    Private Sub tvwDocumentos_DblClick() Handles tvwDocumentos.DblClick
        Controlador.tvwDocumentos_DblClick()
    End Sub

    '----------------------------------------------------------------------------------------
    Private Sub tvwDocumentos_KeyPress(ByRef KeyAscii As Short) Handles tvwDocumentos.KeyPress
        Controlador.tvwDocumentos_KeyPress(KeyAscii)
    End Sub

    '----------------------------------------------------------------------------------------
    Private Sub tvwDocumentos_KeyUp(ByRef KeyCode As Short, ByRef Shift As Short) Handles tvwDocumentos.KeyUp
        ' KeyCode and Shift are both ByRef, so the controller can alter either one before the
        ' handler returns.
        Controlador.tvwDocumentos_KeyUp(KeyCode, Shift)
    End Sub

    'Adicionada durante importação.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        ' The overridable InitializeComponents is called after the base constructor, so the
        ' control-building step can run with ObjectIsInitializing set.
        Me.InitializeComponents()
    End Sub

    'Adicionada durante importação.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub InitializeComponents()
        Me.ObjectIsInitializing = True
        InitializeComponent()
        Me.ObjectIsInitializing = False
    End Sub

    'Adicionada durante importação.
    'Form esta sobrescrevendo Dispose para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As System.Boolean)
        Try
            ' components stays Nothing when the designer created no container-owned components, so
            ' the check avoids calling Dispose on Nothing.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Being in Finally, the base form's Dispose runs even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
