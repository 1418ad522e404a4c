''' <summary>
''' Form contract that is itself a control, adding name lookup and the control list.
''' </summary>
Public Interface IFormulario
    Inherits Torravo.Extensao.IControle

    Function Control(nome As String) As IControle

    ReadOnly Property Controls As IControle()

End Interface
