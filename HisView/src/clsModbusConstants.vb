' Collects the integer codes used for Modbus exchanges with the boards: board types, device
' commands, standard Modbus exception and function codes, and two separate sets of result codes
' whose negative values report failures found locally.
#Region "Typedef enum"

''' <summary>
''' DT_NONE is 0, the default value of any unset variable of this type.
''' </summary>
Public Enum EnumBoardType
    DT_NONE = 0
    DT_4600A = 1
    DT_4601 = 2
    DT_4601PX = 3
    DT_4400 = 4
    DT_2600 = 5
    DT_TELE = 6
    DT_GENERIC = 7 ' questo per il telebus generico : siemens, modbus ..... 
End Enum

''' <summary>
''' Codes start at 1 and 2 has no member, so they are not a contiguous range.
''' </summary>
Public Enum EnumDST4601Commands
    DST4601_CMD_RESET = 1
    DST4601_CMD_STOP = 3
    DST4601_CMD_TEST_UNLOAD = 4
    DST4601_CMD_TEST_LOAD = 5
    DST4601_CMD_TEST_START = 6
    DST4601_CMD_TEST_STOP = 7
    DST4601_CMD_LOCK = 8
    DST4601_CMD_UNLOCK = 9
    DST4601_CMD_FREEZE = 10
    DST4601_CMD_DEFROST = 11
    DST4601_CMD_PEAK = 12
    DST4601_CMD_FUELPUMP_MANOFF = 13
    DST4601_CMD_FUELPUMP_MANON = 14
    DST4601_CMD_FUELPUMP_AUTO = 15
    DST4601_CMD_RESETACTIVEDTC = 16
    DST4601_CMD_RESETPASSIVEDTC = 17
    DST4601_CMD_REMOTESTART = 18
    DST4601_CMD_REMOTESTOP = 19
End Enum

''' <summary>
''' Positive members equal the EnumModbusExceptionCodes values one for one, so a device exception
''' code of 2 casts straight to R_EXCEP_02_ILLEGAL_DATA_ADDRESS.
''' </summary>
Public Enum EnumMessageErrors
    R_ERROR_NONE = 0

    R_EXCEP_01_ILLEGAL_FUNCTION = 1
    R_EXCEP_02_ILLEGAL_DATA_ADDRESS = 2
    R_EXCEP_03_ILLEGAL_DATA_VALUE = 3
    R_EXCEP_04_SLAVE_DEVICE_FAILURE = 4
    R_EXCEP_05_ACKNOLEDGE = 5
    R_EXCEP_06_SLAVE_DEVICE_BUSY = 6
    R_EXCEP_07_NEGATIVE_ACKNOLEDGE = 7
    R_EXCEP_08_MEMORY_PARITY_ERROR = 8
    R_EXCEP_0A_GATEWAY_PATH_UNAV = 10
    R_EXCEP_0B_GATEWAY_TARGET_FAIL = 11

    ''' <summary>
    ''' Timeout is -1 here but -6 in EnumModbusStatus, so values must not be passed between the two
    ''' enums.
    ''' </summary>
    R_ERROR_TIMEOUT = -1
    R_ERROR_STRUCT = -2
    R_ERROR_DATA_ADDRESS = -3
    R_ERROR_DATA_ACCESS = -4
    R_ERROR_TCP_CONNECTION = -5
    R_ERROR_NO_RESPONSE_DEVICE = -6
    R_ERROR_ELAB_RX = -7
    R_ERROR_GENERIC = -8
    R_ERROR_DISABLED = -9
    R_ERROR_TRANS_ID = -12
    R_ERROR_DATALEN = -13
    R_ERROR_NOT_EXECUTED = -14

End Enum

Public Enum EnumModbusExceptionCodes
    EXCEPTION_NONE = 0
    EXCEPTION_ILLEGAL_FUNCTION = 1
    EXCEPTION_ILLEGAL_DATA_ADDRESS = 2
    EXCEPTION_ILLEGAL_DATA_VALUE = 3
    EXCEPTION_SLAVE_DEVICE_FAILURE = 4
    EXCEPTION_ACKNOWLEDGE = 5
    EXCEPTION_SLAVE_DEVICE_BUSY = 6
    EXCEPTION_NEGATIVE_ACKNOWLEDGE = 7
    EXCEPTION_MEMORY_PARITY_ERROR = 8
    EXCEPTION_GATEWAY_PATH_UNAVAILABLE = 10
    EXCEPTION_GATEWAY_TARGET_DEVICE_FAIL = 11
End Enum

Public Enum EnumModbusOpcodes
    READ_COIL_STATUS = 1
    READ_INPUT_STATUS = 2
    READ_HOLDING_REGISTERS = 3
    READ_INPUT_REGISTERS = 4
    FORCE_SINGLE_COIL = 5
    PRESET_SINGLE_REGISTER = 6
    FORCE_MULTIPLE_COILS = 15
    PRESET_MULTIPLE_REGISTERS = 16
    MASK_WRITE_REGISTER = 22
    READ_AND_WRITE_REGISTER = 23
    REPORT_SLAVE_ID = 17
    READ_DEVICE_ID = 43
End Enum

#End Region

''' <summary>
''' Success is -1, not 0, since 0 means paused, so results must be compared with R_STATUS_OK rather
''' than tested for zero.
''' </summary>
Public Enum EnumModbusStatus
    R_STATUS_PAUSE = 0
    R_STATUS_OK = -1
    R_STATUS_WORKING = -2
    R_ERROR_MODBUS_ADDRESS = -3
    R_ERROR_MODBUS_FUNCTION = -4
    R_ERROR_CHECKSUM = -5
    R_ERROR_TIMEOUT = -6
    R_ERROR_EXCEPTION = -7
    R_ERROR_GENERIC = -8
    R_ERROR_DISABLED = -9
End Enum
