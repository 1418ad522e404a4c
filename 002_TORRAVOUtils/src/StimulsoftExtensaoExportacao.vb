''' <summary>
''' Export file formats, PDF, Word and Excel, implicitly numbered 0, 1 and 2.
''' </summary>
Public Enum StimulsoftExtensaoExportacao
    Pdf
    Word
    Excel
End Enum
