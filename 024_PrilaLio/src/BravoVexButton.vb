' Button kinds a control can show, numbered None 0 through LookUp 6 in declared order. None has no
' VB6Name, and every later member is an alias of None, Font, Folder, Search or LookUp.
Imports VBLibrary

<VB6Object("bravoVex.Version")>
Public Enum BravoVexButton
    None
    <VB6Name("enuCalendario")> Calendar
    <VB6Name("enuFonte")> Font
    <VB6Name("enuVB3")> Library
    <VB6Name("enuPasta")> Folder
    <VB6Name("enuBinoculo")> Search
    <VB6Name("enuVB6")> LookUp
    ' Other names that the forms give these values.
    Nenhum = None
    Workflow = Font
    alHelpButton = Folder
    Arquivo = Folder
    Diretorio = Folder
    File = Folder
    Reticencias = Folder
    suCommonDialog = Folder
    SUFileRead = Folder
    CPF = Search
    sumbSearch = Search
    [Shared] = LookUp
End Enum
