' Módulo com rotinas para exportação de arquivos para o EXCEL

Imports vb = Microsoft.VisualBasic
Imports System.Reflection
Imports OfficeOpenXml
Imports OfficeOpenXml.Style

''' <summary>
''' Módulo com rotinas para exportação de arquivos para o EXCEL
''' </summary>
Partial Public Module modSUEXCEL


   ''' <summary>
   ''' Informa os parâmetros do cabeçalho antes da impressão de um novo cabeçalho. Se não, os
   ''' parâmetros originais serão utilizados.
   ''' </summary>
   ''' <param name="parNumeroCabecalho"> Número do cabeçalho (-1 = primeiro, 0 = no meio do relatório, 
   ''' 1 = segunda linha, 2 = terceira linha</param>
   ''' <param name="parParametros"> Novos parâmetros para o cabeçalho.</param>
   Public Sub supXLSAtualizaParametrosCabecalho(ByVal parNumeroCabecalho As Short, parParametros As String)
      Try
         ' A number outside -1..2 changes nothing, and an empty setting keeps the current line.
         Select Case parNumeroCabecalho
            Case -1
               ' Each refresh reloads the setting before applying supVerificaMacro, so every
               ' header starts from the report's own text.
               If glfParametrosRelatorio.dsTitulo <> "" Then
                  glfTitulo = glfParametrosRelatorio.dsTitulo
                  supVerificaMacro(parParametros, glfTitulo)
               End If
               If glfParametrosRelatorio.dsCabecalhoLinha1 <> "" Then
                  glfCabecalho1 = glfParametrosRelatorio.dsCabecalhoLinha1
                  supVerificaMacro(parParametros, glfCabecalho1)
               End If
               If glfParametrosRelatorio.dsCabecalhoLinha2 <> "" Then
                  glfCabecalho2 = glfParametrosRelatorio.dsCabecalhoLinha2
                  supVerificaMacro(parParametros, glfCabecalho2)
               End If
            Case 0
               If glfParametrosRelatorio.dsTitulo <> "" Then
                  glfTitulo = glfParametrosRelatorio.dsTitulo
                  supVerificaMacro(parParametros, glfTitulo)
               End If
            Case 1
               If glfParametrosRelatorio.dsCabecalhoLinha1 <> "" Then
                  glfCabecalho1 = glfParametrosRelatorio.dsCabecalhoLinha1
                  supVerificaMacro(parParametros, glfCabecalho1)
               End If
            Case 2
               If glfParametrosRelatorio.dsCabecalhoLinha2 <> "" Then
                  glfCabecalho2 = glfParametrosRelatorio.dsCabecalhoLinha2
                  supVerificaMacro(parParametros, glfCabecalho2)
               End If
         End Select
      Catch ex As Exception
         If supTrataErro(Err, "") Then Stop
      End Try
   End Sub

   ''' <summary>
   ''' Exclui a planilha no workbook
   ''' </summary>
   Public Sub supXLSExcluiPlanilha(ByVal parPlanilha As String)
      On Error GoTo RotErro

      If glfExecucaoInterrompida Then Exit Sub
      ' The backend is chosen by glfPlanilha: 1 is Excel, 2 is Calc and 3 is EPPlus. Any other
      ' value leaves the workbook untouched.
      If glfPlanilha = 2 Then
         glfCalc.Sheets.removeByName(parPlanilha)
      ElseIf glfPlanilha = 1 Then
         ' The Excel backend hides the sheet with Visible = 2 (very hidden, so it cannot be
         ' unhidden from the Excel interface) instead of removing it, so the sheet stays in the
         ' workbook.
         glfWorkBook.Worksheets(parPlanilha).Visible = 2
      ElseIf glfPlanilha = 3 Then
         glfEPPlusPlanilhaAtual.Workbook.Worksheets.Delete(parPlanilha)
      End If
      Exit Sub

RotErro:
      ' Resume Next goes on to Exit Sub, so a handled error ends the routine quietly.
      If zzzTrataExecucaoInterrompida(Err, "supXLSExcluiPlanilha") Then Resume Next
   End Sub


End Module
