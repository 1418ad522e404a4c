''' <summary>
''' Shared constants: category name strings, a carriage-return/line-feed pair as a Char array, and
''' dotted name strings under VB6SupportLib and VB6TraceLib.
''' </summary>
Friend NotInheritable Class Constants

  Public Const Category_Appearance As String = "Appearance"
  Public Const Category_Behavior As String = "Behavior"
  Public Const Category_Data As String = "Data"
  Public Const Category_DDE As String = "DDE"
  Public Const Category_DragDrop As String = "DragDrop"
  Public Const Category_Font As String = "Font"
  Public Const Category_Help As String = "Help"
  Public Const Category_Layout As String = "Layout"
  Public Const Category_Misc As String = "Misc"
  Public Const Category_Scale As String = "Scale"

  ''' <summary>
  ''' Carriage return then line feed held as a Char array, the form that String.Split and
  ''' String.Trim accept.
  ''' </summary>
  Public Shared ReadOnly CrLfArray() As Char = {ChrW(13), ChrW(10)}

  Public Const VB6SupportLib_Printer As String = "VB6SupportLib.Printer"
  Public Const VB6SupportLib_Winsock As String = "VB6SupportLib.Winsock"

  Public Const VB6TraceLib_AppTraceOptions As String = "VB6TraceLib.AppTraceOptions"
  Public Const VB6TraceLib_VB6AppTrace As String = "VB6TraceLib.VB6AppTrace"
  Public Const VB6TraceLib_VB6MethodTrace As String = "VB6TraceLib.VB6MethodTrace"

End Class
