' Exposes printer configuration operations as instance members. Every property and function
' forwards one-to-one to the same-named member of modSUCFGPRN, so callers reach that module
' through an object. The class keeps no state of its own. Both properties read and write the
' module's shared fields, so every instance and any direct module caller see the same values.
' Return values and ByRef outputs come straight from the module, which decides success and
' failure.
Imports VBLibrary

Friend Class Mirror_clsCfgprn
    ''' <summary>
    ''' The ProgId below is the name COM clients use to create this class, so changing it breaks
    ''' callers that look it up by that name.
    ''' </summary>
    <Microsoft.VisualBasic.CompilerServices.StandardModule> _
    <VB6ObjectAttribute("dorsaBex.clsCfgprn")> _
    <VB6AnnotationAttribute(GlobalClass:=True)> _
    <System.Runtime.InteropServices.ProgId("dorsaBex.clsCfgprn")> _
    Public Class clsCfgprn

        ''' <summary>
        ''' Setting this through one instance changes what every other instance and the module
        ''' itself read afterwards.
        ''' </summary>
        Public Property glbDefinicaoAtributosImpressora As typDEVMODEVariant
            Set(value As typDEVMODEVariant)
                modSUCFGPRN.glbDefinicaoAtributosImpressora = value
            End Set
            Get
                Return modSUCFGPRN.glbDefinicaoAtributosImpressora
            End Get
        End Property

        Public Property glbDefinicaoAtributosImpressoraAtiva As Boolean
            Set(value As Boolean)
                modSUCFGPRN.glbDefinicaoAtributosImpressoraAtiva = value
            End Set
            Get
                Return modSUCFGPRN.glbDefinicaoAtributosImpressoraAtiva
            End Get
        End Property

        ''' <summary>
        ''' Because both outputs are ByRef, the driver and port values the module writes land
        ''' directly in the caller's variables.
        ''' </summary>
        Public Function supCarregaDrivePortaImpressora(parNomeImpressora As String, ByRef parNomeDriver As String, ByRef parPortaImpressao As String) As Boolean
            Return modSUCFGPRN.supCarregaDrivePortaImpressora(parNomeImpressora, parNomeDriver, parPortaImpressao)
        End Function

        ''' <summary>
        ''' The array is passed ByRef, so the module may replace or resize the caller's array.
        ''' </summary>
        Public Function supCarregaImpressorasCadastradas(ByRef parMatrizImpressora() As typImpressoras) As Boolean
            Return modSUCFGPRN.supCarregaImpressorasCadastradas(parMatrizImpressora)
        End Function

        Public Function supGravaUnicoAtributoImpressora(parnmImpressora As String, parAtributo As Short, parConteudo As Short) As Boolean
            Return modSUCFGPRN.supGravaUnicoAtributoImpressora(parnmImpressora, parAtributo, parConteudo)
        End Function

        Public Function supLeTodosAtributosImpressora(parnmImpressora As String, ByRef parDEVMODE() As typDEVMODE) As Boolean
            Return modSUCFGPRN.supLeTodosAtributosImpressora(parnmImpressora, parDEVMODE)
        End Function

        ''' <summary>
        ''' The attribute value comes back through parCampoRetorno, while the Boolean is whatever
        ''' outcome the module reports.
        ''' </summary>
        Public Function supLeUnicoAtributoImpressora(parnmImpressora As String, parAtributo As Short, ByRef parCampoRetorno As Short) As Boolean
            Return modSUCFGPRN.supLeUnicoAtributoImpressora(parnmImpressora, parAtributo, parCampoRetorno)
        End Function

        Public Function supNomeImpressoraPadrao(ByRef parImpressoraDefault As String) As Boolean
            Return modSUCFGPRN.supNomeImpressoraPadrao(parImpressoraDefault)
        End Function

        Public Function supRestauraParametrosImpressora(parnmImpressora As String, ByRef parDEVMODE() As typDEVMODE) As Boolean
            Return modSUCFGPRN.supRestauraParametrosImpressora(parnmImpressora, parDEVMODE)
        End Function

        Public Function supSalvaParametrosImpressora(parnmImpressora As String, ByRef parDEVMODE() As typDEVMODE) As Boolean
            Return modSUCFGPRN.supSalvaParametrosImpressora(parnmImpressora, parDEVMODE)
        End Function

        Public Function supTornaImpressoraPadrao(parnmImpressora As String) As Boolean
            Return modSUCFGPRN.supTornaImpressoraPadrao(parnmImpressora)
        End Function

        Public Function supVerificaCompatibilidadeImpressora(parParametro As String) As Boolean
            Return modSUCFGPRN.supVerificaCompatibilidadeImpressora(parParametro)
        End Function

    End Class
End Class
