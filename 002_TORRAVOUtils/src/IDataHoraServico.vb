''' <summary>
''' Contract for a service that returns the server's current date and time.
''' </summary>
Public Interface IDataHoraServico
    Function RetornaDataHoraServidor() As DateTime
End Interface
