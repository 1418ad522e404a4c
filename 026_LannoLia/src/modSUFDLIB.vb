' Holds the shared helpers of a document formatter that fills Word, LibreOffice or HTML templates
' with data from database queries. supInicializaImpressaoFormatacao reads a stored template into
' glbFormataDocumento, creates the matching formatter object in Formatador, writes the template to
' a temporary file and prepares the printing form. supProcessaImpressaoFormatacao and
' supFinalizaImpressaoFormatacao run after it, because both use the Formatador and
' glbFormataDocumento that it sets. While formatting runs, supUtilizaQuery grows the parallel
' arrays glbNumeroQuery and glbMatrizSnapShot, and supRetornaConteudoCampo reads one field from a
' recordset in glbMatrizSnapShot and applies a two-digit mask code to it. The other helpers start,
' drive and release Word and LibreOffice through late-bound COM, insert named fields in each
' editor type, and copy template files between disk and the FD_FormataArquivo table.
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports PrilaLio
Imports VBLibrary

Public Module modSUFDLIB

    ''' <summary>
    ''' Portuguese month names, each padded to a 9-character slot, so month m starts at position 1 +
    ''' (m - 1) * 9. For March that is 1 + 2 * 9 = 19, and Mid(..., 19, 3) gives "mar".
    ''' supRetornaConteudoCampo depends on this exact width, so every name must keep its 9-character
    ''' slot.
    ''' </summary>
    Public Const DATA_EXTENSO As String = "janeiro  fevereiromarço    abril    maio     junho    julho    agosto   setembro outubro  novembro dezembro "

    Public Const GWW_HWNDPARENT As Short = -8

    ''' <summary>
    ''' Formatter codes that supCriaFormatador maps to classes. The same values are stored in
    ''' inTipoFormatacao and are used as a key column of FD_FormataArquivo.
    ''' </summary>
    Public Const FORMATADOR_WORD  As Short = 1
    Public Const FORMATADOR_HTML  As Short = 2
    Public Const FORMATADOR_OPEN  As Short = 3

    Public Const FDCETIL_VERSAO   As String = "2005.01.01"
    Public Const FDCETIL_DATA     As String = "02/05/2005"

    ''' <summary>
    ''' Output destinations as bit flags, tested with And. supInicializaImpressaoFormatacao accepts
    ''' combined values from 0 to 23.
    ''' </summary>
    Friend Const FD_SAIDA_VIDEO      As Short = 1
    Friend Const FD_SAIDA_IMPRESSORA As Short = 2
    Friend Const FD_SAIDA_ARQUIVO    As Short = 4

    ''' <summary>
    ''' The template currently being printed. supInicializaImpressaoFormatacao fills it, and the
    ''' later steps read its key fields, query list and temporary file name (nmModelo).
    ''' </summary>
    Public glbFormataDocumento    As typFormataDocumento
    ''' <summary>
    ''' Indexed in step with glbNumeroQuery. Slot i holds the recordset for the query number in
    ''' glbNumeroQuery(i). Slot 0 is created by the reset in supInicializaImpressaoFormatacao, and
    ''' real entries are appended from index 1 by supCriaNovaOcorrencia.
    ''' </summary>
    Public glbMatrizSnapShot()    As DAORecordset
    Public glbNumeroQuery()       As Short
    Public glbVersaoWord          As String = ""
    Public glbMensagemWord        As String = ""
    ''' <summary>
    ''' One-based list of the informative fields (prompted values). Index 0 is left unused by both
    ''' supCarregaCamposInformativos and supProcessaCamposInformativos.
    ''' </summary>
    Public glbCampoInformativo()  As typCampoInformativo

    Public glbinImpressaoCOM        As Boolean 
    Public glbinImpressaoRepeticao  As Boolean     'Verdadeiro se o formatador está disposto a imprimir a mesma formatação mais de uma vez

    ''' <summary>
    ''' Formatter code chosen for the current job. It is copied from
    ''' glbFormataDocumento.inTipoFormatacao after any forced switch to HTML.
    ''' </summary>
    Public glbtpFormatador          As Short

    ''' <summary>
    ''' The active formatter instance, created by supCriaFormatador in
    ''' supInicializaImpressaoFormatacao and used by the processing and finishing steps.
    ''' </summary>
    Friend Property Formatador() As clsFormatadorDocumento

    ''' <summary>
    ''' Upper bound of the first dimension of glbMatrizSnapShot, read through the VB6 compatibility
    ''' helper.
    ''' </summary>
    Public ReadOnly Property UBoundGlbMatrizSnapShot() As Integer
        Get
            Return VB6ArrayMethods.UBound6(glbMatrizSnapShot, 1)
        End Get
    End Property

    ''' <summary>
    ''' ReDim without Preserve discards every recordset reference already held in glbMatrizSnapShot.
    ''' The array becomes slots 0..parValor, all empty.
    ''' </summary>
    Public Sub ReDimGlbMatrizSnapShot(ByVal parValor As Short)

        ReDim glbMatrizSnapShot(parValor)

    End Sub

    ''' <summary>
    ''' Resizes glbMatrizSnapShot and keeps the existing references. Shrinking it drops the slots
    ''' above parValor.
    ''' </summary>
    Public Sub ReDimPreserveGlbMatrizSnapShot(ByVal parValor As Short)

        ReDim Preserve glbMatrizSnapShot(parValor)

    End Sub
    
    ''' <summary>
    ''' Returns True only when the file exists and cannot be opened with an exclusive read/write
    ''' lock, which means another holder has it open. A missing file, or a file that opens and is
    ''' closed again, gives False.
    ''' </summary>
    Public Function supAbertoExclusivo(parNomeArquivo As String) As Boolean

        Dim hnd1 As Short

        If supArquivoExiste(parNomeArquivo) Then

            hnd1 = FreeFile()

            ' Resume Next turns a failed FileOpen into a set Err.Number instead of an exception,
            ' so the check below can read it. It stays in force for the rest of the function.
            On Error Resume Next
            FileOpen(hnd1, parNomeArquivo, OpenMode.Random, OpenAccess.ReadWrite, OpenShare.LockReadWrite)
            ' Any nonzero error code is treated as "in use". The handle was never opened in this
            ' case, so nothing is closed.
            If Err.Number Then
                Return True
            End If

            FileClose(hnd1)

        End If

        ' Reached when the file is missing, or when the lock was taken and released.
        Return False

    End Function

    ''' <summary>
    ''' Opens, creates or starts a Writer document through the Desktop stored in parOpenOffice,
    ''' which supCarregaOpenOffice must have filled first. An empty name gives a new unsaved
    ''' document. A name of a missing file gives a new document saved at that path. An existing file
    ''' is loaded, and if loading throws, it is replaced by a new document saved at the same path.
    ''' The result stays Nothing if even that creation fails.
    ''' </summary>
    Public Function supAbreDocumentoOpenOffice(ByRef parOpenOffice As typOpenOffice, ByVal parNomeDocumento As String, ByVal parSenha As String, _
                                               Optional ByVal parSomenteLeitura As Boolean = False, _
                                               Optional ByVal parSomenteVisualizar As Boolean = False, _
                                               Optional ByVal parInvisilvel As Boolean = False) As Object

        ' Starts with the two load properties that are always sent, ReadOnly and Preview. Password
        ' and Hidden are appended only when they apply.
        Dim vntProperties(1)            As Object

        vntProperties(0) = supCriaPropriedadeOpenOffice(parOpenOffice, "ReadOnly", parSomenteLeitura)
        vntProperties(1) = supCriaPropriedadeOpenOffice(parOpenOffice, "Preview", parSomenteVisualizar)

        ' Each optional property grows the array by one and fills the new last slot. A non-empty
        ' password makes the array three items long.
        If parSenha <> "" Then

            ReDim Preserve vntProperties(VB6ArrayMethods.UBound6(vntProperties, 1) + 1)
            vntProperties(VB6ArrayMethods.UBound6(vntProperties, 1)) = supCriaPropriedadeOpenOffice(parOpenOffice, "Password", parSenha)

        End If

        If parInvisilvel Then

            ReDim Preserve vntProperties(VB6ArrayMethods.UBound6(vntProperties, 1) + 1)
            vntProperties(VB6ArrayMethods.UBound6(vntProperties, 1)) = supCriaPropriedadeOpenOffice(parOpenOffice, "Hidden", True)

        End If

        ' A blank or whitespace-only name opens a fresh Writer document from the factory URL and
        ' does not save it anywhere.
        If Trim(parNomeDocumento) = "" Then

            supAbreDocumentoOpenOffice = parOpenOffice.Desktop.loadComponentFromURL("private:factory/swriter", "_blank", 0, vntProperties)

        Else

            Dim eURL As String = "file:///" & Replace(parNomeDocumento, "\", "/")
            ' A missing file is created by saving a new document to the URL, so later saves go to
            ' the requested path.
            If Not supArquivoExiste(parNomeDocumento) Then

                supAbreDocumentoOpenOffice = supCriaDocumentoComoOpenOffice(parOpenOffice, eURL, vntProperties)

            Else

                Try

                    supAbreDocumentoOpenOffice = parOpenOffice.Desktop.loadComponentFromURL(eURL, "_blank", 0, vntProperties)

                Catch ex As Exception

                    ' The user is told about the failure, and a new document is then saved over
                    ' the same URL. The old content at that path is not kept.
                    supMsgBox("Não foi possível abrir o documento " & parNomeDocumento & ". Um novo arquivo será criado.", _
                              MsgBoxStyle.Information, "")

                    Try

                        ' If creating the new document also fails, the error is dropped and the
                        ' function returns Nothing.
                        supAbreDocumentoOpenOffice = supCriaDocumentoComoOpenOffice(parOpenOffice, eURL, vntProperties)

                    Catch exCreate As Exception

                    End Try

                End Try
            
            End If

        End If

        Return supAbreDocumentoOpenOffice

    End Function

    ''' <summary>
    ''' Word version of supAbreDocumentoOpenOffice, driven through the late-bound application in
    ''' parWord. It follows the same three cases: empty name gives an unsaved document, a missing
    ''' file is created at the path with parSenha, and an existing file is opened with parSenha. If
    ''' opening fails, the file is overwritten by a new document. The read-only, preview and
    ''' invisible parameters are accepted but not used in this body.
    ''' </summary>
    Public Function supAbreDocumentoWord(ByVal parWord    As Object, _
                                         ByVal parNomeDocumento As String, _
                                         ByVal parSenha   As String, _
                                         Optional ByVal parSomenteLeitura As Boolean = False, _
                                         Optional ByVal parSomenteVisualizar As Boolean = False, _
                                         Optional ByVal parInvisilvel As Boolean = False) As Object

        If Trim(parNomeDocumento) = "" Then

            'Abre documento vazio

            supAbreDocumentoWord = parWord.Documents.Add

        ElseIf Not supArquivoExiste(parNomeDocumento) Then

            'Cria documento com nome

            supAbreDocumentoWord = parWord.Documents.Add
            ' Saving right away binds the new document to the requested file name and password, so
            ' that later saves write there.
            supAbreDocumentoWord.SaveAs(FileName:=parNomeDocumento, FileFormat:=0, Password:=parSenha, AddToRecentFiles:=0)

        Else

            ' Opening can throw, for example on a wrong password. The catch then rebuilds the
            ' document under the same name.
            Try

                'Abre documento existente

                supAbreDocumentoWord = parWord.Documents.Open(FileName:=parNomeDocumento, PasswordDocument:=parSenha, AddToRecentFiles:=0)

            Catch e As Exception

                'Reescreve documento

                Try

                    ' The existing file at parNomeDocumento is overwritten by an empty document.
                    ' Errors from this rebuild are swallowed.
                    supAbreDocumentoWord = parWord.Documents.Add
                    supAbreDocumentoWord.SaveAs(FileName:=parNomeDocumento, FileFormat:=0, Password:=parSenha, AddToRecentFiles:=0)

                Catch ex As Exception

                End Try

            End Try

        End If

        ' Returns Nothing when both the open and the rebuild failed.
        Return supAbreDocumentoWord

    End Function

    ''' <summary>
    ''' Brings the window that hosts the document's frame to the foreground. Used to give focus back
    ''' to LibreOffice.
    ''' </summary>
    Public Sub supAtivaOpenOffice(ByVal parDocumento As Object)

        parDocumento.getCurrentController.getFrame.getContainerWindow.toFront

    End Sub

    ''' <summary>
    ''' Builds a simple checksum. It first sums the character codes of parParametros. It then adds
    ''' the character codes of the decimal text of that sum. The total is returned as a string. For
    ''' "AB", the first loop gives 65 + 66 = 131. The second adds the codes of "1", "3", "1" (49 +
    ''' 51 + 49 = 149), giving 280, returned as "280". supInsereCampoWord stores this value in each
    ''' field's Format.
    ''' </summary>
    Public Function supCalculaCRC(ByVal parParametros As String) As String

        'Calcula o crc dos parâmetros passados

        Dim shtIndice   As Short
        ' The running sum is held in a Short, so it starts at 0 and is limited to the Short range.
        Dim shtCRC      As Short
        Dim strResultado As String = ""

        For shtIndice = 1 To VB6Methods.Len6(parParametros)

            ' Asc of each one-character slice adds that character's code to the running sum.
            shtCRC = shtCRC + Asc(Mid(parParametros, shtIndice, 1))

        Next shtIndice

        ' Assigning the Short to a String gives its decimal digits. These digits are then summed
        ' into the checksum.
        strResultado = shtCRC

        ' The digits are walked from right to left. For a plain sum the order does not change the
        ' result.
        For shtIndice = VB6Methods.Len6(strResultado) To 1 Step -1

            shtCRC = shtCRC + Asc(Mid(strResultado, shtIndice, 1))

        Next shtIndice

        ' The Short is turned back into text by the implicit conversion to the String return type.
        Return shtCRC

    End Function

    ''' <summary>
    ''' Loads the informative fields of the current template into glbCampoInformativo. The template
    ''' is identified by the key in glbFormataDocumento, so supInicializaImpressaoFormatacao must
    ''' have set it first. Returns False when the query fails or an exception occurs, and True
    ''' otherwise, even when no rows exist.
    ''' </summary>
    Public Function supCarregaCamposInformativos() As Boolean

        Dim shtIndice As Integer
        Dim rdCampos  As DAORecordset = Nothing

        Try

            ' The informative fields are stored under query number 9999. supUtilizaQuery treats
            ' the same number as special and creates no recordset slot for it.
            If Not supConsultaSQL( _
                "SELECT nmCampoWord, dsPergunta FROM FD_FormataDocumentoCampoQuery" & _
                " WHERE cdTipoDocumento = " & glbFormataDocumento.cdTipoDocumento & _
                " AND nrDocumento = " & glbFormataDocumento.nrDocumento & _
                " AND nrSequencia = " & glbFormataDocumento.nrSequencia & _
                " AND nrQuery = 9999" & _
                " ORDER BY nmCampoWord", _
                512, Nothing, _
                rdCampos) _
            Then

                Return False

            End If

            ' With no rows, glbCampoInformativo keeps whatever size it had. After
            ' supInicializaImpressaoFormatacao that is a single unused slot 0.
            If Not rdCampos.EOF Then

                ' Sized to RecordCount, so the valid entries run from 1 to RecordCount. This
                ' assumes RecordCount already reflects all rows of the snapshot.
                ReDim glbCampoInformativo(rdCampos.RecordCount)

                For shtIndice = 1 To rdCampos.RecordCount

                    glbCampoInformativo(shtIndice).nmCampoWord = rdCampos("nmCampoWord").Value
                    glbCampoInformativo(shtIndice).dsPergunta = rdCampos("dsPergunta").Value
                    glbCampoInformativo(shtIndice).dsResposta = ""

                    ' Moves to the next row so that each array slot takes a different record.
                    rdCampos.MoveNext()

                Next

            End If

            ' Closed on every success path. The exception path does not reach this line.
            rdCampos.Close()

            Return True

        Catch ex As Exception

            ' Errors are reported through the shared handler, and the caller only sees False.
            supTrataErro(Err, "")
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Gets a running Word application or starts a new one through supGetOrCreateObject.
    ''' parCarregado is passed on to that helper. Success is judged only by whether an object came
    ''' back.
    ''' </summary>
    Public Function supCarregaWord(ByRef parWord As Object, Optional ByRef parCarregado As Boolean = False) As Boolean

        parWord = supGetOrCreateObject("Word.Application", parCarregado)

        Return (Not (parWord Is Nothing))

    End Function

    ''' <summary>
    ''' Starts the LibreOffice UNO bridge and stores the three entry objects in parOpenOffice. Every
    ''' other OpenOffice helper here needs them. Release them with supDescarregaOpenOffice.
    ''' </summary>
    Public Function supCarregaOpenOffice(ByRef parOpenOffice As typOpenOffice) As Boolean

        Try

            ' The service manager must be created first, because CoreReflection and Desktop are
            ' both made from it. If a later step throws, the fields set before it stay filled.
            parOpenOffice.ServiceManager = VB6Methods.CreateObject6("com.sun.star.ServiceManager", "")

            parOpenOffice.CoreReflection = parOpenOffice.ServiceManager.CreateInstance("com.sun.star.reflection.CoreReflection")
            parOpenOffice.Desktop = parOpenOffice.ServiceManager.CreateInstance("com.sun.star.frame.Desktop")

            Return True

        Catch e As Exception

            ' Any failure, such as a missing or broken installation, is reported to the user and
            ' returned as False. No exception reaches the caller.
            supMsgBox("Não foi possivel carregar o LibreOffice, verifique se ele está instalado ou corrompido.", MsgBoxStyle.Exclamation, "")

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Shows the formatter toolbar held in parPictureBox. When supAmbienteDesktop returns True and
    ''' the box is a VB6PictureBox, it is moved into a new topmost tool window, and that window is
    ''' kept in the box's Tag. supFechaBarraFormatador later finds the window there to undo the
    ''' move. Otherwise the box is only made visible. Only the tool-window path returns an explicit
    ''' 0.
    ''' </summary>
    Public Function supCriaBarraFormatador(ByVal parPictureBox As ISUPictureBox) As Integer

        If supAmbienteDesktop() Then

            Dim pctFormatador As VB6PictureBox = TryCast(parPictureBox, VB6PictureBox)

            If Not pctFormatador Is Nothing Then

                ' Puts each button's image above its caption before the box is re-hosted.
                For Each pctControle In pctFormatador.Controls

                    Dim btnControle As Button = TryCast(pctControle, Button)

                    If Not btnControle Is Nothing Then

                        btnControle.TextImageRelation = TextImageRelation.ImageAboveText

                    End If

                Next

                ' The tool window takes its client size from the picture box so that it fits the
                ' toolbar exactly.
                Dim frmFormatador As New Form

                frmFormatador.FormBorderStyle = FormBorderStyle.FixedToolWindow
                frmFormatador.ClientSize = pctFormatador.ClientSize
                frmFormatador.TopMost = True

                ' Adding the box to the new form's controls moves it out of its current parent.
                frmFormatador.Controls.Add(pctFormatador)
                frmFormatador.Show()

                ' supFechaBarraFormatador reads the host form from Tag, so this link must be set
                ' for the toolbar to be closed later.
                pctFormatador.Tag = frmFormatador

                Return 0

            End If

        Else

            ' When supAmbienteDesktop returns False, the toolbar stays where it is and is only
            ' shown.
            parPictureBox.Visible = True

        End If

    End Function

    ''' <summary>
    ''' Creates an empty Writer document and stores it at parURL using the same property array it
    ''' was loaded with. The document object is returned open, so the caller keeps working on the
    ''' saved file.
    ''' </summary>
    Public Function supCriaDocumentoComoOpenOffice(ByRef parOpenOffice As typOpenOffice, ByVal parURL As String, ByVal parProperties() As Object) As Object

        Dim vObject As Object

        vObject = parOpenOffice.Desktop.loadComponentFromURL("private:factory/swriter", "_blank", 0, parProperties)
        ' storeAsURL is called by name through CallByName instead of a direct late-bound call. The
        ' properties passed for loading are sent again as the store arguments.
        CallByName(vObject, "storeAsURL", CallType.Method, parURL, parProperties)

        Return vObject

    End Function

    ''' <summary>
    ''' Creates an empty UNO struct of the named type through CoreReflection.
    ''' supCriaPropriedadeOpenOffice uses it to build PropertyValue items.
    ''' </summary>
    Public Function supCriaEstruturaOpenOffice(ByRef parOpenOffice As typOpenOffice, ByVal parNomeEstrutura As String) As Object

        ' CreateObject fills its argument, which is the function's own return variable. That is
        ' how the new struct becomes the result.
        parOpenOffice.CoreReflection.forName(parNomeEstrutura).CreateObject(supCriaEstruturaOpenOffice)

        Return supCriaEstruturaOpenOffice

    End Function

    ''' <summary>
    ''' Maps a FORMATADOR_* code to a new formatter instance. Both the print setup and
    ''' supSalvaDocumentoComoPDF depend on this mapping.
    ''' </summary>
    Friend Function supCriaFormatador(ByVal parTipo As Integer) As Object

        Select Case parTipo

            Case FORMATADOR_WORD
                Return New clsFormatadorWord()
            Case FORMATADOR_HTML
                Return New clsFormatadorHtml()
            Case FORMATADOR_OPEN
                Return New clsFormatadorOpen()
            Case Else
                ' Any code other than the three known values is rejected with an
                ' ArgumentException.
                Throw New ArgumentException("parTipo")
        End Select

    End Function

    ''' <summary>
    ''' Appends one slot to glbNumeroQuery and to glbMatrizSnapShot together, so the two arrays keep
    ''' the same upper bound. The query number goes into the new slot of glbNumeroQuery. The
    ''' recordset slot is left for the caller to fill.
    ''' </summary>
    Public Sub supCriaNovaOcorrencia(ByVal parQuery  As Short)

        'Cria uma nova matriz de ponteiros para os objetos DAORecordset

        'Nota: os objetos DAORecordSet são mantidos abertos durante todo o processo de formatação 
        'para acelerar o acesso aos dados

        ReDim Preserve glbNumeroQuery(VB6ArrayMethods.UBound6(glbNumeroQuery, 1) + 1)
        ReDim Preserve glbMatrizSnapShot(VB6ArrayMethods.UBound6(glbMatrizSnapShot, 1) + 1)

        ' Writes to the last index after the growth, which is the slot just added.
        glbNumeroQuery(VB6ArrayMethods.UBound6(glbNumeroQuery, 1)) = parQuery

    End Sub

    ''' <summary>
    ''' Builds one UNO PropertyValue with the given name and value, for use in load, store, print
    ''' and dispatch arguments. An empty name or a missing value leaves that member unset.
    ''' </summary>
    Public Function supCriaPropriedadeOpenOffice(ByRef parOpenOffice As typOpenOffice, ByVal parNome As String, _
                                                 ByVal parValor As Object) As Object

        supCriaPropriedadeOpenOffice = supCriaEstruturaOpenOffice(parOpenOffice, "com.sun.star.beans.PropertyValue")

        ' An empty name is not assigned, so the struct keeps its default name.
        If parNome <> "" Then

            supCriaPropriedadeOpenOffice.Name = parNome

        End If

        ' A missing optional value leaves Value unset. Any supplied value is assigned, including
        ' False or 0.
        If Not VB6VariantMethods.IsMissing6(parValor) Then

            supCriaPropriedadeOpenOffice.Value = parValor

        End If

        Return supCriaPropriedadeOpenOffice

    End Function

    ''' <summary>
    ''' Creates a parLinhas × parColunas text table and inserts it at parCursor in the document
    ''' body. With parComBordas False, every border line is set to zero width before the table is
    ''' returned.
    ''' </summary>
    Public Function supCriaTabelaOpenOffice(ByVal parDocumento As Object, ByVal parCursor As Object, _
                                            ByVal parLinhas As Short, ByVal parColunas As Short, _
                                            Optional ByVal parComBordas As Boolean = True) As Object

        Dim vntBordas       As Object = Nothing
        Dim vntLinhasColuna As Object = Nothing

        supCriaTabelaOpenOffice = parDocumento.CreateInstance("com.sun.star.text.TextTable")

        ' The table must be initialised with its size before insertTextContent. The final False
        ' keeps the text under the cursor and does not replace it.
        supCriaTabelaOpenOffice.Initialize(parLinhas, parColunas)
        parDocumento.Text.insertTextContent(parCursor, supCriaTabelaOpenOffice, False)

        ' One border line struct (taken from BottomLine) gets zero inner and outer width, and is
        ' then used for all six border positions.
        If Not parComBordas Then

            vntBordas = supCriaTabelaOpenOffice.TableBorder
            vntLinhasColuna = vntBordas.BottomLine
            vntLinhasColuna.innerLineWidth = 0
            vntLinhasColuna.OuterLineWidth = 0
            vntBordas.TopLine = vntLinhasColuna
            vntBordas.BottomLine = vntLinhasColuna
            vntBordas.LeftLine = vntLinhasColuna
            vntBordas.RightLine = vntLinhasColuna
            vntBordas.HorizontalLine = vntLinhasColuna
            vntBordas.VerticalLine = vntLinhasColuna
            ' The changed border only reaches the table once the whole TableBorder is assigned
            ' back. Setting the line members alone leaves the table unchanged.
            supCriaTabelaOpenOffice.TableBorder = vntBordas

        End If

        Return supCriaTabelaOpenOffice

    End Function

    ''' <summary>
    ''' Shuts down LibreOffice and releases the three COM objects that supCarregaOpenOffice created.
    ''' Each field is set to Nothing, so the structure can be loaded again.
    ''' </summary>
    Public Sub supDescarregaOpenOffice(ByRef parOpenOffice As typOpenOffice)

        ' Waits 300 ms before terminating, giving pending work in the office process time to
        ' settle.
        System.Threading.Thread.Sleep(300)

        Try

            ' Terminate can throw, for example when the office process is already gone. The error
            ' is ignored so that the COM references are still released.
            parOpenOffice.Desktop.Terminate()

        Catch e As Exception

        End Try

        ' FinalReleaseComObject drops every runtime reference to each object. The objects are
        ' released in the reverse order of their creation.
        If Not parOpenOffice.Desktop Is Nothing Then

            System.Runtime.InteropServices.Marshal.FinalReleaseComObject(parOpenOffice.Desktop)
            parOpenOffice.Desktop = Nothing

        End If

        If Not parOpenOffice.CoreReflection Is Nothing Then

            System.Runtime.InteropServices.Marshal.FinalReleaseComObject(parOpenOffice.CoreReflection)
            parOpenOffice.CoreReflection = Nothing

        End If

        If Not parOpenOffice.ServiceManager Is Nothing Then

            System.Runtime.InteropServices.Marshal.FinalReleaseComObject(parOpenOffice.ServiceManager)
            parOpenOffice.ServiceManager = Nothing

        End If

    End Sub

    ''' <summary>
    ''' Tests whether the Desktop still answers by making a harmless call. Any exception, such as a
    ''' closed office process or a Desktop that is Nothing, gives False.
    ''' </summary>
    Public Function supDesktopValidoOpenOffice(ByRef parOpenOffice As typOpenOffice) As Boolean

        Try

            parOpenOffice.Desktop.getCurrentComponent()

            Return True

        Catch ex As Exception

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Tests whether a document object is still alive by reading its isReadOnly property. The value
    ''' read is not used. Only whether the call throws matters.
    ''' </summary>
    Public Function supDocumentoValidoOpenOffice(ByVal parDocumento As Object) As Boolean

        Try

            Dim blnSomenteLeitura As Boolean = CBool(parDocumento.isReadOnly)

            Return True

        Catch ex As Exception

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Runs a dispatch command on parFrame. parPares is a flat list of names and values, and the
    ''' result is returned as an Object. For example, passing "ToPoint", "$A$1" builds one
    ''' PropertyValue named ToPoint with value "$A$1". An odd number of items shows a message and
    ''' returns False.
    ''' </summary>
    Public Function supExecuteDispatchOpenOffice(ByRef parOpenOffice As typOpenOffice, ByVal parFrame As Object, _
                                                 ByVal parComando As String, ByVal ParamArray parPares() As Object) As Object

        Dim vntPropriedades() As Object
        Dim shtArg As Integer
        Dim vntDispatcher As Object
        Dim shtConta As Integer

        ' UBound plus one gives the number of items in parPares. Four items give shtArg = 4.
        shtArg = VB6ArrayMethods.UBound6(parPares, 1) + 1

        ' Names and values must come in pairs, so an odd count is rejected before any property is
        ' built.
        If shtArg Mod 2 <> 0 Then

            supSMsgBox("Você deve especificar as propriedades em pares de nomes e valores.", vbExclamation)
            Return False

        End If

        ' One PropertyValue per pair. Four items give indexes 0..1.
        ReDim vntPropriedades(shtArg \ 2 - 1)

        'Aqui o programa acerta o vetor de entrada para o Dispatcher. 
        For shtConta = 0 To shtArg - 1 Step 2

            ' Item k is a name and item k+1 its value. Both are turned to strings, so every
            ' dispatch value is sent as text. Pair index k \ 2 gives the slot.
            vntPropriedades(shtConta \ 2) = _
                supCriaPropriedadeOpenOffice(parOpenOffice, CStr(parPares(shtConta)), CStr(parPares(shtConta + 1)))

        Next shtConta

        '***** Executar o comando ***** 
        vntDispatcher = parOpenOffice.ServiceManager.CreateInstance("com.sun.star.frame.DispatchHelper")

        ' The target frame name is blank and the search flags are 0. The command acts on parFrame
        ' itself.
        vntDispatcher.executeDispatch(parFrame, parComando, "", 0, vntPropriedades)

        VB6ArrayMethods.Erase6(vntPropriedades)
        ' The dispatch helper is created on every call and released right after use.
        System.Runtime.InteropServices.Marshal.FinalReleaseComObject(vntDispatcher)

        Return True

    End Function

    ''' <summary>
    ''' Undoes supCriaBarraFormatador. When supAmbienteDesktop returns True, it takes the host form
    ''' from the picture box's Tag and closes it. Otherwise it hides the box. parHwndPai is not used
    ''' in this body.
    ''' </summary>
    Public Sub supFechaBarraFormatador(ByVal parPictureBox As ISUPictureBox, Optional ByVal parHwndPai As Integer = 0)

        If supAmbienteDesktop() Then

            Dim pctFormatador As VB6PictureBox = TryCast(parPictureBox, VB6PictureBox)

            If Not pctFormatador Is Nothing Then

                Dim frmFormatador As Form = TryCast(pctFormatador.Tag, Form)

                If Not frmFormatador Is Nothing Then

                    ' Tag is cleared first, so a second call finds no form and does nothing.
                    pctFormatador.Tag = Nothing

                    ' The picture box is removed from the form before Close, which keeps it out of
                    ' the form's disposal of its child controls. The caller can still use it
                    ' afterwards.
                    frmFormatador.Controls.Remove(pctFormatador)
                    frmFormatador.Close()

                End If

            End If

        Else

            ' When supAmbienteDesktop returns False, the toolbar was only made visible, so hiding
            ' it is the whole undo.
            parPictureBox.Visible = False

        End If

    End Sub

    ''' <summary>
    ''' Ends a formatting job begun by supInicializaImpressaoFormatacao. When supAmbienteDesktop
    ''' returns False, it finishes the formatter when repetition mode deferred that step. It then
    ''' sends nmModelo to the client as HTML if parBaixaArquivo is set. When it returns True, it
    ''' runs the finishing step through the printing form, closes the form, gives focus back to the
    ''' MDI window, and deletes the temporary model file.
    ''' </summary>
    Public Sub supFinalizaImpressaoFormatacao(Optional ByVal parBaixaArquivo As Boolean = True)

        If Not supAmbienteDesktop() Then

            ' In repetition mode supProcessaImpressaoFormatacao skipped FinalizaImpressao, so it
            ' runs here, once, after all repetitions.
            If glbinImpressaoRepeticao Then

                Formatador.FinalizaImpressao()

            End If

            If parBaixaArquivo Then

                ' The filled model file is sent to the client as HTML, matching the HTML formatter
                ' forced on this path.
                supBaixaArquivo(glbFormataDocumento.nmModelo, "text/html")

            End If

        Else

            ' Looks for an open form with this name, compared without regard to case. The
            ' finishing steps run only if that form is loaded.
            For I As Integer = 0 To VisualBasic6_Support.Forms6.Count - 1

                If String.Equals(CStr(VisualBasic6_Support.Forms6.Item(I).Name), "frmImpressaoFormatacaoDocumento", StringComparison.OrdinalIgnoreCase) Then

                    supMouseDefault()

                    ' In repetition mode the form is shown modally with the finishing service
                    ' text, so the deferred finishing runs through it.
                    If glbinImpressaoRepeticao Then

                        frmImpressaoFormatacaoDocumento.txtServico.Text = "FINALIZA FORMATAÇÃO COM"
                        frmImpressaoFormatacaoDocumento.Show(1, Nothing)

                    End If

                    ' The form is unloaded whether or not it was shown. Exit For then stops the
                    ' search.
                    VB6Methods.Unload6(frmImpressaoFormatacaoDocumento)

                    ' Gives focus back to the main MDI window, when one exists, by its caption.
                    If supTemMDI() Then

                        supAppActivate(glbMDI.Caption)

                    End If

                    Exit For

                End If

            Next

            ' The temporary model created for the job is deleted, if it still exists.
            If supArquivoExiste(glbFormataDocumento.nmModelo) Then

                supExcluiArquivo(glbFormataDocumento.nmModelo)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Saves the file at parCaminho into FD_FormataArquivo, under the key made of type, number,
    ''' sequence and formatter code. An existing row is updated and a new one is added otherwise.
    ''' Returns False if the file is missing, the recordset cannot be opened, or the file cannot be
    ''' written into the row. supLeDocumentoBanco reads the file back with the same key.
    ''' </summary>
    Public Function supGravaDocumentoBanco(ByVal parCaminho As String, ByVal parTipo As Short, _
                                           ByVal parNumero As Short, ByVal parSequencia As Short, _
                                           ByVal parFormatador As Short) As Boolean

        Dim rdArquivos  As DAORecordset = Nothing

        Try

            ' A missing file stops the save before any database access.
            If Not supArquivoExiste(parCaminho) Then
                supGravaDocumentoBanco = False
                Exit Function
            End If

            ' A dynamic recordset is opened so that the row can be edited or added in place.
            If Not supCreateRecordset( _
                "SELECT * FROM FD_FormataArquivo" & _
                " WHERE cdTipoDocumento = " & parTipo & _
                " AND nrDocumento = " & parNumero & _
                " AND nrSequencia = " & parSequencia & _
                " AND inTipoFormatacao = " & parFormatador, _
                0, _
                Nothing, _
                glbDataBaseODBC, _
                TipoRecordset.RECORDSET_DYNAMIC, _
                0, rdArquivos) _
            Then

                supGravaDocumentoBanco = False
                Exit Function

            End If

            ' A row with this key switches to edit mode. With no row, AddNew starts a new one, so
            ' each key keeps at most one row from this path.
            If Not rdArquivos.EOF Then

                rdArquivos.Edit()

            Else

                rdArquivos.AddNew()

            End If

            ' The key columns are written in both cases. A new row needs them, and an existing row
            ' gets the same values.
            rdArquivos("cdTipoDocumento").Value = parTipo
            rdArquivos("nrDocumento").Value = parNumero
            rdArquivos("nrSequencia").Value = parSequencia
            rdArquivos("inTipoFormatacao").Value = parFormatador

            ' The file's bytes go into the sbDocumento column. On failure the recordset is closed
            ' without Update, so the edit or new row is dropped.
            If Not supGravaArquivoBanco(parCaminho, rdArquivos("sbDocumento")) Then

                rdArquivos.Close()
                supGravaDocumentoBanco = False

                Exit Function

            End If

            ' Update commits the edit or the new row. The recordset is closed afterwards.
            rdArquivos.Update(1, False)

            rdArquivos.Close()

            supGravaDocumentoBanco = True

        Catch ex As Exception

            supTrataErro(Err, "")
            supGravaDocumentoBanco = False

        End Try

    End Function

    ''' <summary>
    ''' Adds an image file to the document's bitmap table under a name taken from the file, then
    ''' builds a GraphicObject from that table entry. The object is sized, given margins and
    ''' returned. It is not inserted in the text; the caller must do that.
    ''' </summary>
    Public Function supImagemOpenOffice(ByVal parArquivoSXW As Object, ByVal parCaminhoImagem As String, ByVal parHeight As Integer, _
                                        ByVal parWidth As Integer, ByVal parMargemEsquerda As Integer, ByVal parMargemSuperior As Integer, _
                                        Optional ByVal parImagemOpaca As Boolean = False) As Object

        '/*-----------------------------------------------------------------------------------------------------------------------*\
        '   Funcao de Inclusao de imagem.
        '     Parametros:
        '     * parCaminhoImagem: String indicando o caminho completo da Imagem (extensao incluída) (Path + Arquivo.Extensão)
        '\*-----------------------------------------------------------------------------------------------------------------------*/

        Dim vntBitMapContainer  As Object

        ' The bitmap table is created per call from the document's factory. Entries are looked up
        ' by name.
        vntBitMapContainer = parArquivoSXW.CreateInstance("com.sun.star.drawing.BitmapTable")

        Dim strNomeLink As String
        Dim eURL        As String

        ' The link name is the file name without the directory and without anything from the first
        ' dot on. For example, C:\img\logo.png gives "logo".
        strNomeLink = RTrim(parCaminhoImagem)
        strNomeLink = Mid(strNomeLink, InStrRev(strNomeLink, "\") + 1)
        strNomeLink = Left(strNomeLink, InStr(strNomeLink, ".") - 1)

        eURL = "file:///" & Replace(RTrim(parCaminhoImagem), "\", "/")
        eURL = Replace(eURL, " ", "%20")

        On Error Resume Next

        vntBitMapContainer.insertByName(strNomeLink, eURL)

        ' Error 1001 from insertByName is allowed through, as is success. Any other error is
        ' raised again. Resume Next is then turned off.
        If (Err.Number <> 1001) And (Err.Number <> 0) Then

            Err.Raise(Err.Number)

        End If
        On Error GoTo 0

        '***** Criar e inserir o gráfico baseado no URL -> Arquivo de Imagem ***** 
        supImagemOpenOffice = parArquivoSXW.CreateInstance("com.sun.star.text.GraphicObject")
        ' The graphic URL is read back from the bitmap table by the same name used in
        ' insertByName.
        supImagemOpenOffice.GraphicURL = vntBitMapContainer.getByName(strNomeLink)
        supImagemOpenOffice.HoriOrient = 3
        supImagemOpenOffice.Height = parHeight
        supImagemOpenOffice.Width = parWidth
        supImagemOpenOffice.LeftMargin = parMargemEsquerda
        supImagemOpenOffice.TopMargin = parMargemSuperior
        supImagemOpenOffice.Opaque = parImagemOpaca
        supImagemOpenOffice.AnchorType = 2
        ' Text wrapping is the opposite of the opaque flag, so an opaque image gets no wrap and a
        ' see-through one gets wrap.
        supImagemOpenOffice.TextWrap = (Not parImagemOpaca)

        vntBitMapContainer = Nothing

        Return supImagemOpenOffice

    End Function

    ''' <summary>
    ''' Prints a LibreOffice document to a named printer with a copy count, then waits for the print
    ''' to finish before returning, for up to 60 seconds. With no printer name, the device name of
    ''' Impressora is used.
    ''' </summary>
    Public Sub supImprimeOpenOffice(ByRef parOpenOffice As typOpenOffice, ByVal parDocumento As Object, Optional ByVal parCopias As Short = 1, Optional ByVal parImpressora As String = "")

        Dim vntCopias       As Object = Nothing
        Dim vntPropriedades As Object = Nothing

        ' An empty printer name falls back to Impressora.DeviceName.
        If parImpressora = "" Then

            parImpressora = Impressora.DeviceName

        End If

        vntPropriedades = supCriaPropriedadeOpenOffice(parOpenOffice, "Name", parImpressora)
        vntCopias = supCriaPropriedadeOpenOffice(parOpenOffice, "CopyCount", parCopias)

        ' The printer is set by name with a one-item property array before print is called.
        parDocumento.setPrinter(VB6Methods.Array6(vntPropriedades))
        ' print is called by name through CallByName, with CopyCount as its only property.
        CallByName(parDocumento, "print", CallType.Method, VB6Methods.Array6(vntCopias))

        'Nota: Existe uma diferenca entre AOO e OOffice com relacao a como o coputador se comporta.
        'Enquanto que o OOffice saia da Impressao ao mesmo tempo que o Win-32, o AOO levava
        'alguns segundos a mais. Para que fosse possível descarregar o componente somente apos
        'a finalizacao da Impressao, e inserido a espera verificando algumas propriedades do
        'Printer e após 60 segundos.

        Dim impressao_finalizada    As Boolean
        Dim tempo_limite            As Integer

        ' The start tick is saved to limit the wait loop below.
        tempo_limite = GetTickCount()

        Do
            System.Threading.Thread.Sleep(100)
            ' Reads item 4 of the printer description every 100 ms and loops while it is True.
            ' Once 60000 ms have passed since the start, the loop ends anyway, so the sub never
            ' waits much longer than a minute.
            impressao_finalizada = parDocumento.getPrinter()(4S).Value
        Loop While impressao_finalizada And GetTickCount() - tempo_limite < 60000 '60 segundos

        vntPropriedades = Nothing
        vntCopias = Nothing

    End Sub

    ''' <summary>
    ''' Prepares a print job. It checks the licence and parameters, resets the shared arrays, and
    ''' picks the template sequence, asking the user when several exist and parSequencia is 0. It
    ''' loads that template into glbFormataDocumento, creates Formatador, clears old temporary
    ''' files, and writes the template to nmModelo. When supAmbienteDesktop returns True, it sets up
    ''' the printing form according to parinSaida. Returns True only when the template was loaded
    ''' and the job was not cancelled.
    ''' </summary>
    Public Function supInicializaImpressaoFormatacao(ByVal parTipoDocumento As Short, ByVal parDocumento As Short, ByVal parSequencia As Short, _
                                                     ByVal parnmArquivoSaida As String, ByVal parinSaida As Short, _
                                                     Optional ByVal parinRepeticao As Boolean = False) As Boolean

        Dim rdDocumento As DAORecordset
        Dim shtFormato  As Short
        Dim blnAtiva    As Boolean

        ' Any runtime error jumps to the handler at the end, which reports it and returns False.
        On Error GoTo supInicializaImpressaoFormatacao_error

        ' Starts as False, so every early exit below reports failure. An expired licence date
        ' exits silently.
        supInicializaImpressaoFormatacao = False

        'Verifica Licença
        If supDataAtualExpirada() Then
            supInicializaImpressaoFormatacao = False
            Exit Function
        End If

        'Verifica parâmetros
        If parinSaida < 0 OrElse parinSaida > 23 Then

            ' parinSaida must stay within 0..23. For example, 5 (screen plus file) passes, while
            ' 24 or -1 is rejected with a message.
            supSMsgBox("O parâmetro de identificação de saída (" & parinSaida & ") é inválido.", _
                       vbExclamation)
            supInicializaImpressaoFormatacao = False
            Exit Function

        End If

        ' When the file bit (4) is set, an output file name is required. For example, parinSaida 4
        ' with an empty name fails.
        If (parinSaida And FD_SAIDA_ARQUIVO) = FD_SAIDA_ARQUIVO AndAlso parnmArquivoSaida = "" Then

            supSMsgBox("A utilização da saída para arquivo requer o preenchimento do parâmetro parnmArquivoSaida.", _
                       vbExclamation)
            supInicializaImpressaoFormatacao = False
            Exit Function

        End If

        'Strings e ponteiros de snapshot, que contém as informacoes para a formatacao
        'por toda aplicação
        ReDim glbNumeroQuery(0)
        ' Resets the three shared arrays to one unused slot each. The query arrays then grow from
        ' index 1 through supCriaNovaOcorrencia.
        ReDim glbMatrizSnapShot(0)
        ReDim glbCampoInformativo(0)

        ' The repetition flag decides later whether finishing runs right after processing or is
        ' deferred to supFinalizaImpressaoFormatacao.
        glbinImpressaoRepeticao = parinRepeticao

        ' Clears any cancel left from an earlier job. Below, blnDesktop holds the negation of
        ' supAmbienteDesktop, and the code branches on it as it stands.
        glbRelatorioCancelado = False

        'Possibilita a escolha do formato do documento no fd_manager
        'que ainda está setado para html

        Dim blnDesktop As Boolean = Not supAmbienteDesktop()

        '************************************************************************************************************
        '* Definindo flag glbFormataDocumento.inTipoFormatacao - AINDA NAO FOI DEFINIDO O FORMATADOR (Word ou HTML) *
        '************************************************************************************************************

        If parSequencia = 0 Then

            ' With parSequencia = 0, every stored sequence of this type and number is read. None
            ' found fails, exactly one is used as-is, and several prompt the user to choose.
            If Not supConsultaSQL( _
                "SELECT * FROM FD_FormataDocumento" & _
                " WHERE cdTipoDocumento = " & parTipoDocumento & _
                " AND nrDocumento = " & parDocumento, _
                512, Nothing, rdDocumento) _
            Then

                supInicializaImpressaoFormatacao = False

                Exit Function

            End If

            ' No sequence exists for this type and number, so the job cannot start.
            If rdDocumento.EOF Then

                supSMsgBox( _
                    String.Format( _
                        "O Documento identificado pelo Tipo: {0}, Número: {1}, Sequência: {2} não foi encontrado.", _
                        parTipoDocumento, _
                        parDocumento, _
                        parSequencia), _
                        vbExclamation)
                rdDocumento.Close()
                supInicializaImpressaoFormatacao = False
                Exit Function

            ElseIf rdDocumento.RecordCount > 1 Then ' TRECHO 1

                'Para os documentos que foram formatados mais de uma v, deve-se indagar qual versao vai imprimir
                'Logo abaixo, carrega-se o Form para que a escolha seja feita pelo usuário

                blnAtiva = True

                ' Several sequences exist. Each one is listed in the selection form, with its key
                ' "sequence@formatter" in lstChaves. The form is shown modally so the user can
                ' choose.
                If supAmbienteDesktop() Then

                    While Not rdDocumento.EOF

                        ' Adds the description of each sequence as a tree node, while its key goes
                        ' to lstChaves in the same order.
                        frmImpressaoFormatacaoDocumento.tvwDocumentos.Nodes.Add( _
                            Nothing, _
                            2, _
                            Nothing, _
                            rdDocumento("dsDocumento").Value, _
                            3, _
                            0)
                        ' The key joins the sequence number and the formatter code with "@". For
                        ' example, sequence 2 of formatter 1 gives "2@1".
                        frmImpressaoFormatacaoDocumento.lstChaves.AddItem( _
                            rdDocumento("nrSequencia").Value & "@" & rdDocumento("inTipoFormatacao").Value, -1)

                        rdDocumento.MoveNext()

                    End While

                    frmImpressaoFormatacaoDocumento.txtServico.Text = "DOCUMENTOS"
                    frmImpressaoFormatacaoDocumento.Show(1, Nothing)

                Else

                    ' When supAmbienteDesktop returns False, the same list is built through the
                    ' controller returned by supInicializaFormModal, with the key also used as the
                    ' node key.
                    Dim ControleFormulario As clrImpressaoFormatacaoDocumento = supInicializaFormModal(Of frmImpressaoFormatacaoDocumento, clrImpressaoFormatacaoDocumento)()

                    While Not rdDocumento.EOF

                        Dim ItemSelect  As String = rdDocumento("nrSequencia").Value & "@" & rdDocumento("inTipoFormatacao").Value
                        ControleFormulario.tvwDocumentos.Nodes.Add(, , ItemSelect, rdDocumento("dsDocumento").Value, 3)
                        ControleFormulario.lstChaves.AddItem(ItemSelect, -1)

                        rdDocumento.MoveNext()

                    End While

                    supAbreFormModal(ControleFormulario, "", True)

                End If

                ' An empty glbItemSelect means the user chose nothing, so the job is abandoned.
                ' Otherwise supRetiraRetorno supplies the chosen sequence.
                If glbItemSelect & "" = "" Then

                    rdDocumento.Close()

                    supInicializaImpressaoFormatacao = False

                    Exit Function

                Else

                    shtFormato = supRetiraRetorno()

                End If

                'Parametro Obrigatorio, para evitar o erro ** Classe Inválida **
                'Carrega a variável do Form-Related como a "Chave Primária" de FD_FORMATADOCUMENTO

            End If

            'Final (else do IF que verifica se só retornou uma versao do documento)
            rdDocumento.Close()

            'Utilizada para escolher a versao a ser impressa do documento (TRECHO 2)

        Else
            ' A parSequencia of -1 selects sequence 0. Any other nonzero value is used as the
            ' sequence directly.
            If parSequencia = -1 Then
                shtFormato = 0
            Else
                shtFormato = parSequencia
            End If
        End If

        'Leitura da opção de formatação de um documento já formatado no passado

        If Not supConsultaSQL( _
            "SELECT * FROM FD_FormataDocumento" & _
            " WHERE cdTipoDocumento = " & parTipoDocumento & _
            " AND nrDocumento = " & parDocumento & _
            " AND nrSequencia = " & shtFormato, _
            512, Nothing, rdDocumento) _
        Then

            ' The chosen sequence is read again on its own. A failed query ends the function with
            ' False.
            supInicializaImpressaoFormatacao = False

            Exit Function

        End If

        ' A missing row shows a message but leaves the result False, and the function goes on to
        ' the form cleanup at the end.
        If rdDocumento.EOF Then

            rdDocumento.Close()

            supSMsgBox( _
                String.Format( _
                    "O documento identificado pelo tipo {0}, número {1}, seqüência {2} não foi encontrado.", _
                    parTipoDocumento, _
                    parDocumento, _
                    parSequencia), _
                vbExclamation)

        ElseIf rdDocumento("nrVersaoDocumento").Value = 0 Then

            ' A version number of 0 means the template was never formatted, so it cannot be
            ' printed.
            rdDocumento.Close()
            supSMsgBox("Este documento ainda não foi formatado.", vbExclamation)

        Else

            ' Copies the template row into glbFormataDocumento. The text columns are appended with
            ' "" so that null columns become empty strings.
            glbFormataDocumento.cdTipoDocumento = rdDocumento("cdTipoDocumento").Value
            glbFormataDocumento.nrDocumento = rdDocumento("nrDocumento").Value

            '************************************************************************
            'Define a sequencia a ser impressa (para facilitar, na definicao em si) *
            '************************************************************************
            glbFormataDocumento.nrSequencia = shtFormato
            '************************************************************************
            glbFormataDocumento.dsDocumento = rdDocumento("dsDocumento").Value
            glbFormataDocumento.nmSubDiretorio = rdDocumento("nmSubDiretorio").Value & ""
            glbFormataDocumento.nmArquivoFisico = rdDocumento("nmArquivoFisico").Value & ""
            glbFormataDocumento.nrVersaoModeloPadrao = rdDocumento("nrVersaoModeloPadrao").Value & ""
            glbFormataDocumento.dtAtualizacaoModeloPadrao = rdDocumento("dtAtualizacaoModeloPadrao").Value & ""
            glbFormataDocumento.inTipoFormatacao = rdDocumento("inTipoFormatacao").Value
            glbFormataDocumento.nrVersaoDocumento = rdDocumento("nrVersaoDocumento").Value & ""
            glbFormataDocumento.dsQuerysUtilizadas = rdDocumento("dsQuerysUtilizadas").Value & ""

            ' Val turns the stored total into a number. A null or non-numeric value gives 0.
            glbFormataDocumento.nrTotalCampos = Val(rdDocumento("nrTotalCampos").Value & "")

            '***********************************************
            'Os três de baixo, está aqui para garantir que
            'nao trará lixo de memória
            glbFormataDocumento.nrCopiasImprimir = 1
            glbFormataDocumento.inFormatoTexto = 0
            ' With repetition the count of repetitions starts at 1. Otherwise it is 0.
            glbFormataDocumento.nrRepeticoes = IIf(parinRepeticao, 1, 0)

            rdDocumento.Close()

            'OBS.: Caso o projeto esteja sendo executando em um navegador (GLBIMPRESSAOCOM), o
            'formatador a ser utilizado será, obrigatoriamente, o Html

            If blnDesktop Then

                ' When blnDesktop is True, the stored formatter is replaced by HTML before the
                ' formatter object is created.
                glbFormataDocumento.inTipoFormatacao = FORMATADOR_HTML

            End If

            '************************************************************************************************************
            '* Definindo flag glbFormataDocumento.inTipoFormatacao - AGORA JÁ FOI DEFINIDO O FORMATADOR (Word ou HTML) *
            '************************************************************************************************************
            glbtpFormatador = glbFormataDocumento.inTipoFormatacao
            ' glbtpFormatador and Formatador are set here, after any switch to HTML. The temporary
            ' prefix, the file extension and the database read below all follow this choice.
            Formatador = supCriaFormatador(glbtpFormatador)

            '***************
            'Limpeza da área temporária de arquivos
            Dim tempFolder As Integer = If(blnDesktop, -1, FD_CSIDL_LOCAL_APPDATA)
            ' Deletes this formatter's old *.tmp files. The folder is the standard temp path (-1)
            ' or the local application data folder, depending on blnDesktop.
            supLimpaTemporarios(Formatador.PrefixoTemp, tempFolder)
            '***************

            '***************
            'Definição do arquivo temporário que contém 
            If blnDesktop And parnmArquivoSaida <> "" Then

                ' When blnDesktop is True and an output name is given, the template is written
                ' straight to that name.
                glbFormataDocumento.nmModelo = parnmArquivoSaida
            
            Else

                ' Otherwise the template goes to a new temporary name with the formatter's prefix.
                ' supFinalizaImpressaoFormatacao deletes that file later.
                glbFormataDocumento.nmModelo = supGeraNomeTemporario(Formatador.PrefixoTemp, tempFolder)

            End If

            'Leitura da estrutura do Documento
            If Not supLeDocumentoBanco( _
                glbFormataDocumento.nmModelo, _
                glbFormataDocumento.cdTipoDocumento, _
                glbFormataDocumento.nrDocumento, _
                glbFormataDocumento.nrSequencia, _
                glbtpFormatador) _
            Then

                ' The template could not be read from the database, so the result stays False.
                supSMsgBox("Não foi possível obter o modelo do documento a partir do banco de dados. Formate ou importe novamente.", _
                           vbExclamation)

            Else

                ' Runs when supAmbienteDesktop returns True. Sets up the printing form's output
                ' name and then one of three cases: configuration only (parinSaida 0), file
                ' output, or direct execution.
                If Not blnDesktop Then

                    '***
                    'Pode ser que até o banco de dados venha com o nome de saída,
                    'para questão de configuração para cada documento
                    parnmArquivoSaida = Trim(parnmArquivoSaida)

                    'Define se na entrada, e' preenchido o parametro de nome de arquivo
                    If parnmArquivoSaida <> "" Then

                        ' An output name was given, so the file destination box is ticked and
                        ' blnAtiva makes sure the form is unloaded at the end.
                        blnAtiva = True 'ATIVA A EXIBIÇÃO, QUANDO FINALIZAR ***

                        frmImpressaoFormatacaoDocumento.chkDestinoArquivo.Value = 1

                        'Verifica se a extensao já foi incluida no nome do arquivo

                        If InStrRev(parnmArquivoSaida, ".") <> Len(parnmArquivoSaida) - 3 Then

                            ' The formatter's extension is appended unless the last dot sits 3
                            ' characters before the end. "saida.doc" (dot at 6, length 9) is kept,
                            ' while "saida" gets the extension added.
                            parnmArquivoSaida = parnmArquivoSaida & Formatador.ExtensaoArquivo

                        End If

                        frmImpressaoFormatacaoDocumento.msknmArquivoSaida.Text = parnmArquivoSaida

                    End If
                    '***

                    If parinSaida = 0 Then
                        
                        'DISPÕE O FORM DO FORMATADOR COM O PROPSITO DE CONFIGURACAO
                        '**********************************************************

                        blnAtiva = True 'ATIVA A EXIBIÇÃO, QUANDO FINALIZAR ***

                        ' parinSaida 0 opens the form only to configure destination, version and
                        ' repetition. Whatever the form leaves in glbRelatorioCancelado decides
                        ' the result.
                        frmImpressaoFormatacaoDocumento.txtServico.Text = "CONFIGURAÇÃO"
                        'Abre o Form SOMENTE com os botões de CONFIGURACAO (Destino, Versao, Repeticao)
                        frmImpressaoFormatacaoDocumento.Show(1, Nothing)

                    ElseIf (parinSaida And FD_SAIDA_ARQUIVO) = FD_SAIDA_ARQUIVO Then

                        ' The file bit is removed from the stored output flags with Xor. For
                        ' example, 5 becomes 1 and 4 becomes 0. The file name is stored, and the
                        ' form then opens in configuration mode.
                        blnAtiva = True

                        'ou CONFIGURAÇÃO OU REAL DO SERVICO...

                        glbFormataDocumento.inSaida = parinSaida Xor FD_SAIDA_ARQUIVO
                        glbFormataDocumento.nmArquivoSaida = parnmArquivoSaida

                        'ou CONFIGURAÇÃO...
                        
                        'Apenas para ativar a tela de CONFIGURAÇÃO

                        frmImpressaoFormatacaoDocumento.txtServico.Text = "CONFIGURAÇÃO"
                        frmImpressaoFormatacaoDocumento.Show(1, Nothing)

                    Else

                        'PARA EXECUTAR O DOCUMENTO
                        'ou REPETICAO OU REAL DO SERVICO...

                        glbFormataDocumento.inSaida = parinSaida
                        ' Other flag values are stored unchanged, and the job is marked not
                        ' cancelled, so it runs directly without showing the form.
                        glbFormataDocumento.nmArquivoSaida = parnmArquivoSaida

                        '*********************************
                        '* Para uma execução definitiva! *
                        '*********************************

                        glbRelatorioCancelado = False

                    End If

                End If

                ' Success requires the template read to have worked and no cancel from the form.
                ' blnAtiva is then cleared so that the form stays loaded for the processing step.
                If Not glbRelatorioCancelado Then
                    supInicializaImpressaoFormatacao = True
                    blnAtiva = False

                End If
                
            End If

        End If

        '*******************************************
        If blnAtiva Then
            ' On failure or cancel, the form loaded during setup is unloaded so that no stale
            ' state remains.
            VB6Methods.Unload6(frmImpressaoFormatacaoDocumento)

        End If
        '*******************************************

        On Error GoTo 0
        Exit Function

' Error handler for the whole function. It reports the error and returns False without unloading
' the form.
supInicializaImpressaoFormatacao_error:

        supTrataErro(Err, "")
        supInicializaImpressaoFormatacao = False

        Exit Function

    End Function

    ''' <summary>
    ''' Inserts a user text field at the view cursor of a LibreOffice document. The field name gets
    ''' a suffix one above the highest number found among existing fields starting with Rep, Tab or
    ''' Dig. Its field master's content is set to the default text, followed by the table column in
    ''' brackets except for Dig fields. Fields starting with Rep are refused outside a table.
    ''' </summary>
    Public Sub supInsereCampoOpenOffice(ByVal parDocumento As Object, ByVal parNome As String, _
                                        ByVal parTextoPadrao As String, ByVal parCampoTabela As String)

        Dim CampoMestre   As Object = Nothing
        Dim CampoSeq      As Short
        Dim Campos        As Object = Nothing
        Dim CampoDoc      As Object = Nothing
        Dim CampoTexto    As String = ""
        Dim Campos2       As Object = Nothing
        Dim Cursor        As Object = Nothing
        Dim Texto         As Object = Nothing
        Dim Posicao       As Object = Nothing
        Dim CursorPosicao As Object = Nothing
        Dim CampoAtual    As Object = Nothing

        '****************************************************************************************
        'Posições do Cursor da Visão do Documento
        Cursor = parDocumento.CurrentController.getViewCursor()
        '****************************************************************************************

        'Se o campo é do tipo Repetitivo, deve-se inseri-lo dentro de uma Tabela
        If Left(parNome, 3) = "Rep" Then

            ' A view cursor outside any table has an empty TextTable. Repeating fields need a
            ' table row to repeat, so they stop here.
            If VB6VariantMethods.IsEmpty6(Cursor.TextTable) Then

                supMsgBox("Os campos do tipo repetitivo devem ser incluídos dentro de tabelas.", MsgBoxStyle.Exclamation, "")
                Exit Sub

            End If

        End If

        '****************************************************************************************
        'Dados do Cursor posicional no procedimento
        '   * Texto    =  conteúdo do cursor
        '   * Posição = posição INICIAL do cursor
        '****************************************************************************************

        Texto = Cursor.getText()
        ' The field goes at the start of the current selection. A text cursor is made over that
        ' point so that insertTextContent has a range to use.
        Posicao = Cursor.getStart()

        CursorPosicao = Texto.createTextCursorByRange(Posicao)
        '****************************************************************************************
        '****************************************************************************************

        'Colecao de campos do documento

        Campos2 = parDocumento.getTextFields.CreateEnumeration

        'Numera o campo de acordo com a sequencia

        'Determina qual e o campo corrente de numeracao mais elevada
        CampoSeq = 0

        ' Walks every text field in the document to find the highest sequence number already used.
        While Campos2.hasMoreElements

            CampoAtual = Campos2.nextElement

            ' When the master has no name, the field's Hint is read instead under Resume Next. If
            ' that read fails, CampoTexto keeps the previous field's value.
            If CampoAtual.getTextFieldMaster.Name = "" Then
                On Error Resume Next
                'Somente para este caso, pode-se dizer que o Hint, no nome do campo
                CampoTexto = CampoAtual.Hint
                On Error GoTo 0
            Else
                CampoTexto = CampoAtual.getTextFieldMaster.Name
            End If

            'Pega somente os dois digitos do número da sequencia do campo
            'Ex.: de "Rep0003[...]" => pega apenas "0003"
            If InStr("Rep;Tab;Dig", Left(CampoTexto, 3)) Then

                ' Only names whose first three characters match the Rep;Tab;Dig list count. Val
                ' reads the leading digits from the 14th character on, and the largest value is
                ' kept. For example, a 13-character prefix followed by 7 contributes 7.
                CampoSeq = IIf(Val(Mid(CampoTexto, 14)) > CampoSeq, Val(Mid(CampoTexto, 14)), CampoSeq)

            End If

        End While

        'Acrescenta mais uma unidade ao campo corrente (de maior numeracao)
        parNome = parNome & "_" & CampoSeq + 1

        'Colecao de campos mestre
        Campos = parDocumento.getTextFieldMasters

        ' An existing master with this full name is reused. Otherwise a new User master is created
        ' and named.
        If Campos.hasByName("com.sun.star.text.FieldMaster.User." & parNome) Then

            CampoMestre = Campos.getByName("com.sun.star.text.FieldMaster.User." & parNome)

        Else

            CampoMestre = parDocumento.createInstance("com.sun.star.text.FieldMaster.User")
            CampoMestre.Name = parNome

        End If

        ' The master's content is the default text plus "[table column]", except that names
        ' starting with DIG (in any case) get only the default text.
        CampoMestre.Content = parTextoPadrao & IIf(UCase(Left(parNome, 3)) = "DIG", "", "[" & parCampoTabela & "]")

        'Inclusao do campo no documento
        CampoDoc = parDocumento.CreateInstance("com.sun.star.text.TextField.User")
        ' The new field is linked to the master by looking it up again by its full service name.
        ' The field is then inserted, replacing the range under the cursor.
        CampoDoc.attachTextFieldMaster(parDocumento.getTextFieldMasters.getByName("com.sun.star.text.FieldMaster.User." & parNome))

        'Insere o campo na posicao corrente
        Texto.insertTextContent(CursorPosicao, CampoDoc, True)

        'Libera variáveis
        CampoDoc = Nothing
        CampoMestre = Nothing
        CursorPosicao = Nothing
        Cursor = Nothing
        Campos = Nothing
        Posicao = Nothing
        Texto = Nothing
        Campos2 = Nothing
        CampoTexto = Nothing
        CampoAtual = Nothing

    End Sub

    ''' <summary>
    ''' Replaces the fixed placeholder token in the editor's HTML with a numbered field tag of the
    ''' form [name_N:column]. N is one more than the largest number already used with this name, so
    ''' the first insertion gets 1. For example, with [Tab0001_1:…] and [Tab0001_3:…] present, the
    ''' next tag for Tab0001 is numbered 4.
    ''' </summary>
    Friend Sub supInsereCampoHtml(ByVal parEditor As ISURichTextBox, ByVal parNome As String, _
                                  ByVal parTextoPadrao As String, ByVal parCampoTabela As String)

        ' The pattern finds each "[name_digits:" in the HTML and takes the digits from group 2.
        ' DefaultIfEmpty(0) makes Max return 0 when none exist, so the counter starts at 1.
        Dim contador    As Integer = Regex.Matches(parEditor.Html, String.Format("(\[{0}_)(\d+):", parNome)).Cast(Of Match).Select(Function(x) CType(x.Groups(2).Value, Integer)).DefaultIfEmpty(0).Max() + 1

        Dim inserir As String = String.Format("[{0}_{1}:{2}]", parNome, contador, parCampoTabela)

        ' Every occurrence of this literal token in the HTML is replaced. Nothing changes if the
        ' token is absent.
        parEditor.Html = parEditor.Html.Replace("[Sup9999_0001_1:01:InsereCampoHtml]", inserir)

    End Sub

    ''' <summary>
    ''' Inserts a Word text form field at the selection, named parNome plus "_" plus the first free
    ''' number among bookmarks. Its status text holds the field's column and mask. Its format holds
    ''' a CRC of name, default text and column. Repeating fields (prefix Rep) must be inside a
    ''' table, and a warning is shown when the table already holds fields of another query.
    ''' </summary>
    Public Sub supInsereCampoWord(ByVal parWord As Object, ByVal parNome As String, _
                                  ByVal parTextoPadrao As String, ByVal parCampoTabela As String)

        Dim shtCampo    As Short, vntCampo As Object = Nothing
        Dim strEdita    As String = ""

        Try

            'PROPRIEDADES DO CAMPO
            'PROPRIEDADE: Name
            'ARGUMENTO: String
            'DESCRICAO: Nome Unico do Campo.

            'PROPRIEDADE: .Result
            'ARGUMENTO: Variant
            'DESCRICAO: Resultado inserido no lugar do objeto (campo, link) por um macro (apenas).

            'PROPRIEDADE: StatusText
            'ARGUMENTO: String
            'DESCRICAO: Estrutura de Campo Informativo
            'Usado para colocar o Campo COMPLETO do Doc.Informativo (Tabela.Coluna:Msk|LarguraCaracteres:Ctr)

            'PROPRIEDADE: OwnResult
            'DESCRICAO: Verdadeiro se definir-se-a (Result) para umfuturo Objeto
            'Falso, se parResult ou .Result definira-se para todos os objetos reeferidos, tornando as macros inúteis

            '******************************
            'MÉTODOS DO CAMPO
            'MÉTODO: Add (parRange, parType)
            'ARGUMENTO:
            '   parRange (Obrigatório) - parRange  =  Object (intervalo do campo)
            '   parType (Opcional) - parType  =  Short (tipo, usualmente 70 (wdFieldFormTextInput))
            'DESCRICAO: Cria um Campo em uma Collection (FORMFIELD).

            If Left(parNome, 3) = "Rep" Then

                ' Information(12) on the selection is tested as a Boolean. When it is False, the
                ' repeating field is refused and the sub ends.
                If Not parWord.Selection.Information(12S) Then

                    VBLibrary.VB6Methods.MsgBox6("Os campos do tipo repetitivo devem ser incluídos dentro de tabelas.", MsgBoxStyle.Exclamation, "Formatação de Documentos no Microsoft Word")
                    Exit Sub

                End If

            End If

            'VERIFICA SE JÁ EXISTE PELO MENOS UM VÉRTICE DA TABELA

            If parWord.Selection.Tables.Count = 1 And Left(parNome, 3) = "Rep" Then

                'Verifica se o campo sendo inserido é pertencente ao mesmo grupo de campos dos já inseridos dentro da tabela

                'Caso contrário, indaga ao usuário se ele continuará a inserção
                'Caso positivo, o programa continua, caso negativo, retorna ao Software de Formatador

                If Not supVerificaCampoTabela(Mid(parNome, 4, 4), parWord.Selection.Tables(1)) Then

                    ' When the table already holds Rep fields whose four characters after the
                    ' prefix differ, the user can still go on. Any answer but Yes cancels the
                    ' insertion.
                    If VBLibrary.VB6Methods.MsgBox6("Os campos do tipo repetitivo devem pertencer ao mesmo conjunto de campos previamente inserido na tabela. Deseja continuar assim mesmo?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Formatação de Documentos no Microsoft Word") <> MsgBoxResult.Yes Then

                        Exit Sub

                    End If

                End If

            End If

            '***************

            '***************************************************************************************************************
            'Acerta um Nome Único para o Campo, complementando com um sequencial (acrescenta "_" + "0000" ao final do Nome)

            shtCampo = 1
            ' Tries suffixes 1, 2, 3 … until one is not yet a bookmark name. For example, with
            ' Rep0001X_1 and Rep0001X_2 present, the field becomes Rep0001X_3.
            parNome = parNome & "_"
            While parWord.ActiveDocument.Bookmarks.Exists(parNome & LTrim(VBLibrary.VB6Methods.[Str6](CObj(shtCampo))))

                shtCampo = shtCampo + 1

            End While

            ' LTrim removes the leading space that Str6 puts in front of positive numbers.
            parNome = parNome & LTrim(VBLibrary.VB6Methods.[Str6](CObj(shtCampo)))
            '***************************************************************************************************************

            If parCampoTabela <> "" Then

                'Se existir informação no argumento, então o campo informativo é inserido para futuro preenchimento no cliente
                parCampoTabela = "Msk:" & Replace(parCampoTabela, ":", "|")

            End If

            '***************
            strEdita = "CRC:" & supCalculaCRC(parNome & parTextoPadrao & parCampoTabela)

            'Inserir o campo correpodente ao LocationMark
            Try

                vntCampo = parWord.ActiveDocument.FormFields.Add(parWord.Selection.Range, 70S) '70 = textInput (adiciona um textBOX)

            Catch exCampo As Exception

            End Try

            'Erro deve-se ao como faça o posicionamento do cursor
            If vntCampo Is Nothing Then

                ' The Add call threw and left vntCampo as Nothing. This is shown as a cursor
                ' position problem, and no field properties are set.
                supSMsgBox("Não foi possível adicionar o campo, verifique se o cursor está em uma região válida ou que não haja nenhum objeto selecionado.", _
                           vbExclamation)

            Else

                'PROPRIEDADES DE: FORMFIELD (FormField)
                '***************
                vntCampo.Name = parNome             'passar como parâmetro Nome Único Básico (String) = DEVERÁ SER ÚNICO, DECIDIDO PELA UNICIDADE DO CAMPO
                vntCampo.OwnStatus = True           'Falso, nada acontece... ou redefine-se ""OwnStatus" para todos os outros Campos, inutilizando "TextInput.EditType()"
                vntCampo.StatusText = parCampoTabela    'passar como parâmetro Tabela.Coluna:Msk|999999:LEA (String)

                '***************
                'PROPRIEDADES DE: FORMFIELD.TEXTINPUT (FormField.TextInput)
                vntCampo.TextInput.EditType([Type]:=0S, [Default]:=parTextoPadrao, Format:=strEdita, Enabled:=False)
                'Result - PARÂMETRO DE RETORNO (Variant) - APENAS PARA MACROS = NÃO CONVÉM
                'Enabled - PARÂMETRO NÃO UTILIZADO = VERDADEIRO PARA EDITAR, E NÃO É PROTEGIDO CONTRA ESCRITA

            End If

        Catch ex As Exception

            supTrataErro(Err, "")

        End Try

    End Sub

    ''' <summary>
    ''' Tests whether the Word application object still answers by reading its Visible property. A
    ''' closed or broken instance throws and gives False.
    ''' </summary>
    Public Function supInstanciaWordValida(ByVal parWord As Object) As Boolean

        Try

            Dim blnVisivel As Boolean = CBool(parWord.Visible)

            Return True

        Catch ex As Exception

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Writes the stored file of the given template key from FD_FormataArquivo to parCaminho. It is
    ''' the counterpart of supGravaDocumentoBanco. Returns False when the query fails, no row
    ''' exists, the file cannot be written, or an exception occurs.
    ''' </summary>
    Public Function supLeDocumentoBanco(ByVal parCaminho As String, ByVal parTipo As Short, _
                                        ByVal parNumero As Short, ByVal parSequencia As Short, _
                                        ByVal parFormatador As Short) As Boolean

        Dim rdArquivos  As DAORecordset = Nothing

        Try

            If Not supConsultaSQL( _
                "SELECT sbDocumento FROM FD_FormataArquivo" & _
                " WHERE cdTipoDocumento = " & parTipo & _
                " AND nrDocumento = " & parNumero & _
                " AND nrSequencia = " & parSequencia & _
                " AND inTipoFormatacao = " & parFormatador, _
                512, Nothing, rdArquivos) _
            Then

                supLeDocumentoBanco = False
                Exit Function

            End If

            If rdArquivos.EOF Then

                rdArquivos.Close()
                supLeDocumentoBanco = False
                Exit Function

            End If

            ' The sbDocumento column is written to parCaminho. The recordset is closed on each
            ' exit path that follows.
            If Not supLeArquivoBanco(parCaminho, rdArquivos("sbDocumento")) Then

                rdArquivos.Close()
                supLeDocumentoBanco = False

                Exit Function

            End If

            rdArquivos.Close()

            supLeDocumentoBanco = True

        Catch ex As Exception

            supTrataErro(Err, "")
            supLeDocumentoBanco = False

        End Try

    End Function

    ''' <summary>
    ''' Deletes the files matching prefix*.tmp in the temp folder. With parPastaEspcial -1, the
    ''' standard temp path is used. Otherwise the given special folder is asked for, and the
    ''' standard temp path is used if that lookup fails.
    ''' </summary>
    Public Sub supLimpaTemporarios(ByVal parPrefixo As String, Optional ByVal parPastaEspcial As Short = -1)
        'Esta fução limpa a pasta temporária especificada via parametro
        Dim temp_path   As String = ""

        If parPastaEspcial = -1 Then

            temp_path = supGetTempPath()

        Else

            ' The API writes into this 260-character buffer, so it must be allocated before the
            ' call.
            temp_path = Space(260)

            If SHGetSpecialFolderPath(0, temp_path, parPastaEspcial, False) Then

                ' The path ends at the first null character. Left cuts the padding that follows
                ' it.
                If InStr(temp_path, Chr(0)) > 0 Then

                    temp_path = Left(temp_path, InStr(temp_path, Chr(0)) - 1)

                End If

            Else

                temp_path = supGetTempPath()

            End If

        End If

        ' The folder and the wildcard pattern are joined into one path, which is given to
        ' supExcluiArquivo.
        supExcluiArquivo( _
            supPathCombine( _
                New String() {temp_path, parPrefixo & "*.tmp"}))

    End Sub

    Public Function supLocalizacaoMicrosoftWord(ByVal parLocalizacaoWord As VB6CommonDialog, _
                                                ByVal parRequisitar As Short) As String

        Return ""

    End Function

    Public Function supPresumeVersaoWord(ByRef parLocalizacaoWord As String, Optional ByVal parDiferenciaWord97 As Boolean = False) As String

        Return ""

    End Function

    ''' <summary>
    ''' Fills the answers of the informative fields. When supAmbienteDesktop returns True, the
    ''' printing form collects them. Otherwise each field's question is asked through supInputBox,
    ''' and the reply is stored in dsResposta.
    ''' </summary>
    Public Sub supProcessaCamposInformativos()

        If supAmbienteDesktop() Then

            frmImpressaoFormatacaoDocumento.txtServico.Text = "INFORMADOS"
            frmImpressaoFormatacaoDocumento.Show(1, Nothing)

        Else

            Dim shtIndice As Integer
            Dim strEntrada As String

            ' Loops from 1 to the upper bound, matching the one-based fill in
            ' supCarregaCamposInformativos. When only slot 0 exists, nothing is asked.
            For shtIndice = 1 To VB6ArrayMethods.UBound6(glbCampoInformativo, 1)

                strEntrada = glbCampoInformativo(shtIndice).dsPergunta
                glbCampoInformativo(shtIndice).dsResposta = supInputBox(strEntrada, "Campo Informativo", "", "")

            Next

        End If

    End Sub

    ''' <summary>
    ''' Runs the formatting. When supAmbienteDesktop returns True, the printing form is shown
    ''' modally in formatting mode. Otherwise the formatter processes the job directly.
    ''' </summary>
    Public Sub supProcessaImpressaoFormatacao()

        If supAmbienteDesktop() Then

            frmImpressaoFormatacaoDocumento.txtServico.Text = "FORMATAÇÃO"
            frmImpressaoFormatacaoDocumento.Show(1, Nothing)

        Else

            ' Outside repetition mode, processing and finishing run back to back. In repetition
            ' mode finishing is left to supFinalizaImpressaoFormatacao.
            Formatador.ProcessaImpressao()

            If Not glbinImpressaoRepeticao Then

                Formatador.FinalizaImpressao()

            End If

        End If

    End Sub

    ''' <summary>
    ''' Formats one field of the recordset at glbMatrizSnapShot(parIndice). parConteudo arrives as
    ''' "Msk:" plus a two-digit mask, a separator and the field name, and leaves with the formatted
    ''' text. On any failure parConteudo holds an error message and parIndice is set to -1, which
    ''' tells the caller the result is not data. A current row that is past the end gives a single
    ''' space.
    ''' </summary>
    Public Sub supRetornaConteudoCampo(ByRef parIndice As Short, ByRef parConteudo As String, _
                                       ByVal parQuery As Short)

        'DISPERSAO - FORMATADOR DE DOCUMENTOS

        Dim strCampo    As String = "", strMascara As String = ""
        Dim shtErro     As Short
        Dim vntValor    As Object = Nothing
        Dim shtCampo    As Integer
        Dim strFormatado As String = ""

        ' Resume Next lets the field lookup and the formatting fail quietly. Err.Number is checked
        ' afterwards to choose the error message.
        On Error Resume Next

        If Left(parConteudo, 3) <> "Msk" Then

            parConteudo = "Máscara do Campo inválida: " & parConteudo
            parIndice = -1

            Exit Sub

        End If

        ' Characters 5-6 are the mask code, and everything after character 7 is the field name.
        ' For example, "Msk:01:VALOR" gives mask "01" and field "VALOR".
        strMascara = Mid(parConteudo, 5, 2)
        strCampo = Right(parConteudo, Len(parConteudo) - 7)

        'Resolve uma limitacao do RDO, quando da existencia de dois campos iguais no recordset,
        'retornando o primeiro ocorrido
        Err.Number = 0
        ' Reading the field type doubles as an existence test. A missing field sets Err.Number,
        ' which is saved in shtErro.
        shtCampo = glbMatrizSnapShot(parIndice).Fields(strCampo).Type
        shtErro = Err.Number

        If shtErro > 0 Then

            ' When the field is not in the recordset, the value is fetched through
            ' FDCamposInternos. A nonzero result from it leads to the "field does not exist"
            ' message.
            shtErro = glbSuporteVB6.FDCamposInternos(parIndice, parQuery, strCampo, vntValor)

        ElseIf glbMatrizSnapShot(parIndice).EOF Then

            ' Past the last row the field becomes a single space instead of an error.
            parConteudo = " " 'Espaco escolhido propositadamente em branco (para facilitar a Substituicao no Formatador)

            Exit Sub

        Else

            If (shtCampo = 9) Or _
               (shtCampo = 11) Or _
               (shtCampo = 17) Then

                ' Fields of type 9, 11 or 17 are written to a temporary file by
                ' zzzSalvaImagemTemporaria, and the tagged file name becomes the value.
                vntValor = zzzSalvaImagemTemporaria(glbMatrizSnapShot(parIndice).Fields(strCampo))

            Else

                vntValor = glbMatrizSnapShot(parIndice).Fields(strCampo).Value


                ' A null value jumps to the exit with Err cleared, so parConteudo becomes the
                ' empty strFormatado and parIndice is left unchanged.
                If VB6VariantMethods.IsNull6(vntValor) Then

                    Err.Number = 0
                    GoTo zzzMarcaErro

                End If

            End If

        End If

        'A Formatacao exige Err.Number = 0 (sem erros)
        If shtErro = 0 Then

            ' Err is cleared before formatting, so only an error raised by the mask below leads to
            ' the error message.
            Err.Number = 0

            Select Case strMascara

                Case "01"

                    ' For the integer masks 01-05, field type 4 gets nine-digit patterns and other
                    ' types five-digit ones. For example, mask 03 on the value 42 with type 4
                    ' gives "000000042".
                    strFormatado = VB6Methods.Format6(vntValor, IIf(shtCampo = 4, "#########", "#####"), 0, 0)

                Case "02"

                    strFormatado = VB6Methods.Format6(vntValor, IIf(shtCampo = 4, "###,###,###", "##,###"), 0, 0)

                Case "03"

                    strFormatado = VB6Methods.Format6(vntValor, IIf(shtCampo = 4, "000000000", "00000"), 0, 0)

                Case "04"

                    strFormatado = VB6Methods.Format6(vntValor, IIf(shtCampo = 4, "###,###,###", "##,###"), 0, 0)

                Case "05"

                    strFormatado = VB6Methods.Format6(vntValor, IIf(shtCampo = 4, "########0", "####0"), 0, 0)

                Case "06"

                    ' Masks 06, 19, 20 and 50 pass the value through unchanged, apart from its
                    ' conversion to text.
                    strFormatado = vntValor

                Case "16"

                    strFormatado = VB6Methods.Format6(vntValor, "###,###,###,###,##0.0", 0, 0)

                Case "17"

                    ' The masks with a second section (11, 13, 15, 17) show negative values in
                    ' parentheses. For example, -1234.5 with mask 17 gives "(1,234.5)" with the
                    ' current culture's separators.
                    strFormatado = VB6Methods.Format6(vntValor, "###,###,###,###,##0.0;(###,###,###,###,##0.0)", 0, 0)

                Case "10"

                    strFormatado = VB6Methods.Format6(vntValor, "###,###,###,###,##0.00", 0, 0)

                Case "11"

                    strFormatado = VB6Methods.Format6(vntValor, "###,###,###,###,##0.00;(###,###,###,###,##0.00)", 0, 0)

                Case "12"

                    strFormatado = VB6Methods.Format6(vntValor, "###,###,###,###,##0.0000", 0, 0)

                Case "13"

                    strFormatado = VB6Methods.Format6(vntValor, "###,###,###,###,##0.0000;(###,###,###,###,##0.0000)", 0, 0)

                Case "14"

                    strFormatado = VB6Methods.Format6(vntValor, "###,###,###,###,##0", 0, 0)

                Case "15"

                    strFormatado = VB6Methods.Format6(vntValor, "###,###,###,###,##0;(###,###,###,###,##0)", 0, 0)

                Case "07"

                    ' Mask 07 puts the current culture's currency symbol and a space before a
                    ' two-decimal number.
                    strFormatado = NumberFormatInfo.CurrentInfo.CurrencySymbol & " " & _
                    VB6Methods.Format6(vntValor, "###,###,###,###,##0.00", 0, 0)

                Case "08"

                    strFormatado = glbGenericas.NumeroPorExtenso(vntValor, False)

                Case "09"

                    strFormatado = glbGenericas.NumeroPorExtenso(vntValor, True)

                Case "18"

                    ' Mask 18 removes every dot and comma from the text of the value, so
                    ' "1.234,56" becomes "123456".
                    strFormatado = Replace(Replace(vntValor, ".", ""), ",", "")

                Case "19"

                    strFormatado = vntValor

                Case "20"

                    strFormatado = vntValor

                Case "21"

                    strFormatado = UCase(vntValor)

                Case "22"

                    strFormatado = LCase(vntValor)

                Case "30"

                    strFormatado = VB6Methods.Format6(vntValor, "dd/MM/yy", 0, 0)


                Case "31"

                    strFormatado = VB6Methods.Format6(vntValor, "dd/MM/yyyy", 0, 0)

                Case "32"

                    ' The month abbreviation is the first three letters of the month's 9-character
                    ' slot in DATA_EXTENSO. For example, 15 March 2024 gives "15/mar/24".
                    strFormatado = VB6Methods.Format6(vntValor, "dd/", 0, 0) & _
                                   Trim(Mid(DATA_EXTENSO, 1 + (Month(CDate(vntValor)) - 1) * 9, 3)) & _
                                   VB6Methods.Format6(vntValor, "/yy", 0, 0)


                Case "33"

                    strFormatado = VB6Methods.Format6(vntValor, "DD/", 0, 0) & _
                                   Trim(Mid(DATA_EXTENSO, 1 + (Month(CDate(vntValor)) - 1) * 9, 3)) & _
                                   VB6Methods.Format6(vntValor, "/YYYY", 0, 0)

                Case "34"

                    ' Masks 34, 35 and 48 take the whole 9-character slot and trim it, giving the
                    ' full month name. For example, 5 August 2024 with mask 48 gives "05 de agosto
                    ' de 2024".
                    strFormatado = VB6Methods.Format6(vntValor, "DD/", 0, 0) & _
                                   Trim(Mid(DATA_EXTENSO, 1 + (Month(CDate(vntValor)) - 1) * 9, 9)) & _
                                   VB6Methods.Format6(vntValor, "/YY", 0, 0)

                Case "35"

                    strFormatado = VB6Methods.Format6(vntValor, "DD/", 0, 0) & _
                                   Trim(Mid(DATA_EXTENSO, 1 + (Month(CDate(vntValor)) - 1) * 9, 9)) & _
                                   VB6Methods.Format6(vntValor, "/YYYY", 0, 0)

                Case "48"

                    strFormatado = VB6Methods.Format6(vntValor, "DD", 0, 0) & _
                                   " de " & Trim(Mid(DATA_EXTENSO, 1 + (Month(CDate(vntValor)) - 1) * 9, 9)) & _
                                   " de " & VB6Methods.Format6(vntValor, "YYYY", 0, 0)

                Case "36"

                    ' The weekday names sit in 13-character slots, with Sunday as day 1. For
                    ' example, Tuesday is day 3, which starts at 1 + 2 * 13 = 27 and gives
                    ' "Terça-Feira" after trimming.
                    strFormatado = Trim(Mid("Domingo      " & "Segunda-Feira" & "Terça-Feira  " & _
                                            "Quarta-Feira " & "Quinta-Feira " & "Sexta-Feira  " & _
                                            "Sábado       ", 1 + (Weekday(CDate(vntValor), vbSunday) - 1) * 13, 13)) & ", " & _
                                   VB6Methods.Format6(vntValor, "DD", 0, 0) & " de " & _
                                   Trim(Mid(DATA_EXTENSO, 1 + (Month(CDate(vntValor)) - 1) * 9, 9)) & _
                                   " de " & VB6Methods.Format6(vntValor, "YYYY", 0, 0)

                Case "37"

                    strFormatado = VB6Methods.Format6(vntValor, "D/M/YY", 0, 0)

                Case "38"

                    strFormatado = VB6Methods.Format6(vntValor, "D/M/YYYY", 0, 0)

                Case "40"

                    strFormatado = VB6Methods.Format6(vntValor, "HH:MM", 0, 0)

                Case "41"

                    strFormatado = VB6Methods.Format6(vntValor, "HH:MM:SS", 0, 0)

                Case "42"

                    strFormatado = VB6Methods.Format6(vntValor, "HH:MM AM/PM", 0, 0)

                Case "43"

                    strFormatado = VB6Methods.Format6(vntValor, "HH:MM a/p", 0, 0)

                Case "44"

                    strFormatado = VB6Methods.Format6(vntValor, "H:M", 0, 0)

                Case "45"

                    strFormatado = VB6Methods.Format6(vntValor, "H:M:S", 0, 0)

                Case "46"

                    strFormatado = VB6Methods.Format6(vntValor, "H:M AM/PM", 0, 0)

                Case "47"

                    strFormatado = VB6Methods.Format6(vntValor, "H:M a/p", 0, 0)

                Case "50"

                    strFormatado = vntValor

            End Select

        Else

            ' A nonzero result from the internal-field lookup means the field exists in neither
            ' place, so the "field does not exist" message is written.
            GoTo zzzInexistente

        End If

' Shared exit. A pending error from formatting becomes a message naming the field and mask.
' Otherwise the formatted text is returned. A mask code that matches no Case leaves strFormatado
' empty.
zzzMarcaErro:

        If Err.Number > 0 Then

            parConteudo = "Erro na Formatação do Campo: " & strCampo & "- Máscara: " & strMascara
            parIndice = -1

        Else

            parConteudo = strFormatado

        End If

        Exit Sub

' Writes the message for an unknown field, naming the query number, and sets parIndice to -1.
zzzInexistente:

        parConteudo = "Campo: " & strCampo & " inexistente na Query: " & Trim(VBLibrary.VB6Methods.Str6(parQuery))
        parIndice = -1

        Exit Sub

    End Sub

    ''' <summary>
    ''' Converts a document file to PDF through the matching formatter class. When parTipoFormatador
    ''' is 0, the formatter is chosen from the source file's extension. Any exception is reported
    ''' and gives False.
    ''' </summary>
    Public Function supSalvaDocumentoComoPDF(ByVal parOrigem As String, ByVal parDestino As String, _
                                             Optional ByVal parTipoFormatador As Short = 0) As Boolean

        Try

            If parTipoFormatador = 0 Then

                ' The extension is the text after the last dot, in upper case. DOC and DOCX select
                ' Word, HTM and HTML select HTML, and anything else, including a name with no dot,
                ' selects the OpenOffice formatter.
                Dim strExtensao As String = UCase(Mid(parOrigem, InStrRev(parOrigem, ".") + 1))

                Select Case strExtensao

                    Case "DOC", "DOCX"

                        parTipoFormatador = FORMATADOR_WORD 

                    Case "HTM", "HTML"

                        parTipoFormatador = FORMATADOR_HTML

                    Case Else

                        parTipoFormatador = FORMATADOR_OPEN

                End Select

            End If

            ' A new formatter instance is created just for this conversion, and its result is
            ' returned as-is.
            Return supCriaFormatador(parTipoFormatador).SalvaDocumentoComoPDF(parOrigem, parDestino)

        Catch ex As Exception

            supTrataErro(Err(), "")

            Return False

        End Try

    End Function

    ''' <summary>
    ''' dsQuerysUtilizadas holds query numbers wrapped in angle brackets. A case-sensitive search
    ''' for "&lt;n&gt;" avoids partial matches, so "&lt;1&gt;&lt;10&gt;" reports 1 and 10 as used
    ''' but not 0.
    ''' </summary>
    Public Function supSeQueryUtilizada(ByVal parQuery As Short) As Boolean

        supSeQueryUtilizada = (InStr(glbFormataDocumento.dsQuerysUtilizadas, "<" & parQuery & ">", vbBinaryCompare) > 0)

    End Function

    ''' <summary>
    ''' Returns whether the template uses the query. For a used query other than 9999 it also
    ''' appends a new recordset slot, so each call for a used query adds one more occurrence. Query
    ''' 9999 holds the informative fields and gets no slot.
    ''' </summary>
    Public Function supUtilizaQuery(ByVal parQuery As Short) As Boolean

        If supSeQueryUtilizada(parQuery) Then

            If parQuery <> 9999 Then

                supCriaNovaOcorrencia(parQuery)

            End If

            supUtilizaQuery = True

        Else

            supUtilizaQuery = False

        End If

    End Function

    ''' <summary>
    ''' Checks that every Rep field in a Word table belongs to the query code in parQuery, which is
    ''' compared with characters 4-7 of each field name. Only cells holding exactly one form field
    ''' are examined. Any mismatch or exception gives False, and no mismatch gives True, as an
    ''' Object.
    ''' </summary>
    Public Function supVerificaCampoTabela(ByVal parQuery As String, ByVal parTabela As Object) As Object

        Dim strNome As String = "", shtLinha As Short, shtColuna As Short, vntRango As Object = Nothing

        Try

            '***************************************************************
            'Verifica se os compos da tabela pertencem á sequencia "parQuery"

            For shtLinha = 1 To parTabela.Rows.Count()

                For shtColuna = 1 To parTabela.Columns.Count

                    vntRango = parTabela.Rows(shtLinha).Cells(shtColuna).Range

                    'Verifica se hà apenas um campo passível de formatacao
                    If vntRango.FormFields.Count = 1 Then

                        'Somente um campo por intervalo

                        strNome = vntRango.FormFields(1).Name

                        ' For example, with parQuery "0001", a cell field named Rep0002_1 fails
                        ' the check, while Tab0002_1 is ignored because it does not start with
                        ' Rep.
                        If Left(strNome, 3) = "Rep" And Mid(strNome, 4, 4) <> parQuery Then

                            supVerificaCampoTabela = False
                            Exit Function

                        End If

                    End If

                Next shtColuna

            Next shtLinha

            supVerificaCampoTabela = True

        Catch ex As Exception

            supVerificaCampoTabela = False

        End Try

    End Function

    ''' <summary>
    ''' Writes the binary content of a field to a new temporary file with the "img" prefix in the
    ''' standard temp folder. Returns the file name wrapped in FDIMGTMP tags for the formatter to
    ''' find, or an empty string when writing fails.
    ''' </summary>
    Private Function zzzSalvaImagemTemporaria(ByVal parField As DAOField) As String

        Try

            Dim lng_ArquivoTemp As String = supGeraNomeTemporario("img", -1)

            If Not supLeArquivoBanco(lng_ArquivoTemp, parField) Then

                Return ""

            Else

                ' For example, a temporary file named C:\Temp\img1.tmp is returned as
                ' <FDIMGTMP>C:\Temp\img1.tmp</FDIMGTMP>.
                Return "<FDIMGTMP>" + lng_ArquivoTemp + "</FDIMGTMP>"

            End If

        Catch e As Exception

            supTrataErro(Err, "")

            Return ""

        End Try

    End Function

End Module
