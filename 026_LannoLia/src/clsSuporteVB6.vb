' The host program's side that the framework calls back (clsGenericas.SuporteVB6, glbSuporteVB6): the VB6 clients
' supplied it; a host that has these members derives from this class.
Public MustInherit Class clsSuporteVB6

    ''' <summary>The SQL that the host keeps for a lookup (supConsultaTabela with no SQL).</summary>
    Public MustOverride ReadOnly Property VariavelSQL As String

    ''' <summary>A document-formatting field that the host computes; nonzero = the field does not exist.</summary>
    Public MustOverride Function FDCamposInternos(parIndice As Short, parQuery As Short, parCampo As String, ByRef parValor As Object) As Short

    ''' <summary>Fills frmMontaMenus' lists ("Menu" or "Tag") from the host's menus.</summary>
    Public MustOverride Sub IncluiMenus(parTipo As String)

    ''' <summary>Ends the host program.</summary>
    Public MustOverride Sub VBEnd()

End Class
