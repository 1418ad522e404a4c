' Defines twelve fixed-width text record structures, grouped in two regions and nested as Friend
' types in the partial module modPCARCETIL. Every field is a VB6FixedString whose width is set in
' InitializeUDT. The Boolean constructor on each structure other than typRegBairro only runs that
' method. Clone first copies the structure as a value, then replaces each field reference with
' that field's own Clone, and the private ICloneable.Clone passes its call on to it.
' InitializeUDT, run directly or through New, must come before Clone, because Clone reads every
' field without checking it. The one exception is the guarded last field of typRegDebito.
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports IXRORA.Dominio
Imports System
Imports PC.clsVariaveisControlador
Imports LannoLia.Utilities.dbGeneric
Imports IXRORA.Controlador
Imports Contracts = DRAVIREL.Integracao.Contracts
Imports Proxies = DRAVIREL.Integracao.Proxies
Imports PC.Versao
Imports VBLibrary

Partial Module modPCARCETIL


#Region "Tipagem de Variaveis do Menu RetiraTipoLogradouro"

    Friend Partial Structure typRegBairro
        Implements System.ICloneable

        ''' <summary>
        ''' A default typRegBairro has every field Nothing, and this gives each one its width. The
        ''' widths add up to 115: 1 + 7 + 50 + 7 + 50. Calling it again swaps in new objects and
        ''' drops whatever the fields held.
        ''' </summary>
        Public Sub InitializeUDT()
            ' All twelve structures in this file size tpRegistro first, and always at width 1, so
            ' it has the same width whichever record type is being filled.
            tpRegistro = New VB6FixedString(1)
            ' 7 wide, the same as cdBairro in typRegPosicaoLogradouro and typRegCadastro, so a
            ' neighbourhood code fits unchanged in all three.
            cdBairro = New VB6FixedString(7)
            ' nmBairro and nmMunicipio are both 50 wide. nmMunicipio is also 50 in
            ' typRegLogradouro and typRegPosicaoLogradouro, and so is nmMuncipio in
            ' typRegExecutado.
            nmBairro = New VB6FixedString(50)
            cdMunicipio = New VB6FixedString(7)
            nmMunicipio = New VB6FixedString(50)
        End Sub

        ''' <summary>
        ''' InitializeUDT must have run first. A field still Nothing makes its .Clone() call throw
        ''' NullReferenceException.
        ''' </summary>
        Public Function Clone() As typRegBairro
            ' Assigning Me copies the structure, but c still points at the same VB6FixedString
            ' objects as the original. The clones below give the copy its own objects, so writing
            ' into one record doesn't change the other.
            Dim c As typRegBairro = Me
            ' Each line writes only its own field of c, so the five calls can run in any order. A
            ' field added to InitializeUDT needs its own line here, or the copy keeps the source's
            ' object for it.
            c.tpRegistro = tpRegistro.Clone()
            c.cdBairro = cdBairro.Clone()
            c.nmBairro = nmBairro.Clone()
            c.cdMunicipio = cdMunicipio.Clone()
            c.nmMunicipio = nmMunicipio.Clone()
            Return c
        End Function

        ''' <summary>
        ''' Explicit ICloneable implementation. Callers going through the interface get the same
        ''' deep copy, boxed as Object.
        ''' </summary>
        Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
            Return Clone()
        End Function

    End Structure

    ''' <summary>
    ''' Four fixed-width text fields totalling 30 characters. Because the fields are references, b =
    ''' a shares them between the two records, and only Clone replaces them in the copy.
    ''' </summary>
    Friend Structure typRegTipoLogradouro
        Implements System.ICloneable

        ''' <summary>
        ''' Dim inside a Structure declares a Public field. Any code in this assembly that can see
        ''' the Friend structure can read or reassign these fields directly.
        ''' </summary>
        Dim tpRegistro As VB6FixedString
        Dim CdTipoLogradouro As VB6FixedString
        Dim nmTipoLogradouro As VB6FixedString
        Dim nmAbreviado As VB6FixedString

        ''' <summary>
        ''' A structure can't declare a parameterless Sub New, so this one takes an argument whose
        ''' value is ignored and only runs InitializeUDT. New typRegTipoLogradouro() with no
        ''' argument leaves every field Nothing.
        ''' </summary>
        Public Sub New(ByVal dummyArg As Boolean)
            ' If InitializeUDT is called on a copy, such as a value read through a property or a
            ' collection indexer, the new objects go into that copy and the stored record keeps
            ' its old fields.
            InitializeUDT()
        End Sub

        ''' <summary>
        ''' Widths add up to 30: 1 + 4 + 20 + 5.
        ''' </summary>
        Public Sub InitializeUDT()
            tpRegistro = New VB6FixedString(1)
            ' 4 wide, matching CdTipoLogradouro in typRegPosicaoLogradouro.
            CdTipoLogradouro = New VB6FixedString(4)
            nmTipoLogradouro = New VB6FixedString(20)
            ' nmAbreviado is 5 wide here but 30 wide in typRegLogradouro. The same field name has
            ' a different width in the two records, so code moving values between them can't
            ' assume equal lengths.
            nmAbreviado = New VB6FixedString(5)
        End Sub

        Public Function Clone() As typRegTipoLogradouro
            ' Same pattern as typRegBairro.Clone, with four Clone calls. If any of the four fields
            ' is Nothing, its call throws before the copy is returned.
            Dim c As typRegTipoLogradouro = Me
            c.tpRegistro = tpRegistro.Clone()
            c.CdTipoLogradouro = CdTipoLogradouro.Clone()
            c.nmTipoLogradouro = nmTipoLogradouro.Clone()
            c.nmAbreviado = nmAbreviado.Clone()
            Return c
        End Function

        ''' <summary>
        ''' Because this method is Private, it can only be reached through an ICloneable reference.
        ''' DirectCast(result, typRegTipoLogradouro) unboxes yet another value copy, whose fields
        ''' point at the same objects as the boxed one.
        ''' </summary>
        Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
            Return Clone()
        End Function

    End Structure

    ''' <summary>
    ''' Six fields totalling 145 characters. It shares CdLogradouro, cdMunicipio and nmMunicipio by
    ''' name and width with other records in this file.
    ''' </summary>
    Friend Structure typRegLogradouro
        Implements System.ICloneable

        Dim tpRegistro As VB6FixedString
        Dim CdLogradouro As VB6FixedString
        Dim nmLogradouro As VB6FixedString
        Dim nmAbreviado As VB6FixedString
        Dim cdMunicipio As VB6FixedString
        Dim nmMunicipio As VB6FixedString

        ''' <summary>
        ''' The argument is never read, so New typRegLogradouro(True) and New
        ''' typRegLogradouro(False) both return a record with all six fields sized.
        ''' </summary>
        Public Sub New(ByVal dummyArg As Boolean)
            InitializeUDT()
        End Sub

        ''' <summary>
        ''' Widths add up to 145: 1 + 7 + 50 + 30 + 7 + 50.
        ''' </summary>
        Public Sub InitializeUDT()
            tpRegistro = New VB6FixedString(1)
            ' 7 wide, matching CdLogradouro in typRegPosicaoLogradouro, typRegExecutado and
            ' typRegCadastro.
            CdLogradouro = New VB6FixedString(7)
            nmLogradouro = New VB6FixedString(50)
            ' 30 wide, unlike the 5-wide nmAbreviado in typRegTipoLogradouro.
            nmAbreviado = New VB6FixedString(30)
            ' cdMunicipio is 7 wide in every record that carries it.
            cdMunicipio = New VB6FixedString(7)
            nmMunicipio = New VB6FixedString(50)
        End Sub

        Public Function Clone() As typRegLogradouro
            ' Example: after a = New typRegLogradouro(True), b = a leaves a.nmLogradouro and
            ' b.nmLogradouro as one object. With b = a.Clone(), each of b's six references is
            ' instead replaced by what that field's Clone returns.
            Dim c As typRegLogradouro = Me
            c.tpRegistro = tpRegistro.Clone()
            c.CdLogradouro = CdLogradouro.Clone()
            c.nmLogradouro = nmLogradouro.Clone()
            c.nmAbreviado = nmAbreviado.Clone()
            c.cdMunicipio = cdMunicipio.Clone()
            c.nmMunicipio = nmMunicipio.Clone()
            Return c
        End Function

        Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
            Return Clone()
        End Function

    End Structure

    ''' <summary>
    ''' Nine fields totalling 136 characters. It carries CdLogradouro, CdTipoLogradouro and cdBairro
    ''' at the same widths (7, 4 and 7) as typRegLogradouro, typRegTipoLogradouro and typRegBairro,
    ''' plus sqSegmento, CEP and DsSegmento, which appear in no other structure here.
    ''' </summary>
    Friend Structure typRegPosicaoLogradouro
        Implements System.ICloneable

        Dim tpRegistro As VB6FixedString
        Dim CdLogradouro As VB6FixedString
        Dim sqSegmento As VB6FixedString
        Dim CdTipoLogradouro As VB6FixedString
        Dim CEP As VB6FixedString
        Dim DsSegmento As VB6FixedString
        Dim cdBairro As VB6FixedString
        Dim cdMunicipio As VB6FixedString
        Dim nmMunicipio As VB6FixedString

        Public Sub New(ByVal dummyArg As Boolean)
            ' As in the other structures, the argument is ignored. Omitting it gives a record
            ' whose nine fields are all Nothing, and Clone on that record throws at its first
            ' line.
            InitializeUDT()
        End Sub

        ''' <summary>
        ''' Widths add up to 136: 1 + 7 + 2 + 4 + 8 + 50 + 7 + 7 + 50.
        ''' </summary>
        Public Sub InitializeUDT()
            tpRegistro = New VB6FixedString(1)
            CdLogradouro = New VB6FixedString(7)
            ' Only two characters wide. The differently named nrSegmento in typRegExecutado is 4
            ' wide.
            sqSegmento = New VB6FixedString(2)
            CdTipoLogradouro = New VB6FixedString(4)
            ' 8 wide holds the eight digits of a CEP with no hyphen.
            CEP = New VB6FixedString(8)
            ' In declaration order, CEP follows 1 + 7 + 2 + 4 = 14 characters, so it covers
            ' characters 15 to 22, and DsSegmento starts at 23.
            DsSegmento = New VB6FixedString(50)
            cdBairro = New VB6FixedString(7)
            cdMunicipio = New VB6FixedString(7)
            nmMunicipio = New VB6FixedString(50)
        End Sub

        Public Function Clone() As typRegPosicaoLogradouro
            ' Nine fields and nine Clone calls. Keep this list in step with InitializeUDT: a field
            ' left off here stays shared between the source and the copy.
            Dim c As typRegPosicaoLogradouro = Me
            c.tpRegistro = tpRegistro.Clone()
            c.CdLogradouro = CdLogradouro.Clone()
            c.sqSegmento = sqSegmento.Clone()
            c.CdTipoLogradouro = CdTipoLogradouro.Clone()
            c.CEP = CEP.Clone()
            c.DsSegmento = DsSegmento.Clone()
            c.cdBairro = cdBairro.Clone()
            c.cdMunicipio = cdMunicipio.Clone()
            c.nmMunicipio = nmMunicipio.Clone()
            Return c
        End Function

        Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
            Return Clone()
        End Function

    End Structure

#End Region

#Region "Tipagem de Variaveis do Menu RetiraTipoCadastro"

    ''' <summary>
    ''' Four fields totalling 52 characters. Its cdTipoCadastro has the same name and width as the
    ''' field in typRegDivida, typRegTributo and typRegCadastro.
    ''' </summary>
    Friend Structure typRegTipoCadastro
        Implements System.ICloneable

        Dim tpRegistro As VB6FixedString
        Dim cdTipoCadastro As VB6FixedString
        Dim dsTipoCadastro As VB6FixedString
        Dim naTipoCadastro As VB6FixedString

        Public Sub New(ByVal dummyArg As Boolean)
            ' With no argument, this constructor is not called and all four fields stay Nothing.
            InitializeUDT()
        End Sub

        ''' <summary>
        ''' Widths add up to 52: 1 + 1 + 30 + 20.
        ''' </summary>
        Public Sub InitializeUDT()
            tpRegistro = New VB6FixedString(1)
            ' A single character, as cdTipoCadastro also is in typRegDivida, typRegTributo and
            ' typRegCadastro.
            cdTipoCadastro = New VB6FixedString(1)
            dsTipoCadastro = New VB6FixedString(30)
            ' naTipoCadastro is a separate 20-wide field from the 30-wide dsTipoCadastro. Their
            ' widths are not interchangeable.
            naTipoCadastro = New VB6FixedString(20)
        End Sub

        Public Function Clone() As typRegTipoCadastro
            ' Each of the four fields must already hold an object, because none is checked for
            ' Nothing before its Clone call.
            Dim c As typRegTipoCadastro = Me
            c.tpRegistro = tpRegistro.Clone()
            c.cdTipoCadastro = cdTipoCadastro.Clone()
            c.dsTipoCadastro = dsTipoCadastro.Clone()
            c.naTipoCadastro = naTipoCadastro.Clone()
            Return c
        End Function

        Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
            Return Clone()
        End Function

    End Structure

    ''' <summary>
    ''' Its six widths, 1, 1, 4, 30, 10 and 2, are also the first six widths of typRegTributo. That
    ''' record adds only a one-character tpTributo at the end.
    ''' </summary>
    Friend Structure typRegDivida
        Implements System.ICloneable

        Dim tpRegistro As VB6FixedString
        Dim cdTipoCadastro As VB6FixedString
        Dim cdDivida As VB6FixedString
        Dim dsDivida As VB6FixedString
        Dim daDivida As VB6FixedString
        Dim sgdivida As VB6FixedString

        Public Sub New(ByVal dummyArg As Boolean)
            InitializeUDT()
        End Sub

        ''' <summary>
        ''' Widths add up to 48: 1 + 1 + 4 + 30 + 10 + 2.
        ''' </summary>
        Public Sub InitializeUDT()
            tpRegistro = New VB6FixedString(1)
            cdTipoCadastro = New VB6FixedString(1)
            ' 4 wide, matching cdDivida in typRegDebito.
            cdDivida = New VB6FixedString(4)
            dsDivida = New VB6FixedString(30)
            ' daDivida is 10 wide, the same as daTributo in typRegTributo.
            daDivida = New VB6FixedString(10)
            sgdivida = New VB6FixedString(2)
        End Sub

        Public Function Clone() As typRegDivida
            ' The structure copy brings over all six references. The lines below then replace each
            ' one, so by the time this returns, none of c's fields is the source's object unless a
            ' field's Clone returned the same instance.
            Dim c As typRegDivida = Me
            c.tpRegistro = tpRegistro.Clone()
            c.cdTipoCadastro = cdTipoCadastro.Clone()
            c.cdDivida = cdDivida.Clone()
            c.dsDivida = dsDivida.Clone()
            c.daDivida = daDivida.Clone()
            c.sgdivida = sgdivida.Clone()
            Return c
        End Function

        Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
            Return Clone()
        End Function

    End Structure

    ''' <summary>
    ''' Seven fields totalling 49 characters. Except for tpTributo, it has the same widths in the
    ''' same order as typRegDivida.
    ''' </summary>
    Friend Structure typRegTributo
        Implements System.ICloneable

        Dim tpRegistro As VB6FixedString
        Dim cdTipoCadastro As VB6FixedString
        Dim cdTributo As VB6FixedString
        Dim dsTributo As VB6FixedString
        Dim daTributo As VB6FixedString
        Dim sgTributo As VB6FixedString
        Dim tpTributo As VB6FixedString

        Public Sub New(ByVal dummyArg As Boolean)
            InitializeUDT()
        End Sub

        ''' <summary>
        ''' Widths add up to 49: 1 + 1 + 4 + 30 + 10 + 2 + 1.
        ''' </summary>
        Public Sub InitializeUDT()
            tpRegistro = New VB6FixedString(1)
            cdTipoCadastro = New VB6FixedString(1)
            ' 4 wide, matching cdTributo in typRegTributoDebito.
            cdTributo = New VB6FixedString(4)
            dsTributo = New VB6FixedString(30)
            daTributo = New VB6FixedString(10)
            sgTributo = New VB6FixedString(2)
            ' The one field that typRegTributo has beyond typRegDivida's layout, which is why its
            ' total is 49 rather than 48.
            tpTributo = New VB6FixedString(1)
        End Sub

        Public Function Clone() As typRegTributo
            ' Seven Clone calls in the same order as InitializeUDT, which makes it easy to check
            ' that no field is missed.
            Dim c As typRegTributo = Me
            c.tpRegistro = tpRegistro.Clone()
            c.cdTipoCadastro = cdTipoCadastro.Clone()
            c.cdTributo = cdTributo.Clone()
            c.dsTributo = dsTributo.Clone()
            c.daTributo = daTributo.Clone()
            c.sgTributo = sgTributo.Clone()
            c.tpTributo = tpTributo.Clone()
            Return c
        End Function

        Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
            Return Clone()
        End Function

    End Structure

    ''' <summary>
    ''' The largest record here: forty Public fields totalling 728 characters. Its Clone needs every
    ''' one of them set.
    ''' </summary>
    Friend Structure typRegExecutado
        Implements System.ICloneable

        Dim tpRegistro As VB6FixedString
        Dim nmExecutado As VB6FixedString
        Dim nmExecutadoAbrev As VB6FixedString
        Dim inNaturezaJuridica As VB6FixedString
        Dim nrCnpjCpf As VB6FixedString
        Dim nrIdentidade As VB6FixedString
        Dim nmOrgaoIdentidade As VB6FixedString
        Dim sgEstadoIdentidade As VB6FixedString
        Dim nrCarteiraProf As VB6FixedString
        Dim nrSerieCarteiraProf As VB6FixedString
        Dim dtExpedicaoCarteiraProf As VB6FixedString
        Dim nrPis As VB6FixedString
        Dim dtCadastroPisPasep As VB6FixedString
        Dim nrTituloEleitoral As VB6FixedString
        Dim nrZonaEleitoral As VB6FixedString
        Dim nrSecaoEleitoral As VB6FixedString
        Dim cdEstadoCivil As VB6FixedString
        Dim cdNacionalidade As VB6FixedString
        Dim sgEstadoNaturalidade As VB6FixedString
        Dim inSexo As VB6FixedString
        Dim dtNascimento As VB6FixedString
        Dim nmMae As VB6FixedString
        Dim nmPai As VB6FixedString
        Dim nrInscricaoEstadual As VB6FixedString
        Dim cdMuncipio As VB6FixedString
        Dim nmMuncipio As VB6FixedString
        Dim inLocalExtra As VB6FixedString
        Dim complementoEnder As VB6FixedString
        Dim nrEnder As VB6FixedString
        Dim nrFoneResidencial As VB6FixedString
        Dim nrFoneCelular As VB6FixedString
        Dim nrFoneComercial As VB6FixedString
        Dim nrFoneFax As VB6FixedString
        Dim eMail As VB6FixedString
        Dim CdLogradouro As VB6FixedString
        Dim nrSegmento As VB6FixedString
        Dim dsBairro As VB6FixedString
        Dim dsLogradouro As VB6FixedString
        Dim CEP As VB6FixedString
        Dim nrContribuinteGlobal As VB6FixedString

        Public Sub New(ByVal dummyArg As Boolean)
            InitializeUDT()
        End Sub

        ''' <summary>
        ''' Forty fields whose widths add up to 728. nmExecutado alone takes 150 of them.
        ''' </summary>
        Public Sub InitializeUDT()
            tpRegistro = New VB6FixedString(1)
            ' 150 wide, the same as nmProprietRazao in typRegCadastro.
            nmExecutado = New VB6FixedString(150)
            nmExecutadoAbrev = New VB6FixedString(30)
            inNaturezaJuridica = New VB6FixedString(1)
            ' 14 wide fits a CNPJ's 14 digits, and an 11-digit CPF fits within it.
            nrCnpjCpf = New VB6FixedString(14)
            ' nrIdentidade has the same 14 width as nrCnpjCpf but is a separate field.
            nrIdentidade = New VB6FixedString(14)
            nmOrgaoIdentidade = New VB6FixedString(15)
            sgEstadoIdentidade = New VB6FixedString(2)
            nrCarteiraProf = New VB6FixedString(6)
            nrSerieCarteiraProf = New VB6FixedString(5)
            dtExpedicaoCarteiraProf = New VB6FixedString(10)
            ' 11 wide.
            nrPis = New VB6FixedString(11)
            dtCadastroPisPasep = New VB6FixedString(10)
            nrTituloEleitoral = New VB6FixedString(13)
            nrZonaEleitoral = New VB6FixedString(3)
            nrSecaoEleitoral = New VB6FixedString(4)
            cdEstadoCivil = New VB6FixedString(1)
            cdNacionalidade = New VB6FixedString(1)
            sgEstadoNaturalidade = New VB6FixedString(2)
            inSexo = New VB6FixedString(1)
            ' Every date field in this file whose name starts with dt is 10 wide, except
            ' dtAnoCertidao and dtAnoDebito, which are 4.
            dtNascimento = New VB6FixedString(10)
            nmMae = New VB6FixedString(40)
            nmPai = New VB6FixedString(40)
            nrInscricaoEstadual = New VB6FixedString(15)
            ' These names are cdMuncipio and nmMuncipio, not cdMunicipio and nmMunicipio, so a
            ' search for the latter won't find them. Their widths of 7 and 50 still match those
            ' fields in the other records.
            cdMuncipio = New VB6FixedString(7)
            nmMuncipio = New VB6FixedString(50)
            inLocalExtra = New VB6FixedString(1)
            complementoEnder = New VB6FixedString(50)
            nrEnder = New VB6FixedString(7)
            ' The four phone fields are 15 wide each, 60 characters together.
            nrFoneResidencial = New VB6FixedString(15)
            nrFoneCelular = New VB6FixedString(15)
            nrFoneComercial = New VB6FixedString(15)
            nrFoneFax = New VB6FixedString(15)
            eMail = New VB6FixedString(40)
            CdLogradouro = New VB6FixedString(7)
            ' 4 wide, twice the width of sqSegmento in typRegPosicaoLogradouro.
            nrSegmento = New VB6FixedString(4)
            dsBairro = New VB6FixedString(30)
            dsLogradouro = New VB6FixedString(50)
            ' In declaration order, the 38 fields before CEP take 705 characters, so CEP covers
            ' 706 to 713 and nrContribuinteGlobal covers 714 to 728.
            CEP = New VB6FixedString(8)
            nrContribuinteGlobal = New VB6FixedString(15)
        End Sub

        ''' <summary>
        ''' Every one of the forty fields must be set before cloning, since none is checked for
        ''' Nothing.
        ''' </summary>
        Public Function Clone() As typRegExecutado
            ' The forty Clone calls follow the declaration order. When adding a field, put it in
            ' the same place in InitializeUDT and here, so that a side-by-side comparison shows
            ' any gap.
            Dim c As typRegExecutado = Me
            c.tpRegistro = tpRegistro.Clone()
            c.nmExecutado = nmExecutado.Clone()
            c.nmExecutadoAbrev = nmExecutadoAbrev.Clone()
            c.inNaturezaJuridica = inNaturezaJuridica.Clone()
            c.nrCnpjCpf = nrCnpjCpf.Clone()
            c.nrIdentidade = nrIdentidade.Clone()
            c.nmOrgaoIdentidade = nmOrgaoIdentidade.Clone()
            c.sgEstadoIdentidade = sgEstadoIdentidade.Clone()
            c.nrCarteiraProf = nrCarteiraProf.Clone()
            c.nrSerieCarteiraProf = nrSerieCarteiraProf.Clone()
            c.dtExpedicaoCarteiraProf = dtExpedicaoCarteiraProf.Clone()
            c.nrPis = nrPis.Clone()
            c.dtCadastroPisPasep = dtCadastroPisPasep.Clone()
            c.nrTituloEleitoral = nrTituloEleitoral.Clone()
            c.nrZonaEleitoral = nrZonaEleitoral.Clone()
            c.nrSecaoEleitoral = nrSecaoEleitoral.Clone()
            c.cdEstadoCivil = cdEstadoCivil.Clone()
            c.cdNacionalidade = cdNacionalidade.Clone()
            c.sgEstadoNaturalidade = sgEstadoNaturalidade.Clone()
            c.inSexo = inSexo.Clone()
            c.dtNascimento = dtNascimento.Clone()
            c.nmMae = nmMae.Clone()
            c.nmPai = nmPai.Clone()
            c.nrInscricaoEstadual = nrInscricaoEstadual.Clone()
            c.cdMuncipio = cdMuncipio.Clone()
            c.nmMuncipio = nmMuncipio.Clone()
            c.inLocalExtra = inLocalExtra.Clone()
            c.complementoEnder = complementoEnder.Clone()
            c.nrEnder = nrEnder.Clone()
            c.nrFoneResidencial = nrFoneResidencial.Clone()
            c.nrFoneCelular = nrFoneCelular.Clone()
            c.nrFoneComercial = nrFoneComercial.Clone()
            c.nrFoneFax = nrFoneFax.Clone()
            c.eMail = eMail.Clone()
            c.CdLogradouro = CdLogradouro.Clone()
            c.nrSegmento = nrSegmento.Clone()
            c.dsBairro = dsBairro.Clone()
            c.dsLogradouro = dsLogradouro.Clone()
            c.CEP = CEP.Clone()
            c.nrContribuinteGlobal = nrContribuinteGlobal.Clone()
            Return c
        End Function

        Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
            Return Clone()
        End Function

    End Structure

    ''' <summary>
    ''' The narrowest record in this file, 22 characters across four fields.
    ''' </summary>
    Friend Structure typRegCertidao
        Implements System.ICloneable

        Dim tpRegistro As VB6FixedString
        Dim dtAnoCertidao As VB6FixedString
        Dim nrCertidao As VB6FixedString
        Dim dtEmissao As VB6FixedString

        Public Sub New(ByVal dummyArg As Boolean)
            InitializeUDT()
        End Sub

        ''' <summary>
        ''' Widths add up to 22: 1 + 4 + 7 + 10.
        ''' </summary>
        Public Sub InitializeUDT()
            tpRegistro = New VB6FixedString(1)
            ' 4 wide, room for a four-digit year.
            dtAnoCertidao = New VB6FixedString(4)
            nrCertidao = New VB6FixedString(7)
            ' 10 wide, like the other dt date fields.
            dtEmissao = New VB6FixedString(10)
        End Sub

        Public Function Clone() As typRegCertidao
            ' All four fields must be set, or the first Nothing field makes its Clone call throw.
            Dim c As typRegCertidao = Me
            c.tpRegistro = tpRegistro.Clone()
            c.dtAnoCertidao = dtAnoCertidao.Clone()
            c.nrCertidao = nrCertidao.Clone()
            c.dtEmissao = dtEmissao.Clone()
            Return c
        End Function

        Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
            Return Clone()
        End Function

    End Structure

    ''' <summary>
    ''' Twenty-four fields totalling 341 characters. It carries cdTipoCadastro, cdMunicipio,
    ''' CdLogradouro and cdBairro at the same widths as the records that define those codes.
    ''' </summary>
    Friend Structure typRegCadastro
        Implements System.ICloneable

        Dim tpRegistro As VB6FixedString
        Dim cdTipoCadastro As VB6FixedString
        Dim nrCadastro As VB6FixedString
        Dim nrDigitoCadastro As VB6FixedString
        Dim cdMunicipio As VB6FixedString
        Dim CdLogradouro As VB6FixedString
        Dim cdBairro As VB6FixedString
        Dim nmProprietRazao As VB6FixedString
        Dim dsComplNome As VB6FixedString
        Dim nrCnpjCpf As VB6FixedString
        Dim nrImovel As VB6FixedString
        Dim inSituacao As VB6FixedString
        Dim dsComplEndereco As VB6FixedString
        Dim dtAbertura As VB6FixedString
        Dim dtEncerramento As VB6FixedString
        Dim nrInscricaoEstad As VB6FixedString
        Dim nrCrc As VB6FixedString
        Dim inMicroEmpresa As VB6FixedString
        Dim nrZona As VB6FixedString
        Dim nrQuadrante As VB6FixedString
        Dim nrSetor As VB6FixedString
        Dim nrUnidade As VB6FixedString
        Dim nrQuadra As VB6FixedString
        Dim nrLote As VB6FixedString

        Public Sub New(ByVal dummyArg As Boolean)
            InitializeUDT()
        End Sub

        ''' <summary>
        ''' Widths add up to 341: 1 + 1 + 15 + 1 + 7 + 7 + 7 + 150 + 30 + 14 + 7 + 1 + 20 + 10 + 10
        ''' + 15 + 20 + 1, plus six fields of 4.
        ''' </summary>
        Public Sub InitializeUDT()
            tpRegistro = New VB6FixedString(1)
            cdTipoCadastro = New VB6FixedString(1)
            ' nrCadastro is 15 wide, and the one-character nrDigitoCadastro follows it directly.
            nrCadastro = New VB6FixedString(15)
            nrDigitoCadastro = New VB6FixedString(1)
            cdMunicipio = New VB6FixedString(7)
            CdLogradouro = New VB6FixedString(7)
            cdBairro = New VB6FixedString(7)
            nmProprietRazao = New VB6FixedString(150)
            dsComplNome = New VB6FixedString(30)
            ' 14 wide, the same as nrCnpjCpf in typRegExecutado.
            nrCnpjCpf = New VB6FixedString(14)
            nrImovel = New VB6FixedString(7)
            inSituacao = New VB6FixedString(1)
            ' 20 wide, while complementoEnder in typRegExecutado is 50. The two fields have
            ' different names and different widths.
            dsComplEndereco = New VB6FixedString(20)
            dtAbertura = New VB6FixedString(10)
            dtEncerramento = New VB6FixedString(10)
            nrInscricaoEstad = New VB6FixedString(15)
            nrCrc = New VB6FixedString(20)
            inMicroEmpresa = New VB6FixedString(1)
            ' nrZona through nrLote are six fields of 4, 24 characters together. In declaration
            ' order they fill characters 318 to 341.
            nrZona = New VB6FixedString(4)
            nrQuadrante = New VB6FixedString(4)
            nrSetor = New VB6FixedString(4)
            nrUnidade = New VB6FixedString(4)
            nrQuadra = New VB6FixedString(4)
            nrLote = New VB6FixedString(4)
        End Sub

        Public Function Clone() As typRegCadastro
            ' Twenty-four Clone calls with no Nothing check, so a record whose fields were set one
            ' by one instead of through InitializeUDT must have all of them filled first.
            Dim c As typRegCadastro = Me
            c.tpRegistro = tpRegistro.Clone()
            c.cdTipoCadastro = cdTipoCadastro.Clone()
            c.nrCadastro = nrCadastro.Clone()
            c.nrDigitoCadastro = nrDigitoCadastro.Clone()
            c.cdMunicipio = cdMunicipio.Clone()
            c.CdLogradouro = CdLogradouro.Clone()
            c.cdBairro = cdBairro.Clone()
            c.nmProprietRazao = nmProprietRazao.Clone()
            c.dsComplNome = dsComplNome.Clone()
            c.nrCnpjCpf = nrCnpjCpf.Clone()
            c.nrImovel = nrImovel.Clone()
            c.inSituacao = inSituacao.Clone()
            c.dsComplEndereco = dsComplEndereco.Clone()
            c.dtAbertura = dtAbertura.Clone()
            c.dtEncerramento = dtEncerramento.Clone()
            c.nrInscricaoEstad = nrInscricaoEstad.Clone()
            c.nrCrc = nrCrc.Clone()
            c.inMicroEmpresa = inMicroEmpresa.Clone()
            c.nrZona = nrZona.Clone()
            c.nrQuadrante = nrQuadrante.Clone()
            c.nrSetor = nrSetor.Clone()
            c.nrUnidade = nrUnidade.Clone()
            c.nrQuadra = nrQuadra.Clone()
            c.nrLote = nrLote.Clone()
            Return c
        End Function

        Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
            Return Clone()
        End Function

    End Structure

    ''' <summary>
    ''' Fourteen fields totalling 88 characters. Its Clone is the only one in this file that checks
    ''' a field for Nothing.
    ''' </summary>
    Friend Structure typRegDebito
        Implements System.ICloneable

        Dim tpRegistro As VB6FixedString
        Dim dtAnoDebito As VB6FixedString
        Dim cdDivida As VB6FixedString
        Dim cdSubDivida As VB6FixedString
        Dim nrParcela As VB6FixedString
        Dim dtVencimento As VB6FixedString
        Dim dtInscricao As VB6FixedString
        Dim nrLivro As VB6FixedString
        Dim nrFolha As VB6FixedString
        Dim nrInscricao As VB6FixedString
        Dim dtEnvioProcuradoria As VB6FixedString
        Dim qtParcelas As VB6FixedString
        Dim dtLancamento As VB6FixedString
        Dim nrProcAdministrativo As VB6FixedString

        Public Sub New(ByVal dummyArg As Boolean)
            InitializeUDT()
        End Sub

        ''' <summary>
        ''' Widths add up to 88: 1 + 4 + 4 + 4 + 4 + 10 + 10 + 4 + 4 + 7 + 10 + 4 + 10 + 12.
        ''' </summary>
        Public Sub InitializeUDT()
            tpRegistro = New VB6FixedString(1)
            ' 4 wide, room for a four-digit year.
            dtAnoDebito = New VB6FixedString(4)
            ' cdDivida is 4 wide, the same as cdSubDivida, which follows it.
            cdDivida = New VB6FixedString(4)
            cdSubDivida = New VB6FixedString(4)
            nrParcela = New VB6FixedString(4)
            dtVencimento = New VB6FixedString(10)
            dtInscricao = New VB6FixedString(10)
            nrLivro = New VB6FixedString(4)
            nrFolha = New VB6FixedString(4)
            ' 7 wide, the only 7-wide field in this record.
            nrInscricao = New VB6FixedString(7)
            dtEnvioProcuradoria = New VB6FixedString(10)
            qtParcelas = New VB6FixedString(4)
            dtLancamento = New VB6FixedString(10)
            ' The last and widest field, at 12. In declaration order it covers characters 77 to
            ' 88.
            nrProcAdministrativo = New VB6FixedString(12)
        End Sub

        ''' <summary>
        ''' Same deep copy as the other records, except that nrProcAdministrativo may be Nothing.
        ''' </summary>
        Public Function Clone() As typRegDebito
            ' InitializeUDT always sets nrProcAdministrativo, so the Nothing case only arises when
            ' the fields were set without it or the field was later assigned Nothing.
            Dim c As typRegDebito = Me
            c.tpRegistro = tpRegistro.Clone()
            c.dtAnoDebito = dtAnoDebito.Clone()
            c.cdDivida = cdDivida.Clone()
            c.cdSubDivida = cdSubDivida.Clone()
            c.nrParcela = nrParcela.Clone()
            c.dtVencimento = dtVencimento.Clone()
            c.dtInscricao = dtInscricao.Clone()
            c.nrLivro = nrLivro.Clone()
            c.nrFolha = nrFolha.Clone()
            c.nrInscricao = nrInscricao.Clone()
            c.dtEnvioProcuradoria = dtEnvioProcuradoria.Clone()
            c.qtParcelas = qtParcelas.Clone()
            c.dtLancamento = dtLancamento.Clone()
            ' nrProcAdministrativo is the only field this Clone accepts as Nothing. In that case
            ' the copy keeps the Nothing it got from the structure copy above. Every other field
            ' must be set, or its Clone call throws NullReferenceException.
            If nrProcAdministrativo IsNot Nothing Then c.nrProcAdministrativo = nrProcAdministrativo.Clone()
            Return c
        End Function

        Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
            Return Clone()
        End Function

    End Structure

    ''' <summary>
    ''' Eight fields totalling 95 characters: a one-character tpRegistro, a 4-wide cdTributo and six
    ''' amount fields.
    ''' </summary>
    Friend Structure typRegTributoDebito
        Implements System.ICloneable

        Dim tpRegistro As VB6FixedString
        Dim cdTributo As VB6FixedString
        Dim vlTributo As VB6FixedString
        Dim vlTributoOriginal As VB6FixedString
        Dim vlJuro As VB6FixedString
        Dim vlCorrecao As VB6FixedString
        Dim vlMulta As VB6FixedString
        Dim vlUFIR As VB6FixedString

        Public Sub New(ByVal dummyArg As Boolean)
            InitializeUDT()
        End Sub

        ''' <summary>
        ''' Widths add up to 95: 1 + 4 plus six value fields of 15 each.
        ''' </summary>
        Public Sub InitializeUDT()
            tpRegistro = New VB6FixedString(1)
            cdTributo = New VB6FixedString(4)
            ' The amounts are held as 15-character text rather than as numbers, so any conversion
            ' to or from a numeric value happens outside this structure.
            vlTributo = New VB6FixedString(15)
            vlTributoOriginal = New VB6FixedString(15)
            vlJuro = New VB6FixedString(15)
            vlCorrecao = New VB6FixedString(15)
            vlMulta = New VB6FixedString(15)
            vlUFIR = New VB6FixedString(15)
        End Sub

        Public Function Clone() As typRegTributoDebito
            ' Eight Clone calls with no Nothing check. Each of the six amount fields must be sized
            ' before the record is cloned.
            Dim c As typRegTributoDebito = Me
            c.tpRegistro = tpRegistro.Clone()
            c.cdTributo = cdTributo.Clone()
            c.vlTributo = vlTributo.Clone()
            c.vlTributoOriginal = vlTributoOriginal.Clone()
            c.vlJuro = vlJuro.Clone()
            c.vlCorrecao = vlCorrecao.Clone()
            c.vlMulta = vlMulta.Clone()
            c.vlUFIR = vlUFIR.Clone()
            Return c
        End Function

        ''' <summary>
        ''' Returns the result of Clone boxed as Object. Changing the unboxed value afterwards
        ''' doesn't affect the boxed copy itself, but both share the same field objects.
        ''' </summary>
        Private Function ICloneable_Clone() As Object Implements System.ICloneable.Clone
            Return Clone()
        End Function

    End Structure


#End Region


End Module
