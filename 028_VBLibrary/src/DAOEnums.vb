''' <summary>
''' Enums used as containers. Members take plain Integer, so these values are passed to the backend
''' as numbers, and changing one changes what is sent.
''' </summary>
Public Class DAOEnums
    ''' <summary>
    ''' DAOField.Value picks its null sentinel from these type numbers, so renumbering a type
    ''' changes which DAONull is returned.
    ''' </summary>
    <VB6Object("DAO.DataTypeEnum")>
    Public Enum DataTypeEnum
        ''' <summary>
        ''' Boolean values of True or False.
        ''' TypeName: <see cref="Boolean"/><para/>
        ''' Size: 1 Bytes
        ''' </summary>
        dbBoolean = 1
        ''' <summary>
        ''' Values from 0 to 255.
        ''' TypeName: <see cref="Byte"/><para/>
        ''' Size: 1 Bytes
        ''' </summary>
        dbByte = 2
        ''' <summary>
        ''' Values from -32,768 to 32,767.
        ''' TypeName: <see cref="Short"/><para/>
        ''' Size: 2 Bytes
        ''' </summary>
        dbInteger = 3
        ''' <summary>
        ''' Values from -2,147,483,648 to 2,147,483,647.
        ''' TypeName: <see cref="Integer"/><para/>
        ''' Size: 4 Bytes
        ''' </summary>
        dbLong = 4
        ''' <summary>
        ''' Values from -922,337,203,685,477.5808 to 922,337,203,685,477.5807.
        ''' TypeName: <see cref="Decimal"/><para/>
        ''' Size: 8 Bytes
        ''' </summary>
        dbCurrency = 5
        ''' <summary>
        ''' Values from –3.402823E38 to –1.401298E-45 For negative values; from 1.401298E-45 to 3.402823E38 for positive values.
        ''' TypeName: <see cref="Single"/><para/>
        ''' Size: 4 Bytes
        ''' </summary>
        dbSingle = 6
        ''' <summary>
        ''' Values from –1.79769313486231E308 to –4.94065645841247E-324 for negative values; from 4.94065645841247E-324 to 1.79769313486232E308 for positive values.
        ''' TypeName: <see cref="Double"/><para/>
        ''' Size: 8 Bytes
        ''' </summary>
        dbDouble = 7
        ''' <summary>
        ''' Values from January 1, 100 to December 31, 9999.
        ''' TypeName: <see cref="Date"/><para/>
        ''' Size: 8 Bytes
        ''' </summary>
        dbDate = 8
        ''' <summary>
        ''' Any type of data.
        ''' </summary>
        dbBinary = 9
        ''' <summary>
        ''' Up to 255 characters of text. Fixed-width (if array).
        ''' </summary>
        dbText = 10
        ''' <summary>
        ''' Long binary data (OLE Object).
        ''' </summary>
        dbLongBinary = 11
        ''' <summary>
        ''' Up to 65,535 characters of text. Can be only single-valued (not an array).
        ''' </summary>
        dbMemo = 12
        ''' <summary>
        ''' There are no members for 13 and 14. DAOField.Value treats such numbers, and any other
        ''' unlisted one, as numeric.
        ''' </summary>
        dbGUID = 15
        dbBigInt = 16
        dbVarBinary = 17
        dbChar = 18
        ''' <summary>
        ''' Any fixed-point numeric values (precision-scale).
        ''' </summary>
        dbNumeric = 19
        ''' <summary>
        ''' Any fixed-point numeric values (precision-scale).
        ''' </summary>
        dbDecimal = 20
        dbFloat = 21
        dbTime = 22
        ''' <summary>
        ''' Time values in the range from 0:00:00 to 23:59:59.99999999.
        ''' TypeName: <see cref="Date"/><para/>
        ''' Size: 8 Bytes
        ''' </summary>
        dbTimeStamp = 23
        ' The names of the Access types that the program's containers use for the same values.
        AC_BOOLEAN = 1
        AC_BYTE = 2
        AC_INTEGER = 3
        AC_LONG = 4
        AC_COUNTER = 4
        AC_CURRENCY = 5
        AC_SINGLE = 6
        AC_DOUBLE = 7
        AC_DATE = 8
        AC_TEXT = 10
        AC_MEMO = 12
        AC_BIGBINARY = 16
        AC_BIGBIT = 16
        AC_CHAR = 18
        AC_NUMERIC = 19
        AC_TIME = 22
        AC_DATETIME = 23
    End Enum

    ''' <summary>
    ''' The numbers do not follow the names: dbOptimisticValue is 1, dbPessimistic is 2, and
    ''' dbOptimistic is 3.
    ''' </summary>
    <VB6Object("DAO.LockTypeEnum")>
    Public Enum LockTypeEnum
        ''' <summary>
        ''' Optimistic locking, one record (page for ODBCDirect workspaces).
        ''' </summary>
        dbOptimisticValue = &H1
        ''' <summary>
        ''' Pessimistic locking, one record (page for ODBCDirect workspaces).
        ''' </summary>
        dbPessimistic = &H2
        ''' <summary>
        ''' Optimistic locking, one page.
        ''' </summary>
        dbOptimistic = &H3
        ''' <summary>
        ''' Optimistic batch updates (recordset is a pure ODBCDirect ODBC cursor).
        ''' </summary>
        dbOptimisticBatch = &H5
    End Enum

    <VB6Object("DAO.DriverPromptEnum")>
    Public Enum DriverPromptEnum
        dbDriverComplete = 0
        dbDriverNoPrompt = 1
        dbDriverPrompt = 2
        dbDriverCompleteRequired = 3
        NoPrompt = 1
    End Enum

    ''' <summary>The types of a field, as DataTypeEnum, under the name that the program uses.</summary>
    Public Enum FieldTypeEnum
        dbCurrency = DataTypeEnum.dbCurrency
        dbDate = DataTypeEnum.dbDate
        dbDecimal = DataTypeEnum.dbDecimal
        dbTimeStamp = DataTypeEnum.dbTimeStamp
    End Enum

    <VB6Object("DAO.WorkspaceTypeEnum")>
    Public Enum WorkspaceTypeEnum
        ''' <summary>
        ''' dbUseJet is 2 and dbUseODBC is 1; the declaration order does not follow the values.
        ''' </summary>
        dbUseJet = 2
        dbUseODBC = 1
    End Enum

    <VB6Object("DAO.CursorDriverEnum")>
    Public Enum CursorDriverEnum
        ''' <summary>
        ''' -1 is the only negative value and stands apart from the 1 to 4 choices.
        ''' </summary>
        dbUseDefaultCursor = -1
        dbUseODBCCursor = 1
        dbUseServerCursor = 2
        dbUseClientBatchCursor = 3
        dbUseNoCursor = 4
    End Enum

    <VB6Object("DAO.EditModeEnum")>
    Public Enum EditModeEnum
        dbEditNone = 0
        dbEditInProgress = 1
        dbEditAdd = 2
    End Enum

    <VB6Object("DAO.RecordStatusEnum")>
    Public Enum RecordStatusEnum
        dbRecordUnmodified = 0
        dbRecordModified = 1
        dbRecordNew = 2
        dbRecordDeleted = 3
        dbRecordDBDeleted = 4
    End Enum

    ''' <summary>
    ''' dbDescending and dbFixedField share &amp;H1, so a value of 1 cannot tell them apart and
    ''' formats as a single name.
    ''' </summary>
    <Flags()>
    <VB6Object("DAO.FieldAttributeEnum")>
    Public Enum FieldAttributeEnum
        dbDescending = &H1
        dbFixedField = &H1
        dbVariableField = &H2
        dbAutoIncrField = &H10
        dbUpdatableField = &H20
        dbSystemField = &H2000
        dbHyperlinkField = &H8000
    End Enum

    <Flags()>
    <VB6Object("DAO.RecordsetTypeEnum")>
    Public Enum RecordsetTypeEnum
        dbOpenTable = &H1
        dbOpenDynaset = &H2
        dbOpenSnapshot = &H4
        dbOpenForwardOnly = &H8
        dbOpenDynamic = &H10
    End Enum

    ''' <summary>
    ''' The values are distinct bits, so options are combined with Or, for example dbReadOnly Or
    ''' dbSeeChanges = &amp;H204.
    ''' </summary>
    <Flags()>
    <VB6Object("DAO.RecordsetOptionEnum")>
    Public Enum RecordsetOptionEnum
        dbDenyWrite = &H1
        dbDenyRead = &H2
        dbReadOnly = &H4
        dbAppendOnly = &H8
        dbInconsistent = &H10
        dbConsistent = &H20
        dbSQLPassThrough = &H40
        dbFailOnError = &H80
        dbForwardOnly = &H100
        dbSeeChanges = &H200
        dbRunAsync = &H400
        dbExecDirect = &H800
    End Enum

    <VB6Object("DAO.CommitTransOptionsEnum")>
    Public Enum CommitTransOptionsEnum
        dbForceOSFlush = &H1
    End Enum

    ''' <summary>
    ''' Flags for DAODBEngine.Idle. Both together give 9.
    ''' </summary>
    <VB6Object("DAO.IdleEnum")>
    Public Enum IdleEnum
        dbFreeLocks = &H1
        dbRefreshCache = &H8
    End Enum
End Class

''' <summary>
''' DAO's UpdateTypeEnum, as the callers name it: DAOUpdate.dbUpdateRegular, or bare where VBLibrary is
''' imported (a module's members are reached without its name there). Update takes it as a plain Integer.
''' </summary>
Public Module DAOUpdate
    Public Const dbUpdateRegular As Integer = 1
End Module
