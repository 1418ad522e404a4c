''' <summary>
''' GetDataMember returns Object, so callers cast the result to the recordset or command type they
''' expect.
''' </summary>
Public Interface IVB6DataEnvironment

    ''' <summary>
    ''' DataEnvironment interface with a method used to obtain a recordset or command object in a class converted
    ''' to a class that implements the DataEnvironment interface.
    ''' </summary>
    ''' <remarks></remarks>
    Function GetDataMember(dataMember As String) As Object
End Interface

''' <summary>
''' Lets a caller reach the data environment through an instance. The result is the interface, not a
''' concrete class.
''' </summary>
Public Interface IVB6DataEnvironmentInstance
    Function GetDataEnvironment() As IVB6DataEnvironment
End Interface
