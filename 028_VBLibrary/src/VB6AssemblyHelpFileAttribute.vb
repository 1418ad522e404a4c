''' <summary>
''' Assembly-only attribute carrying one help file name, stored as given and read back through
''' FileName.
''' </summary>
<System.AttributeUsage(System.AttributeTargets.Assembly)> _
Public Class VB6AssemblyHelpFileAttribute
  Inherits System.Attribute

  Private _fileName As String
  Public Sub New(ByVal fileName As String)
    MyBase.New()
    _fileName = fileName
  End Sub

  Public ReadOnly Property FileName() As String
    Get
      Return _fileName
    End Get
  End Property

End Class
