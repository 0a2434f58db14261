' Stand-in for the enumerations of the COM ADO library ADOR (msador15). Only the constants the
' project uses are here, with ADO's documented values.

Public Enum CursorLocationEnum
    adUseClient = 3
End Enum

Public Enum CursorTypeEnum
    adOpenDynamic = 2
End Enum

Public Enum LockTypeEnum
    adLockOptimistic = 3
End Enum

Public Enum FieldAttributeEnum
    adFldUnspecified = -1
    adFldIsNullable = &H20
End Enum

Public Enum DataTypeEnum
    adSmallInt = 2
    adInteger = 3
    adSingle = 4
    adDouble = 5
    adCurrency = 6
    adDate = 7
    adBoolean = 11
    adTinyInt = 16
    adUnsignedTinyInt = 17
    adUnsignedSmallInt = 18
    adUnsignedInt = 19
    adBigInt = 20
    adUnsignedBigInt = 21
    adChar = 129
    adVarChar = 200
End Enum
