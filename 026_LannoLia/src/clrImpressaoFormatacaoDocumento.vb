''' <summary>
''' Lets the user pick a document model from a tree and stores the matching key from a parallel list
''' box in the shared glbItemSelect, or resets glbItemSelect to Null on cancel. Outside the desktop
''' environment, both buttons also close the form, and cancel also sets glbRelatorioCancelado.
''' </summary>
Public Class clrImpressaoFormatacaoDocumento
	Inherits SUControlador

    Public WithEvents cmdCancelaDocumento As PrilaLio.ISUCommandButton
    Public WithEvents cmdConfirmaDocumento As PrilaLio.ISUCommandButton
    Public WithEvents lstChaves As PrilaLio.ISUListBox
    Public WithEvents tvwDocumentos As PrilaLio.ISUTreeView

    Public Sub cmdCancelaDocumento_Click()
        ' The selection is cleared before the environment check, so it is Null in every
        ' environment.
        modTALMERIA.glbItemSelect = VBLibrary.VB6VariantMethods.Null6
        If Not modTALMERIA.supAmbienteDesktop() Then
            modSUPRINT.glbRelatorioCancelado = True
            modTALMERIA.supFechaForm(Form)
        End If
    End Sub

    Public Sub cmdConfirmaDocumento_Click()
        Try
            ' In the desktop environment, a click is ignored unless the confirm button holds
            ' focus.
            If modTALMERIA.supAmbienteDesktop() AndAlso Not modTALMERIA.supContemFoco(cmdConfirmaDocumento) Then
                Exit Sub
            End If
            If tvwDocumentos.SelectedItem Is Nothing Then
                modTALMERIA.supSMsgBox("Você deve selecionar um modelo de documento.", 48)
                Exit Sub
            End If
            ' Tree node indexes start at 1 and list box entries start at 0, so node 1 reads
            ' lstChaves entry 0. This only works if both controls are filled in the same order.
            modTALMERIA.glbItemSelect = lstChaves.List(tvwDocumentos.SelectedItem.Index - 1)
            If Not modTALMERIA.supAmbienteDesktop() Then
                modTALMERIA.supFechaForm(Form)
            End If
        Catch ex As Exception
            ' Errors go to supTrataErro, and the debugger breaks only when it returns True.
            If modTALMERIA.supTrataErro(Err(), "") Then
                Debugger.Break()
            End If
        End Try
    End Sub

    Public Sub Form_Load()
        Try
            DirectCast(cmdCancelaDocumento, PrilaLio.ISUControl).Enabled = True
            DirectCast(cmdConfirmaDocumento, PrilaLio.ISUControl).Enabled = True
            DirectCast(tvwDocumentos, PrilaLio.ISUControl).Enabled = True
        Catch ex As Exception
            If modTALMERIA.supTrataErro(Err(), "") Then
                Debugger.Break()
            End If
        End Try
    End Sub

    Public Sub New(parForm As PrilaLio.ISUForm)
        MyBase.New(parForm)
    End Sub
End Class
