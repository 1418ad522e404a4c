''' <summary>
''' An agenda query row: person, entry, date, hour and description, plus two Boolean flags.
''' </summary>
Friend Structure typConsAgenda
    Dim tpfetch As String
    Dim cdPessoa As Integer
    Dim cdAgenda As Integer
    Dim dtCompromisso As String
    Dim hrCompromisso As String
    Dim dsCompromisso As String
    Dim inAviso As Boolean
    Dim inPintado As Boolean
End Structure
