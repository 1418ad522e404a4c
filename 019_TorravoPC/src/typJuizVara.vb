''' <summary>
''' Pairs an Integer cdPessoa with its name string; Dim members are public.
''' </summary>
Friend Structure typJuizVara
    Dim cdPessoa As Integer
    Dim nmPessoa As String
End Structure
