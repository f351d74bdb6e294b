' Remplaçant de l'interop COM ADODB/ADOX (Access) travaillant sur SQLite : énumérations d'ADO avec leurs vraies valeurs numériques
Namespace ADODB
    Public Enum DataTypeEnum
        adEmpty = 0 : adSmallInt = 2 : adInteger = 3 : adSingle = 4 : adDouble = 5 : adCurrency = 6 : adDate = 7
        adBSTR = 8 : adBoolean = 11 : adVariant = 12 : adDecimal = 14 : adTinyInt = 16 : adUnsignedTinyInt = 17
        adUnsignedSmallInt = 18 : adUnsignedInt = 19 : adBigInt = 20 : adUnsignedBigInt = 21 : adBinary = 128
        adChar = 129 : adWChar = 130 : adNumeric = 131 : adDBDate = 133 : adDBTime = 134 : adDBTimeStamp = 135
        adPropVariant = 138 : adVarNumeric = 139 : adVarChar = 200 : adLongVarChar = 201 : adVarWChar = 202
        adLongVarWChar = 203 : adVarBinary = 204 : adLongVarBinary = 205 : adArray = &H2000
    End Enum
    Public Enum ObjectStateEnum
        adStateClosed = 0 : adStateOpen = 1
    End Enum
    Public Enum CursorLocationEnum
        adUseServer = 2 : adUseClient = 3
    End Enum
    Public Enum CursorTypeEnum
        adOpenUnspecified = -1 : adOpenForwardOnly = 0 : adOpenKeyset = 1 : adOpenDynamic = 2 : adOpenStatic = 3
    End Enum
    Public Enum LockTypeEnum
        adLockUnspecified = -1 : adLockReadOnly = 1 : adLockPessimistic = 2 : adLockOptimistic = 3 : adLockBatchOptimistic = 4
    End Enum
    Public Enum CommandTypeEnum
        adCmdUnspecified = -1 : adCmdText = 1 : adCmdTable = 2 : adCmdStoredProc = 4
    End Enum
    Public Enum ConnectModeEnum
        ''' <summary>
        ''' Only adModeUnknown is defined here; ADO's ConnectModeEnum also has read, write and share
        ''' modes.
        ''' </summary>
        adModeUnknown = 0
    End Enum
    Public Enum SaveOptionsEnum
        adSaveCreateNotExist = 1 : adSaveCreateOverWrite = 2
    End Enum
    Public Enum StreamTypeEnum
        adTypeBinary = 1 : adTypeText = 2
    End Enum
End Namespace
