' Exposes one read-only property per form type on a nested global class, and its attributes map
' each property to a modSUFORMS member of the same name. Every getter returns Nothing. What each
' property carries is its name, its declared form type and the mapping string. No field or shared
' state exists, so the properties can be read in any order with no side effects. The
' InteropServices import supplies the ProgId attribute used on the inner class.
Imports System.Runtime.InteropServices

''' <summary>
''' The Friend outer class only holds the public global object, so older clients see clsForms under
''' the ProgId below and never the outer class.
''' </summary>
Friend Class Mirror_clsForms
    ''' <summary>
    ''' StandardModule lets VB callers use these members without naming the class. GlobalClass keeps
    ''' the same unqualified use for older clients of dorsaBex.clsForms. Each property carries a
    ''' VB6TranslateAttribute naming the matching modSUFORMS member. When adding a window, keep that
    ''' name, the property name and the return type the same so the three stay aligned.
    ''' </summary>
    <Microsoft.VisualBasic.CompilerServices.StandardModule>
    <VBLibrary.VB6ObjectAttribute("dorsaBex.clsForms")>
    <ProgId("dorsaBex.clsForms")>
    <VBLibrary.VB6AnnotationAttribute(GlobalClass:=True)>
    Public Class clsForms
        ''' <summary>
        ''' The first argument is the qualified modSUFORMS member as a string, so a typo here is not
        ''' caught by the compiler. Every property in this class passes VB6WarningID.None, so no
        ''' entry is flagged differently from the rest.
        ''' </summary>
        <VBLibrary.VB6TranslateAttribute("modSUFORMS.frmAutorizacao", VBLibrary.VB6WarningID.None)>
        Public ReadOnly Property frmAutorizacao As frmAutorizacao
            Get
                ' The caller gets no form instance from this getter. The declared return type is
                ' the only link to the form class.
                Return Nothing
            End Get
        End Property

        <VBLibrary.VB6TranslateAttribute("modSUFORMS.frmCaminhoArquivo", VBLibrary.VB6WarningID.None)>
        Public ReadOnly Property frmCaminhoArquivo As frmCaminhoArquivo
            Get
                Return Nothing
            End Get
        End Property

        <VBLibrary.VB6TranslateAttribute("modSUFORMS.frmCancelaRelatorio", VBLibrary.VB6WarningID.None)>
        Public ReadOnly Property frmCancelaRelatorio As frmCancelaRelatorio
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' frmConfiguracoesRelatorio and frmConfiguracoesRelatorioXLS below are separate members,
        ''' and each needs its own full mapping string.
        ''' </summary>
        <VBLibrary.VB6TranslateAttribute("modSUFORMS.frmConfiguracoesRelatorio", VBLibrary.VB6WarningID.None)>
        Public ReadOnly Property frmConfiguracoesRelatorio As frmConfiguracoesRelatorio
            Get
                ' This getter returns Nothing like the others, so reading it twice yields the same
                ' value and creates nothing.
                Return Nothing
            End Get
        End Property

        <VBLibrary.VB6TranslateAttribute("modSUFORMS.frmConfiguracoesRelatorioXLS", VBLibrary.VB6WarningID.None)>
        Public ReadOnly Property frmConfiguracoesRelatorioXLS As frmConfiguracoesRelatorioXLS
            Get
                Return Nothing
            End Get
        End Property

        <VBLibrary.VB6TranslateAttribute("modSUFORMS.frmConsultaTabela", VBLibrary.VB6WarningID.None)>
        Public ReadOnly Property frmConsultaTabela As frmConsultaTabela
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Each property name appears twice: in the declaration and inside the mapping string.
        ''' Renaming one without the other breaks the alignment the class comment asks for.
        ''' </summary>
        <VBLibrary.VB6TranslateAttribute("modSUFORMS.frmCopiaSeguranca", VBLibrary.VB6WarningID.None)>
        Public ReadOnly Property frmCopiaSeguranca As frmCopiaSeguranca
            Get
                Return Nothing
            End Get
        End Property

        <VBLibrary.VB6TranslateAttribute("modSUFORMS.frmDefinicaoRelatorio", VBLibrary.VB6WarningID.None)>
        Public ReadOnly Property frmDefinicaoRelatorio As frmDefinicaoRelatorio
            Get
                Return Nothing
            End Get
        End Property

        <VBLibrary.VB6TranslateAttribute("modSUFORMS.frmEquivalenciaFontes", VBLibrary.VB6WarningID.None)>
        Public ReadOnly Property frmEquivalenciaFontes As frmEquivalenciaFontes
            Get
                Return Nothing
            End Get
        End Property

        <VBLibrary.VB6TranslateAttribute("modSUFORMS.frmFormatacaoDocumento", VBLibrary.VB6WarningID.None)>
        Public ReadOnly Property frmFormatacaoDocumento As frmFormatacaoDocumento
            Get
                ' As in every getter here, the result is Nothing regardless of any other property
                ' having been read first.
                Return Nothing
            End Get
        End Property


        ''' <summary>
        ''' The blank lines between some properties have no effect; the properties form one flat
        ''' list of members.
        ''' </summary>
        <VBLibrary.VB6TranslateAttribute("modSUFORMS.frmHierarquiaMenus", VBLibrary.VB6WarningID.None)>
        Public ReadOnly Property frmHierarquiaMenus As frmHierarquiaMenus
            Get
                Return Nothing
            End Get
        End Property


        <VBLibrary.VB6TranslateAttribute("modSUFORMS.frmImpressaoFormatacaoDocumento", VBLibrary.VB6WarningID.None)>
        Public ReadOnly Property frmImpressaoFormatacaoDocumento As frmImpressaoFormatacaoDocumento
            Get
                Return Nothing
            End Get
        End Property


        <VBLibrary.VB6TranslateAttribute("modSUFORMS.frmInserirCampos", VBLibrary.VB6WarningID.None)>
        Public ReadOnly Property frmInserirCampos As frmInserirCampos
            Get
                Return Nothing
            End Get
        End Property


        ''' <summary>
        ''' frmNomeFonte comes before frmMontaMenus here. Declaration order within a VB class does
        ''' not affect how the properties are found by name.
        ''' </summary>
        <VBLibrary.VB6TranslateAttribute("modSUFORMS.frmNomeFonte", VBLibrary.VB6WarningID.None)>
        Public ReadOnly Property frmNomeFonte As frmNomeFonte
            Get
                Return Nothing
            End Get
        End Property


        <VBLibrary.VB6TranslateAttribute("modSUFORMS.frmMontaMenus", VBLibrary.VB6WarningID.None)>
        Public ReadOnly Property frmMontaMenus As frmMontaMenus
            Get
                Return Nothing
            End Get
        End Property


        ''' <summary>
        ''' The mapping string, the property name and the return type all read frmPathDatabase,
        ''' which is the pattern a new entry should copy.
        ''' </summary>
        <VBLibrary.VB6TranslateAttribute("modSUFORMS.frmPathDatabase", VBLibrary.VB6WarningID.None)>
        Public ReadOnly Property frmPathDatabase As frmPathDatabase
            Get
                Return Nothing
            End Get
        End Property


        <VBLibrary.VB6TranslateAttribute("modSUFORMS.frmSenha", VBLibrary.VB6WarningID.None)>
        Public ReadOnly Property frmSenha As frmSenha
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' This is the last mapped form. A new window is added as another property of this same
        ''' shape before End Class.
        ''' </summary>
        <VBLibrary.VB6TranslateAttribute("modSUFORMS.frmVisualizacaoRelatorioXLS", VBLibrary.VB6WarningID.None)>
        Public ReadOnly Property frmVisualizacaoRelatorioXLS As frmVisualizacaoRelatorioXLS
            Get
                ' Like every other getter, this returns Nothing, so callers must not expect an
                ' instance from this member.
                Return Nothing
            End Get
        End Property

    End Class
End Class
