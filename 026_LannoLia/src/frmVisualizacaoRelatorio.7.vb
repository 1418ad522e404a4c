' Lays out the report viewer's controls to fit the form. In page-width zoom it stretches the
' container to the client area above the button bar, hides the rulers and places the scroll bars,
' footer and corner pieces around the page area. In any other zoom it shows the rulers again and
' hands the layout to the graphic or the textual routine, depending on the viewing type.
Friend Partial Class frmVisualizacaoRelatorio
    Inherits PrilaLio.SUForm

#Region " Rotinas para ajustar o form "

    Private Sub zzzAjustaForm()
        Try
            ' Page-width zoom is laid out here without rulers; every other zoom goes through the
            ' Else branch.
            If glfZoom = enuZoom.ZoomLarguraPagina Then
                ' Clamps at zero, so ScaleHeight 300 with a 400-high button bar gives a height of
                ' 0.
                picPai.Height = If(ScaleHeight - sbbButtonBar.Height < 0, 0, ScaleHeight - sbbButtonBar.Height)
                picPai.Width = ScaleWidth
                picFilho1.Width = picPai.Width - picFilho1.Left + picFilho1.Left
                picFilho1.Height = If(picPai.Height - fraRodape.Height - picFilho1.Top < 0, 0, picPai.Height - fraRodape.Height - picFilho1.Top) + picFilho1.Top
                picFilho1.Top = 0
                picFilho1.Left = 0

                picLinhas.Visible = False
                picColunas.Visible = False
                picCentimetroHorizontal.Visible = False
                picCentimetroVertical.Visible = False

                picVertical.Left = picFilho1.Width - picVertical.Width
                picVertical.Height = If(hsbHorizontal.Top < 0, 0, hsbHorizontal.Top)
                ' The horizontal scroll bar sits on the bottom edge of picFilho1, and the page
                ' frame and lower-right corner frame then take its Top.
                hsbHorizontal.Top = picFilho1.Height - hsbHorizontal.Height
                hsbHorizontal.Width = If(picVertical.Left - hsbHorizontal.Left < 0, 0, picVertical.Left - hsbHorizontal.Left)

                fraPagina.Top = hsbHorizontal.Top
                fraCantoInfDir.Top = hsbHorizontal.Top
                fraCantoInfDir.Left = picVertical.Left

                picCantoInfEsquerdo.Visible = False
                fraRodape.Left = 0
                fraStatus.Left = 0
                fraStatus.Top = -100
                ' A Static local keeps its value between calls, so fraStatus grows by 20 only on
                ' the first call for each form instance.
                Static statusAjustado As Boolean
                If Not statusAjustado Then
                    fraStatus.Height += 20
                    statusAjustado = True
                End If
                lblStatus.Top = 130
                fraRodape.Top = picPai.Height - fraRodape.Height
                fraRodape.Width = picPai.Width
                fraStatus.Width = fraRodape.Width * 567
                picCantoInfDireito.Left = hsbHorizontal.Left + hsbHorizontal.Width + picFilho1.Left
                picCantoInfDireito.Top = picPai.Height - picCantoInfEsquerdo.Height
                picCantoInfDireito.Cls()
                ' Replaces the height set earlier: the vertical bar fills picFilho1's scale height
                ' except the corner frame.
                picVertical.Height = picFilho1.ScaleHeight - fraCantoInfDir.Height

            Else
                picCantoInfEsquerdo.Visible = True
                picLinhas.Visible = True
                picColunas.Visible = True
                picCentimetroHorizontal.Visible = True
                picCentimetroVertical.Visible = True
                ' Restores the rulers and corner, then picks the layout routine by viewing type.
                If glfTipoVisualizacao = enuTipoVisualizacao.GRAFICA Then
                    zzzAjustaFormGrafico()
                Else
                    zzzAjustaFormTextual()
                End If
            End If

        Catch ex As Exception
            ' A True result from supTrataErro halts execution at Stop.
            If supTrataErro(Err, "") Then Stop
        End Try
    End Sub

#End Region

End Class
