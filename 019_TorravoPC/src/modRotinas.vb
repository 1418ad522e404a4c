''' <summary>
''' The program's own routines that its forms call as SendKeys and IsNull, the codes of the
''' certificate occurrences and the process of the attached-documents screen.
''' </summary>
Module modRotinas

    ''' <summary>
    ''' The process whose attached documents frmConsultaDocAnexado lists, set by the screen that opens
    ''' it (frmProcesso, Consulta).
    ''' </summary>
    Public glbcdProcessoDocAnexo As Integer

    ''' <summary>
    ''' OcorrenciaCertidao.cdOcorrencia, the events of a certificate that go back to the AR. The other
    ''' callers write the numbers: 1 received (modPCARCETIL.9), 3 filing confirmed and 4 distribution
    ''' undone (frmProcesso.2, IntegracaoTgalnovioServico), 5 removed (frmExcCertidoesLote); 2 is the
    ''' process sent for filing (frmAtualizaEntradaTJ).
    ''' </summary>
    Public Enum enuOcorrenciaCertidao As Short
        CertidaoRecebida = 1
        ProcessoIncluidoFase = 2
        AjuizamentoConfirmado = 3
        DistribuicaoDesfeita = 4
        CertidaoEliminada = 5
    End Enum

    ''' <summary>
    ''' Sends keystrokes to the control that has the focus ("{TAB}" moves to the next field); with
    ''' parWait it returns after they are processed.
    ''' </summary>
    Public Sub SendKeys(ByVal parTeclas As String, Optional ByVal parWait As Boolean = False)
        If parWait Then
            System.Windows.Forms.SendKeys.SendWait(parTeclas)
        Else
            System.Windows.Forms.SendKeys.Send(parTeclas)
        End If
    End Sub

    ''' <summary>
    ''' True when the value, or the value of the field given, is Null.
    ''' </summary>
    Public Function IsNull(ByVal parValor As Object) As Boolean
        If TypeOf parValor Is VBLibrary.DAOField Then parValor = CType(parValor, VBLibrary.DAOField).Value
        Return VBLibrary.VB6VariantMethods.IsNull6(parValor)
    End Function

End Module
