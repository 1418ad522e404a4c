''' <summary>
''' Attribute holding a single name string that the constructor checks once and Name exposes
''' read-only. With no AttributeUsage, it takes the default targets.
''' </summary>
Public Class VB6NameAttribute
  Inherits System.Attribute
  '===============================================================================
  ' Class Information : Represents the name of a component in VB6
  '===============================================================================

  Private ReadOnly _name As String
  Public Sub New(ByVal name As String)
    MyBase.New()

    ' Nothing and empty strings are refused with ArgumentException, so Name is never empty;
    ' whitespace such as " " still passes.
    If String.IsNullOrEmpty(name) Then
      Throw New System.ArgumentException("The name cannot be null or empty")
    End If
    _name = name
  End Sub

  Public ReadOnly Property Name() As String
    Get
      Return _name
    End Get
  End Property

End Class
