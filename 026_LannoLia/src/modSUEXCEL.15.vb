' Spreadsheet helpers that work on whichever sheet the global state currently holds, branching on
' glfPlanilha between the OpenOffice, Excel and EPPlus objects, so the matching global sheet must
' be set before calling them. The routines clear a cell range and fit printing to one page wide.
' Other helpers check numeric text, convert column widths and centimetres, build a report output
' path, publish a report to document management and read a tagged value out of a parameter string.
Imports System.IO
Imports LannoLia.modTALMERIA
Imports VBA = Microsoft.VisualBasic.Strings
Imports VBLibrary.VB6Methods
Imports odp = OfficeOpenXml

Partial Public Module modSUEXCEL

  ''' <summary>
  ''' Rows and columns are 1-based, as in Excel. Nothing is done once execution has been flagged as
  ''' interrupted.
  ''' </summary>
  Public Sub supXLSLimpaIntervalo(parLinhaInicial As Integer, parColunaInicial As Short, parLinhaFinal As Integer, parColunaFinal As Short)
    On Error GoTo trata_erro
    Dim locLinha As Integer
    Dim locColuna As Short

    If glfExecucaoInterrompida = True Then Exit Sub

    If glfPlanilha = e_Tipo_Planilha.OPENOFFICE Then
      For locLinha = parLinhaInicial To parLinhaFinal
        For locColuna = parColunaInicial To parColunaFinal
          ' getCellByPosition takes zero-based column then row, hence the minus one on both.
          glfPlanilhaAtual.getCellByPosition(locColuna - 1, locLinha - 1).setString("")

        Next locColuna
      Next locLinha

    ElseIf glfPlanilha = e_Tipo_Planilha.EXCEL Then
      glfWorkSheet.Range(glfWorkSheet.Cells(parLinhaInicial, parColunaInicial), glfWorkSheet.Cells(parLinhaFinal, parColunaFinal)).Value = ""
    ElseIf glfPlanilha = e_Tipo_Planilha.EPPLUS Then
      glfEPPlusPlanilhaAtual.Cells(parLinhaInicial, parColunaInicial, parLinhaFinal, parColunaFinal).Value = ""
    End If

    Exit Sub

