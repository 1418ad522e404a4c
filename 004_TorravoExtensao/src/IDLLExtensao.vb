''' <summary>
''' Contract for an extension library, exposing one Inicializar entry point.
''' </summary>
Public Interface IDLLExtensao

    Sub Inicializar()

End Interface
