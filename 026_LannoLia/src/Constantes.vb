' Constants that the framework's code names and nothing declared: check-box states, message-box styles, key codes,
' tab pages and event codes of the screens, and Win32 values (the rest of modWIN32's).
Friend Module modConstantes

    ' Check-box values (vbChecked, vbUnchecked).
    Friend Const VB_TRUE As Short = 1
    Friend Const VB_FALSE As Short = 0

    ' supSMsgBox styles (vbExclamation, vbInformation).
    Friend Const MB_ALERTA As Integer = MsgBoxStyle.Exclamation
    Friend Const MB_INFO As Integer = MsgBoxStyle.Information

    ' Key codes (Keys / vbKey*).
    Friend Const vbEscape As Short = 27
    Friend Const virVK_LEFT As Short = 37
    Friend Const virVK_UP As Short = 38
    Friend Const virVK_RIGHT As Short = 39
    Friend Const virVK_DOWN As Short = 40
    Friend Const virVK_DELETE As Short = 46

    ' Tab pages of frmParametros: Gerais, Usuário, Conexões.
    Friend Const KS_OPCOES_GERAIS As Short = 0
    Friend Const KS_ACESSO_SISTEMA As Short = 1
    Friend Const KS_SISTEMAS As Short = 2

    ' Stages that clrGruposUsuarios hands its Altera/Inclui events (1 = starting, 2 = done), and the user code of a
    ' user being added (none yet).
    Friend Const Atualizando As Short = 1
    Friend Const TerminoAtualizacao As Short = 2
    Friend Const IncluindoPai As Short = 1
    Friend Const TerminoPai As Short = 2
    Friend Const Incluindo As Short = 0

    ' A report line that carries a command rather than text starts with Chr(14) (as the "<PCL>" lines that the
    ' viewer and the PCL output read).
    Friend Const PARM_PCL As String = ChrW(14)

    ' The execution flags of the rules engine's query (default execution).
    Friend Const eContainerDOS_PC_US_Text As Integer = suParametrosExecucao.suExecucaoDefault

    ' Document management provider that receives published reports.
    Friend Const pvdENVOL As Integer = eProvedorGestaoDocumentos.eDocsManager

    ' DAO's global constants (the options of Execute/OpenRecordset and a field type).
    Friend Const dbFailOnError As Integer = DAOEnums.RecordsetOptionEnum.dbFailOnError
    Friend Const dbSeeChanges As Integer = DAOEnums.RecordsetOptionEnum.dbSeeChanges
    Friend Const dbMemo As Short = DAOEnums.DataTypeEnum.dbMemo

    ' The grid's alignments under the names of its type library.
    Friend Const suLeftAlignment As SUGridAlignment = SUGridAlignment.Left
    Friend Const suCenterAlignment As SUGridAlignment = SUGridAlignment.Center
    Friend Const suRightAlignment As SUGridAlignment = SUGridAlignment.Right

    ' Win32 values.
    Friend Const KEYEVENTF_EXTENDEDKEY As Integer = &H1
    Friend Const KEYEVENTF_KEYUP As Integer = &H2
    Friend Const SWP_NOSIZE As Integer = &H1
    Friend Const SWP_NOMOVE As Integer = &H2
    Friend Const SW_NORMAL As Integer = 1
    Friend Const MF_BYPOSITION As Integer = &H400
    Friend Const HKEY_CLASSES_ROOT As Integer = &H80000000
    Friend Const VER_NT_WORKSTATION As Byte = 1
    Friend Const wLB_SETHORIZONTALEXTENT As Integer = &H194
    Friend Const FD_CSIDL_LOCAL_APPDATA As Integer = &H1C

End Module
