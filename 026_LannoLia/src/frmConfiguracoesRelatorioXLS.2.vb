Partial Class frmConfiguracoesRelatorioXLS

    ''' <summary>
    ''' Fills the printers in the order of Printers6 (cmdOK_Click takes the printer by ListIndex), the current one
    ''' selected, and the user's last choice of alternative generation (its Tag keeps it, so OK stores only a change).
    ''' The caller (modSUEXCEL) sets the output, file name, margins and orientation after Load6.
    ''' </summary>
    Private Sub Form_Load()
        Dim iContador As Short

        Try
            glfSalvaCursor = supMousePointer(VBLibrary.VBRUN.MousePointerConstants.vbDefault)

            cboImpressora.Clear()
            For iContador = 0 To VisualBasic6_Support.Printers6.Count - 1
                cboImpressora.AddItem(VisualBasic6_Support.Printers6(iContador).DeviceName, -1)
                If VisualBasic6_Support.Printers6(iContador).DeviceName = Impressora.DeviceName Then cboImpressora.ListIndex = cboImpressora.NewIndex
            Next iContador
            If cboImpressora.ListIndex < 0 AndAlso cboImpressora.ListCount > 0 Then cboImpressora.ListIndex = 0

            chkImpressoraVirtual.Value = 0
            chkImpressoraVirtual.Enabled = False

            chkGeracaoAlternativa.Checked = Val(supRetornaPropriedadeUsuario(glbCdUsuario, PLANILHA_GERACAO_ALTERNATIVA, 0) & "") <> 0
            chkGeracaoAlternativa.Tag = chkGeracaoAlternativa.Checked

            chkPublicaGD.Checked = False
            cmdAssinantes.Enabled = False
        Catch ex As Exception
            If supTrataErro(Err, "") <> 0 Then Stop
        End Try
    End Sub

End Class
