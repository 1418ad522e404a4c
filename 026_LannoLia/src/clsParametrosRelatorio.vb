' Holds the layout and output settings for one report, taken from a single row of the
' ParametrosRelatorio table. Each public property is a plain get/set over its own private field,
' with no validation and no side effects. Carrega fills the object from the row whose cdRelatorio
' matches the given number. It returns False instead of throwing when the load fails, no row
' matches or an exception occurs. Clone then builds an independent instance carrying each property
' value, so a caller can adjust a copy without changing the loaded settings.
Imports System.Runtime.InteropServices
Imports VBLibrary

''' <summary>
''' ProgId fixes the COM name under which the class is created from COM clients.
''' </summary>
<ProgId("dorsaBex.clsParametrosRelatorio")>
<VB6ObjectAttribute("dorsaBex.clsParametrosRelatorio")>
Public Class clsParametrosRelatorio

    ''' <summary>
    ''' Every property from here down to tmPapel only passes through to the matching glf field.
    ''' Property names do not always match the column Carrega reads them from (for example
    ''' inSaidaRelatorio comes from inSaidaPadrao and inGrade from inImpressaoGrade), so check
    ''' Carrega before renaming either side.
    ''' </summary>
    Public Property cdRelatorio() As Int16
        Get
            Return glfCdRelatorio
        End Get
        Set(value As Int16)
            glfCdRelatorio = value
        End Set
    End Property
    Public Property nmRelatorio() As String
        Get
            Return glfNmRelatorio
        End Get
        Set(value As String)
            glfNmRelatorio = value
        End Set
    End Property
    Public Property nrTamanhoLinha() As Int16
        Get
            Return glfNrTamanhoLinha
        End Get
        Set(value As Int16)
            glfNrTamanhoLinha = value
        End Set
    End Property
    ''' <summary>
    ''' The name is spelled nrLinasPorPagina; Carrega fills it from the nrLinhasPagina column, and
    ''' Clone copies it under the same spelling.
    ''' </summary>
    Public Property nrLinasPorPagina() As Int16
        Get
            Return glfNrLinasPorPagina
        End Get
        Set(value As Int16)
            glfNrLinasPorPagina = value
        End Set
    End Property
    Public Property nrColunasLinha() As Int16
        Get
            Return glfNrColunasLinha
        End Get
        Set(value As Int16)
            glfNrColunasLinha = value
        End Set
    End Property
    ''' <summary>
    ''' This flag is a String, unlike the other in-prefixed settings, which are Int16; Carrega reads
    ''' it with AsString, so it holds whatever text the column has.
    ''' </summary>
    Public Property inGrade() As String
        Get
            Return glfInGrade
        End Get
        Set(value As String)
            glfInGrade = value
        End Set
    End Property
    Public Property inTrueGrid() As String
        Get
            Return glfInTrueGrid
        End Get
        Set(value As String)
            glfInTrueGrid = value
        End Set
    End Property
    Public Property dsTitulo() As String
        Get
            Return glfDsTitulo
        End Get
        Set(value As String)
            glfDsTitulo = value
        End Set
    End Property
    Public Property dsFonteDoTitulo() As String
        Get
            Return glfDsFonteDoTitulo
        End Get
        Set(value As String)
            glfDsFonteDoTitulo = value
        End Set
    End Property
    ''' <summary>
    ''' Declared as Single, but Carrega assigns it from AsInteger, so a value loaded from the table
    ''' arrives as a whole number widened to Single.
    ''' </summary>
    Public Property nrTamanhoFonteTitulo() As Single
        Get
            Return glfNrTamanhoFonteTitulo
        End Get
        Set(value As Single)
            glfNrTamanhoFonteTitulo = value
        End Set
    End Property
    Public Property inAlinhaTitulo() As Int16
        Get
            Return glfInAlinhaTitulo
        End Get
        Set(value As Int16)
            glfInAlinhaTitulo = value
        End Set
    End Property
    Public Property nrLinhaAposTitulo() As Int16
        Get
            Return glfNrLinhaAposTitulo
        End Get
        Set(value As Int16)
            glfNrLinhaAposTitulo = value
        End Set
    End Property
    Public Property dsCabecalhoLinha1() As String
        Get
            Return glfDsCabecalhoLinha1
        End Get
        Set(value As String)
            glfDsCabecalhoLinha1 = value
        End Set
    End Property
    Public Property dsFonteCabecalhoLinha1() As String
        Get
            Return glfDsFonteCabecalhoLinha1
        End Get
        Set(value As String)
            glfDsFonteCabecalhoLinha1 = value
        End Set
    End Property
    Public Property nrTamanhoFonteCabecalhoLinha1() As Single
        Get
            Return glfnrTamanhoFonteCabecalhoLinha1
        End Get
        Set(value As Single)
            glfnrTamanhoFonteCabecalhoLinha1 = value
        End Set
    End Property
    Public Property inAlinhaCabecalhoLinha1() As Int16
        Get
            Return glfInAlinhaCabecalhoLinha1
        End Get
        Set(value As Int16)
            glfInAlinhaCabecalhoLinha1 = value
        End Set
    End Property
    Public Property nrLinhasAposCabecalhoLinha1() As Int16
        Get
            Return glfnrLinhasAposCabecalhoLinha1
        End Get
        Set(value As Int16)
            glfnrLinhasAposCabecalhoLinha1 = value
        End Set
    End Property
    Public Property dsCabecalhoLinha2() As String
        Get
            Return glfdsCabecalhoLinha2
        End Get
        Set(value As String)
            glfdsCabecalhoLinha2 = value
        End Set
    End Property
    Public Property dsFonteCabecalhoLinha2() As String
        Get
            Return glfDsFonteCabecalhoLinha2
        End Get
        Set(value As String)
            glfDsFonteCabecalhoLinha2 = value
        End Set
    End Property
    Public Property nrTamanhoFonteCabecalhoLinha2() As Single
        Get
            Return glfNrTamanhoFonteCabecalhoLinha2
        End Get
        Set(value As Single)
            glfNrTamanhoFonteCabecalhoLinha2 = value
        End Set
    End Property
    Public Property inAlinhaCabecalhoLinha2() As Int16
        Get
            Return glfInAlinhaCabecalhoLinha2
        End Get
        Set(value As Int16)
            glfInAlinhaCabecalhoLinha2 = value
        End Set
    End Property
    Public Property nrLinhasAposCabecalhoLinha2() As Int16
        Get
            Return glfNrLinhasAposCabecalhoLinha2
        End Get
        Set(value As Int16)
            glfNrLinhasAposCabecalhoLinha2 = value
        End Set
    End Property
    Public Property dsFonteDados() As String
        Get
            Return glfDsFonteDados
        End Get
        Set(value As String)
            glfDsFonteDados = value
        End Set
    End Property
    Public Property nrTamanhoFonteDados() As Single
        Get
            Return glfNrTamanhoFonteDados
        End Get
        Set(value As Single)
            glfNrTamanhoFonteDados = value
        End Set
    End Property
    ''' <summary>
    ''' Starts at 2 from its field initialiser and keeps that value until Carrega reaches the
    ''' inSaidaPadrao column.
    ''' </summary>
    Public Property inSaidaRelatorio() As Int16
        Get
            Return glfInSaidaRelatorio
        End Get
        Set(value As Int16)
            glfInSaidaRelatorio = value
        End Set
    End Property
    Public Property dsNomeArquivo() As String
        Get
            Return glfDsNomeArquivo
        End Get
        Set(value As String)
            glfDsNomeArquivo = value
        End Set
    End Property
    Public Property inSaidaCriptografada() As Int16
        Get
            Return glfInSaidaCriptografada
        End Get
        Set(value As Int16)
            glfInSaidaCriptografada = value
        End Set
    End Property
    Public Property inImprimeRodape() As Int16
        Get
            Return glfInImprimeRodape
        End Get
        Set(value As Int16)
            glfInImprimeRodape = value
        End Set
    End Property
    Public Property dsTextoFinal() As String
        Get
            Return glfDsTextoFinal
        End Get
        Set(value As String)
            glfDsTextoFinal = value
        End Set
    End Property
    Public Property dsCaminhoFigura() As String
        Get
            Return glfDsCaminhoFigura
        End Get
        Set(value As String)
            glfDsCaminhoFigura = value
        End Set
    End Property
    ''' <summary>
    ''' The four picture placement values are Decimal; Carrega reads each one through AsCurrency.
    ''' </summary>
    Public Property vlCoordenadaXFigura() As Decimal
        Get
            Return glfVlCoordenadaXFigura
        End Get
        Set(value As Decimal)
            glfVlCoordenadaXFigura = value
        End Set
    End Property
    Public Property vlCoordenadaYFigura() As Decimal
        Get
            Return glfVlCoordenadaYFigura
        End Get
        Set(value As Decimal)
            glfVlCoordenadaYFigura = value
        End Set
    End Property
    Public Property vlComprimentoFigura() As Decimal
        Get
            Return glfVlComprimentoFigura
        End Get
        Set(value As Decimal)
            glfVlComprimentoFigura = value
        End Set
    End Property
    Public Property vlAlturaFigura() As Decimal
        Get
            Return glfVlAlturaFigura
        End Get
        Set(value As Decimal)
            glfVlAlturaFigura = value
        End Set
    End Property
    ''' <summary>
    ''' Carrega never stores a value below 1 here, but the setter accepts any Int16, including 0 or
    ''' negatives.
    ''' </summary>
    Public Property nrCopias() As Int16
        Get
            Return glfNrCopias
        End Get
        Set(value As Int16)
            glfNrCopias = value
        End Set
    End Property
    Public Property inImprimePanoFundo() As Int16
        Get
            Return glfInImprimePanoFundo
        End Get
        Set(value As Int16)
            glfInImprimePanoFundo = value
        End Set
    End Property
    Public Property vlMargemEsquerda() As Int16
        Get
            Return glfVlMargemEsquerda
        End Get
        Set(value As Int16)
            glfVlMargemEsquerda = value
        End Set
    End Property
    Public Property vlMargemSuperior() As Int16
        Get
            Return glfVlMargemSuperior
        End Get
        Set(value As Int16)
            glfVlMargemSuperior = value
        End Set
    End Property
    Public Property inImprimeAcentuacao() As Int16
        Get
            Return glfInImprimeAcentuacao
        End Get
        Set(value As Int16)
            glfInImprimeAcentuacao = value
        End Set
    End Property
    Public Property inOrientacao() As Int16
        Get
            Return glfInOrientacao
        End Get
        Set(value As Int16)
            glfInOrientacao = value
        End Set
    End Property
    Public Property inUtilizaAssinatura() As Int16
        Get
            Return glfInUtilizaAssinatura
        End Get
        Set(value As Int16)
            glfInUtilizaAssinatura = value
        End Set
    End Property
    Public Property tmPapel() As Int16
        Get
            Return glfTmPapel
        End Get
        Set(value As Int16)
            glfTmPapel = value
        End Set
    End Property

    ''' <summary>
    ''' Backing fields for the properties above. The String fields start as "" so a fresh instance
    ''' returns empty text rather than Nothing. Numeric fields start at 0, except
    ''' glfInSaidaRelatorio.
    ''' </summary>
    Private glfCdRelatorio As Int16
    Private glfNmRelatorio As String = ""
    Private glfNrTamanhoLinha As Int16
    Private glfNrLinasPorPagina As Int16
    Private glfNrColunasLinha As Int16
    Private glfInGrade As String = ""
    Private glfInTrueGrid As String = ""
    Private glfDsTitulo As String = ""
    Private glfDsFonteDoTitulo As String = ""
    Private glfNrTamanhoFonteTitulo As Single
    Private glfInAlinhaTitulo As Int16
    Private glfNrLinhaAposTitulo As Int16
    Private glfDsCabecalhoLinha1 As String = ""
    Private glfDsFonteCabecalhoLinha1 As String = ""
    Private glfnrTamanhoFonteCabecalhoLinha1 As Single
    Private glfInAlinhaCabecalhoLinha1 As Int16
    Private glfnrLinhasAposCabecalhoLinha1 As Int16
    Private glfdsCabecalhoLinha2 As String = ""
    Private glfDsFonteCabecalhoLinha2 As String = ""
    Private glfNrTamanhoFonteCabecalhoLinha2 As Single
    Private glfInAlinhaCabecalhoLinha2 As Int16
    Private glfNrLinhasAposCabecalhoLinha2 As Int16
    Private glfDsFonteDados As String = ""
    Private glfNrTamanhoFonteDados As Single
    ''' <summary>
    ''' The only numeric field with a non-zero initial value; any code that tests inSaidaRelatorio
    ''' on an object that was never loaded sees 2, not 0.
    ''' </summary>
    Private glfInSaidaRelatorio As Int16 = 2
    Private glfDsNomeArquivo As String = ""
    Private glfInSaidaCriptografada As Int16
    Private glfInImprimeRodape As Int16
    Private glfDsTextoFinal As String = ""
    Private glfDsCaminhoFigura As String = ""
    Private glfVlCoordenadaXFigura As Decimal
    Private glfVlCoordenadaYFigura As Decimal
    Private glfVlComprimentoFigura As Decimal
    Private glfVlAlturaFigura As Decimal
    Private glfNrCopias As Int16
    Private glfInImprimePanoFundo As Int16
    Private glfVlMargemEsquerda As Int16
    Private glfVlMargemSuperior As Int16
    Private glfInImprimeAcentuacao As Int16
    Private glfInOrientacao As Int16
    Private glfInUtilizaAssinatura As Int16
    Private glfTmPapel As Int16

    ''' <summary>
    ''' These two are auto-implemented, so a fresh instance has False and 0 until Carrega or Clone
    ''' sets them.
    ''' </summary>
    Public Property inIntegradoGD As Boolean
    Public Property tpDocumentoGD As Integer

    ''' <summary>
    ''' Loads the settings for report number parNumeroRelatorio and returns True only when every
    ''' column was read. On False nothing is rolled back: a failure before the row is found leaves
    ''' all fields unchanged, while an exception partway through leaves the fields assigned so far
    ''' holding new values.
    ''' </summary>
    Public Function Carrega(parNumeroRelatorio As Integer) As Boolean
        Dim strsql As String = ""
        Dim dt As New clsContainer
        Try
            ' The integer is concatenated straight into the SQL text, so report 15 produces "WHERE
            ' cdRelatorio = 15".
            strsql = "SELECT * FROM ParametrosRelatorio " &
                    "WHERE cdRelatorio = " & parNumeroRelatorio

            ' A failed load returns False before any property is touched.
            If Not dt.LoadFromSQL(strsql, Nothing, 512, False) Then Return False
            ' EOF right after loading means no row has this code; the object keeps its earlier
            ' values and the caller gets False.
            If dt.EOF Then Return False

            ' Only the current row is read; if several rows shared the code, the rest would be
            ' ignored.
            Me.cdRelatorio = dt("cdRelatorio").AsShort
            Me.nmRelatorio = dt("nmRelatorio").AsString

            ' The title block is read only when the title text is non-empty. Otherwise the title
            ' is cleared and the blank lines after it forced to 1. Font, size and alignment keep
            ' their earlier values: "", 0 and 0 on a fresh object, or the previous report's values
            ' if the object is reused.
            If dt("dsTituloPrincipal").AsString <> "" Then
                Me.dsTitulo = dt("dsTituloPrincipal").AsString
                Me.dsFonteDoTitulo = dt("nmFonteTitulo").AsString
                ' The size goes through AsInteger before being widened into the Single property.
                Me.nrTamanhoFonteTitulo = dt("tmFonteTitulo").AsInteger
                Me.inAlinhaTitulo = dt("inAlinhamentoTitulo").AsShort
                Me.nrLinhaAposTitulo = dt("nrLinhasAposTitulo").AsShort
            Else
                ' Example: with an empty dsTituloPrincipal, dsTitulo becomes "" and
                ' nrLinhaAposTitulo becomes 1, whatever nrLinhasAposTitulo holds in the row.
                Me.dsTitulo = ""
                Me.nrLinhaAposTitulo = 1
            End If

            ' First header line follows the same rule as the title: its font, size, alignment and
            ' spacing columns are read only when dsCabecalho1 has text. Otherwise the spacing is
            ' fixed at 1 and the other settings are left alone.
            If dt("dsCabecalho1").AsString <> "" Then
                Me.dsCabecalhoLinha1 = dt("dsCabecalho1").AsString
                Me.dsFonteCabecalhoLinha1 = dt("nmFonteCabecalho1").AsString
                Me.nrTamanhoFonteCabecalhoLinha1 = dt("tmFonteCabecalho1").AsInteger
                Me.inAlinhaCabecalhoLinha1 = dt("inAlinhamentoCabecalho1").AsShort
                Me.nrLinhasAposCabecalhoLinha1 = dt("nrLinhasAposCabecalho1").AsShort
            Else
                Me.dsCabecalhoLinha1 = ""
                Me.nrLinhasAposCabecalhoLinha1 = 1
            End If

            ' Second header line, same rule, driven by dsCabecalho2.
            If dt("dsCabecalho2").AsString <> "" Then
                Me.dsCabecalhoLinha2 = dt("dsCabecalho2").AsString
                Me.dsFonteCabecalhoLinha2 = dt("nmFonteCabecalho2").AsString
                Me.nrTamanhoFonteCabecalhoLinha2 = dt("tmFonteCabecalho2").AsInteger
                Me.inAlinhaCabecalhoLinha2 = dt("inAlinhamentoCabecalho2").AsShort
                Me.nrLinhasAposCabecalhoLinha2 = dt("nrLinhasAposCabecalho2").AsShort
            Else
                Me.dsCabecalhoLinha2 = ""
                Me.nrLinhasAposCabecalhoLinha2 = 1
            End If

            ' From here on every column is read unconditionally, so each one named below must
            ' exist in the result. A missing column or one that cannot be converted ends up in the
            ' Catch and makes Carrega return False.
            Me.dsFonteDados = dt("nmFonteDados").AsString
            Me.nrTamanhoFonteDados = dt("tmFonteDados").AsInteger
            Me.nrTamanhoLinha = dt("tmLinha").AsShort
            Me.nrLinasPorPagina = dt("nrLinhasPagina").AsShort
            Me.inGrade = dt("inImpressaoGrade").AsString
            Me.nrColunasLinha = dt("nrColunas").AsShort
            Me.inTrueGrid = dt("inUsaTrueGrid").AsString
            ' Replaces the initial value 2 with the stored default output choice.
            Me.inSaidaRelatorio = dt("inSaidaPadrao").AsShort
            Me.dsNomeArquivo = dt("dsNomeArquivo").AsString
            Me.inSaidaCriptografada = dt("inSaidaCriptografada").AsShort
            Me.inUtilizaAssinatura = dt("inUtilizaAssinatura").AsShort
            Me.inImprimeRodape = dt("inImprimeRodape").AsShort
            Me.dsTextoFinal = dt("dsTextoFinal").AsString
            ' The picture path is the only value read through TrimString rather than AsString.
            Me.dsCaminhoFigura = dt("dsCaminhoFigura").TrimString
            Me.vlCoordenadaXFigura = dt("vlCoordenadaXFigura").AsCurrency
            Me.vlCoordenadaYFigura = dt("vlCoordenadaYFigura").AsCurrency
            Me.vlComprimentoFigura = dt("vlComprimentoFigura").AsCurrency
            Me.vlAlturaFigura = dt("vlAlturaFigura").AsCurrency
            ' Clamps the copy count to at least 1. A stored 0 or -3 becomes 1S, while a stored 4
            ' stays 4. The column is read twice, once for the test and once for the value.
            Me.nrCopias = If(dt("nrCopias").AsShort < 1, 1S, dt("nrCopias").AsShort)
            Me.inImprimePanoFundo = dt("inImprimePanoFundo").AsShort
            Me.vlMargemEsquerda = dt("vlMargemEsquerda").AsShort
            Me.vlMargemSuperior = dt("vlMargemSuperior").AsShort
            Me.inImprimeAcentuacao = dt("inAcentuacao").AsShort
            Me.inOrientacao = dt("inOrientacao").AsShort
            Me.tmPapel = dt("tmPapel").AsShort
            ' The two auto-implemented settings are filled last, so an exception on any earlier
            ' column leaves them at their previous values.
            Me.inIntegradoGD = dt("inIntegradoGD").AsBoolean
            Me.tpDocumentoGD = dt("tpDocumentoGD").AsInteger
            Return True
        Catch ex As Exception
            ' supTrataErro receives the VB Err object and an empty string. If it returns True,
            ' Stop suspends execution when a debugger is attached. Either way the function then
            ' returns False.
            If supTrataErro(Err, "") Then Stop
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Friend keeps Clone usable only inside this assembly, not through COM. The copy starts from
    ''' the field initialisers, including inSaidaRelatorio = 2. Each property is then overwritten
    ''' with the source's current value, so the result matches the source whether or not Carrega
    ''' succeeded. Later changes to either object do not affect the other.
    ''' </summary>
    Friend Function Clone() As clsParametrosRelatorio
        Dim pars As New clsParametrosRelatorio

        ' Assignments go through the public setters rather than the fields directly; since the
        ' setters only store the value, the order of these lines does not matter.
        pars.cdRelatorio = Me.cdRelatorio
        pars.nmRelatorio = Me.nmRelatorio
        pars.nrTamanhoLinha = Me.nrTamanhoLinha
        pars.nrColunasLinha = Me.nrColunasLinha
        pars.nrLinasPorPagina = Me.nrLinasPorPagina
        pars.inGrade = Me.inGrade
        pars.inTrueGrid = Me.inTrueGrid
        pars.dsTitulo = Me.dsTitulo
        pars.dsFonteDoTitulo = Me.dsFonteDoTitulo
        pars.inAlinhaTitulo = Me.inAlinhaTitulo
        pars.nrLinhaAposTitulo = Me.nrLinhaAposTitulo
        pars.nrTamanhoFonteTitulo = Me.nrTamanhoFonteTitulo
        pars.dsCabecalhoLinha1 = Me.dsCabecalhoLinha1
        pars.dsFonteCabecalhoLinha1 = Me.dsFonteCabecalhoLinha1
        pars.inAlinhaCabecalhoLinha1 = Me.inAlinhaCabecalhoLinha1
        pars.nrLinhasAposCabecalhoLinha1 = Me.nrLinhasAposCabecalhoLinha1
        pars.nrTamanhoFonteCabecalhoLinha1 = Me.nrTamanhoFonteCabecalhoLinha1
        pars.dsCabecalhoLinha2 = Me.dsCabecalhoLinha2
        pars.dsFonteCabecalhoLinha2 = Me.dsFonteCabecalhoLinha2
        pars.inAlinhaCabecalhoLinha2 = Me.inAlinhaCabecalhoLinha2
        pars.nrLinhasAposCabecalhoLinha2 = Me.nrLinhasAposCabecalhoLinha2
        pars.nrTamanhoFonteCabecalhoLinha2 = Me.nrTamanhoFonteCabecalhoLinha2
        pars.vlMargemSuperior = Me.vlMargemSuperior
        pars.vlMargemEsquerda = Me.vlMargemEsquerda
        pars.vlCoordenadaYFigura = Me.vlCoordenadaYFigura
        pars.vlCoordenadaXFigura = Me.vlCoordenadaXFigura
        pars.vlComprimentoFigura = Me.vlComprimentoFigura
        pars.vlAlturaFigura = Me.vlAlturaFigura
        ' nrTamanhoLinha is assigned a second time here with the same value, which leaves the copy
        ' unchanged.
        pars.nrTamanhoLinha = Me.nrTamanhoLinha
        pars.nrTamanhoFonteDados = Me.nrTamanhoFonteDados
        pars.nrCopias = Me.nrCopias
        pars.inImprimePanoFundo = Me.inImprimePanoFundo
        pars.inUtilizaAssinatura = Me.inUtilizaAssinatura
        pars.inSaidaRelatorio = Me.inSaidaRelatorio
        pars.inSaidaCriptografada = Me.inSaidaCriptografada
        pars.inOrientacao = Me.inOrientacao
        pars.inImprimeRodape = Me.inImprimeRodape
        pars.inImprimeAcentuacao = Me.inImprimeAcentuacao
        pars.dsTextoFinal = Me.dsTextoFinal
        pars.dsNomeArquivo = Me.dsNomeArquivo
        pars.dsFonteDados = Me.dsFonteDados
        pars.dsCaminhoFigura = Me.dsCaminhoFigura
        pars.tmPapel = Me.tmPapel
        ' The auto-implemented settings are copied too, so a clone keeps the same integration flag
        ' and document type as its source.
        pars.inIntegradoGD = Me.inIntegradoGD
        pars.tpDocumentoGD = Me.tpDocumentoGD

        ' Returns the new instance; the source object is never modified by Clone.
        Return pars
    End Function
End Class