trata_erro:
    ' Error 1004 is skipped with Resume Next so clearing carries on. Any other error goes to
    ' supTrataErro, and a True result breaks into the debugger.
    If Err.Number = 1004 Then
      Resume Next
    End If
    If supTrataErro(Err, "") Then Stop
  End Sub

  ''' <summary>
  ''' Strips one leading minus and every comma and dot, then requires each remaining character to be
  ''' numeric, so "-1.234,5" becomes "12345" and gives True. An empty string or a lone "-" also
  ''' gives True, because the loop never runs.
  ''' </summary>
  Private Function zzzVerificaSeESomenteNumerico(parValor As String) As Boolean
    Dim locResultado As Boolean
    Dim locCaractere As Short
    Dim locTexto As String = ""

    locResultado = True

    Try
      locTexto = parValor

      If Left(locTexto, 1) = "-" Then
        locTexto = Right(locTexto, VBLibrary.VB6Methods.Len6(locTexto) - 1)
      End If

      If InStr(locTexto, ",") > 0 Then locTexto = Replace(locTexto, ",", "")
      If InStr(locTexto, ".") > 0 Then locTexto = Replace(locTexto, ".", "")

      For locCaractere = 1 To VBLibrary.VB6Methods.Len6(locTexto)
        If VBLibrary.VB6Methods.IsNumeric6(Mid(locTexto, locCaractere, 1)) = False Then
          locResultado = False
          Exit For
        End If
      Next


    Catch ex As Exception
      If supTrataErro(Err, "") Then Stop
    End Try
    Return locResultado
  End Function

  ''' <summary>
  ''' Fits the sheet to one page wide with unlimited height. Orientation is changed only when the
  ''' argument is positive. OpenOffice sheets are left untouched.
  ''' </summary>
  Public Sub supXLSAjustaPaginaUnica(Optional parOrientacao As Short = 0)
    Try
      If Not (glfPlanilha = e_Tipo_Planilha.OPENOFFICE) Then
        If glfPlanilha = e_Tipo_Planilha.EXCEL Then
          With glfWorkSheet.PageSetup
            If parOrientacao > 0 Then
              .Orientation = parOrientacao
            End If
            .Zoom = False
            .FitToPagesTall = False
            .FitToPagesWide = 1
          End With
        ElseIf glfPlanilha = e_Tipo_Planilha.EPPLUS Then
          If parOrientacao > 0 Then
            ' a propriedade da classe EPPlus é estava sobrecarregada para trabalhar com valores de 0 a 2 (Provavelmente com o operador ||)
            ' para retrocompatibilidade com as versões anteriores das rotinas acima iremos passar um parametro diminuido de -1 , conforme valores de 1 a 3 do Excel
            ' 20151118.1844
            glfEPPlusPlanilhaAtual.PrinterSettings.Orientation = parOrientacao - 1
          End If
        End If

      End If

    Catch ex As Exception
      If supTrataErro(Err, "") Then Stop
    End Try
  End Sub

  ''' <summary>
  ''' Rounds the width through one of two formulas, split at 1.6666666666666665, then adds back a
  ''' rounded correction. For 10, the recovered width is round((70-5)/7)=9.29 and the difference is
  ''' 0.71. The correction is round(4.94265625)/7=0.714, so the result is about 10.714. For 1, the
  ''' recovered width is 0.58 and the result is about 1.583. A width of 0 recovers 0, so the
  ''' function returns 0.
  ''' </summary>
  Private Function zzzAjustaLarguraColunaEPPLus(parLagrugra As Double) As Double
    ' O método utilizaodo pela Microsoft para converter a largura de colunas do Excel é divergente do que é gravado no arquivo XML
    ' o que segue abaixo ajusta esta variação padrão para que a largura da coluna no EPPlus fique idêntica à gerada no Excel
    ' 20160512.1104
    ' para mais informações ver: http://stackoverflow.com/questions/19349236/difference-in-column-width-in-excel-versus-c-sharp-epplus-library
    Dim locResultado As Double
    Dim locLarguraRecuperada As Double = 1
    Dim locDiferenca As Double
    Dim locLarguraDiferencaAjustada As Double

    If parLagrugra >= 1.6666666666666665 Then
      locLarguraRecuperada = Math.Round(((Math.Round(7 * (parLagrugra - 0.00390625)) - 5) / 7), 2)
    Else
      locLarguraRecuperada = Math.Round(((Math.Round(12 * (parLagrugra - 0.00390625)) - Math.Round(5 * parLagrugra)) / 12), 2)
    End If

    locDiferenca = parLagrugra - locLarguraRecuperada

    ' Ajustando a diferença
    If parLagrugra >= 1.6666666666666665 Then
      locLarguraDiferencaAjustada = Math.Round(7 * (locDiferenca) - 0.02734375) / 7
    Else
      locLarguraDiferencaAjustada = (Math.Round(12 * (locDiferenca) - 0.046875) / 12) + (2 / 12)
    End If


    If locLarguraRecuperada > 0 Then
      locResultado = parLagrugra + locLarguraDiferencaAjustada
    Else
      locResultado = 0
    End If
    Return locResultado
  End Function

  ''' <summary>
  ''' Zero or negative input returns 0. For example, 5.08 cm gives 2 inches.
  ''' </summary>
  Private Function zzzCentimetrosParaPolegadas(parCentimeters As Double) As Double
    Dim locResultado As Double
    If parCentimeters > 0 Then locResultado = parCentimeters / 2.54
    Return locResultado
  End Function

  ''' <summary>
  ''' Only the folder is created if it is missing. The file itself is not created.
  ''' </summary>
  Private Function zzzObtemCaminhoXLSWeb(locArquivo As String) As String
    Dim locDiretorioRelatorios As String = Path.Combine(supCaminhoAplicacao, "Relatorios_Gerados")

    If Not Directory.Exists(locDiretorioRelatorios) Then Directory.CreateDirectory(locDiretorioRelatorios)
    Return Path.Combine(locDiretorioRelatorios, locArquivo)

  End Function

  ''' <summary>
  ''' Publishing happens only when the report parameters are flagged as integrated with document
  ''' management.
  ''' </summary>
  Friend Sub zzzPublicaGD(parArquivo As String, parParametrosRelatorio As clsParametrosRelatorio, parAssinantes As clsContainer)
    If parParametrosRelatorio.inIntegradoGD = True Then
      Dim objGD As New clsGestaoDocumentos
      objGD.PublicaRelatorio(parArquivo, parParametrosRelatorio, parAssinantes)
    End If
  End Sub

  ''' <summary>
  ''' Looks for "&lt;tag=" ignoring case and returns the text up to the matching "&gt;". A "&lt;"
  ''' inside the value pairs with the next "&gt;", so for "&lt;A=x&lt;b&gt;y&gt;" the result is
  ''' "x&lt;b&gt;y". A missing tag returns the default.
  ''' </summary>
  Friend Function zzzRetornaConteudoTag(parTag As String, parParametros As String, Optional parRetornoPadrao As String = "") As String
    Dim locPosicaoTagInicial As Short
    Dim locPosicaoTagFinal As Short = 0
    Dim locTagAberturaInterna As Boolean
    Dim locPosicao As Short
    Dim locLetra As String
    Dim locTag As String
    Dim locResultado As String

    locTag = "<" & parTag & "="

    locPosicaoTagInicial = InStr(1, parParametros, locTag, CompareMethod.Text)
    ' Verificando se foi encontrada a tag a partir da posição inicial da string
    If locPosicaoTagInicial = 0 Then
      locResultado = parRetornoPadrao
      Return locResultado
    End If

    locPosicaoTagInicial = locPosicaoTagInicial + Len6(locTag)

    ' Verificando se existe tag de fechamento
    For locPosicao = locPosicaoTagInicial To Len6(parParametros)
      locLetra = Mid(parParametros, locPosicao, 1)
      If locLetra = "<" Then locTagAberturaInterna = True
      If locLetra = ">" Then
        If locTagAberturaInterna = True Then
          locTagAberturaInterna = False
        Else
          locPosicaoTagFinal = locPosicao
          Exit For
        End If
      End If
    Next

    ' não foi encontrada tag final válida
    If locPosicaoTagFinal < locPosicaoTagInicial Then locPosicaoTagFinal = locPosicaoTagInicial + Len6(locTag) + 1
    locResultado = Mid(parParametros, locPosicaoTagInicial, locPosicaoTagFinal - locPosicaoTagInicial)

    Return locResultado
  End Function

End Module
