' Loads a document's query fields into the insert-fields dialog and returns a tag string of the
' query numbers used. It also turns a stored LibreOffice or Word document into an HTML file. Each
' conversion has the same steps: fetch the document to a temporary path, open it through
' automation and rewrite every user or form field as a bracketed marker, then save it as HTML
' under the same path with "tmp" replaced by "htm". It then releases the automation objects,
' passes the HTML through zzzTrataHtml, writes it back as UTF-8 and deletes the temporary file. A
' helper returns an image file as a Base64 string.
Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.Drawing.Imaging
Imports System.Text
Imports System.Text.RegularExpressions
Imports PrilaLio.SUFormatacao
Imports System.Runtime.InteropServices
Imports SUAcessos

Partial Public Class clrFormatacaoDocumento
    Inherits SUControlador



    ''' <summary>
    ''' Returns one "&lt;nnnn&gt;" tag per query number, in recordset order, plus a final
    ''' "&lt;9998&gt;". Queries 1 and 2 give "&lt;0001&gt;&lt;0002&gt;&lt;9998&gt;". Passing a
    ''' controller fills that dialog; passing Nothing creates a modal one, which is handed back
    ''' through the ByRef parameter. The function returns Nothing when the lookup finds nothing or
    ''' an error occurs.
    ''' </summary>
    Private Function zzzCarregaQueries(Optional ByRef parControlador As clrInserirCampos = Nothing) As String

        Dim locJson As String = ""
        Dim locCategoria As Short
        Dim locRsQuery As VBLibrary.DAORecordset
        Dim locNrQuery As Short

        Try

            If parControlador Is Nothing Then
                parControlador = supInicializaFormModal(Of frmInserirCampos, clrInserirCampos)()
            End If

            parControlador.tvwQuerys.Nodes.Clear()


            ' The tree's selected item index is one-based and lstChaves is zero-based, so one is
            ' subtracted.
            parControlador.txtDocumento.Text = Me.lstChaves.List(Me.tvwDocumentos.SelectedItem.Index - 1)
            parControlador.txtnmAplicacao.Text = glfNmModelo
            parControlador.txtnmDocumento.Text = glfNmArquivo

            parControlador.lstChaves.Clear()

            ' The key is split into its first four characters and characters five to eight, so
            ' "00120034" becomes "0012" and "0034". When the lookup returns False, the function
            ' exits before setting its result.
            If xxxConsulta_FD_FormataDocumentoQuery_IJ_FDFQ_IJ_FDFCQ(Left(parControlador.txtDocumento.Text, 4), Mid(parControlador.txtDocumento.Text, 5, 4), locRsQuery) Then
                GoTo locTrata
            End If

            Exit Function

' Together with locTrata, these labels form a loop that runs while the recordset is not at EOF.
locPrx:
            ' A new category starts only when the query number differs from the previous row's.
            ' Rows of one query must therefore be adjacent, or that query gets several categories.
            ' locNrQuery starts at zero, so the first row opens a category unless its number is
            ' zero.
            If locNrQuery <> locRsQuery("FDQnrQuery").Value Then
                locNrQuery = locRsQuery("FDQnrQuery").Value

                locJson = locJson & "<" & Format(locNrQuery, "0000") & ">"

                ' Category numbers run 1, 2, 3 and so on, in the order the queries are first met.
                locCategoria = locCategoria + 1

                zzzAdicionaCategoriaInsereCampos(parControlador, locCategoria, locRsQuery("FQdsQueryUsuario").Value)


            End If

            zzzAdicionaElementoInsereCampos(parControlador, locCategoria, locNrQuery, locRsQuery("nrCampo").Value, locRsQuery("FDQinMultiplosRegistros").Value, locRsQuery("tpCampo").Value, locRsQuery("nmCampo").Value, locRsQuery("dsCampoUsuario").Value)

            locRsQuery.MoveNext()

locTrata:
            If Not locRsQuery.EOF Then
                GoTo locPrx
            End If

            ' The recordset is set to Nothing after closing so that the Finally block does not
            ' close it a second time.
            locRsQuery.Close()
            locRsQuery = Nothing

            ' A fixed "Usuário" category with query number 9998 is always added last. It holds
            ' five user fields numbered 1 to 5.
            locNrQuery = 9998
            locJson = locJson & "<" & Format(locNrQuery, "0000") & ">"
            locCategoria = locCategoria + 1
            zzzAdicionaCategoriaInsereCampos(parControlador, locCategoria, "Usuário")
            zzzAdicionaElementoInsereCampos(parControlador, locCategoria, locNrQuery, 1, False, 3, "cdUsuario", "Código")
            zzzAdicionaElementoInsereCampos(parControlador, locCategoria, locNrQuery, 2, False, 10, "nmUsuario", "Nome")
            zzzAdicionaElementoInsereCampos(parControlador, locCategoria, locNrQuery, 3, False, 10, "nmCompletoUsuario", "Nome completo")
            zzzAdicionaElementoInsereCampos(parControlador, locCategoria, locNrQuery, 4, False, 7, "nrCPFCGC", "CPF/CNPJ")
            zzzAdicionaElementoInsereCampos(parControlador, locCategoria, locNrQuery, 5, False, 10, "nrMatricula", "Matrícula")

            parControlador.lvwCampos?.ListItems?.Clear()

            parControlador.cmdTipoVisualizacao_000_Click()

            zzzCarregaQueries = locJson

        Catch excecao As Exception

            If supTrataErro(Err, "") Then Stop

        Finally
            If locRsQuery IsNot Nothing Then
                locRsQuery.Close()
            End If

        End Try

    End Function

    ''' <summary>
    ''' Returns True once the HTML file has been written. Any earlier failure shows a message or
    ''' goes to supTrataErro and returns False.
    ''' </summary>
    Private Shared Function zzzConverteOpenParaHtml(parTipo As Short, parNumero As Short, parSequencia As Short, locCaminho As String) As Boolean

        Dim locSfDocumento As Object = Nothing
        Dim locPropriedades As Object()
        Dim locUrl As String
        Dim locMascara As typOpenOffice
        Dim locCarregado As Boolean = False

        Try

            ' The document must be fetched to locCaminho before it can be opened.
            If Not supLeDocumentoBanco(locCaminho, parTipo, parNumero, parSequencia, 3) Then

                supSMsgBox("Não foi possível ler o documento do LibreOffice.", vbExclamation)

                Return False
            End If


            If Not supCarregaOpenOffice(locMascara) Then

                supSMsgBox("Não foi possível carregar o LibreOffice, verifique se ele está corretamente instalado.", vbExclamation)

                Return False
            End If
            ' This flag lets the Finally block unload LibreOffice only if it is still loaded.
            locCarregado = True

            locSfDocumento = supAbreDocumentoOpenOffice(locMascara, Path.GetFullPath(locCaminho), SENHA_DOCUMENTO, False, False, True)

            Dim locTextFieldMasters = locSfDocumento.getTextFieldMasters()
            Dim locElementNames = locTextFieldMasters.getElementNames()
            For I As Integer = LBound(locElementNames) To UBound(locElementNames)
                ' Only field masters whose name contains "User" are rewritten. The last
                ' dot-separated part of the name becomes the marker's field name.
                If locElementNames(I).Contains("User") Then
                    Dim locAtributos() As String = Split(locElementNames(I), ".")
                    Dim locTextFieldMaster As Object = locTextFieldMasters.getByName(locElementNames(I))
                    Dim locAtributosCampoTmp() As String = Split(locTextFieldMaster.Content, "[")
                    Dim locValor As String
                    ' For "Dig" fields, the text after the last "[" loses its angle brackets and
                    ' whitespace and gets a prefix and a closing bracket. Content "< 12 3 >" on a
                    ' field named CampoDig becomes "[CampoDig:01:123]". Other fields keep the text
                    ' after the last "[" unchanged, including any "]" it already has.
                    If locAtributos(locAtributos.Count - 1).Contains("Dig") Then
                        locValor = Replace(Replace(locAtributosCampoTmp(locAtributosCampoTmp.Count - 1), "<", ""), ">", "")
                        locValor = "01:" & Regex.Replace(locValor, "\s", "") & "]"
                    Else
                        locValor = locAtributosCampoTmp(locAtributosCampoTmp.Count - 1)
                    End If

                    Dim locTextFieldMasterModif = locTextFieldMasters.getByName(locElementNames(I))
                    locTextFieldMasterModif.Content = "[" & locAtributos(locAtributos.Count - 1) & ":" & locValor
                End If
            Next
            ' The fields are refreshed so that the exported HTML shows the new marker text.
            locSfDocumento.getTextfields.refresh

            ' Every "tmp" in the path is replaced, so "C:\x\doc.tmp" becomes "C:\x\doc.htm".
            locCaminho = Replace(locCaminho, "tmp", "htm")

            ' storeAsURL needs a file URL with forward slashes, so the full path is converted.
            locUrl = "file:///" & Replace(Path.GetFullPath(locCaminho), "\", "/")

            ReDim locPropriedades(1)

            locPropriedades(0) = supCriaPropriedadeOpenOffice(locMascara, "FilterName", "HTML")
            locPropriedades(1) = supCriaPropriedadeOpenOffice(locMascara, "FilterOptions", "UTF8")

            ' The document object is late-bound, so its methods are called through CallByName.
            Call CallByName(locSfDocumento, "storeAsURL", vbMethod, locUrl, locPropriedades)

            Call CallByName(locSfDocumento, "dispose", vbMethod)

            ' The COM reference is released before LibreOffice is unloaded, and the flag is
            ' cleared so that Finally skips both steps.
            System.Runtime.InteropServices.Marshal.FinalReleaseComObject(locSfDocumento)

            locSfDocumento = Nothing

            supDescarregaOpenOffice(locMascara)
            locCarregado = False

            Dim locTexto As String = File.ReadAllText(locCaminho)
            ' The grey background spans that LibreOffice exports around fields are stripped to
            ' plain spans.
            locTexto = Replace(locTexto, "<span style=""background: #c0c0c0"">", "<span>")
            ' The pattern matches a charset declaration up to its closing quote or semicolon.
            Dim locPatternCharset As String = "charset\=\w+(((\-)|(\/)|(\s))\w+)*(""|;)"
            Dim locCharset As String = Regex.Match(locTexto, locPatternCharset).Value

            If Not String.IsNullOrWhiteSpace(locCharset) Then
                ' The declared charset is swapped for UTF-8 while keeping its closing character,
                ' so charset=windows-1252" becomes charset=UTF-8".
                locTexto = Regex.Replace(locTexto, locPatternCharset, String.Format("charset=UTF-8{0}", locCharset.Substring(locCharset.Length - 1, 1)))
            End If

            ' The file is written as UTF-8 so that its bytes match the declared charset.
            File.WriteAllText(locCaminho, zzzTrataHtml(locTexto, locCaminho), Encoding.UTF8)

            Return True

        Catch excecao As Exception

            If supTrataErro(Err, "") Then Stop

            Return False

        Finally
            If locSfDocumento IsNot Nothing Then
                Call CallByName(locSfDocumento, "dispose", vbMethod)
                System.Runtime.InteropServices.Marshal.FinalReleaseComObject(locSfDocumento)
            End If

            If locCarregado Then
                supDescarregaOpenOffice(locMascara)
            End If

            ' The temporary path is rebuilt by reversing the "tmp" to "htm" swap, and that
            ' temporary file is deleted whether or not the conversion succeeded.
            If Not String.IsNullOrEmpty(Replace(locCaminho, "htm", "tmp")) Then
                supExcluiArquivo(Replace(locCaminho, "htm", "tmp"))
            End If

        End Try


    End Function

    ''' <summary>
    ''' Loads the image, converts it to bytes with ImageConverter and disposes it before encoding,
    ''' so the file is not left locked.
    ''' </summary>
    Private Shared Function zzzConverteImagemBase64(parCaminho As String) As String
        Dim locImagem As System.Drawing.Image
        locImagem = System.Drawing.Image.FromFile(parCaminho)

        Dim locConversor As New System.Drawing.ImageConverter
        Dim locArray() As Byte

        locArray = CType(locConversor.ConvertTo(locImagem, GetType(Byte())), Byte())
        locImagem.Dispose()
        zzzConverteImagemBase64 = System.Convert.ToBase64String(locArray)
    End Function


    ''' <summary>
    ''' Returns True once the HTML file has been written. Any earlier failure shows a message or
    ''' goes to supTrataErro and returns False.
    ''' </summary>
    Private Shared Function zzzConverteWordParaHtml(parTipo As Short, parNumero As Short, parSequencia As Short, locCaminho As String) As Boolean

        Dim locWord As System.Object = Nothing
        Dim locDocumento As System.Object = Nothing
        Dim locJaAberta As Boolean = False

        Try

            If Not supLeDocumentoBanco(locCaminho, parTipo, parNumero, parSequencia, 1) Then

                supSMsgBox("Não foi possível ler o documento do Microsoft Word.", vbExclamation)

                Return False
            End If

            ' locJaAberta records whether Word was already running, so that cleanup leaves a
            ' running Word open.
            If Not supCarregaWord(locWord, locJaAberta) Then

                supSMsgBox("Não foi possível carregar o Microsoft Word, verifique se ele está corretamente instalado.", vbExclamation)

                Return False
            End If

            locWord.WindowState = 2
            locWord.Visible = False

            locDocumento = supAbreDocumentoWord(locWord, locCaminho, SENHA_DOCUMENTO, False, False, False)

            ' The loop runs backwards because writing over the selection removes that form field.
            ' This shrinks the collection, and a forward loop would skip fields.
            For i As Integer = locDocumento.FormFields.Count To 1 Step -1
                Dim locFormField As Object
                Dim locConteudoCampo As String
                Dim locCampo As String

                locFormField = locDocumento.FormFields(i)

                ' The status text holds the field's attributes. "Msk:01|999" becomes "01:999",
                ' which gives the marker "[Campo:01:999]".
                locConteudoCampo = locFormField.StatusText

                locConteudoCampo = Replace(locConteudoCampo, "Msk:", "")
                locConteudoCampo = Replace(locConteudoCampo, "|", ":")

                locCampo = locFormField.Name

                ' A field with no status text uses its displayed result instead, with brackets and
                ' whitespace removed and "01:" added in front.
                If String.IsNullOrEmpty(locConteudoCampo) Then
                    Dim locValor = Replace(Replace(locFormField.Result, "<", ""), ">", "")
                    locConteudoCampo = "[" & locCampo & ":" & "01:" & Regex.Replace(locValor, "\s", "") & "]"
                Else
                    locConteudoCampo = "[" & locCampo & ":" & locConteudoCampo & "]"
                End If

                locFormField.Select()
                locWord.Selection.Text = locConteudoCampo
                ' Each form field's COM reference is released inside the loop, so that none stay
                ' open.
                System.Runtime.InteropServices.Marshal.FinalReleaseComObject(locFormField)
            Next i

            locCaminho = Replace(locCaminho, "tmp", "htm")

            ' 65001 is the UTF-8 code page, so the saved HTML is UTF-8 encoded.
            locDocumento.WebOptions.Encoding = 65001

            locDocumento.SaveAs(FileName:=locCaminho, FileFormat:=10, Password:=SENHA_DOCUMENTO, AddToRecentFiles:=0)

            locDocumento.Close()
            System.Runtime.InteropServices.Marshal.FinalReleaseComObject(locDocumento)
            locDocumento = Nothing
            ' Word is quit only if this code started it. Otherwise it is made visible again for
            ' the user.
            If Not locJaAberta Then locWord.Quit() Else locWord.Visible = True
            System.Runtime.InteropServices.Marshal.FinalReleaseComObject(locWord)
            locWord = Nothing

            Dim locTexto As String = File.ReadAllText(locCaminho)

            File.WriteAllText(locCaminho, zzzTrataHtml(locTexto, locCaminho), Encoding.UTF8)


            Return True

        Catch excecao As Exception

            If supTrataErro(Err, "") Then Stop

            Return False

        Finally

            If locDocumento IsNot Nothing Then
                ' Marking the document as saved lets Close run without asking to save the
                ' rewritten fields.
                locDocumento.Saved = True
                locDocumento.Close()
                System.Runtime.InteropServices.Marshal.FinalReleaseComObject(locDocumento)
            End If

            If locWord IsNot Nothing Then
                If Not locJaAberta Then locWord.Quit() Else locWord.Visible = True
                System.Runtime.InteropServices.Marshal.FinalReleaseComObject(locWord)
            End If

            If Not String.IsNullOrEmpty(Replace(locCaminho, "htm", "tmp")) Then
                supExcluiArquivo(Replace(locCaminho, "htm", "tmp"))
            End If

        End Try

    End Function

End Class
