''' <summary>
''' An array contract. LBound and UBound default to rank 1, ReDim and ReDimPreserve take one bound
''' per dimension, and GetValue and SetValue take one index per dimension. [ReDim] and [GetType] are
''' bracketed because they are VB keywords.
''' </summary>
Public Interface IVB6Array
    Sub Clear()
    Function Clone(deepCloning As Boolean) As Object
    Function GetValue(ParamArray args As Integer()) As Object
    Function LBound(Optional rank As Integer = 1) As Integer
    ReadOnly Property Rank() As Integer
    Sub [ReDim](ParamArray bounds As Integer())
    Sub ReDimPreserve(ParamArray bounds As Integer())
    Function UBound(Optional rank As Integer = 1) As Integer
    Sub SetValue(value As Object, ParamArray args As Integer())
    Function [GetType]() As Type
End Interface
