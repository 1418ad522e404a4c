Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports VBLibrary

Partial Public Class clsPDF

   Private glfAlinhamento As String = ""
   Private glfArquivoCriado As String = ""
   Private glfArrayListaLinksPagina(999, 999)
   Private glfAssunto As String = ""
   Private glfAutor As String = ""
   Private glfCorDesenho As String = ""
   Private glfCriador As String = ""
   Private glfCorTexto As String = ""
   Private glfCorLinha As String = ""
   Private glfEndTemporarioStream As String = ""
   Private glfEstiloLinha As String = ""
   Private glfLink As String = ""
   Private glfMarcaDAgua As String = ""
   Private glfModoDesenho As String = ""
   Private glfNomeFonte As String = ""
   Private glfNomeDocumento As String = ""
   Private glfObjetoStream As String = ""
   Private glfPalavrasChaves As String = ""
   Private glfProdutor As String = ""
   Private glfTemporarioStream As String = ""
   Private glfTipoBorda As String = ""
   Private glfTipoLink As String = ""
   Private glfTitulo As String = ""

   Public Sub New()
      Class_Initialize_VB6()
   End Sub

   ''' <summary>
   ''' Filled by zzzVerificaEstruturaJPG: 1 width, 2 height, 3 colour space, 4 bits, 5 filter, 6
   ''' file contents, 7 density unit, 8 file size.
   ''' </summary>
   Friend Structure tyfImagem
      Dim suLargura As Object ' Long
      Dim suAltura As Object ' Long
      Dim suEspacoCor As Object ' String
      Dim suBitsComponente As Object ' Long
      Dim suFiltro As Object ' String
      Dim suConteudo As Object ' String
      Dim suUnidadeDensidade As Object ' String
      Dim suTamanhoArquivo As Object ' Long
   End Structure

   Friend Structure tyfPropriedadeMarcador
      Dim suTitulo As String 'Titulo do marcador
      Dim suLevel As Short 'Level do marcador
      Dim suPos As Double 'Posição Y no documento
      Dim suNumeroPagina As Short 'Número da página no documento
      <MarshalAs(UnmanagedType.VariantBool)> Dim suTipoPrev As Boolean 'Tipo de exibição do marcador: False = fechado, True = aberto
      <MarshalAs(UnmanagedType.VariantBool)> Dim suTipoNext As Boolean 'Tipo de exibição do Marcador Seguinte
      <MarshalAs(UnmanagedType.VariantBool)> Dim suTipoFirst As Boolean 'Tipo de extibição do Primeiro Marcador associado a este
      <MarshalAs(UnmanagedType.VariantBool)> Dim suTipoLast As Boolean 'Tipo de exibição do Ultimo Marcador associado a este
      Dim suFirst As Short 'Indice do Primeiro Marcador associado a este
      Dim suNext As Short 'Indice do Marcador Seguinte
      Dim suPrev As Short 'Indice do Marcador Anterior
      Dim suLast As Short 'Indice do Último Marcador associado a este
      Dim suParent As Short 'Indice do marcador pai
   End Structure

   Friend Structure tyfRGB
      Dim suCorR As Short 'Cor R (de RGB) a ser usada na fonte
      Dim suCorG As Short 'Cor G (de RGB) a ser usada na fonte
      Dim suCorB As Short 'Cor B (de RGB) a ser usada na fonte
   End Structure

   Private Function zzzTamanhoCodigoBarrasRegular(
                                                ByVal parResolucao As Double,
                                                ByVal parCodigoBarras As String) As Double
      Dim vlTamanho As Double
      Dim vlTamanhoBarras As Double
      Dim i As Short
      Dim vlIndex As Short

      Dim vlsValorString As String = ""
      '
      If parCodigoBarras = "" Then
         ' An empty code has no quiet zone or end pattern either, so the width is 0.
         zzzTamanhoCodigoBarrasRegular = 0
         Exit Function
      End If
      '
      If VB6Methods.Len6(parCodigoBarras) Mod 2 <> 0 Then
         ' Emite mensagem de erro
         zzzThrow("O tipo de código de barras aceita somente valores em pares.")
      End If
      '
      '
      For i = 0 To VB6Methods.Len6(parCodigoBarras) - 1 Step 2
         '
         vlIndex = zzzIndexCharRegular(VB.Mid(parCodigoBarras, i + 1, 2))
         '
         vlsValorString = glfArrayValorChar(vlIndex)
         '
         vlTamanhoBarras = vlTamanhoBarras + zzzTamanhoBarraRegular(parResolucao, VB.Mid(vlsValorString, 1, 1))
         ' All ten positions of the pair's pattern are read, so each glfArrayValorChar entry is
         ' expected to hold ten elements.
         vlTamanhoBarras = vlTamanhoBarras + zzzTamanhoBarraRegular(parResolucao, VB.Mid(vlsValorString, 2, 1))
         vlTamanhoBarras = vlTamanhoBarras + zzzTamanhoBarraRegular(parResolucao, VB.Mid(vlsValorString, 3, 1))
         vlTamanhoBarras = vlTamanhoBarras + zzzTamanhoBarraRegular(parResolucao, VB.Mid(vlsValorString, 4, 1))
         vlTamanhoBarras = vlTamanhoBarras + zzzTamanhoBarraRegular(parResolucao, VB.Mid(vlsValorString, 5, 1))
         vlTamanhoBarras = vlTamanhoBarras + zzzTamanhoBarraRegular(parResolucao, VB.Mid(vlsValorString, 6, 1))
         vlTamanhoBarras = vlTamanhoBarras + zzzTamanhoBarraRegular(parResolucao, VB.Mid(vlsValorString, 7, 1))
         vlTamanhoBarras = vlTamanhoBarras + zzzTamanhoBarraRegular(parResolucao, VB.Mid(vlsValorString, 8, 1))
         vlTamanhoBarras = vlTamanhoBarras + zzzTamanhoBarraRegular(parResolucao, VB.Mid(vlsValorString, 9, 1))
         vlTamanhoBarras = vlTamanhoBarras + zzzTamanhoBarraRegular(parResolucao, VB.Mid(vlsValorString, 10, 1))
      Next
      '
      Dim vlTamanhoQuiete As Double
      ' Quiet zone is three resolution units wide.
      vlTamanhoQuiete = 3 * parResolucao
      '
      Dim vlTamanhoFinalizador As Double
      ' End pattern is 1.5 plus 2.25 units; with parResolucao = 2 that is 3 + 4.5 = 7.5, and the
      ' total is 6 + 7.5 + the bar widths.
      vlTamanhoFinalizador = 1.5 * parResolucao + BCD_REG_BAR_3 * parResolucao
      '
      vlTamanho = vlTamanhoQuiete + vlTamanhoBarras + vlTamanhoFinalizador
      '
      zzzTamanhoCodigoBarrasRegular = vlTamanho
      '
   End Function

   Private Function zzzValor(parArray As Object, parIndex As Integer) As Integer

      ' Big-endian 16-bit read from row 0, as JPEG stores lengths and sizes: bytes 01 2C give 300.
      ' parIndex + 1 must be within the array.
      Return CInt(parArray(0, parIndex)) * 256 + CInt(parArray(0, parIndex + 1))

   End Function


   Private Function zzzVerificaEstruturaJPG(ByVal parNomeArquivo As String) As Object
      ' Primeiros 2 bytes  FFD8
      ' Últimos 2 bytes    FFD9
      '
      ' Identificador do segmento de marcador SOI (start of image)
      ' FF D8
      '
      ' Identificador do segmento SOF0 (Start of Frame 0 = normal)
      ' FF C0
      '
      ' 2 bytes: comprimento do segmento (de 8 a 18)
      '
      ' 1 byte: precisão dos bits por canal:
      '   8 = truecolor
      '   4 ou 12 = diferencial
      '   12 = progressivo, passivo (mínimo)
      '   16 = progressivo, ativo (extensão)
      '
      ' 2 bytes: linhas (Higuest First)
      '
      ' 2 bytes: Colunas (Higuest First)
      '
      ' 1 byte: Sistema de cores
      '   3 = RGB
      '   4 = CMYK
      '
      ' 3 bytes: Cores por pixel (número de pontos)
      '         Dot1 , Dot2 , Dot3 (RGB)
      '         Dot1 , Dot2 , Dot3 , Dot4 (CMYK)
      ' 20 bytes Exif, APP0
      Dim vlArquivoTemporario As Short
      ' Single row 0; every read uses index (0, n).
      Dim vlArquivoBinario As Byte(,)
      Dim vlTamanhoArquivo As Integer
      Dim vlNumeroAPP0 As Integer
      Dim vlTamanhoSegmento As Integer
      Dim vlNumeroSegmentos As Integer
      Dim vlIdentificador As String = ""
      Dim vlTamanho As Integer
      Dim vlConteudo As String = ""
      '
      ReDim Preserve glfArrayImagens(glfNumeroImagens)
      '
      vlArquivoTemporario = VB6FileMethods.FreeFile6(0)
      '
      Dim vlHandle As Integer = CreateFile(parNomeArquivo, CreateFileAccess.GENERIC_READ, 1, 0, CreateFileCreation.OPEN_EXISTING, 0, 0)
      '
      If vlHandle = -1 Then
         ' No value is assigned on this path, so the caller gets Nothing instead of False.
         Call supSMsgBox("Não foi possível abrir o arquivo " & parNomeArquivo & " para leitura. Motivo: " & zzzGetWin32ErrorDescription(Err.LastDllError), vbExclamation)
      Else
         '
         vlTamanhoArquivo = GetFileSize(vlHandle, 0)
         '
         If vlTamanhoArquivo < 250 Then
            ' Files under 250 bytes are refused before anything is read, and the result is False,
            ' not an array.
            Call supSMsgBox("Não é possivel incluir esta imagem no arquivo PDF.", vbInformation)
            Call CloseHandle(vlHandle)
            zzzVerificaEstruturaJPG = False
            Exit Function
         End If
         '
         glfArrayImagens(glfNumeroImagens).suTamanhoArquivo = vlTamanhoArquivo
         '
         ReDim Preserve vlArquivoBinario(0, 0 To vlTamanhoArquivo - 1)
         '
         Call ReadFile(vlHandle, vlArquivoBinario(0, 0), vlTamanhoArquivo, vlNumeroAPP0, 0)
         '
         Dim vlUltimoByte As Integer = VB6ArrayMethods.UBound6(vlArquivoBinario, 2)
         ' Start of the last two bytes, which must be the FFD9 end marker.
         Dim vlSegmentoFimImagem As Integer = vlUltimoByte - 1
         '
         If zzzConverteInteiroParaHexadecimal(vlArquivoBinario, 0) <> "FFD8" _
          Or zzzConverteInteiroParaHexadecimal(vlArquivoBinario, vlSegmentoFimImagem) <> "FFD9" Then
            ' Returns False without adding image data, though suTamanhoArquivo is already set.
            Call supSMsgBox("O arquivo de imagem informado é inválido.", vbInformation)
            Call CloseHandle(vlHandle)
            zzzVerificaEstruturaJPG = False
            Exit Function
         End If
         '
         vlNumeroSegmentos = 2
         ' Starts after the two-byte FFD8 marker. Each pass moves by the segment length plus 2
         ' marker bytes, since the length counts itself but not the marker: a length of 16 at
         ' offset 2 puts the next marker at 20.
         Do While vlNumeroSegmentos < vlSegmentoFimImagem
            ' Four bytes are needed for the marker and its length.
            If vlNumeroSegmentos + 3 > vlUltimoByte Then Exit Do
            vlIdentificador = zzzConverteInteiroParaHexadecimal(vlArquivoBinario, vlNumeroSegmentos)
            vlTamanhoSegmento = zzzValor(vlArquivoBinario, vlNumeroSegmentos + 2)
            '
            'Verifica se não é um segmento
            If vlIdentificador = "FFFF" Then
               ' Skips a run of FF fill bytes and stops on the last FF, so the marker code is at
               ' +1 and the length at +2.
               Do While vlNumeroSegmentos + 1 < vlUltimoByte AndAlso vlArquivoBinario(0, vlNumeroSegmentos + 1) = 255
                  vlNumeroSegmentos = vlNumeroSegmentos + 1
               Loop
               '
               If vlNumeroSegmentos + 3 > vlUltimoByte Then Exit Do
               vlIdentificador = zzzConverteInteiroParaHexadecimal(vlArquivoBinario, vlNumeroSegmentos)
               vlTamanhoSegmento = zzzValor(vlArquivoBinario, vlNumeroSegmentos + 2)
            End If
            '
            Select Case vlIdentificador
               Case "FFE0"
                  ' APP0
                  ' Unidade de densidade
                  If vlNumeroSegmentos + 11 > vlUltimoByte Then Exit Do
                  ' Offset 11 is the JFIF density-unit byte: marker 2, length 2, "JFIF\0" 5,
                  ' version 2.
                  vlTamanho = vlArquivoBinario(0, vlNumeroSegmentos + 11)
                  Select Case vlTamanho
                     Case 0
                        glfArrayImagens(glfNumeroImagens).suUnidadeDensidade = "Dots"
                     Case 1
                        glfArrayImagens(glfNumeroImagens).suUnidadeDensidade = "Dots/inch (DPI)"
                     Case 2
                        glfArrayImagens(glfNumeroImagens).suUnidadeDensidade = "Dots/cm"
                     ' Any unit outside 0 to 2 rejects the whole image.
                     Case Else
                        'Arquivo Inválido
                        Call CloseHandle(vlHandle)
                        zzzVerificaEstruturaJPG = False
                        Exit Function
                  End Select
               ' Frame markers only. C4, C8 and CC share the range but are not frames.
               Case "FFC0", "FFC1", "FFC2", "FFC3", "FFC5", "FFC6", "FFC7"
                  ' SOF
                  ' Marcadores: Start Of Frame
                  Dim vlCorGray As Integer
                  Dim vlQuantidadeCores As Integer
                  '
                  If vlNumeroSegmentos + 9 > vlUltimoByte Then Exit Do
                  ' Offsets after the marker: length at 2, precision at 4, lines at 5, columns at
                  ' 7, component count at 9. Columns give suLargura and lines suAltura.
                  glfArrayImagens(glfNumeroImagens).suLargura = zzzValor(vlArquivoBinario, vlNumeroSegmentos + 7)
                  glfArrayImagens(glfNumeroImagens).suAltura = zzzValor(vlArquivoBinario, vlNumeroSegmentos + 5)
                  '
                  vlQuantidadeCores = (vlArquivoBinario(0, vlNumeroSegmentos + 9))
                  ' Component count times 8: 1 gives 8 (gray), 3 gives 24 (RGB), 4 gives 32
                  ' (CMYK).
                  vlCorGray = vlQuantidadeCores * 8
                  '
                  Select Case vlCorGray
                     Case 8
                        glfArrayImagens(glfNumeroImagens).suEspacoCor = "DeviceGray"
                     Case 24
                        glfArrayImagens(glfNumeroImagens).suEspacoCor = "DeviceRGB"
                     Case 32
                        glfArrayImagens(glfNumeroImagens).suEspacoCor = "DeviceCMYK"
                     Case Else
                        ' For any other count, the colour space stays unset and the product is
                        ' kept as the bit count.
                        glfArrayImagens(glfNumeroImagens).suBitsComponente = vlCorGray
                  End Select
               Case Else
                  '
            End Select
            '
            vlNumeroSegmentos = vlNumeroSegmentos + vlTamanhoSegmento + 2
         Loop
         '
         Call CloseHandle(vlHandle)
         '
         Dim vlBitsPorPixel As Integer
         '
         If Not String.IsNullOrEmpty(glfArrayImagens(glfNumeroImagens).suBitsComponente) Then
            ' Only set for an unrecognised component count. Otherwise 8 bits per component is
            ' used.
            vlBitsPorPixel = glfArrayImagens(glfNumeroImagens).suBitsComponente
         Else
            vlBitsPorPixel = 8
            glfArrayImagens(glfNumeroImagens).suBitsComponente = 8
         End If
         '
         glfArrayImagens(glfNumeroImagens).suFiltro = "DCTDecode"
         glfArrayImagens(glfNumeroImagens).suConteudo = ""
         '
         Call VB6FileMethods.FileOpen6(vlArquivoTemporario, parNomeArquivo, OpenMode.Binary, OpenAccess.Default, OpenShare.Default, -1)
         ' The buffer is sized to the file so FileGet6 reads the whole file as a string.
         vlConteudo = VB6Methods.String6(vlTamanhoArquivo, " ")
         Call VB6FileMethods.FileGet6(vlArquivoTemporario, vlConteudo, -1, Nothing)
         ' suConteudo was just cleared, so it holds exactly this one file's contents.
         glfArrayImagens(glfNumeroImagens).suConteudo = glfArrayImagens(glfNumeroImagens).suConteudo & vlConteudo
         Call VB6FileMethods.FileClose6({vlArquivoTemporario})
         '
         With glfArrayImagens(glfNumeroImagens)
            ' Order the caller relies on: width, height, colour space, bits, filter, data, density
            ' unit, file size.
            zzzVerificaEstruturaJPG = VB6Methods.Array6(
             .suLargura,
             .suAltura,
             .suEspacoCor,
             vlBitsPorPixel,
             .suFiltro,
             .suConteudo,
             .suUnidadeDensidade,
             .suTamanhoArquivo)
         End With
         '
      End If
      '
   End Function

End Class
