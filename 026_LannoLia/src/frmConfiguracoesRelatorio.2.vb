Option Strict Off
Option Explicit On

Imports VBLibrary

Partial Public Class frmConfiguracoesRelatorio

   ''' <summary>
   ''' Fills the printers (the current one selected), the paper sizes (the codes of the report definition,
   ''' clrDefinicaoRelatorio) and the duplex choices. While loading, cboImpressora carries "#FORM_LOAD#", so selecting
   ''' the current printer changes nothing unless the output is the printer. glbSaltouPagina still holds the report
   ''' number here (supInicializaAmbiente sets it before Load6), and it tells whether the report has PCL parameters.
   ''' </summary>
   Private Sub Form_Load()
      Dim iContador As Short

      Try
         glfSalvaCursor = supMousePointer(VBRUN.MousePointerConstants.vbDefault)

         picConfiguracao.Visible = True
         picCompatibilidade.Visible = False

         cboImpressora.Tag = "#FORM_LOAD#"
         cboImpressora.Clear()
         For iContador = 0 To VisualBasic6_Support.Printers6.Count - 1
            cboImpressora.AddItem(VisualBasic6_Support.Printers6(iContador).DeviceName, -1)
            If VisualBasic6_Support.Printers6(iContador).DeviceName = Impressora.DeviceName Then cboImpressora.ListIndex = cboImpressora.NewIndex
         Next iContador
         If cboImpressora.ListIndex < 0 AndAlso cboImpressora.ListCount > 0 Then cboImpressora.ListIndex = 0
         zzzMudaLarguraListaCombo(cboImpressora)
         cboImpressora.Tag = ""

         cboTamanhoPapel.Tag = "#CONFIGURANDO#"
         cboTamanhoPapel.Clear()
         zzzAdicionaTamanhoPapel("Sem configuração", 0)
         zzzAdicionaTamanhoPapel("A4 210 x 297 mm", 9, 210, 297, VBRUN.ScaleModeConstants.vbMillimeters)
         zzzAdicionaTamanhoPapel("A5 148 x 210 mm", 11, 148, 210, VBRUN.ScaleModeConstants.vbMillimeters)
         zzzAdicionaTamanhoPapel("Carta 8,5 x 11 pol", 1, 8.5, 11, VBRUN.ScaleModeConstants.vbInches)
         zzzAdicionaTamanhoPapel("Ofício 8,5 x 14 pol", 5, 8.5, 14, VBRUN.ScaleModeConstants.vbInches)
         zzzAdicionaTamanhoPapel("Tablóide 11 x 17 pol", 3, 11, 17, VBRUN.ScaleModeConstants.vbInches)
         zzzAdicionaTamanhoPapel("Ledger 17 x 11 pol", 4, 17, 11, VBRUN.ScaleModeConstants.vbInches)
         zzzAdicionaTamanhoPapel("Statement 5,5 x 8,5 pol", 6, 5.5, 8.5, VBRUN.ScaleModeConstants.vbInches)
         zzzAdicionaTamanhoPapel("Executivo 7,5 x 10,5 pol", 7, 7.5, 10.5, VBRUN.ScaleModeConstants.vbInches)
         zzzAdicionaTamanhoPapel("A3 297 x 420 mm", 8, 297, 420, VBRUN.ScaleModeConstants.vbMillimeters)
         zzzAdicionaTamanhoPapel("B4 250 x 354 mm", 12, 250, 354, VBRUN.ScaleModeConstants.vbMillimeters)
         zzzAdicionaTamanhoPapel("B5 182 x 257 mm", 13, 182, 257, VBRUN.ScaleModeConstants.vbMillimeters)
         zzzAdicionaTamanhoPapel("Ofício 13 8,5 x 13 pol", 14, 8.5, 13, VBRUN.ScaleModeConstants.vbInches)
         zzzAdicionaTamanhoPapel("Quarto 215 x 275 mm", 15, 215, 275, VBRUN.ScaleModeConstants.vbMillimeters)
         cboTamanhoPapel.ListIndex = 0
         cboTamanhoPapel.Tag = ""

         ' The printer starts in simplex, so the simplex entry is marked as applied (see cboOpcoesImpressao_Click).
         cboOpcoesImpressao.Clear()
         cboOpcoesImpressao.AddItem("Somente frente", -1)
         cboOpcoesImpressao.AddItem("Frente e verso", -1)
         cboOpcoesImpressao.ItemData(0) = -1
         cboOpcoesImpressao.ItemData(1) = 0
         cboOpcoesImpressao.ListIndex = 0

         cmdCompatibilidadePCL.Enabled = xxxExiste_ParametrosRelatorioPCL(glbSaltouPagina)

         optSaida(OPT_IMPRESSORA).Value = True

      Catch ex As Exception
         If supTrataErro(Err, "") Then Stop
      End Try
   End Sub

   ''' <summary>
   ''' Applies a paper size to the printer: by its code, or, when the driver keeps another code, by its width and height
   ''' in twips. False when the driver ends more than 15 twips away from the size (the test of cboImpressora_Click).
   ''' </summary>
   Private Function zzzSelecionaTamanhoPapelImpressora(ByVal parTamanhoPapel As tyfTamanhoPapel) As Boolean
      On Error Resume Next

      Impressora.PaperSize = parTamanhoPapel.Tamanho
      If Err.Number = 0 AndAlso Impressora.PaperSize = parTamanhoPapel.Tamanho Then Return True

      If parTamanhoPapel.Largura = 0 OrElse parTamanhoPapel.Altura = 0 Then Return False

      Err.Clear()
      Impressora.Width = parTamanhoPapel.Largura
      Impressora.Height = parTamanhoPapel.Altura
      If Err.Number <> 0 Then Return False

      Return VB6Methods.Abs6(Impressora.Width - parTamanhoPapel.Largura) <= 15 AndAlso
             VB6Methods.Abs6(Impressora.Height - parTamanhoPapel.Altura) <= 15
   End Function

End Class
