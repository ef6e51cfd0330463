''' <summary>
''' Byte offsets in the controller's status page, the STATUS_PAGE_SIZE bytes of payload of the
''' CMD_READ_STATUS_PAGE reply.
''' </summary>
Module modMultiSafeProtocol
    ''' <summary>Bytes 0 to 46: the settings image of Convert_Device_Settings_To_Bytes.</summary>
    Public Const STATUS_SETTINGS As Integer = 0
    ''' <summary>Bytes 47 to 62: rights byte of users 1 to 16 (0: no such user).</summary>
    Public Const STATUS_USER_RIGHTS As Integer = 47
    ''' <summary>Logged-in user 1 to 16, 0 when nobody is logged in.</summary>
    Public Const STATUS_LOGGED_USER As Integer = 63
    ''' <summary>Bytes 64 to 67: state of safes 1 to 4.</summary>
    Public Const STATUS_SAFE_STATE As Integer = 64
    ''' <summary>Bytes 68 to 75: seconds of each safe's state, UInt16 little-endian.</summary>
    Public Const STATUS_SAFE_SECONDS As Integer = 68
    ''' <summary>The UInt16 values below are little-endian.</summary>
    Public Const STATUS_TOTAL_EVENTS As Integer = 76
    Public Const STATUS_RECORDS_NUMBER As Integer = 78
    Public Const STATUS_START_PAGE As Integer = 80
    Public Const STATUS_END_PAGE As Integer = 82
    Public Const STATUS_START_POINTER As Integer = 84
    Public Const STATUS_LOGG_PAGES As Integer = 85
    ''' <summary>LEN_VERSION bytes of ASCII version text.</summary>
    Public Const STATUS_VERSION As Integer = 87

    ''' <summary>Safe states of the STATUS_SAFE_STATE bytes.</summary>
    Public Const SAFE_CLOSED As Byte = 0
    Public Const SAFE_OPEN_DELAY As Byte = 1
    Public Const SAFE_OPENED As Byte = 2
    Public Const SAFE_LOCKED As Byte = 3
    Public Const SAFE_MUST_CLOSE As Byte = 4
End Module
