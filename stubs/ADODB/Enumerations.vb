' Stand-in for the ADO (ADODB) enumerations that the program names; values as in ADO.
Public Enum CursorTypeEnum
    adOpenUnspecified = -1
    adOpenDynamic = 2
End Enum

Public Enum LockTypeEnum
    adLockUnspecified = -1
    adLockOptimistic = 3
End Enum

Public Enum CursorLocationEnum
    adUseServer = 2
    adUseClient = 3
    adUseClientBatch = 3
End Enum

Public Enum ConnectModeEnum
    adModeReadWrite = 3
End Enum
