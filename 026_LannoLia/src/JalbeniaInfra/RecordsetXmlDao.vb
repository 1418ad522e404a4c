' Keeps a recordset as one XML document with ComandoSql, Colunas and Registros sections, plus a
' 1-based cursor over the Registro elements. Data comes in three ways: Carrega copies a DAO
' recordset, the Xml setter parses a saved document, and Adiciona appends one row from a field
' collection; each of these also fills glfCampos with one field per column. Every navigation
' method goes through CarregaElemento, which sets the position and copies that row's element texts
' into the matching fields' Valor. Filtra and Ordena rebuild the document through a generated XSLT
' stylesheet and reset the position to 0, so the fields hold no new row until Primeiro or
' Posiciona is called.
Imports VBLibrary
Imports system.Xml
Imports System.Xml.Xsl
Imports System.IO

Namespace JalbeniaInfra
   ''' <summary>
   ''' Implementa a leitura e manipulação de documentos XML na forma de um recordset
   ''' </summary>
   ''' <remarks></remarks>
   <VB6ObjectAttribute("JalbeniaInfra.RecordsetXmlDao")>
   Public Class RecordsetXmlDao
      Implements IRecordsetXml
      ''' <summary>
      ''' Skeleton that every load starts from; Colunas gets one child per field, named after the
      ''' field and holding its type code, and each Registro repeats those names with the row's
      ''' values.
      ''' </summary>
      Private Const COMANDO_BASICO As String = "<Recordset><ComandoSql/><Colunas/><Registros/></Recordset>"
      Private Const XPATH_COMANDO_SQL As String = "/Recordset/ComandoSql"
      Private Const XPATH_COLUNAS As String = "/Recordset/Colunas"
      Private Const XPATH_REGISTROS As String = "/Recordset/Registros"
      Private Const XPATH_REGISTRO As String = "/Recordset/Registros/Registro"

      ''' <summary>
      ''' With XmlResolver set to Nothing, loading does not resolve external resources such as DTDs.
      ''' </summary>
      Private glfXml As XmlDocument = New XmlDocument With {.XmlResolver = Nothing}
      ''' <summary>
      ''' 1-based index of the current Registro; 0 means before the first row and Total + 1 means
      ''' past the last.
      ''' </summary>
      Private glfPosicao As Int32
      ''' <summary>
      ''' Fields keyed by name; after each successful positioning their Valor holds the current row.
      ''' </summary>
      Private glfCampos As Colecao = New Colecao
      Private glfTotal As Int32
      ''' <summary>
      ''' An empty value makes the ComandoSql getter build a SELECT from the field names.
      ''' </summary>
      Private glfComandoSql As String = ""

      Public Sub New()
         ' como um fragmento de XML válido, podemos carregar sem checar o retorno.
         glfXml.LoadXml(COMANDO_BASICO)
      End Sub

      Public Overloads ReadOnly Property Campos() As IColecao Implements IRecordsetXml.Campos
         Get
            Return glfCampos
         End Get
      End Property

      Public Property ComandoSql() As String Implements IRecordsetXml.ComandoSql
         Get
            ' Builds and caches a statement from the fields in collection order, e.g. fields
            ' Codigo and Nome give "SELECT Codigo, Nome FROM T", and no fields give "SELECT * FROM
            ' T"; because the result is stored, fields added later are not reflected until the
            ' value is set back to empty.
            If glfComandoSql = "" Then
               Dim fld As ICampoXml

               For Each fld In glfCampos
                  If glfComandoSql = "" Then
                     glfComandoSql = "SELECT " & fld.Nome
                  Else
                     glfComandoSql &= ", " & fld.Nome
                  End If
               Next

               If glfComandoSql = "" Then
                  glfComandoSql = "SELECT * FROM T"
               Else
                  glfComandoSql &= " FROM T"
               End If
            End If

            Return glfComandoSql
         End Get
         Set(ByVal parValue As String)
            glfComandoSql = parValue
         End Set
      End Property

      Public ReadOnly Property Fim() As Boolean Implements IRecordsetXml.Fim
         Get
            ' True once Proximo has stepped past the last row, e.g. with Total 3 the position
            ' becomes 4.
            Return glfPosicao > glfTotal
         End Get
      End Property

      Public ReadOnly Property Inicio() As Boolean Implements IRecordsetXml.Inicio
         Get
            ' True at position 0, the state after loading, filtering or sorting and after Anterior
            ' from row 1.
            Return glfPosicao < 1
         End Get
      End Property

      Public ReadOnly Property Posicao() As Integer Implements IRecordsetXml.Posicao
         Get
            Return glfPosicao
         End Get
      End Property

      Public ReadOnly Property Total() As Integer Implements IRecordsetXml.Total
         Get
            Return glfTotal
         End Get
      End Property

      Public Property Xml() As String Implements IRecordsetXml.Xml
         Get
            Return glfXml.OuterXml
         End Get
         Set(ByVal parValue As String)
            ' bumba o XML atual com informações do XML a ser carregado
            Dim lfColuna As XmlNode
            Dim lfCampo As ICampoXml

            ' Position, total and fields are cleared before parsing, so nothing from the previous
            ' recordset carries over; if TryLoadXml reports failure they stay empty.
            IncializaRecordset()
            glfComandoSql = ""
            If glfXml.TryLoadXml(parValue) Then
               ' The sections are read by fixed paths, so the loaded text must follow the
               ' COMANDO_BASICO layout.
               glfComandoSql = glfXml.SelectSingleNode(XPATH_COMANDO_SQL).InnerText

               For Each lfColuna In glfXml.SelectNodes(XPATH_COLUNAS & "/*")
                  lfCampo = New CampoXmlDao
                  lfCampo.Nome = lfColuna.Name
                  ' An empty column element gives type code 10, which Ordena sorts as text; any
                  ' other text must convert to Short.
                  lfCampo.Tipo = If(lfColuna.InnerText = "", 10S, CShort(lfColuna.InnerText))

                  glfCampos.Adiciona(lfCampo, lfCampo.Nome)
               Next

               ' Total is the number of children under Registros; the position stays 0 until a
               ' navigation call.
               glfTotal = glfXml.SelectSingleNode(XPATH_REGISTROS).ChildNodes.Count
            End If
         End Set
      End Property

      Public Sub Adiciona(ByRef parCampos As IColecao) Implements IRecordsetXml.Adiciona
         ' An empty collection adds no row and leaves Total unchanged.
         If parCampos.Total <> 0 Then
            Dim lfCampo As ICampoXml
            Dim lfCampoXml As ICampoXml
            Dim lfColuna As XmlNode
            Dim lfNovoCampo As XmlNode
            Dim lfNovoRegistro As XmlNode
            Dim lfRegistro As XmlNode
            Dim lfRegistros As XmlNode

            ' garante que a estrutura dos registros está preservada
            ' pode parecer estranho, mas a estrutura dos registros é idêntica a estrutura das colunas
            lfColuna = glfXml.SelectSingleNode(XPATH_COLUNAS)
            lfRegistros = glfXml.SelectSingleNode(XPATH_REGISTROS)

            ' abre um novo registro
            lfRegistro = glfXml.CreateElement("Registro")

            ' Fields go into the new row in the collection's order; a name not yet known is also
            ' registered in glfCampos and added as a column holding its type code, so later sorts
            ' and reloads see it.
            For Each lfCampoXml In parCampos
               If Not Existe(lfCampoXml.Nome) Then
                  lfCampo = New CampoXmlDao
                  lfCampo.Nome = lfCampoXml.Nome
                  lfCampo.Tipo = lfCampoXml.Tipo
                  glfCampos.Adiciona(lfCampo, lfCampo.Nome)

                  ' cria uma referai³n nova(ai ao nome de campo
                  lfNovoCampo = glfXml.CreateElement(lfCampoXml.Nome)
                  ' bumba o tipo do campo
                  lfNovoCampo.InnerText = CInt(lfCampoXml.Tipo)
                  ' adiciona a referencia ao no de colunas
                  lfColuna.AppendChild(lfNovoCampo)
               End If

               ' cria uma referai³n nova(ai ao nome de campo
               lfNovoCampo = glfXml.CreateElement(lfCampoXml.Nome)
               ' bumba o valor do campo
               lfNovoCampo.InnerText = lfCampoXml.Valor
               ' adiciona a referencia ao no do registro
               lfRegistro.AppendChild(lfNovoCampo)
            Next

            ' The row goes after the existing ones and becomes position Total once the count is
            ' incremented; the current position and field values are not touched.
            lfRegistros.AppendChild(lfRegistro)
            glfTotal += 1
         End If
      End Sub

      Public Sub Carrega(ByRef parRecordset As Object) Implements IRecordsetXml.Carrega
         Dim lfCampoDao As ICampoXml
         Dim lfCampoXml As XmlNode
         Dim lfRs As DAORecordset

         ' The argument must hold a DAORecordset, and the fields are rebuilt from its Fields in
         ' their order.
         lfRs = parRecordset
         Me.IncializaRecordset()

         ' carrega os campos
         For Each lfFld As DAOField In lfRs.Fields
            lfCampoDao = New CampoXmlDao
            lfCampoDao.Nome = lfFld.Name
            lfCampoDao.Tipo = lfFld.Type
            glfCampos.Adiciona(lfCampoDao, lfCampoDao.Nome)
         Next

         ' carrega as estruturas básicas
         glfXml.LoadXml(COMANDO_BASICO)

         ' pula o comando SQL (a menos que tenhamos o comando do retorno)
         glfXml.SelectSingleNode(XPATH_COMANDO_SQL).InnerText = glfComandoSql

         ' carrega as colunas
         Dim lfColuna As XmlNode
         Dim lfRegistroXml As XmlNode

         ' carrega os campos
         lfColuna = glfXml.SelectSingleNode(XPATH_COLUNAS)
         ' carrega os registros
         lfRegistroXml = glfXml.SelectSingleNode(XPATH_REGISTROS)

         ' Columns are written only when the recordset has a current row, so an empty recordset
         ' yields an empty Colunas element while glfCampos still lists its fields.
         If Not lfRs.EOF Then
            For Each lfFld As DAOField In lfRs.Fields
               ' cria um elemento a ser adicionado ao fragmento do xml
               lfCampoXml = glfXml.CreateElement(lfFld.Name)
               ' bumba o valor do campo
               lfCampoXml.InnerText = lfFld.Type
               ' adiciona a referencia ao no de colunas
               lfColuna.AppendChild(lfCampoXml)
            Next
         End If

         ' carrega os registros
         Dim lfRegistro As XmlNode

         ' Reads from the recordset's current row to its end; each row becomes a Registro with one
         ' element per field, and Null values are stored as empty text.
         While Not lfRs.EOF
            lfRegistro = glfXml.CreateElement("Registro")

            For Each lfFld As DAOField In lfRs.Fields
               ' cria uma referai³n nova(ai ao nome de campo
               lfCampoXml = glfXml.CreateElement(lfFld.Name)
               ' bumba o valor do campo
               lfCampoXml.InnerText = IIf(IsNull6(lfFld), "", lfFld.Value)
               ' adiciona a referencia ao no do registro
               lfRegistro.AppendChild(lfCampoXml)
            Next

            lfRegistroXml.AppendChild(lfRegistro)
            glfTotal += 1
            lfRs.MoveNext()
         End While

         ' The recordset passed in is closed here, so the caller cannot read from it afterwards.
         lfRs.Close()
      End Sub

      Public Sub Filtra(ByVal parFiltro As String) Implements IRecordsetXml.Filtra
         Dim lfTransform As XmlDocument
         Dim lfFolha As String = ""

         If Trim(parFiltro) <> "" Then
            ' "<>" must be replaced before "<" and ">" are escaped; otherwise it would become
            ' "&lt;&gt;". Escaping is needed because the predicate sits inside an XML attribute.
            parFiltro = Replace(parFiltro, "<>", "!=")
            parFiltro = Replace(parFiltro, "<", "&lt;")
            parFiltro = Replace(parFiltro, ">", "&gt;")
            ' These case-insensitive replacements lower-case the XPath operators, e.g. "Uf = 'SP'
            ' AND Ativo = 1" becomes "Uf = 'SP' and Ativo = 1".
            parFiltro = Replace(parFiltro, " or ", " or ", , , CompareMethod.Text)
            parFiltro = Replace(parFiltro, " and ", " and ", , , CompareMethod.Text)

            lfTransform = New XmlDocument
            lfFolha = "<xsl:stylesheet version=""1.0"" xmlns:xsl=""http://www.w3.org/1999/XSL/Transform"" xmlns:msxsl=""urn:schemas-microsoft-com:xslt"" exclude-result-prefixes=""msxsl"">"
            lfFolha = lfFolha & "<xsl:output method=""xml"" indent=""no""/>"
            lfFolha = lfFolha & " <xsl:template match=""Registros"">"
            lfFolha = lfFolha & "  <xsl:copy>"
            ' The filter becomes an XPath predicate on Registro, so field names act as child
            ' element names compared by their text, e.g. "Valor > 5" keeps the rows whose Valor
            ' element is above 5.
            lfFolha = lfFolha & "   <xsl:apply-templates select=""Registro[" & parFiltro & "]""/>"
            lfFolha = lfFolha & "  </xsl:copy>"
            lfFolha = lfFolha & " </xsl:template>"

            ' This catch-all template copies every other element with its contents, so ComandoSql
            ' and Colunas pass through as they were.
            lfFolha = lfFolha & " <xsl:template match=""*"">"
            lfFolha = lfFolha & "  <xsl:copy>"
            lfFolha = lfFolha & "   <xsl:apply-templates/>"
            lfFolha = lfFolha & "  </xsl:copy>"
            lfFolha = lfFolha & " </xsl:template>"
            lfFolha = lfFolha & "</xsl:stylesheet>"

            lfTransform.LoadXml(lfFolha)
            ' The filtered output replaces glfXml, so rows that were excluded are no longer held
            ' by this object.
            glfXml.LoadXml(TransformNode(glfXml, lfTransform))
            ' Total is recounted from the remaining rows and the position is reset to 0, so
            ' Primeiro must be called before reading field values.
            glfTotal = glfXml.SelectSingleNode(XPATH_REGISTROS).ChildNodes.Count
            glfPosicao = 0
         End If
      End Sub

      Public Sub Ordena(ByVal parCampos As String) Implements IRecordsetXml.Ordena
         Dim lfTransform As XmlDocument
         Dim lfCampo As String = ""
         Dim lfColuna As String = ""
         Dim lfPartesOrdem() As String
         Dim lfOrdem As String = ""
         Dim lfFolha As String = ""
         Dim lfTipoDado As String = ""

         If Trim(parCampos) <> "" Then
            lfTransform = New XmlDocument
            lfFolha = "<xsl:stylesheet version=""1.0"" xmlns:xsl=""http://www.w3.org/1999/XSL/Transform"" xmlns:msxsl=""urn:schemas-microsoft-com:xslt"" exclude-result-prefixes=""msxsl"">"
            lfFolha = lfFolha & "<xsl:output method=""xml"" indent=""no""/>"
            lfFolha = lfFolha & " <xsl:template match=""Registros"">"
            lfFolha = lfFolha & "  <xsl:copy>"
            lfFolha = lfFolha & "   <xsl:apply-templates>"
            ' The list is comma-separated, each item a field name with an optional " DESC" in any
            ' case; e.g. "Nome, Valor desc" sorts by Nome ascending and then by Valor descending,
            ' the first item being the primary key.
            lfPartesOrdem = Split(parCampos, ",")
            For indice As Int32 = 0 To UBound(lfPartesOrdem)
               lfColuna = Trim(lfPartesOrdem(indice))
               If UCase(Right(lfColuna, 5)) = " DESC" Then
                  lfOrdem = "descending"
                  lfCampo = Left(lfColuna, Len(lfColuna) - 5)
               Else
                  lfOrdem = "ascending"
                  lfCampo = lfColuna
               End If

               ' An unknown field name ends the method before the stylesheet is applied, leaving
               ' the document and position as they were.
               If Not Existe(lfCampo) Then
                  Exit Sub
               End If

               ' The name stored in the field replaces the one given, so the sort key matches the
               ' element name.
               lfCampo = CType(glfCampos.Item(lfCampo), ICampoXml).Nome
               Select Case CType(glfCampos.Item(lfCampo), ICampoXml).Tipo
                  ' Type codes 8, 10, 12 and 18 sort as text; every other code sorts numerically.
                  Case 8, 10, 12, 18
                     lfTipoDado = "text"
                  Case Else
                     lfTipoDado = "number"
               End Select

               lfFolha = lfFolha & "    <xsl:sort select=""" & lfCampo & """ data-type=""" & lfTipoDado & """ order=""" & lfOrdem & """/>"
            Next
            lfFolha = lfFolha & "   </xsl:apply-templates>"
            lfFolha = lfFolha & "  </xsl:copy>"
            lfFolha = lfFolha & " </xsl:template>"

            lfFolha = lfFolha & " <xsl:template match=""*"">"
            lfFolha = lfFolha & "  <xsl:copy>"
            lfFolha = lfFolha & "   <xsl:apply-templates/>"
            lfFolha = lfFolha & "  </xsl:copy>"
            lfFolha = lfFolha & " </xsl:template>"
            lfFolha = lfFolha & "</xsl:stylesheet>"

            lfTransform.LoadXml(lfFolha)
            glfXml.LoadXml(TransformNode(glfXml, lfTransform))
            ' Sorting only reorders Registro elements, so Total stays the same while the position
            ' goes back to 0.
            glfPosicao = 0
         End If
      End Sub

      Public Sub Restaura() Implements IRecordsetXml.Restaura
      End Sub

      Public Function Anterior() As Boolean Implements IRecordsetXml.Anterior
         ' From row 1 this calls CarregaElemento(0), which finds no row and returns False, leaving
         ' the position at 0 so that Inicio is true.
         If glfPosicao > 0 Then
            Anterior = CarregaElemento(glfPosicao - 1)
         Else
            Anterior = False
         End If
      End Function

      Public Function Calcula(ByVal parExpressao As String, Optional ByVal parFiltro As String = "") As String Implements IRecordsetXml.Calcula
         Return ""
      End Function

      Public Function Existe(ByVal parCampo As String) As Boolean Implements IRecordsetXml.Existe
         Try
            ' Any failure of the lookup is reported as a missing field.
            Return glfCampos.Item(parCampo) IsNot Nothing
         Catch ex As Exception
            Return False
         End Try
      End Function

      Public Function Posiciona(ByVal parPosicao As Integer) As Boolean Implements IRecordsetXml.Posiciona
         ' An out-of-range position returns False but still becomes the current position.
         Return CarregaElemento(parPosicao)
      End Function


      Public Function Primeiro() As Boolean Implements IRecordsetXml.Primeiro
         ' With no rows this returns False and sets the position to 1, which makes Fim true
         ' because 1 > 0.
         Primeiro = CarregaElemento(1)
      End Function

      Public Function Proximo() As Boolean Implements IRecordsetXml.Proximo
         ' From the last row this tries Total + 1, fails and leaves the cursor past the end; from
         ' there, later calls return False without moving.
         If glfPosicao <= glfTotal Then
            Proximo = CarregaElemento(glfPosicao + 1)
         Else
            Proximo = False
         End If
      End Function

      Public Function Ultimo() As Boolean Implements IRecordsetXml.Ultimo
         Return CarregaElemento(glfTotal)
      End Function

      ''' <summary>
      ''' Inicializa todas as variáveis e estruturas de recordset
      ''' </summary>
      ''' <remarks>Adicionada para manter compatibilidade de versão</remarks>
      Private Sub IncializaRecordset()
         ' glfComandoSql and the XML are left as they are; the Xml setter clears the statement
         ' itself, and Carrega reloads the skeleton.
         glfPosicao = 0
         glfTotal = 0
         glfCampos.Limpa()
      End Sub

      ''' <summary>
      ''' Carrega o elemento posicionado no fragmento de documento XML no objeto campos
      ''' </summary>
      ''' <param name="parPosicao">Posição do elemento a ser carregado</param>
      ''' <returns>True se o elemento foi carregado</returns>
      Private Function CarregaElemento(ByVal parPosicao As Integer) As Boolean
         Dim lfNodos As XmlNode
         Dim lfNodo As XmlNode

         ' The position is stored before the lookup, so a call that finds no row still moves the
         ' cursor.
         glfPosicao = parPosicao
         ' XPath positions are 1-based, so 0 or any value above Total selects nothing.
         lfNodos = glfXml.SelectSingleNode("/Recordset/Registros/Registro[" & glfPosicao & "]")
         If lfNodos IsNot Nothing Then
            For Each lfNodo In lfNodos.ChildNodes
               ' Each child element must match a field name in glfCampos, and its text becomes
               ' that field's Valor; fields absent from the row keep their previous value.
               CType(glfCampos.Item(lfNodo.Name), ICampoXml).Valor = lfNodo.InnerText
            Next

            CarregaElemento = True
         Else
            CarregaElemento = False
         End If
      End Function

      Private Shared Function TransformNode(ByVal doc As XmlDocument, ByVal stylesheet As XmlDocument) As String
         Dim xslt As XslCompiledTransform
         Dim writer As StringWriter

         ' The stylesheet is compiled again on every call and the output is returned as text,
         ' which the callers reload into glfXml.
         xslt = New XslCompiledTransform
         xslt.Load(stylesheet)

         writer = New StringWriter
         xslt.Transform(doc, Nothing, writer)
         TransformNode = writer.ToString()
      End Function
   End Class
End Namespace
