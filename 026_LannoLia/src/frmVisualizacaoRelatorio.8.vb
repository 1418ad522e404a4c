' Lays out the graphical report preview: the container fills the form below the button bar, and
' the rulers, page, scroll bar, footer, corner pieces, shadows and pop-up panels are placed
' relative to it and to each other. Most positions read sizes assigned a few lines earlier, so the
' order of the steps matters, and moving one step changes the layout of later ones. Form-level
' state (glfArquivo, glfZoom, glfLinhasPolegada, glfAreaUtil) picks the page geometry. The routine
' ends by showing the graphical controls, hiding txtTexto and storing the visible sheet width in
' glfLarguraVisualizacaoFolha.
Imports System.Drawing.Printing
Imports VBLibrary.frmForm
Imports VBLibrary.VBErrors
Imports VBLibrary.VBRUN
Imports VBLibrary.VB
Imports VBLibrary.VB6.VB6File
Imports VBLibrary.VB6.VBDeclares
Imports PrilaLio

Partial Friend Class frmVisualizacaoRelatorio
	Inherits PrilaLio.SUForm
	
	
	''' <summary>
	''' Must run again whenever ScaleWidth or ScaleHeight changes, since every size below is derived
	''' from them.
	''' </summary>
	Private Sub zzzAjustaFormGrafico()
		
		' Fixed sizes come first because the ruler, footer and margin positions computed below are
		' built from them.
		picLinhas.Width = 0.951
		picPai.Left = 0
		picCentimetroVertical.Width = 0.37
		picCentimetroVertical.Left = 0
		fraRodape.Height = 0.5
		fraRodape.Left = 0
		fraCantoInfDir.Height = 0.503
		picVertical.Top = 0
		fraPagina.Left = 0
		picCentimetroHorizontal.Height = 0.37
		picColunas.Height = 0.5
		fraStatus.Top = - 70
		
		picPai.Top = sbbButtonBar.Height
		' Each computed size is clamped at zero, so a form shrunk smaller than its fixed parts
		' gets empty controls and never a negative size. For example, with ScaleHeight 1 and a
		' button bar of height 1.2, picPai.Height becomes 0 rather than -0.2.
		If ScaleHeight - sbbButtonBar.Height < 0 Then
			picPai.Height = 0
		Else
			picPai.Height = ScaleHeight - sbbButtonBar.Height
		End If
		picPai.Width = ScaleWidth
		' The line ruler overlaps the centimetre ruler by 0.1 so that the two strips join without
		' a gap.
		picLinhas.Left = picCentimetroVertical.Width - 0.1
		picColunas.Top = picCentimetroHorizontal.Top + picCentimetroHorizontal.Height
		' picFilho1 starts 0.05 above the bottom of the column ruler and MARGEMFOLHA left of the
		' line ruler's right edge, so the sheet area slightly overlaps both rulers.
		picFilho1.Top = picColunas.Top + picColunas.Height - 0.05
		picFilho1.Left = picLinhas.Left + picLinhas.Width - MARGEMFOLHA
		If picPai.Width - picFilho1.Left < 0 Then
			picFilho1.Width = 0
		Else
			picFilho1.Width = picPai.Width - picFilho1.Left
		End If
		If picPai.Height - fraRodape.Height - picFilho1.Top < 0 Then
			picFilho1.Height = 0
		Else
			picFilho1.Height = picPai.Height - fraRodape.Height - picFilho1.Top
		End If
		' picTexto.Top is read here as it stands from the previous layout, before the glfArquivo
		' branch below may reset it to 0.3, so the vertical rulers follow the page position from
		' the last pass.
		picLinhas.Top = picFilho1.Top + picTexto.Top
		If picFilho1.Height - hsbHorizontal.Height - MARGEMFOLHA < 0 Then
			picLinhas.Height = 0
		Else
			picLinhas.Height = picFilho1.Height - hsbHorizontal.Height - MARGEMFOLHA
		End If
		picCentimetroVertical.Top = picFilho1.Top + picTexto.Top
		If picFilho1.Height - hsbHorizontal.Height - MARGEMFOLHA < 0 Then
			picCentimetroVertical.Height = 0
		Else
			picCentimetroVertical.Height = picFilho1.Height - hsbHorizontal.Height - MARGEMFOLHA
		End If
		fraRodape.Top = picPai.Height - fraRodape.Height
		fraRodape.Width = picPai.Width
		fraCantoInfDir.Left = picFilho1.Width - fraCantoInfDir.Width
		fraCantoInfDir.Top = picFilho1.Height - fraCantoInfDir.Height
		picVertical.Left = picFilho1.Width - picVertical.Width
		' The extra 0.02 lets the vertical scroll bar reach slightly into the corner piece.
		If picFilho1.ScaleHeight - fraCantoInfDir.Height + 0.02 < 0 Then
			picVertical.Height = 0
		Else
			picVertical.Height = picFilho1.ScaleHeight - fraCantoInfDir.Height + 0.02
		End If
		fraPagina.Top = picFilho1.Height - hsbHorizontal.Height - 0.02
		hsbHorizontal.Top = picFilho1.Height - hsbHorizontal.Height + 0.02
		hsbHorizontal.Left = fraPagina.Width
		If picFilho1.Width - fraCantoInfDir.Width - fraPagina.Width - 0.05 < 0 Then
			hsbHorizontal.Width = 0
		Else
			hsbHorizontal.Width = picFilho1.Width - fraCantoInfDir.Width - fraPagina.Width - 0.05
		End If
		' fraStatus is positioned in units 567 times finer than the other controls (567 is the
		' twips-per-centimetre factor). It spans the page indicator plus the horizontal scroll
		' bar.
		fraStatus.Width = (fraPagina.Width + hsbHorizontal.Width) * 567
		fraStatus.Left = picFilho1.Left * 567
		' With glfArquivo at 0 the page gets a 0.3 margin on top and left, and its width loses the
		' scroll bar plus 0.6 for both side margins. For example, picFilho1 width 20 and scroll
		' bar width 0.4 give a page width of 19.
		If glfArquivo = 0 Then
			picTexto.Top = 0.3
			picTexto.Left = 0.3
			picTexto.Width = picFilho1.Width - picVertical.Width - 0.6
			picTexto.Height = picFilho1.Height - hsbHorizontal.Height - MARGEMFOLHA
		End If
		' Page-width zoom overrides any width set above with glfAreaUtil, and the rulers below
		' then follow that width.
		If glfZoom = enuZoom.ZoomLarguraPagina Then
			picTexto.Width = glfAreaUtil
		End If
		picCentimetroHorizontal.Width = picTexto.Width
		picCentimetroHorizontal.Left = picFilho1.Left + picTexto.Left
		picColunas.Width = picTexto.Width
		picColunas.Left = picFilho1.Left + picTexto.Left
		
		zzzAjustaReguaCentimetrosHorizontais(1)
		zzzAjustaReguaColunas(1)
		' A glfLinhasPolegada of 0 means no value is set, so the line ruler falls back to 6 lines
		' per inch.
		If glfLinhasPolegada = 0 Then
			zzzAjustaReguaLinhas(6, 1)
		Else
			zzzAjustaReguaLinhas(glfLinhasPolegada, 1)
		End If
		
		' Each corner piece is cleared and resized to fill the gap left between rulers, scroll
		' bars and the container edge, then given border lines in the window colour.
		picCantoSupEsquerdo.Cls()
		picCantoSupEsquerdo.Left = 0
		picCantoSupEsquerdo.Top = 0
		picCantoSupEsquerdo.Height = picCentimetroVertical.Top
		picCantoSupEsquerdo.Width = picCentimetroHorizontal.Left
		picCantoSupEsquerdo.ForeColor = System.Drawing.SystemColors.Window
		picCantoSupEsquerdo.Line(GraphicsOptions.None, 0, 0, 0, picCantoSupEsquerdo.ScaleHeight, Nothing)
		picCantoSupEsquerdo.Line(GraphicsOptions.None, 0, 0, picCantoSupEsquerdo.ScaleWidth, 0, Nothing)
		picCantoSupEsquerdo.Line(GraphicsOptions.None, picVertical.Width - 0.15, hsbHorizontal.Height - 0.15, picVertical.Width - 0.15, picCantoSupEsquerdo.ScaleHeight, Nothing)
		picCantoSupEsquerdo.Line(GraphicsOptions.None, picVertical.Width - 0.15, hsbHorizontal.Height - 0.15, picCantoSupEsquerdo.ScaleWidth, hsbHorizontal.Height - 0.15, Nothing)
		
		picCantoSupDireito.Cls()
		picCantoSupDireito.Top = 0
		picCantoSupDireito.Left = picCentimetroHorizontal.Left + picCentimetroHorizontal.Width
		If picPai.Width - picCentimetroHorizontal.Left - picCentimetroHorizontal.Width < 0 Then
			picCantoSupDireito.Width = 0
		Else
			picCantoSupDireito.Width = picPai.Width - picCentimetroHorizontal.Left - picCentimetroHorizontal.Width
		End If
		picCantoSupDireito.Height = picFilho1.Top
		picCantoSupDireito.ForeColor = System.Drawing.SystemColors.Window
		picCantoSupDireito.Line(GraphicsOptions.None, 0, 0, picCantoSupDireito.ScaleWidth, 0, Nothing)
		picCantoSupDireito.Line(GraphicsOptions.None, picCantoSupDireito.ScaleWidth - 0.02, 0, picCantoSupDireito.ScaleWidth - 0.02, picCantoSupDireito.ScaleHeight, Nothing)
		picCantoSupDireito.Line(GraphicsOptions.None, 0, 0, 0, picCantoSupDireito.Height, Nothing)
		
		picCantoInfEsquerdo.Cls()
		picCantoInfEsquerdo.Left = 0
		If picPai.Height - picCentimetroVertical.Top - picCentimetroVertical.Height < 0 Then
			picCantoInfEsquerdo.Height = 0
		Else
			picCantoInfEsquerdo.Height = picPai.Height - picCentimetroVertical.Top - picCentimetroVertical.Height
		End If
		picCantoInfEsquerdo.Top = picPai.Height - picCantoInfEsquerdo.Height
		' fraStatus.Left is divided by 567 to bring it back to the units used by the corner piece.
		picCantoInfEsquerdo.Width = fraStatus.Left / 567
		picCantoInfEsquerdo.ForeColor = System.Drawing.SystemColors.Window
		picCantoInfEsquerdo.Line(GraphicsOptions.None, picVertical.Width - 0.15, fraStatus.Height / 567 - 0.1, picVertical.Width + 1, fraStatus.Height / 567 - 0.1, Nothing)
		picCantoInfEsquerdo.Line(GraphicsOptions.None, picVertical.Width - 0.15, fraStatus.Height / 567 - 0.1, picVertical.Width - 0.15, fraStatus.Height / 567 - 1, Nothing)
		picCantoInfEsquerdo.Line(GraphicsOptions.None, 0, 0, 0, picCantoInfEsquerdo.ScaleHeight, Nothing)
		picCantoInfEsquerdo.Line(GraphicsOptions.None, 0, picCantoInfEsquerdo.ScaleHeight - 0.02, picCantoInfEsquerdo.ScaleWidth, picCantoInfEsquerdo.ScaleHeight - 0.02, Nothing)
		
		picCantoInfDireito.Cls()
		picCantoInfDireito.Left = hsbHorizontal.Left + hsbHorizontal.Width + picFilho1.Left
		If picPai.Height - picCentimetroVertical.Top - picCentimetroVertical.Height < 0 Then
			picCantoInfDireito.Height = 0
		Else
			picCantoInfDireito.Height = picPai.Height - picCentimetroVertical.Top - picCentimetroVertical.Height
		End If
		' The top is taken from the left piece's height, which comes from the same formula as this
		' piece's height, and is moved down by 0.02.
		picCantoInfDireito.Top = picPai.Height - picCantoInfEsquerdo.Height + 0.02
		If picPai.Width - picCantoInfDireito.Left < 0 Then
			picCantoInfDireito.Width = 0
		Else
			picCantoInfDireito.Width = picPai.Width - picCantoInfDireito.Left
		End If
		picCantoInfDireito.Visible = True
		picCantoInfDireito.ForeColor = System.Drawing.SystemColors.ControlDarkDark
		
		picCantoInfDireito.ForeColor = System.Drawing.SystemColors.Window
		picCantoInfDireito.Line(GraphicsOptions.None, 0, picCantoInfDireito.ScaleHeight - 0.02, picCantoInfDireito.ScaleWidth, picCantoInfDireito.ScaleHeight - 0.02, Nothing)
		picCantoInfDireito.Line(GraphicsOptions.None, picCantoInfDireito.ScaleWidth - 0.02, 0, picCantoInfDireito.ScaleWidth - 0.02, picCantoInfDireito.ScaleHeight - 0.02, Nothing)
		picCantoInfDireito.Line(GraphicsOptions.None, 0, 0, 0.02, picCantoInfDireito.Height - hsbHorizontal.Height + 0.08, Nothing)
		picCantoInfDireito.Line(GraphicsOptions.None, 0, picCantoInfDireito.Height - hsbHorizontal.Height + 0.06, 0.06, picCantoInfDireito.Height - hsbHorizontal.Height + 0.06, Nothing)
		
		' Both shadows are offset by AJUSTESOMBRA, one along the right edge of the page and one
		' along its bottom edge, so the page appears to float.
		shpSombraLateral.Width = AJUSTESOMBRA
		shpSombraLateral.Height = picTexto.Height
		shpSombraLateral.Top = picTexto.Top + AJUSTESOMBRA
		shpSombraLateral.Left = picTexto.Left + picTexto.Width
		
		shpSombraInferior.Width = picTexto.Width
		shpSombraInferior.Height = AJUSTESOMBRA
		shpSombraInferior.Top = picTexto.Top + picTexto.Height
		shpSombraInferior.Left = picTexto.Left + AJUSTESOMBRA
		
		' Each pop-up panel is centred on the form. For example, ScaleHeight 20 and panel height 6
		' give Top = 7.
		panConfiguraImpressao.Top = (ScaleHeight - panConfiguraImpressao.Height) / 2
		panConfiguraImpressao.Left = (ScaleWidth - panConfiguraImpressao.Width) / 2
		
		panImprimindo.Top = (ScaleHeight - panImprimindo.Height) / 2
		panImprimindo.Left = (ScaleWidth - panImprimindo.Width) / 2
		
		panExporta.Top = (ScaleHeight - panExporta.Height) / 2
		panExporta.Left = (ScaleWidth - panExporta.Width) / 2
		
		panCancelaPesquisa.Top = (ScaleHeight - panCancelaPesquisa.Height) / 2
		panCancelaPesquisa.Left = (ScaleWidth - panCancelaPesquisa.Width) / 2
		
		picCantoSupEsquerdo.Visible = True
		picCantoSupDireito.Visible = True
		picCantoInfEsquerdo.Visible = True
		picCantoInfDireito.Visible = True
		' The graphical page replaces the plain text box in this mode.
		txtTexto.Visible = False
		picCentimetroHorizontal.Visible = True
		picColunas.Visible = True
		picCentimetroVertical.Visible = True
		picLinhas.Visible = True
		picTexto.Visible = True
		
		shpSombraInferior.Visible = True
		shpSombraLateral.Visible = True
		picLinhas.Visible = True
		picCantoSupEsquerdo.Visible = True
		picCantoSupDireito.Visible = True
		picCantoInfEsquerdo.Visible = True
		picCantoInfDireito.Visible = True
		fraPagina.Visible = True
		fraCantoInfDir.Visible = True
		
		' The zoom buttons are shown in the graphical layout.
		sbbButtonBar.ButtonVisible("Aumenta zoom") = True
		sbbButtonBar.ButtonVisible("Diminui zoom") = True
		
		' The visible sheet width is the page indicator plus the horizontal scroll bar, stored for
		' other routines of the form to read.
		glfLarguraVisualizacaoFolha = fraPagina.Width + hsbHorizontal.Width
		
	End Sub
End Class
