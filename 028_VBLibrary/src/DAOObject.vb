''' <summary>
''' Base for wrappers; GetObject lets library code reach each wrapper's backend object.
''' </summary>
Public MustInherit Class DAOObject
    Inherits InfiniteLifetimeMarshalByRefObject

    Protected Friend MustOverride Function GetObject() As Object
End Class
