''' <summary>
''' One agenda entry: its code, date and hour as text, the person, the process, and the commitment's
''' type, code and description.
''' </summary>
Friend Structure typAgenda
    Dim cdAgenda As Integer
    Dim inbaixado As Short
    Dim dtAgenda As String
    Dim hrAgenda As String
    Dim cdPessoa As Integer
    Dim nmPessoa As String
    Dim inTipoCompromisso As String
    Dim cdProcesso As Integer
    Dim cdTipoCompromisso As Short
    Dim cdCompromisso As Short
    Dim dsCompromisso As String
End Structure
