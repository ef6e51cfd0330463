' Declares the main form's shared constants and fields: the serial baud rate, the packet start
' byte and expected packet lengths, numeric command codes, wait times, logging capacities, and
' Boolean flags for user rights and pending requests. It holds no logic, and other partial parts
' of the form read and set these members, so changing a value here changes it for all code that
' refers to it.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    '=================================================================================================================
    '                                             P u b l i c   c o n s t a n t s
    '=================================================================================================================

    Public Const COMMPORT_BAUDRATE As Int32 = 115200

    ''' <summary>
    ''' Declared with Dim at class level, so this field is private to the form, unlike the public
    ''' members around it.
    ''' </summary>
    Dim CRC16 As Long

    Public Const SOF_ As Integer = &HAA ' Start byte
    Public Const LEN_ACK As Integer = &HE ' 14 - Acknowledgement 

    Public Const LEN_ASK As Integer = 142
    Public Const LEN_FIRM_PAGE As Integer = 270
    Public Const LEN_LOGG_PAGE As Integer = 270
    Public Const LEN_VERSION As Integer = 29

    Public Const MAX_PACKET_NUMBER As Int32 = 1024
    Public Const MAX_RECIVED_COUNT As Integer = 268

    Public Const STATUS_PAGE_SIZE As Int32 = 149

    Public Const ACK_TIME As Integer = 50
    Public Const PAGE_RW_TIME As Integer = 980
    Public Const STATUS_PAGE_READ_TIME As Integer = 400

    ''' <summary>
    ''' The command codes below are distinct values (0, 2, 6, 8, 14, 16, 18, 19, 20, 21, 22, 26,
    ''' 29), so a received code matches at most one of them.
    ''' </summary>
    Public Const CMD_ACK As Integer = &H0

    Public Const STR_TABLE_PAGES As Integer = 18

    Public Const CMD_READ_FIRM_PAGE256 As Integer = 2

    Public Const CMD_VERSION_ANSWER As Integer = 6

    Public Const CMD_GENERAL_RESET As Integer = 8

    Public Const CMD_RQ_FIRMWARE As Integer = 14

    Public Const CMD_LOGG_RESET As Integer = 16
    Public Const CMD_RQ_INIT_SETTINGS As Integer = 18

    Public Const CMD_PC_ALARM As Integer = 19
    Public Const CMD_PC_SAFE_OPEN As Integer = 20
    Public Const CMD_PC_SAFE_IMED_OPEN As Integer = 21
    Public Const CMD_PC_CLEAR_OPEN_FLOW As Integer = 22

    Public Const CMD_NACK As Integer = 26

    Public Const CMD_PC_TIMEOUT As Integer = 29

    Public Const MAX_LOGGPAGES As Integer = 1024
    Public Const RECORDS_PRO_PAGE As Integer = 16
    ''' <summary>
    ''' Equals MAX_LOGGPAGES times RECORDS_PRO_PAGE: 1024 × 16 = 16384.
    ''' </summary>
    Public Const MAX_LOGGRECORDS As Integer = 16384

    '=================================================================================================================
    '                                              P u b l i c   v a r i a b l e s
    '=================================================================================================================

    '- - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - 
    Public LngSettingsFlag As Boolean


    ''' <summary>
    ''' A UInt16 holds 0 to 65535, so it can count up to MAX_LOGGRECORDS (16384) without overflow.
    ''' </summary>
    Public records_number As UInt16


    Public CommReceiver_Busy As Boolean

    ''' <summary>
    ''' Each right is held in its own Boolean rather than packed into bits.
    ''' </summary>
    Public Rights_I As Boolean
    Public Rights_B As Boolean
    Public Rights_P As Boolean
    Public Rights_A As Boolean
    Public Rights_S1 As Boolean
    Public Rights_S2 As Boolean
    Public Rights_S3 As Boolean
    Public Rights_S4 As Boolean

    Public Selected_User As UInt16

    Public MainFrmUnLoadFlag As Boolean

    Public N_Ack_Flag As Boolean

    Public Send_Password_Flag As Boolean

    Public MakeStatus_Flag As Boolean
    Public InitStatus_Flag As Boolean



    Public Selected_Rights_Temp As Byte

    ''' <summary>
    ''' New Byte(SAFECOMMAND_COUNT - 1) gives indices 0 to 5, which is six slots, and six bits fit
    ''' within the eight bits of the Byte flag field.
    ''' </summary>
    Private Const SAFECOMMAND_COUNT As Integer = 6
    Private RqSafeCommand_Flags As Byte
    ''' <summary>
    ''' The command code of each pending safe command, one slot per bit of RqSafeCommand_Flags.
    ''' </summary>
    Private RqSafeCommand_Value As Byte() = New Byte(SAFECOMMAND_COUNT - 1) {}
    Private Rq_Send_Password_Flag As Boolean

    Private BlokkTimeOutSec_Setting As UInt32



    '=================================================================================================================



End Class
