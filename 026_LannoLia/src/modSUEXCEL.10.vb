' Builds the header, and optionally the footer, of the first page style of the spreadsheet
' document held in glfCalc, using UNO text fields for the page number, page count, date, time and
' file name. When the flag is set, the header gets a fixed layout: page and date on the right,
' file name in the centre, and system name, version, client and title on the left. Otherwise three
' header templates and three footer templates are read from module-level globals, and each <@...@>
' marker in them is replaced by a value or a live field. Output goes straight into the document's
' page style, and the sub returns no value.
Imports PrilaLio.EXTENSOES
Imports PrilaLio.EXTENSOES.ClassesGlobais
Imports PrilaLio.CLASSES
Imports VBLibrary.VB6Structures
Imports VBLibrary.VB6APIs
Imports VBLibrary.VB6Methods
Imports [Module] = VBLibrary.COMENUM


Partial Public Module modSUEXCEL

#Region "IMPORTAÇÃO"

    ''' <summary>
    ''' Writes into the left, centre and right parts of the header content of the first page style,
    ''' and of the footer content too when a footer is wanted. locUsarCabecalhoPadrao picks the
    ''' fixed layout over the template layout, and parTitulo and parNomeCliente supply the title and
    ''' client values. Errors are raised again to the caller rather than handled here.
    ''' </summary>
    Private Sub zzzConfiguraCabecalhoRodapeOpenOffice(parTitulo As String, parNomeCliente As String, locUsarCabecalhoPadrao As Boolean)

        Dim objConteudoCabecalho As Object = Nothing
        Dim objCabecalhoCentral As Object = Nothing
        Dim objCabecalhoDireito As Object = Nothing
        Dim objCabecalhoEsquerdo As Object = Nothing
        ' Index 0 is never used; slots 1 to 3 hold the left, centre and right text parts so the
        ' template loop can walk them by number.
        Dim arrObjCabecalho(3) As Object
        Dim strLinha As String = ""
        Dim objCampo As Object = Nothing
        Dim intIndLoop2 As Int16, intIndLoop As Int16
        Dim objCursor As Object = Nothing
        Dim strHora As String = ""
        ' Set only in the first branch below. It gates the footer template loop, so the footer
        ' content objects are fetched only when a footer will be written.
        Dim blnRodapeExiste As Boolean
        Dim objPrimeiroCabecalho As Object = Nothing
        Dim objConteudoRodape As Object = Nothing
        Dim strLinhaRodape As String = ""
        Dim objPrimeiroRodapeCentral As Object = Nothing
        Dim objPrimeiroRodapeDireito As Object = Nothing
        Dim objPrimeiroRodapeEsquerdo As Object = Nothing
        Dim arrPrimeiroCabecalho(3) As Object

        Try

            ' Only the first page style of the document is changed, and every later step works on
            ' this one object.
            objPrimeiroCabecalho = glfCalc.StyleFamilies.getByName("PageStyles").getByIndex(0)

            objPrimeiroCabecalho.HeaderIsOn = True

            ' The footer is switched on when any one of the three footer templates is non-empty,
            ' and switched off when all three are empty.
            If glfRodapeCentral <> "" Or glfRodapeDireito <> "" Or glfRodapeEsquerdo <> "" Then
                objPrimeiroCabecalho.FooterIsOn = True
                blnRodapeExiste = True
                objConteudoRodape = objPrimeiroCabecalho.RightPageFooterContent
                objPrimeiroRodapeDireito = objConteudoRodape.RightText
                objPrimeiroRodapeCentral = objConteudoRodape.CenterText
                objPrimeiroRodapeEsquerdo = objConteudoRodape.LeftText
            Else
                objPrimeiroCabecalho.FooterIsOn = False
                blnRodapeExiste = False
            End If

            ' With HeaderShared on, only the right-page header content is edited below and it
            ' serves every page.
            objPrimeiroCabecalho.HeaderShared = True
            objConteudoCabecalho = objPrimeiroCabecalho.RightPageHeaderContent
            objCabecalhoDireito = objConteudoCabecalho.RightText
            objCabecalhoCentral = objConteudoCabecalho.CenterText
            objCabecalhoEsquerdo = objConteudoCabecalho.LeftText

            If locUsarCabecalhoPadrao Then

                ' A Time field is put in only to read its rendered text, and the part is cleared
                ' again straight after.
                objCabecalhoDireito.setString("")
                objCursor = objCabecalhoDireito.createTextCursor()
                objCampo = glfCalc.CreateInstance("com.sun.star.text.TextField.Time")
                objCabecalhoDireito.insertTextContent(objCursor, objCampo, True)
                ' Drops the last three characters of the rendered time, so "14:35:20" becomes
                ' "14:35". The result is later inserted as plain text, so the header keeps the
                ' time of generation instead of a live clock.
                strHora = Left(objCabecalhoDireito.getString(), Len6(objCabecalhoDireito.getString()) - 3)

                objCabecalhoDireito.setString("")
                objCabecalhoDireito.insertString(objCursor, "Página: ", False)
                ' The page style is fetched again and its first page number is set from
                ' glbnrPaginaInicial, so the PageNumber field counts from that value.
                objPrimeiroCabecalho = glfCalc.StyleFamilies.getByName("PageStyles").getByIndex(0)
                objPrimeiroCabecalho.FirstPageNumber = glbnrPaginaInicial
                objCampo = glfCalc.CreateInstance("com.sun.star.text.TextField.PageNumber")
                objCabecalhoDireito.insertTextContent(objCursor, objCampo, True)
                objCabecalhoDireito.insertString(objCursor, " de ", False)
                objCampo = glfCalc.CreateInstance("com.sun.star.text.TextField.PageCount")
                objCabecalhoDireito.insertTextContent(objCursor, objCampo, True)
                ' vbCr starts a second line inside the right part. The Date field that follows is
                ' live, while the time after it is the fixed text taken above.
                objCabecalhoDireito.insertString(objCursor, vbCr & "Data: ", False)
                objCampo = glfCalc.CreateInstance("com.sun.star.text.TextField.Date")
                objCabecalhoDireito.insertTextContent(objCursor, objCampo, True)
                objCabecalhoDireito.insertString(objCursor, " - ", False)
                objCabecalhoDireito.insertString(objCursor, strHora, False)

                objCabecalhoCentral.setString("")
                objCursor = objCabecalhoCentral.createTextCursor()
                objCampo = glfCalc.CreateInstance("com.sun.star.text.TextField.FileName")
                ' A leading carriage return puts the file name on the second line of the centre
                ' part.
                objCabecalhoCentral.insertString(objCursor, ControlChars.Cr, False)
                ' When glfImprimeLogo is set, 30 spaces shift the text to the right, here and in
                ' the left part, keeping it clear of the logo.
                If glfImprimeLogo Then
                    objCabecalhoCentral.insertString(objCursor, Space(30), False)
                    objCabecalhoCentral.insertTextContent(objCursor, objCampo, True)
                Else
                    objCabecalhoCentral.insertTextContent(objCursor, objCampo, True)
                End If

                objCabecalhoEsquerdo.setString("")
                objCursor = objCabecalhoEsquerdo.createTextCursor()
                ' Example: a title " Vendas " gives a first line of system name, formatted version
                ' and upper-cased client, then a second line "Vendas". With an empty title the
                ' second line and its vbCr are left out. With the logo flag, both lines get the
                ' 30-space indent.
                objCabecalhoEsquerdo.insertString(objCursor, If(glfImprimeLogo, Space(30), "") & glbGenericas.NomeSistema & " (" & Format6(glbGenericas.VersaoSistema, "@@@.@@.@@", 0, 0) & ") - " & UCase$(parNomeCliente) & If(Len6(parTitulo) = 0, "", vbCr & If(glfImprimeLogo, Space(30), "") & Trim(parTitulo)), False)

                ' The edited content object is assigned back to the page style so that the changes
                ' show in the document.
                objPrimeiroCabecalho.RightPageHeaderContent = objConteudoCabecalho

            Else

                ' Template mode: each part is cleared first, so any earlier header text is
                ' replaced rather than added to.
                objCabecalhoEsquerdo.setString("")
                objCabecalhoCentral.setString("")
                objCabecalhoDireito.setString("")

                arrObjCabecalho(1) = objCabecalhoEsquerdo
                arrObjCabecalho(2) = objCabecalhoCentral
                arrObjCabecalho(3) = objCabecalhoDireito

                For intIndLoop = 1 To 3

                    If intIndLoop = 1 Then
                        strLinha = glfCabecalhoEsquerdo

                        ' Only the left template gets the logo indent, and it is applied after
                        ' every vbCr too, so each line of a multi-line left header is shifted.
                        If glfImprimeLogo Then
                            strLinha = Space(30) & strLinha
                            strLinha = Replace(strLinha, vbCr, vbCr & Space(30))
                        End If
                    ElseIf intIndLoop = 2 Then
                        strLinha = glfCabecalhoCentral
                    ElseIf intIndLoop = 3 Then
                        strLinha = glfCabecalhoDireito
                    End If

                    ' Counts the markers: each "<@" removed shortens the string by 2. For example,
                    ' "A<@DATA@>B<@HORA@>" has length 18 and 14 once the markers are removed, so
                    ' (18 - 14) / 2 = 2.
                    Dim intQtdAlterou As Int16 = (Len6(strLinha) - Len6(Replace(strLinha, "<@", ""))) / 2
                    objCursor = arrObjCabecalho(intIndLoop).createTextCursor()

                    ' Each pass writes the literal text before the next marker, cuts the string so
                    ' that it starts at the marker, then swaps a known tag for its value. The same
                    ' cursor is reused, so the pieces follow one another in order.
                    For intIndLoop2 = 1 To intQtdAlterou

                        arrObjCabecalho(intIndLoop).insertString(objCursor, Left(strLinha, InStr(strLinha, "<@") - 1), False)
                        strLinha = Mid(strLinha, InStr(strLinha, "<@"))

                        ' Tags are matched without regard to case through UCase, and the length
                        ' compared is the full tag length (15, 10 or 8). Mid from that length plus
                        ' one cuts the tag off.
                        If Left(UCase(strLinha), 15) = "<@NOMESISTEMA@>" Then
                            arrObjCabecalho(intIndLoop).insertString(objCursor, glbGenericas.NomeSistema, False)
                            strLinha = Mid(strLinha, 16, Len6(strLinha))
                        ElseIf Left(UCase(strLinha), 15) = "<@VERSAOATUAL@>" Then
                            arrObjCabecalho(intIndLoop).insertString(objCursor, Format6(glbGenericas.VersaoSistema, "@@@.@@.@@", 0, 0), False)
                            strLinha = Mid(strLinha, 16, Len6(strLinha))
                        ElseIf Left(UCase(strLinha), 15) = "<@NOMECLIENTE@>" Then
                            arrObjCabecalho(intIndLoop).insertString(objCursor, UCase(parNomeCliente), False)
                            strLinha = Mid(strLinha, 16, Len6(strLinha))
                        ElseIf Left(UCase(strLinha), 10) = "<@TITULO@>" Then
                            arrObjCabecalho(intIndLoop).insertString(objCursor, parTitulo, False)
                            strLinha = Mid(strLinha, 11, Len6(strLinha))
                        ElseIf Left(UCase(strLinha), 15) = "<@NOMEARQUIVO@>" Then
                            ' File name, page number, page count, date and time are inserted as
                            ' live fields, while the system name, version, client and title are
                            ' inserted as fixed text.
                            objCampo = glfCalc.CreateInstance("com.sun.star.text.TextField.FileName")
                            arrObjCabecalho(intIndLoop).insertTextContent(objCursor, objCampo, True)
                            strLinha = Mid(strLinha, 16, Len6(strLinha))
                        ElseIf Left(UCase(strLinha), 15) = "<@PAGINAATUAL@>" Then
                            objPrimeiroCabecalho = glfCalc.StyleFamilies.getByName("PageStyles").getByIndex(0)
                            objPrimeiroCabecalho.FirstPageNumber = glbnrPaginaInicial
                            objCampo = glfCalc.CreateInstance("com.sun.star.text.TextField.PageNumber")
                            arrObjCabecalho(intIndLoop).insertTextContent(objCursor, objCampo, True)
                            strLinha = Mid(strLinha, 16, Len6(strLinha))
                        ElseIf Left(UCase(strLinha), 15) = "<@PAGINAFINAL@>" Then
                            objCampo = glfCalc.CreateInstance("com.sun.star.text.TextField.PageCount")
                            arrObjCabecalho(intIndLoop).insertTextContent(objCursor, objCampo, True)
                            strLinha = Mid(strLinha, 16, Len6(strLinha))
                        ElseIf Left(UCase(strLinha), 8) = "<@DATA@>" Then
                            objCampo = glfCalc.CreateInstance("com.sun.star.text.TextField.Date")
                            arrObjCabecalho(intIndLoop).insertTextContent(objCursor, objCampo, True)
                            strLinha = Mid(strLinha, 9, Len6(strLinha))
                        ElseIf Left(UCase(strLinha), 8) = "<@HORA@>" Then
                            objCampo = glfCalc.CreateInstance("com.sun.star.text.TextField.Time")
                            arrObjCabecalho(intIndLoop).insertTextContent(objCursor, objCampo, True)
                            strLinha = Mid(strLinha, 9, Len6(strLinha))
                        End If

                    Next

                    ' Writes whatever follows the last marker. For a template with no markers this
                    ' is the whole template.
                    arrObjCabecalho(intIndLoop).insertString(objCursor, strLinha, False)

                Next

                ' Assigns the header back before the footer is handled. Footer content is assigned
                ' separately further down.
                objPrimeiroCabecalho.RightPageHeaderContent = objConteudoCabecalho

                ' Footer text is written only in template mode. In the fixed-header mode the
                ' footer may be switched on above but is not filled here.
                If blnRodapeExiste Then

                    objPrimeiroRodapeEsquerdo.setString("")
                    objPrimeiroRodapeCentral.setString("")
                    objPrimeiroRodapeDireito.setString("")

                    arrPrimeiroCabecalho(1) = objPrimeiroRodapeEsquerdo
                    arrPrimeiroCabecalho(2) = objPrimeiroRodapeCentral
                    arrPrimeiroCabecalho(3) = objPrimeiroRodapeDireito

                    For intIndLoop = 1 To 3

                        If intIndLoop = 1 Then
                            strLinhaRodape = glfRodapeEsquerdo

                            If glfImprimeLogo Then
                                strLinhaRodape = Space(30) & strLinhaRodape
                                strLinhaRodape = Replace(strLinhaRodape, vbCr, vbCr & Space(30))
                            End If
                        ElseIf intIndLoop = 2 Then
                            strLinhaRodape = glfRodapeCentral
                        ElseIf intIndLoop = 3 Then
                            strLinhaRodape = glfRodapeDireito
                        End If

                        ' Same marker count and expansion as the header loop, run on the footer
                        ' template of each part.
                        Dim intQtdAlterou As Int16 = (Len6(strLinhaRodape) - Len6(Replace(strLinhaRodape, "<@", ""))) / 2
                        objCursor = arrPrimeiroCabecalho(intIndLoop).createTextCursor()

                        For intIndLoop2 = 1 To intQtdAlterou

                            arrPrimeiroCabecalho(intIndLoop).insertString(objCursor, Left(strLinhaRodape, InStr(strLinhaRodape, "<@") - 1), False)
                            strLinhaRodape = Mid(strLinhaRodape, InStr(strLinhaRodape, "<@"))

                            If Left(UCase(strLinhaRodape), 15) = "<@NOMESISTEMA@>" Then
                                arrPrimeiroCabecalho(intIndLoop).insertString(objCursor, glbGenericas.NomeSistema, False)
                                strLinhaRodape = Mid(strLinhaRodape, 16, Len6(strLinhaRodape))
                            ElseIf Left(UCase(strLinhaRodape), 15) = "<@VERSAOATUAL@>" Then
                                arrPrimeiroCabecalho(intIndLoop).insertString(objCursor, Format6(glbGenericas.VersaoSistema, "@@@.@@.@@", 0, 0), False)
                                strLinhaRodape = Mid(strLinhaRodape, 16, Len6(strLinhaRodape))
                            ElseIf Left(UCase(strLinhaRodape), 15) = "<@NOMECLIENTE@>" Then
                                arrPrimeiroCabecalho(intIndLoop).insertString(objCursor, UCase(parNomeCliente), False)
                                strLinhaRodape = Mid(strLinhaRodape, 16, Len6(strLinhaRodape))
                            ElseIf Left(UCase(strLinhaRodape), 10) = "<@TITULO@>" Then
                                arrPrimeiroCabecalho(intIndLoop).insertString(objCursor, parTitulo, False)
                                strLinhaRodape = Mid(strLinhaRodape, 11, Len6(strLinhaRodape))
                            ElseIf Left(UCase(strLinhaRodape), 15) = "<@NOMEARQUIVO@>" Then
                                objCampo = glfCalc.CreateInstance("com.sun.star.text.TextField.FileName")
                                arrPrimeiroCabecalho(intIndLoop).insertTextContent(objCursor, objCampo, True)
                                strLinhaRodape = Mid(strLinhaRodape, 16, Len6(strLinhaRodape))
                            ElseIf Left(UCase(strLinhaRodape), 15) = "<@PAGINAATUAL@>" Then
                                ' Unlike the header loop, the style object is not fetched again
                                ' here. It is the same first page style already held.
                                objPrimeiroCabecalho.FirstPageNumber = glbnrPaginaInicial
                                objCampo = glfCalc.CreateInstance("com.sun.star.text.TextField.PageNumber")
                                arrPrimeiroCabecalho(intIndLoop).insertTextContent(objCursor, objCampo, True)
                                strLinhaRodape = Mid(strLinhaRodape, 16, Len6(strLinhaRodape))
                            ElseIf Left(UCase(strLinhaRodape), 15) = "<@PAGINAFINAL@>" Then
                                objCampo = glfCalc.CreateInstance("com.sun.star.text.TextField.PageCount")
                                arrPrimeiroCabecalho(intIndLoop).insertTextContent(objCursor, objCampo, True)
                                strLinhaRodape = Mid(strLinhaRodape, 16, Len6(strLinhaRodape))
                            ElseIf Left(UCase(strLinhaRodape), 8) = "<@DATA@>" Then
                                objCampo = glfCalc.CreateInstance("com.sun.star.text.TextField.Date")
                                arrPrimeiroCabecalho(intIndLoop).insertTextContent(objCursor, objCampo, True)
                                strLinhaRodape = Mid(strLinhaRodape, 9, Len6(strLinhaRodape))
                            ElseIf Left(UCase(strLinhaRodape), 8) = "<@HORA@>" Then
                                objCampo = glfCalc.CreateInstance("com.sun.star.text.TextField.Time")
                                arrPrimeiroCabecalho(intIndLoop).insertTextContent(objCursor, objCampo, True)
                                strLinhaRodape = Mid(strLinhaRodape, 9, Len6(strLinhaRodape))
                            End If

                        Next

                        ' Appends the text left after the last footer marker.
                        arrPrimeiroCabecalho(intIndLoop).insertString(objCursor, strLinhaRodape, False)

                    Next

                    ' The footer content is assigned back to the page style so that the footer
                    ' edits show in the document.
                    objPrimeiroCabecalho.RightPageFooterContent = objConteudoRodape

                End If

            End If

        Catch ex As Exception
            ' Raises the caught error again as a VB error with the same number, source and
            ' description, passing it to the caller.
            Err.Raise(Err.Number, Err.Source, Err.Description)
        End Try

    End Sub

#End Region

End Module
