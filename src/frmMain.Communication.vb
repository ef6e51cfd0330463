Imports System.IO.Ports
Imports System.Security.Cryptography

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Protokol

    '7.bit=1-> Kerj_Password_Flag

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The service tab is removed unless both the Service setting and boss_flag are True, and
        ' the system log tab is removed when SystemLog is off; a disposed tab page no longer shows
        ' in its tab control.
        If My.Settings.Service = False Or boss_flag = False Then
            Me.tab_service.Dispose()
        End If
        If My.Settings.SystemLog = False Then
            Me.tab_syslog.Dispose()
        End If

        ' MainFrmLoadFlag stays True for the whole of this handler and is cleared near its end,
        ' after the final DoEvents.
        MainFrmLoadFlag = True 'Load dolga alatt true, Unload végett false
        MainFrmUnLoadFlag = False ' KilepesVan folyamatban akkor IDES

        ' The existing port object is disposed and replaced by a new one set to 8N1 at
        ' COMMPORT_BAUDRATE, the same settings the port-change handler uses.
        CommPort.Dispose()
        CommPort = New SerialPort
        CommPort.BaudRate = COMMPORT_BAUDRATE
        CommPort.DataBits = 8
        CommPort.StopBits = StopBits.One
        CommPort.Parity = Parity.None

        ' With this off, controls such as lbl_Status_Message can be set from another thread
        ' without an exception being raised.
        Control.CheckForIllegalCrossThreadCalls = False

        RqSafeCommand_Flags = 0
        Rq_Send_Password_Flag = False

        CommPort_Free_Time_Setting = My.Settings.CommPort_Free_Time
        BlokkTimeOutSec_Setting = My.Settings.BlokkTimeOutSec
        RqTime_Setting = My.Settings.RqTime
        Activity_Counter_Setting = My.Settings.Activity_Timeout
        ' An activity timeout above 300 is reset to 0 and saved. Any exception in this block, such
        ' as an index out of the combo box range, is ignored so loading goes on.
        Try
            If Activity_Counter_Setting > 300 Then
                Activity_Counter_Setting = 0
                My.Settings.Activity_Timeout = 0
                My.Settings.Save()
            End If
            ' The index is the timeout in minutes: counter ticks times RqTime seconds divided by
            ' 60. For example, 120 ticks at 5 s gives Fix(600 / 60) = index 10.
            Me.cmb_ProgramTimeout.SelectedIndex = Fix(Activity_Counter_Setting * RqTime_Setting / 60)
        Catch
        End Try

        No_Answer_Flag = False

        Me.Text = Me.Text & " ver: " & My.Application.Info.Version.ToString

        Call LoggerWrite(Color.Cyan, "AppStart", "")
        lvLogger.Dock = DockStyle.Fill

        LngSettings()

        Call StatusMessage_Time.Stop()
        StatusMessage_Time.Interval = My.Settings.StatusMessage_Time * 1000

        ' An invalid saved port name ends the process after the message. A failure to open the
        ' port below only shows the message, and loading continues with the port closed.
        Try
            CommPort.PortName = My.Settings.CommPort
        Catch ex As Exception
            lbl_Status_Message.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical)
            End
        End Try

        Try
            If CommPort.IsOpen = False Then Call CommPort.Open()
        Catch ex As Exception
            lbl_Status_Message.Text = ex.Message
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
        ' Setting Enabled and then calling Stop leaves Main_Timer stopped. Only its interval,
        ' RqTime_Setting seconds times 1000, is set here.
        Main_Timer.Enabled = True

        Call Main_Timer.Stop()
        Main_Timer.Interval = RqTime_Setting * 1000

        CommReceiver_Busy = False
        CommPort_Free_Flag = True

        Call CommPort_Free_Timer.Stop()
        CommPort_Free_Timer.Interval = CommPort_Free_Time_Setting * 1000

        GetConnect = False

        ' GetConnect_Timer is the one timer started during load. Its first tick comes after
        ' InitTime seconds and calls Get_Status.
        GetConnect_Timer.Enabled = True
        Call GetConnect_Timer.Stop()
        GetConnect_Timer.Interval = My.Settings.InitTime * 1000
        Call GetConnect_Timer.Start()

        Activity_Counter = Activity_Counter_Setting

        ' The bar counts seconds, ticks times the RqTime seconds. For example, 60 ticks at 5 s
        ' gives a maximum of 300.
        prb_Activity.Maximum = Activity_Counter * RqTime_Setting
        prb_Activity.Visible = False

        lbl_Status_Message.Text = LanguageString(36, LCID_) + ": " + CommPort.PortName
        ' New UShort(3) makes four elements, indexes 0 to 3, one per safe.
        Settings.SetImediateOpenDelay = New UShort(3) {}
        Settings.SetSafeCloseDelay = New UShort(3) {}
        Settings.SetSafeOpenDelay = New UShort(3) {}
        Settings.SetAlarmLockTime = New UShort(3) {}

        grpbox_Setting.Visible = True
        grpbox_Codes.Visible = False

        Selected_User = 1

        ' Users are listed as 1 to 16. Selected_User is 1-based, so its list index is
        ' Selected_User - 1.
        Dim i As UShort
        For i = 1 To 16
            cmb_Select_User.Items.Add(i.ToString)
        Next
        cmb_Select_User.SelectedIndex = Selected_User - 1

        ' Pending events are handled while MainFrmLoadFlag is still True, so handlers that check
        ' it can tell they are running during load.
        Application.DoEvents()
        MainFrmLoadFlag = False 'Load dolga alatt true, Unload végett false
        LoadSettingsFlag = False ' tab váltásnál esetleg kell settings betöltes
        cmd_settings_read.Visible = False
        cmd_settings_read.Enabled = False
        cmd_settings_save.Enabled = False
        cmd_settings_load.Enabled = False

        Send_Password_Flag = False
        MakeStatus_Flag = False
        InitStatus_Flag = False

        If boss_flag = True Or publisher_flag = True Then
            btn_Total_Reset.Visible = True
        Else
            btn_Total_Reset.Visible = False
        End If


    End Sub
    ''' <summary>
    ''' The port is polled about every 100 ms until at least vart_bajtok_szama bytes are waiting;
    ''' then every waiting byte is read, plus any that arrive in the next 30 ms. Nothing is returned
    ''' on timeout, on a closed port or on a read error. CommReceiver_Busy is True during the call
    ''' and cleared on every return, and SendCommPort waits on it.
    ''' </summary>
    Private Function GetSerialData(ByVal vart_bajtok_szama As Integer) As Byte()
        Dim recived_count As Integer
        Dim buf_pointer As Integer
        Dim packet_len As Integer
        Dim result() As Byte = Nothing
        Dim recivedData() As Byte
        Dim stw As Stopwatch
        Try
            stw = New Stopwatch
            stw.Start()
            CommReceiver_Busy = True
            Do While True
                ' The timeout is BlokkTimeOutSec_Setting seconds; for example, 2 gives 2000 ms.
                ' Each timeout appends an asterisk to the status message.
                If stw.ElapsedMilliseconds >= BlokkTimeOutSec_Setting * 1000 Then
                    Call LoggerWrite(Color.Pink, "Communication - !TIMEOUT!", "Data: " & buf_pointer.ToString & "/" & vart_bajtok_szama.ToString)
                    lbl_Status_Message.Text &= "*"
                    result = Nothing
                    CommReceiver_Busy = False
                    Return result
                End If
                If CommPort.IsOpen = False Then
                    CommReceiver_Busy = False
                    Return Nothing
                End If
                recived_count = CommPort.BytesToRead
                ' Any waiting byte turns the Rx indicator green and starts Rx_Timer.
                If recived_count > 0 Then
                    lbl_RxT.BackColor = Color.GreenYellow
                    Rx_Timer.Start()
                End If
                ' All waiting bytes are read, which may be more than requested.
                If recived_count >= vart_bajtok_szama Then
                    packet_len = recived_count
                    ReDim result(packet_len - 1)
                    ReDim recivedData(packet_len - 1)
                    Try
                        CommPort.Read(recivedData, 0, packet_len)
                    Catch ex As Exception
                        Call LoggerWrite(Color.Pink, "Comm_Read_error:", ex.Message)
                        CommReceiver_Busy = False
                        Return Nothing
                    End Try
                    buf_pointer = recivedData.GetLength(0)
                    If buf_pointer > 0 Then
                        '(1) Redim Preserve Array
                        ReDim Preserve recivedData(buf_pointer - 1)
                        '(2) Copy Array to Preserved Array
                        System.Buffer.BlockCopy(recivedData, 0, result, 0, buf_pointer)
                    End If
                    If vart_bajtok_szama <= result.GetLength(0) Then
                        ' The 30 ms pause, with UI messages pumped, lets the rest of a longer
                        ' frame arrive. A 270-byte page frame takes about 23 ms at 115200 baud.
                        stw.Restart()
                        Do While stw.ElapsedMilliseconds < 30
                            Application.DoEvents()
                        Loop
                        stw.Stop()
                        recived_count = CommPort.BytesToRead

                        If recived_count > 0 Then
                            Dim i As UInteger
                            i = result.Length
                            ' The result grows by the late bytes. For example, 14 bytes read first
                            ' and 256 late ones give a length of 270, with the new bytes written
                            ' from index 14.
                            ReDim Preserve result((i + recived_count) - 1)
                            CommPort.Read(result, i, recived_count)
                        End If
                        CommReceiver_Busy = False
                        Return result
                    End If
                End If
                ' Polling is therefore about 100 ms apart, so the timeout is checked no more
                ' finely than that.
                Application.DoEvents()
                Threading.Thread.Sleep(100)
            Loop
        Catch ex As Exception
            Call LoggerWrite(Color.Pink, "Comm_error:", ex.Message)
            CommReceiver_Busy = False
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The frame is built as &amp;HE0, a length byte, device_id, sender_id, packet_pointer high
    ''' then low, command, an optional par_1 and par_0, data, and &amp;HFF padding. Bytes from index
    ''' 3 on are DES-encrypted. The result is SOF_, the frame, then CRC16 low byte and high byte.
    ''' </summary>
    Function SetPacket_DevMes(ByVal packet_pointer As Integer, ByVal device_id As Byte, ByVal sender_id As Byte, ByVal command As Byte, ByVal par_1 As Byte, ByVal par_0 As Byte, ByVal data_number As UShort, ByVal data() As Byte) As Byte()
        '######################################################
        'Raw data osszeallitása
        '######################################################
        Dim i

        Dim rawData(MAX_RECIVED_COUNT - 1) As Byte
        Dim pointer As Integer = 0
        rawData(pointer) = &HE0
        pointer += 1
        pointer += 1 'len lesz
        rawData(pointer) = device_id
        pointer += 1
        rawData(pointer) = sender_id
        pointer += 1
        ' packet_pointer is stored big-endian. For example, 300 gives 1 and 44.
        rawData(pointer) = Fix(packet_pointer / 256)
        pointer += 1
        rawData(pointer) = packet_pointer Mod 256
        pointer += 1
        rawData(pointer) = command
        pointer += 1
        ' If bit 7 of par_1 is set, both parameter bytes are left out. Otherwise only the low 4
        ' bits of par_1 are kept (2^4 - 1 = 15); for example, &H23 gives 3.
        If (par_1 And (2 ^ 7)) = 0 Then
            'Igy par_1 7.bitje mondja meg ,hves pont 128-los ertek van)
            rawData(pointer) = par_1 And (2 ^ 4 - 1)
            pointer += 1
            rawData(pointer) = par_0
            pointer += 1
        End If
        ' data must hold at least data_number bytes.
        If data_number <> 0 Then
            For i = 0 To data_number - 1
                rawData(pointer) = data(i)
                pointer += 1
            Next
        End If
        ' Padding makes the byte count from index 3 a multiple of 8. For example, no data leaves
        ' pointer at 9, 6 bytes, so it is padded to 11, 8 bytes. Sixteen data bytes give 25, so it
        ' is padded to 27, 24 bytes.
        While (pointer - 3) Mod 8 <> 0
            rawData(pointer) = &HFF
            pointer += 1
        End While
        'Titkositas# osszeallitása
        '######################################################

        Dim EncryptedData(pointer - 4) As Byte
        ' Bytes 3 to pointer-1 are encrypted in place. DESEncrypt uses no padding, so that count
        ' must be a multiple of 8.
        System.Buffer.BlockCopy(rawData, 3, EncryptedData, 0, pointer - 3)
        EncryptedData = DESEncrypt(EncryptedData)
        System.Buffer.BlockCopy(EncryptedData, 0, rawData, 3, pointer - 3)


        'Available_Out_Data csomagok osszeallitása
        '######################################################
        Dim OutData(pointer + 3) As Byte
        ' The length byte is pointer - 2, capped at &HFF above 254. For example, pointer 11 gives
        ' 9. It is written after encryption and before the CRC, so the CRC covers it.
        If pointer > 254 Then
            rawData(1) = &HFF
        Else
            rawData(1) = pointer - 2
        End If
        OutData(0) = SOF_ 'SOF1
        OutData(1) = rawData(0) 'SOF0
        ' The CRC starts at 0 and covers rawData(1) to rawData(pointer-1), the length byte to the
        ' end of the padded encrypted bytes. It does not cover SOF_ or &HE0.
        CRC16 = 0
        For i = 1 To pointer - 1
            DoCrc16(rawData(i))
            OutData(i + 1) = rawData(i)
        Next
        OutData(i + 1) = CRC16 Mod 256
        i += 1
        OutData(i + 1) = Int(CRC16 / 256)
        Return OutData
    End Function

    ''' <summary>
    ''' CRC16 is updated one byte at a time in the shared CRC16 field, so it must be reset to 0
    ''' before each frame. Building a frame and checking one must not overlap.
    ''' </summary>
    Public Function DoCrc16(ByVal dat As Long) As Long
        dat = (dat Xor (CRC16 And &HFF)) And &HFF
        CRC16 = (CRC16 And &HFF00) / 256
        If odd_parity(dat) = 1 Then
            CRC16 = CRC16 Xor &HC001
        End If
        dat = (dat * 64) And &HFFFF
        CRC16 = CRC16 Xor dat
        dat = (dat * 2) And &HFFFF
        CRC16 = CRC16 Xor dat
        DoCrc16 = CRC16
    End Function

    ''' <summary>
    ''' The result is 1 when the low 8 bits of dat hold an odd number of set bits. For example,
    ''' &amp;H07 gives 1 and &amp;H03 gives 0.
    ''' </summary>
    Public Function odd_parity(ByVal dat As Long) As Long
        Dim i As Long
        Dim par As Long = 0
        For i = 0 To 7
            par = (par + dat) And 1
            dat = (dat And &HFFFE) / 2
        Next
        odd_parity = par And 1
    End Function

    ''' <summary>
    ''' A reply frame is checked and unpacked. Its length byte is at index 2, the CRC must check
    ''' out, the decrypted packet pointer must equal ack_id, and then the payload is handled by
    ''' command. A NACK also returns True, so callers must check N_Ack_Flag.
    ''' </summary>
    Private Function RecivingProccess(ByVal dta() As Byte, ByVal ack_id As Integer) As Boolean
        ' Any runtime error, such as an index past the end of dta or a decrypt failure, moves on
        ' to the next statement instead of leaving the function.
        On Error Resume Next
        Dim data_len As Integer
        Dim data(MAX_RECIVED_COUNT) As Byte

        Dim point As Integer
        Dim inFrame As Boolean
        Dim i As Integer
        Dim PacketPointer As UInteger

        If IsNothing(dta) Then 'vagy len=0
            Return False 'False -> nem jott a csomag,...
        End If
        N_Ack_Flag = False
        ' A length byte above 254 matches the &HFF cap set by SetPacket_DevMes and is read as 266.
        If dta(2) > 254 Then
            data_len = 266
        Else
            data_len = dta(2)
        End If

        ' For example, a 14-byte dta accepts only a length of 5 to 10.
        If data_len > dta.Length - 4 Or data_len < 5 Then
            Return False
        End If
        point = 0
        CRC16 = 0

        ' Starting at the length byte, an SOF_ byte followed by another SOF_ is kept once and the
        ' second is dropped. data_len + 1 bytes are collected this way, and running out of input
        ' returns False.
        inFrame = False
        i = 2
        Do
            If inFrame = False Then
                If dta(i) = SOF_ Then inFrame = True
                Call DoCrc16(dta(i))
                data(point) = dta(i)
                point += 1
            Else
                If dta(i) = SOF_ Then
                    inFrame = False
                Else
                    inFrame = False
                    Call DoCrc16(dta(i))
                    data(point) = dta(i)
                    point += 1
                End If
            End If
            i += 1
            If i > dta.Length - 1 Then Return False
        Loop While point < data_len + 1

        ' The CRC over the collected bytes comes to 0 only when they end with the frame's CRC. The
        ' decrypted part runs from data(1) and leaves out the length byte and the last 2 bytes.
        If CRC16 = 0 Then
            Dim decryptData(point - 1 - 3) As Byte
            System.Buffer.BlockCopy(data, 1, decryptData, 0, decryptData.Length)
            decryptData = DESDecrypt(decryptData)
            System.Buffer.BlockCopy(decryptData, 0, data, 1, decryptData.Length)
            ' data(3) and data(4) hold the big-endian packet pointer and data(5) the command; the
            ' payload starts at data(8).
            PacketPointer = data(4) + (data(3) * 256)
            If PacketPointer <> ack_id Then Return False
            PacketPointer = data(7) + (data(6) * 256)

            Select Case data(5)
                Case CMD_READ_STATUS_PAGE
                    ' A status page replaces recived_data, resized to exactly 149 bytes, and is
                    ' handed to Proccess_Status.
                    ReDim Preserve recived_data(STATUS_PAGE_SIZE - 1)
                    System.Buffer.BlockCopy(data, 8, recived_data, 0, STATUS_PAGE_SIZE)
                    Call Proccess_Status(recived_data)

                Case CMD_READ_STR_TABLE_PAGE, CMD_READ_STR_PUFFER_PAGE, CMD_READ_FIRM_PAGE256, CMD_READ_LOGG_PAGE 'memória olvasas
                    ' Each memory page is appended, growing recived_data by PAGE_SIZE and copying
                    ' into the new tail. Proccess_EventLogg later reads this buffer and empties
                    ' it.
                    ReDim Preserve recived_data((recived_data.Length - 1) + PAGE_SIZE)
                    System.Buffer.BlockCopy(data, 8, recived_data, recived_data.Length - PAGE_SIZE, PAGE_SIZE)

                Case CMD_NACK
                    N_Ack_Flag = True 'N_Ack rakötése * Flagre -> ProgressBarTimer  levezetésnél figyelemebe kell venni
            End Select
        Else
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' A 16-byte key is used in CBC mode with PKCS7 padding, so any input length is accepted.
    ''' TripleDESEncrypt uses the same key bytes, so each reverses the other.
    ''' </summary>
    Public Function TripleDESDecrypt(ByVal cipher() As Byte) As Byte()
        Dim KEY(15) As Byte
        KEY(0) = &H3A : KEY(1) = &H91 : KEY(2) = &H5C : KEY(3) = &HE2
        KEY(4) = &H07 : KEY(5) = &HB4 : KEY(6) = &H6D : KEY(7) = &H18
        KEY(8) = &HC5 : KEY(9) = &H2F : KEY(10) = &H83 : KEY(11) = &H7E
        KEY(12) = &H49 : KEY(13) = &HD0 : KEY(14) = &H16 : KEY(15) = &HAB

        Dim IV(7) As Byte
        IV(0) = &H0 : IV(1) = &H0 : IV(2) = &H0 : IV(3) = &H0
        IV(4) = &H0 : IV(5) = &H0 : IV(6) = &H0 : IV(7) = &H0

        Dim tdes As New TripleDESCryptoServiceProvider
        tdes.KeySize = 128
        tdes.Mode = CipherMode.CBC
        tdes.Padding = PaddingMode.PKCS7
        Return tdes.CreateDecryptor(KEY, IV).TransformFinalBlock(cipher, 0, cipher.Length)
    End Function


    Public Function TripleDESEncrypt(ByVal inputblock() As Byte) As Byte()
        Dim KEY(15) As Byte
        KEY(0) = &H3A : KEY(1) = &H91 : KEY(2) = &H5C : KEY(3) = &HE2
        KEY(4) = &H07 : KEY(5) = &HB4 : KEY(6) = &H6D : KEY(7) = &H18
        KEY(8) = &HC5 : KEY(9) = &H2F : KEY(10) = &H83 : KEY(11) = &H7E
        KEY(12) = &H49 : KEY(13) = &HD0 : KEY(14) = &H16 : KEY(15) = &HAB
        Dim IV(7) As Byte
        IV(0) = &H0 : IV(1) = &H0 : IV(2) = &H0 : IV(3) = &H0
        IV(4) = &H0 : IV(5) = &H0 : IV(6) = &H0 : IV(7) = &H0


        Dim tdes As New TripleDESCryptoServiceProvider
        tdes.KeySize = 128
        tdes.Mode = CipherMode.CBC
        tdes.Padding = PaddingMode.PKCS7
        Return tdes.CreateEncryptor(KEY, IV).TransformFinalBlock(inputblock, 0, inputblock.Length)
    End Function

    ''' <summary>
    ''' Padding is None, so the input length must be a multiple of 8. DESEncrypt uses the same key,
    ''' and SetPacket_DevMes pads its frames to fit.
    ''' </summary>
    Public Function DESDecrypt(ByVal cipher() As Byte) As Byte()
        Dim KEY(7) As Byte
        KEY(0) = &H57 : KEY(1) = &HA3 : KEY(2) = &H1D : KEY(3) = &H6B
        KEY(4) = &HC8 : KEY(5) = &H34 : KEY(6) = &HF2 : KEY(7) = &H8E

        Dim IV(7) As Byte
        IV(0) = &H0 : IV(1) = &H0 : IV(2) = &H0 : IV(3) = &H0
        IV(4) = &H0 : IV(5) = &H0 : IV(6) = &H0 : IV(7) = &H0

        Dim des As New DESCryptoServiceProvider
        des.Mode = CipherMode.CBC
        des.Padding = PaddingMode.None

        Return des.CreateDecryptor(KEY, IV).TransformFinalBlock(cipher, 0, cipher.Length)
    End Function

    Public Function DESEncrypt(ByVal inputblock() As Byte) As Byte()

        Dim KEY(7) As Byte
        KEY(0) = &H57 : KEY(1) = &HA3 : KEY(2) = &H1D : KEY(3) = &H6B
        KEY(4) = &HC8 : KEY(5) = &H34 : KEY(6) = &HF2 : KEY(7) = &H8E

        Dim IV(7) As Byte
        IV(0) = &H0 : IV(1) = &H0 : IV(2) = &H0 : IV(3) = &H0
        IV(4) = &H0 : IV(5) = &H0 : IV(6) = &H0 : IV(7) = &H0

        Dim des As New DESCryptoServiceProvider
        des.Mode = CipherMode.CBC
        des.Padding = PaddingMode.None
        Return des.CreateEncryptor(KEY, IV).TransformFinalBlock(inputblock, 0, inputblock.Length)

    End Function

    ''' <summary>
    ''' The send waits up to 2000 ms, pumping events, while a receive is marked busy, then clears
    ''' the flag either way. It returns False if the port is closed or any step throws.
    ''' </summary>
    Public Function SendCommPort(ByVal buf() As Byte) As Boolean

        Try
            Dim stopWatch_rec_answer As Stopwatch 'Válasz vètele Tmeout
            stopWatch_rec_answer = New Stopwatch
            stopWatch_rec_answer.Start()
            Do
                Application.DoEvents()
            Loop While stopWatch_rec_answer.ElapsedMilliseconds < 2000 And CommReceiver_Busy = True
            stopWatch_rec_answer.Stop()
            CommReceiver_Busy = False
            If CommPort.IsOpen = False Then
                Return False
            End If

            ' Unread input is discarded first, so old bytes are not taken as the reply to this
            ' frame.
            CommPort.DiscardInBuffer()
            CommPort.Write(buf, 0, buf.Length)

            ' The Tx indicator turns pink until the next Tx_Timer tick.
            lbl_TxT.BackColor = Color.Pink
            Tx_Timer.Start()


            Return True

        Catch ex As Exception
            CommReceiver_Busy = False
            LoggerWrite(Color.Red, "SendCommPort Error:", ex.Message)
            Return False
        End Try
    End Function

    Private Sub CommPort_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles CommPort.DataReceived
    End Sub

    ''' <summary>
    ''' The first tick after a send clears the Tx colour and stops the timer, with the interval
    ''' reset to 100 ms for its next start.
    ''' </summary>
    Private Sub Tx_Timer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tx_Timer.Tick
        lbl_TxT.BackColor = Color.Empty

        Tx_Timer.Stop()
        Tx_Timer.Interval = 100

    End Sub

    ''' <summary>
    ''' The chosen file's content must be pairs of hex digit characters. It is then given a 16-byte
    ''' trailer and an MD5 hash, encrypted with TripleDESEncrypt and written beside the source with
    ''' a .tds extension. A cancelled dialog returns False, the Function's default.
    ''' </summary>
    Public Function Make_TDS_File() As Boolean
        Dim buffer() As Byte
        Dim file As OpenFileDialog = New OpenFileDialog()
        file.InitialDirectory = "c:\"
        file.Filter = "FirmWare files (*.enc)|*.enc|All files (*.*)|*.*"
        file.FilterIndex = 2
        file.RestoreDirectory = True
        Dim r As System.IO.Stream

        If file.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            r = file.OpenFile()
            If (r Is Nothing) Then
                r.Close()
                Return False
            End If
            ReDim buffer(r.Length - 1)
            r.Read(buffer, 0, r.Length)
            r.Close()
            Dim v As ULong
            Dim uu As Byte
            Try
                ' Each pair is parsed by CByte with an &h prefix. The first pair that is not hex
                ' throws, and the error shows its pair index v.
                For v = 0 To buffer.Length / 2 - 1

                    If (v * 2) <= buffer.Length - 1 Then uu = CByte("&h" + Chr(buffer(v * 2)) + Chr(buffer(1 + (v * 2))))

                Next
            Catch ex As Exception
                LoggerWrite(Color.Pink, "ENC file Error:", ex.Message)
                MessageBox.Show("File: " + file.FileName + vbCrLf + "Address: " + v.ToString + vbCrLf + ex.Message, "ENC file Error: ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try

            Dim tds_length As Integer
            Dim i As Integer
            Dim file_date As Long
            tds_length = buffer.Length
            ' Sixteen bytes are added: 12 fixed bytes at offsets 0 to 11 and the creation time at
            ' 12 to 15.
            ReDim Preserve buffer((tds_length + 16) - 1)
            buffer(tds_length + 0) = &H4C
            buffer(tds_length + 1) = &H61
            buffer(tds_length + 2) = &H6E
            buffer(tds_length + 3) = &H64
            buffer(tds_length + 4) = &H49
            buffer(tds_length + 5) = &H6E
            buffer(tds_length + 6) = &H66
            buffer(tds_length + 7) = &H6F
            buffer(tds_length + 8) = &H2E
            buffer(tds_length + 9) = &H65
            buffer(tds_length + 10) = &H6E
            buffer(tds_length + 11) = &H63


            file_date = getTime_in_Second(Now)
            'The file creatin date (4byte, little endian)
            '  Datum [12..15]
            For i = 12 To 15
                ' For example, a file_date of &H01020304 gives the bytes 04 03 02 01.
                buffer(tds_length + i) = CByte((Int(file_date / (256 ^ (i - 12)))) And &HFF)
            Next

            ' The hash covers the original content plus the 16-byte trailer, and is appended as 16
            ' more bytes, so the plaintext is the original length plus 32.
            Dim md5Provider As New System.Security.Cryptography.MD5CryptoServiceProvider
            'Compute the hash of all the file bytes except the hash bytes
            Dim md5HashResult() As Byte = md5Provider.ComputeHash(buffer)
            tds_length = buffer.Length
            ReDim Preserve buffer((tds_length + 16) - 1)
            System.Buffer.BlockCopy(md5HashResult, 0, buffer, tds_length, 16)

            Dim encrypted_buf() As Byte
            encrypted_buf = TripleDESEncrypt(buffer)

            ' The output path is the input with its extension changed; for example, firmware.enc
            ' becomes firmware.tds. Passing False overwrites any existing file.
            My.Computer.FileSystem.WriteAllBytes(IO.Path.ChangeExtension(file.FileName, ".tds"), encrypted_buf, False)
            Return True

        End If
    End Function
End Class
