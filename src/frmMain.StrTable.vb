Imports System.Threading
Imports System.IO
Imports System.IO.MemoryStream
Imports System.IO.Ports
Imports System.Text
Imports System.Security.Cryptography


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Bytes per string-table page. Each page transfer copies this many bytes, and the page index
    ''' is split into high and low bytes with it as the base.
    ''' </summary>
    Public Const PAGE_SIZE As Integer = 256
    ''' <summary>
    ''' Number of rows in the string table. Each row occupies 68 bytes of the received data, and the
    ''' read handler turns each row into one grid row and one file line.
    ''' </summary>
    Public Const SRT_TABLE_LINE As Integer = 67
    '==Command Format:
    '-------------------------------------------------------
    'COMMAND[0] , LOADINDEX[1], COMMAND[2], COMMAND[3], 

    Public recived_data() As Byte
    ''' <summary>
    ''' Image of the whole string table. The read handler sizes it to PAGE_SIZE * STR_TABLE_PAGES
    ''' and fills it, and the download handler sends it page by page, so it must be at least that
    ''' long before a download or BlockCopy throws.
    ''' </summary>
    Public str_table_data() As Byte

    '=====================Defin Command=======================
    Public Const CMD_WRITE_STR_TABLE_PAGE As Integer = 1    ' TX-Packege
    'PAGE_INDEX_H[4], PAGE_INDEX_L[5], LCID_H[6], LCID_L[7], data[8...15], Check_words[16]

    Public Const CMD_READ_STR_TABLE_PAGE As Integer = 3     ' RX-Packege
    'PAGE_INDEX_H[4], PAGE_INDEX_L[5], LCID_H[6], LCID_L[7], data[8...15], Check_words[16]

    Public Const CMD_COPY_STR_TABLE As Integer = 4
    'LCID_H[6], LCID_L[7], CheckWords[8...15]

    Public Const CMD_SELF_PROGRAMMING As Integer = 5
    'localinndexH[0], localinndexL[1], 0xE0[2], 0x5[3], FFFFFFFFFFFFFFF[8...15]

    Public Const CMD_SEND_SETTINGS As Integer = 10
    'SET_DELAY_TIME[4], RELAIS_SQUEZE_TIME[5], RELAIS_OPENPULS_TIME[6], relais_opening_ok_pulsetime[7],CheckWords[8...15]
    'LCID_H[6], LCID_L[7], CheckWords[8...15]

    Public Const CMD_RESTR_STR_TABLE As Integer = 11
    'LCID_H[6], LCID_L[7], CheckWords[8...15]

    Public Const CMD_READ_STR_PUFFER_PAGE As Integer = 12       ' RX-Packege
    'PAGE_INDEX_H[4], PAGE_INDEX_L[5], RESERV_4DATE_BYTES[6...9], data[10...17], Check_words[18...25]

    Public Const CMD_WRITE_FIRM_PAGE256 As Integer = 15
    'PAGE_INDEX_H[4], PAGE_INDEX_L[5], data..9...273, Check_words[274...281]

    Public Const CMD_WRITE_SETTINGS As Integer = 17
    'COMMAND[0], LOADER_INDEX[1], COMMAND[2], COMMAND[3], 

    Public Const CMD_SET_TIME As Integer = 27
    'UNIX_TIME_0[4], UNIX_TIME_1[5], UNIX_TIME_2[6], UNIX_TIME_3[7], Check_words[8....15]

    Public Const CMD_PC_EXIT As Integer = 28
    'UNIX_TIME_0[4], UNIX_TIME_1[5], UNIX_TIME_2[6], UNIX_TIME_3[7], Check_words[8....15]

    '======================================

    Public CommPort_Free_Flag As Boolean
    ''' <summary>
    ''' Set to True after the device acknowledges either the copy command or the restore command.
    ''' </summary>
    Public GetConnect As Boolean
    ''' <summary>
    ''' Language selector passed to LanguageString for every status text.
    ''' </summary>
    Public LCID_ As UInt16
    ''' <summary>
    ''' Port-busy time in seconds; it is multiplied by 1000 because the timer interval is in
    ''' milliseconds.
    ''' </summary>
    Dim CommPort_Free_Time_Setting As UInteger
    Public Settings As Device_Settings

    ''' <summary>
    ''' Lets the user pick a firmware file and returns its binary image, or Nothing on cancel or on
    ''' any check failure. The decrypted content is laid out as hex text, then a 16-byte signature
    ''' block, then a 16-byte MD5 that covers the hex text and the signature block. The trailer is
    ''' peeled off from the end in that order.
    ''' </summary>
    Function Convert_encFile_binDataField() As Byte()
        Dim ofd As New OpenFileDialog
        ofd.InitialDirectory = "c:\"
        ofd.Filter = "FirmWare files (*.tds)|*.tds|All files (*.*)|*.*"
        ofd.FilterIndex = 1
        ofd.RestoreDirectory = True
        If ofd.ShowDialog() = DialogResult.OK Then

            ' The file name is logged before any check, so a rejected file still appears in the
            ' log.
            LoggerWrite(Color.Yellow, "DownLoad FirmWare file:", ofd.FileName)

            Dim inputStream As Stream
            inputStream = ofd.OpenFile
            If inputStream Is Nothing Then
                inputStream.Close()
                Return Nothing
            End If

            Dim enc_serial_file_data() As Byte = Nothing
            ' The buffer is sized from the stream length so one Read call loads the whole
            ' encrypted file.
            ReDim enc_serial_file_data((inputStream.Length - 1))
            inputStream.Read(enc_serial_file_data, 0, inputStream.Length)
            inputStream.Close()

            Try

                ' The decrypted data ends with the MD5. These lines copy the last 16 bytes out and
                ' then shrink the array so that the hash runs only over what precedes them.
                Dim decrypted_serial_file_data() As Byte = TripleDESDecrypt(enc_serial_file_data)
                Dim recived_md5_byte(0 To 16 - 1) As Byte
                Buffer.BlockCopy(decrypted_serial_file_data, decrypted_serial_file_data.Length - 16, recived_md5_byte, 0, 16)
                ReDim Preserve decrypted_serial_file_data(0 To decrypted_serial_file_data.Length - 1 - 16)

                Dim md5Hash As New MD5CryptoServiceProvider()
                Dim md5_is() As Byte = md5Hash.ComputeHash(decrypted_serial_file_data)

                ' Fixed 12-byte signature that the first 12 bytes of the signature block must
                ' equal.
                Dim verify_signo(11) As Object
                verify_signo(0) = CByte(76)
                verify_signo(1) = CByte(97)
                verify_signo(2) = CByte(110)
                verify_signo(3) = CByte(100)
                verify_signo(4) = CByte(73)
                verify_signo(5) = CByte(110)
                verify_signo(6) = CByte(102)
                verify_signo(7) = CByte(111)
                verify_signo(8) = CByte(46)
                verify_signo(9) = CByte(101)
                verify_signo(10) = CByte(110)
                verify_signo(11) = CByte(99)


                ' Every byte of the computed hash must match the stored MD5; one mismatch rejects
                ' the file.
                For i = 0 To md5_is.Length - 1
                    If md5_is(i) <> recived_md5_byte(i) Then
                        LoggerWrite(Color.Pink, "Error:", "FirmWare file is wrong !")
                        Return Nothing
                    End If
                Next

                ' After the MD5 is trimmed, the new last 16 bytes are the signature block; only
                ' its first 12 bytes are compared.
                Buffer.BlockCopy(decrypted_serial_file_data, decrypted_serial_file_data.Length - 16, recived_md5_byte, 0, 16)
                For i = 0 To verify_signo.Length - 1
                    If verify_signo(i) <> recived_md5_byte(i) Then
                        LoggerWrite(Color.Pink, "Error:", "FirmWare signo is wrong !")
                        Return Nothing
                    End If
                Next
                ' Removes the signature block, leaving only the hex text.
                ReDim Preserve decrypted_serial_file_data(0 To decrypted_serial_file_data.Length - 1 - 16)

                Dim fSize As ULong = decrypted_serial_file_data.Length
                ' The limit is 262144 hex characters, which gives at most 131072 output bytes.
                If fSize > 262144 Then Return Nothing

                ' The character count is rounded up to a multiple of 512. For example, 1000
                ' characters give 1000 Mod 512 = 488, so fSize_512 = 512 * (1 + 1) = 1024, and the
                ' output holds 512 bytes.
                Dim fSize_512 As ULong
                If fSize Mod 512 > 0 Then
                    fSize_512 = 512 * (1 + Fix(fSize / 512))
                Else
                    fSize_512 = fSize
                End If
                Dim serial_file_data(0 To (fSize_512 / 2) - 1) As Byte

                Try
                    ' Each output byte comes from two hex characters. In the 1000-character
                    ' example, u = 0..499 read text, and u = 500..511 fall past the text and are
                    ' padded with 255.
                    For u As ULong = 0 To (fSize_512 / 2) - 1
                        If u * 2 <= fSize - 1 Then
                            ' The two characters are turned into a "&h" literal that VB converts
                            ' to a byte. For example, "4" and "1" give "&h41" = 65. A non-hex
                            ' character throws and is caught below.
                            serial_file_data(u) = "&h" & Chr(decrypted_serial_file_data(u * 2)) & Chr(decrypted_serial_file_data((u * 2) + 1))
                        Else
                            serial_file_data(u) = 255
                        End If
                    Next

                Catch ex As Exception
                    LoggerWrite(Color.Pink, "Error:", ex.Message)
                    Return Nothing
                End Try

                Return serial_file_data

            Catch ex As Exception
                LoggerWrite(Color.Red, "CryptoService Error:", ex.Message)
            End Try
        End If

        Return Nothing
    End Function


    ''' <summary>
    ''' Returns whole seconds from 1970-01-01 00:00:00 to the given value, with no time-zone
    ''' conversion of Date_str.
    ''' </summary>
    Function getTime_in_Second(ByVal Date_str As DateTime) As Long
        Dim startDate As DateTime = CDate("01/01/1970 00:00:00")
        Dim seconds As Long = DateDiff(DateInterval.Second, startDate, Date_str)
        Return seconds
    End Function


    ''' <summary>
    ''' Returns the index of the first byte equal to value. It also returns 0 when no byte matches.
    ''' </summary>
    Function InPuffer(ByVal puffer() As Byte, ByVal value As Byte) As Integer
        For i As Integer = 0 To puffer.Length - 1
            If puffer(i) = value Then Return i
        Next
        Return 0
    End Function


    ''' <summary>
    ''' Arrays are equal only if both bounds agree and every element matches, so arrays of different
    ''' lengths compare as False without touching any elements.
    ''' </summary>
    Function Compare_Arrays(ByVal left_array() As Byte, ByVal right_array() As Byte) As Boolean
        Compare_Arrays = False
        If (LBound(left_array, 1) <> LBound(right_array, 1)) Or (UBound(left_array, 1) <> UBound(right_array, 1)) Then Exit Function
        ' if left and right defined, then loop each item
        For i As Long = LBound(left_array, 1) To UBound(left_array, 1)
            If left_array(i) <> right_array(i) Then Exit Function
        Next
        ' if all tested ok, return true
        Compare_Arrays = True
    End Function


    ''' <summary>
    ''' Sends the self-programming command, waits a fixed ACK_TIME, and then reads one
    ''' acknowledgement of LEN_ACK bytes. It makes a single attempt and does not retry.
    ''' </summary>
    Sub UpdateFirmWare()
        Dim recivedPacketlth As UInt16 = LEN_ACK

        Dim send_Packet() As Byte = {}
        ' A 16-byte command buffer that carries no payload (length 0).
        ReDim send_Packet(8 + 7)
        SendCommPort(SetPacket_DevMes(0, 1, &HE0, _
                                    CMD_SELF_PROGRAMMING, _
                                    0, 0, 0, _
                                    send_Packet))

        LoggerWrite(Color.Yellow, "Send command:", "CMD_SELF_PROGRAMMING")

        ReDim send_Packet(recivedPacketlth)

        Dim timeOutTimer As New Stopwatch()
        timeOutTimer.Start()
        ' The wait is a busy loop that pumps UI messages so the form stays responsive. Because of
        ' this, other events can fire during the wait.
        While timeOutTimer.ElapsedMilliseconds < ACK_TIME
            Application.DoEvents()
        End While
        timeOutTimer.Stop()

        send_Packet = GetSerialData(recivedPacketlth)

        ' Only the status text and log reflect the result; the caller is not told whether the
        ' command was acknowledged.
        If RecivingProccess(send_Packet, 0) Then
            LoggerWrite(Color.LimeGreen, "Command Ack: OK!", "")
            lbl_Status_Message.Text = LanguageString(5, LCID_)
        Else
            LoggerWrite(Color.Pink, "No Command Ack!", "")
            lbl_Status_Message.Text = LanguageString(6, LCID_)
        End If
    End Sub

    ''' <summary>
    ''' Sends the copy command, which the download handler issues only after the read-back matched.
    ''' It follows the same send, wait and single-ack pattern as UpdateFirmWare.
    ''' </summary>
    Sub UpdateStrTable()
        Dim recivedPacketlth As UInt16 = LEN_ACK

        Dim send_Packet() As Byte = {}
        ReDim send_Packet(8 + 7)
        SendCommPort(SetPacket_DevMes(0, 1, &HE0, _
                                    CMD_COPY_STR_TABLE, _
                                    0, 0, 0, _
                                    send_Packet))

        LoggerWrite(Color.Yellow, "Send command:", "CMD_COPY_STR_TABLE")

        Dim timeOutTimer As New Stopwatch()
        timeOutTimer.Start()
        While timeOutTimer.ElapsedMilliseconds < ACK_TIME
            Application.DoEvents()
        End While
        timeOutTimer.Stop()


        ReDim send_Packet(recivedPacketlth)

        send_Packet = GetSerialData(recivedPacketlth)

        If RecivingProccess(send_Packet, 0) Then
            LoggerWrite(Color.LimeGreen, "Command Ack: OK!", "")
            lbl_Status_Message.Text = LanguageString(5, LCID_)
            ' GetConnect is set only on a positive acknowledgement.
            GetConnect = True
        Else
            LoggerWrite(Color.Pink, "No Command Ack!", "")
            lbl_Status_Message.Text = LanguageString(6, LCID_)
        End If

    End Sub


    ''' <summary>
    ''' Downloads str_table_data in two passes. The first writes every page with retries; the second
    ''' reads the device buffer back page by page and compares it with str_table_data. Only when
    ''' both passes finish and the data matches is UpdateStrTable called to send the copy command.
    ''' </summary>
    Private Sub cmd_DownLoad_Str_Table_Click(sender As Object, e As EventArgs) Handles cmd_DownLoad_Str_Table.Click
        ' The port flag keeps this handler from starting while another transfer holds the port.
        If CommPort_Free_Flag = False Then Exit Sub
        If Confirm(cmd_DownLoad_Str_Table) = False Then Exit Sub

        ' The tabs and the button are disabled because the waits below pump messages and would
        ' otherwise allow re-entry.
        TabControl1.Enabled = False
        cmd_DownLoad_Str_Table.Enabled = False

        Dim rx_Packet(14) As Byte
        Dim comm_Str As Byte = CMD_WRITE_STR_TABLE_PAGE

        Dim pageIndex As Integer

        Dim page_end As UInt16 = STR_TABLE_PAGES
        Dim tx_data(PAGE_SIZE - 1) As Byte

        lbl_Status_Message.Text = LanguageString(27, LCID_)
        ' The progress maximum is page_end - 1 because the bar is set to the zero-based page
        ' index.
        ToolStripProgressBar1.Maximum = page_end - 1
        ToolStripProgressBar1.Value = 0
        ToolStripProgressBar1.Visible = True
        lbl_RxT.Visible = True
        lbl_TxT.Visible = True

        For pageIndex = 0 To page_end - 1
            ' Timeout timer
            CommPort_Free_Timer.Stop()
            ' The port-busy timer is restarted for every page, so its countdown starts again with
            ' each page rather than running once for the whole transfer.
            CommPort_Free_Timer.Interval = CommPort_Free_Time_Setting * 1000
            CommPort_Free_Flag = False
            CommPort_Free_Timer.Start()

            ' Copies the page's 256-byte slice of str_table_data into the transmit buffer.
            Buffer.BlockCopy(str_table_data, pageIndex * PAGE_SIZE, tx_data, 0, PAGE_SIZE)

            ' Each page gets ActionRepeatNumber attempts. With a setting of 3, a page is sent at
            ' most three times before the transfer stops.
            Dim send_Try_Cnt As UInteger = My.Settings.ActionRepeatNumber
            Dim Ack_Okay As Boolean = False

            ' One attempt: wait ACK_TIME, send, wait PAGE_RW_TIME for the device, then read and
            ' check the acknowledgement.
            Do
                Dim timeOutTimer As New Stopwatch()
                timeOutTimer.Start()
                While timeOutTimer.ElapsedMilliseconds < ACK_TIME
                    Application.DoEvents()
                End While
                timeOutTimer.Stop()

                '--Check COMM port open
                If CommPort.IsOpen = False Then Exit For

                ' The page index goes as high and low bytes. For page 300, that gives Fix(300 /
                ' 256) = 1 and 300 Mod 256 = 44. Exit For leaves the page loop, not just the retry
                ' loop, so a closed port or a failed send aborts the whole transfer.
                If SendCommPort(SetPacket_DevMes(pageIndex, 1, &HE0, _
                                            comm_Str, _
                                            Fix(pageIndex / PAGE_SIZE), _
                                            pageIndex Mod PAGE_SIZE, _
                                            PAGE_SIZE, _
                                            tx_data)) = False Then Exit For

                timeOutTimer.Start()
                While timeOutTimer.ElapsedMilliseconds < PAGE_RW_TIME
                    Application.DoEvents()
                End While
                timeOutTimer.Stop()
                ' The repeat count in the log is ActionRepeatNumber minus the tries left, so the
                ' first attempt logs 0.
                LoggerWrite(Color.Yellow, "Send command:", "CMD_WRITE_STR_TABLE_PAGE = " & (pageIndex + 1).ToString & " / " _
                            & page_end.ToString & " / repeat: " & (My.Settings.ActionRepeatNumber - send_Try_Cnt).ToString)

                Try
                    ' A read failure is only logged; rx_Packet keeps its previous contents, and
                    ' the check below decides the attempt.
                    rx_Packet = GetSerialData(LEN_ACK)
                Catch ex As Exception
                    LoggerWrite(Color.Pink, "No Command Ack!", " repeat: " & (My.Settings.ActionRepeatNumber - send_Try_Cnt))
                End Try

                ' The try is used up before the ack is checked, so a success on the last try still
                ' ends the loop with Ack_Okay True.
                send_Try_Cnt -= 1
                Ack_Okay = RecivingProccess(rx_Packet, pageIndex)
            Loop Until Ack_Okay Or (send_Try_Cnt <= 0)

            If Ack_Okay Then
                LoggerWrite(Color.LimeGreen, "Command Ack: OK!", "")
            Else
                LoggerWrite(Color.Pink, "No Command Ack! ", " Exit !")
                lbl_Status_Message.Text = LanguageString(4, LCID_)
                Exit For
            End If
            ' The bar is moved only after the page is acknowledged.
            ToolStripProgressBar1.Value = pageIndex
        Next

        ToolStripProgressBar1.Value = 0

        lbl_Status_Message.Text = LanguageString(29, LCID_)

        ' After a completed For loop, pageIndex equals page_end; any Exit For leaves it at the
        ' failed page. For example, a failure on page 3 leaves 3, which skips the verification
        ' pass.
        If pageIndex = page_end Then

            '=====================================================================================================
            '====Read Puffer EEPROM and compare with str_table_data=====
            '====Total pages-read
            ReDim rx_Packet(LEN_ACK + PAGE_SIZE)
            ' The verification pass reads the device's buffer pages, which must match what was
            ' just written.
            comm_Str = CMD_READ_STR_PUFFER_PAGE
            ' recived_data is emptied so that the comparison afterwards sees only the pages
            ' gathered in this pass.
            ReDim recived_data(-1)
            For pageIndex = 0 To page_end - 1
                ' Timeout timer
                CommPort_Free_Timer.Stop()
                CommPort_Free_Timer.Interval = CommPort_Free_Time_Setting * 1000
                CommPort_Free_Flag = False
                CommPort_Free_Timer.Start()

                Dim send_Try_Cnt As UInteger = My.Settings.ActionRepeatNumber
                Dim Ack_Okay As Boolean = False
                Do
                    Dim timeOutTimer As New Stopwatch()
                    timeOutTimer.Start()
                    While timeOutTimer.ElapsedMilliseconds < ACK_TIME
                        Application.DoEvents()
                    End While
                    timeOutTimer.Stop()

                    '--Check COMM port open
                    If CommPort.IsOpen = False Then Exit For

                    ' Read requests carry a data length of 0; the page comes back in the longer
                    ' LEN_ACK + PAGE_SIZE reply.
                    If SendCommPort(SetPacket_DevMes(pageIndex, 1, &HE0, _
                                                comm_Str, _
                                                Fix(pageIndex / PAGE_SIZE), _
                                                pageIndex Mod PAGE_SIZE, _
                                                0, _
                                                rx_Packet)) = False Then Exit For

                    timeOutTimer.Start()
                    While timeOutTimer.ElapsedMilliseconds < PAGE_RW_TIME
                        Application.DoEvents()
                    End While
                    timeOutTimer.Stop()
                    LoggerWrite(Color.Yellow, "Send command:", "CMD_READ_STR_PUFFER_PAGE = " & (pageIndex + 1).ToString & " / " _
                               & page_end.ToString & " / repeat: " & (My.Settings.ActionRepeatNumber - send_Try_Cnt).ToString)

                    Try
                        rx_Packet = GetSerialData(LEN_ACK + PAGE_SIZE)
                    Catch ex As Exception
                        LoggerWrite(Color.Pink, "No Command Ack!", " repeat: " & (My.Settings.ActionRepeatNumber - send_Try_Cnt))
                    End Try

                    send_Try_Cnt -= 1
                    Ack_Okay = RecivingProccess(rx_Packet, pageIndex)
                Loop Until Ack_Okay Or (send_Try_Cnt <= 0)

                If Ack_Okay Then
                    LoggerWrite(Color.LimeGreen, "Command Ack: OK!", "")
                Else
                    LoggerWrite(Color.Pink, "No Command Ack! ", " Exit !")
                    lbl_Status_Message.Text = LanguageString(4, LCID_)
                    Exit For
                End If
                ToolStripProgressBar1.Value = pageIndex
            Next
            ToolStripProgressBar1.Visible = False
            lbl_RxT.Visible = False
            lbl_TxT.Visible = False

            ' The comparison runs only if the read-back pass also finished every page.
            If pageIndex = page_end Then
                ' Compare_Arrays also needs equal bounds, so the read-back total must be exactly
                ' as long as str_table_data.
                If Compare_Arrays(str_table_data, recived_data) Then
                    LoggerWrite(Color.Yellow, "Command OK:", " Str Table Puffer equal !")
                    lbl_Status_Message.Text = LanguageString(7, LCID_)
                    ' The copy command is sent only after the buffer matches byte for byte.
                    UpdateStrTable()
                Else
                    LoggerWrite(Color.Pink, "Command Abort:", " Str Table Puffer no equal !")
                    lbl_Status_Message.Text = LanguageString(8, LCID_)
                End If

            End If
            '=========================================================================
        End If

        ToolStripProgressBar1.Visible = False
        ' The port flag and the UI are restored on every path out of the transfer, including
        ' aborts.
        CommPort_Free_Flag = True
        CommPort_Free_Timer.Stop()
        cmd_DownLoad_Str_Table.Enabled = True
        TabControl1.Enabled = True
    End Sub
    ''' <summary>
    ''' Reads every string-table page from the device into recived_data. It then splits the data
    ''' into 67 rows of four 16-byte strings, shows them in the grid and appends them to
    ''' StrTable.txt, and copies the data into str_table_data for a later download.
    ''' </summary>
    Private Sub cmd_Read_Str_Table_Click(sender As Object, e As EventArgs) Handles cmd_Read_Str_Table.Click
        If CommPort_Free_Flag = False Then Exit Sub

        TabControl1.Enabled = False

        Dim rx_Packet(LEN_ACK + PAGE_SIZE) As Byte
        Dim comm_Str As Byte = CMD_READ_STR_TABLE_PAGE
        ' recived_data is emptied here; the length check after the loop relies on what this loop's
        ' receptions add to it.
        ReDim recived_data(-1)

        Dim pageIndex As Integer
        Dim page_end As UInt16 = STR_TABLE_PAGES

        DataGridView1.Enabled = False
        cmd_SaveToFile.Enabled = False
        ' Saving and downloading stay disabled until a complete read succeeds; this handler leaves
        ' them disabled on failure.
        cmd_DownLoad_Str_Table.Enabled = False

        lbl_Status_Message.Text = LanguageString(28, LCID_)
        ToolStripProgressBar1.Maximum = page_end - 1
        ToolStripProgressBar1.Value = 0
        ToolStripProgressBar1.Visible = True
        lbl_RxT.Visible = True
        lbl_TxT.Visible = True

        ' Same per-page retry pattern as the download handler, using the table-read command.
        For pageIndex = 0 To page_end - 1
            ' Timeout timer
            CommPort_Free_Timer.Stop()
            CommPort_Free_Timer.Interval = CommPort_Free_Time_Setting * 1000
            CommPort_Free_Flag = False
            CommPort_Free_Timer.Start()

            Dim send_Try_Cnt As UInteger = My.Settings.ActionRepeatNumber
            Dim Ack_Okay As Boolean = False
            Do
                Dim timeOutTimer As New Stopwatch()
                timeOutTimer.Start()
                While timeOutTimer.ElapsedMilliseconds < ACK_TIME
                    Application.DoEvents()
                End While
                timeOutTimer.Stop()

                '--Check COMM port open
                If CommPort.IsOpen = False Then Exit For


                If SendCommPort(SetPacket_DevMes(pageIndex, 1, &HE0, _
                                            comm_Str, _
                                            Fix(pageIndex / PAGE_SIZE), _
                                            pageIndex Mod PAGE_SIZE, _
                                            0, rx_Packet)) = False Then Exit For

                timeOutTimer.Start()
                While timeOutTimer.ElapsedMilliseconds < PAGE_RW_TIME
                    Application.DoEvents()
                End While
                timeOutTimer.Stop()
                LoggerWrite(Color.Yellow, "Send command:", "CMD_READ_STR_TABLE_PAGE = " & (pageIndex + 1).ToString & " / " _
                            & page_end.ToString & " / repeat: " & (My.Settings.ActionRepeatNumber - send_Try_Cnt).ToString)

                Try
                    rx_Packet = GetSerialData(LEN_ACK + PAGE_SIZE)
                Catch ex As Exception
                    LoggerWrite(Color.Pink, "No Command Ack!", " repeat: " & (My.Settings.ActionRepeatNumber - send_Try_Cnt))
                End Try

                send_Try_Cnt -= 1
                Ack_Okay = RecivingProccess(rx_Packet, pageIndex)
            Loop Until Ack_Okay Or (send_Try_Cnt <= 0)

            If Ack_Okay Then
                LoggerWrite(Color.LimeGreen, "Command Ack: OK!", "")
            Else
                LoggerWrite(Color.Pink, "No Command Ack! ", " Exit !")
                lbl_Status_Message.Text = LanguageString(4, LCID_)
                Exit For
            End If
            ToolStripProgressBar1.Value = pageIndex
        Next

        ToolStripProgressBar1.Visible = False
        lbl_RxT.Visible = False
        lbl_TxT.Visible = False
        ' if pageIndex = page_end and receved all bytes
        If (pageIndex = page_end) And (recived_data.Length >= 4555) Then
            Dim Input_Str(SRT_TABLE_LINE - 1) As String
            Dim Str_Data(3) As String

            Try
                ' The old file is deleted because each row below is appended to it. A missing file
                ' raises an exception that is ignored.
                My.Computer.FileSystem.DeleteFile("StrTable.txt")
            Catch ex As Exception
            End Try

            DataGridView1.Rows.Clear()
            ' Each 68-byte row holds four 16-byte fields at offsets 0, 17, 34 and 51. The bytes at
            ' 16, 33, 50 and 67 are skipped. Row 2, for example, starts at 136.
            For musterStr As Integer = 0 To SRT_TABLE_LINE - 1
                ' Read Name from Str_Table_0
                Str_Data(0) = New String(System.Text.Encoding.Default.GetChars( _
                                                      recived_data, musterStr * 68 + 0, 16))

                ' The fields are decoded with the system default encoding, so the text depends on
                ' the PC's code page.
                Str_Data(1) = New String(System.Text.Encoding.Default.GetChars( _
                                                      recived_data, musterStr * 68 + 17, 16))

                Str_Data(2) = New String(System.Text.Encoding.Default.GetChars( _
                                                      recived_data, musterStr * 68 + 34, 16))

                Str_Data(3) = New String(System.Text.Encoding.Default.GetChars( _
                                                      recived_data, musterStr * 68 + 51, 16))

                '== Show Lng String Info File ==========================================
                Input_Str(musterStr) = Str_Data(0) & "," & Str_Data(1) & "," & Str_Data(2) & "," & Str_Data(3) & "," & vbNewLine


                '=====================================================================================
                '== Show Lng String DataGridView checked
                Try
                    DataGridView1.Rows.Add(Str_Data(0), Str_Data(1), Str_Data(2), Str_Data(3))
                    ' Appends the row to the file; a failure here or in the grid is logged, and
                    ' the remaining rows still run.
                    My.Computer.FileSystem.WriteAllText( _
                    "StrTable.txt", Input_Str(musterStr), True)

                Catch ex As Exception
                    LoggerWrite(Color.Pink, "DataGridView error:", ex.Message)
                End Try
            Next

            'Write StrTable to Puffer
            ReDim str_table_data(PAGE_SIZE * STR_TABLE_PAGES - 1)
            System.Buffer.BlockCopy(recived_data, 0, str_table_data, 0, recived_data.Length)

            DataGridView1.Enabled = True
            DataGridView1.Visible = True
            cmd_SaveToFile.Enabled = True
            cmd_DownLoad_Str_Table.Enabled = True
            lbl_Status_Message.Text = LanguageString(5, LCID_)
        Else
            LoggerWrite(Color.Pink, "Bytes number no match! ", " Exit !")
            lbl_Status_Message.Text = LanguageString(6, LCID_)
        End If

        CommPort_Free_Flag = True
        CommPort_Free_Timer.Stop()
        TabControl1.Enabled = True
    End Sub

    ''' <summary>
    ''' Asks the device to restore its string table and checks one acknowledgement. The port flag
    ''' and the timer are held only for this single exchange.
    ''' </summary>
    Private Sub cmd_Restore_Str_Table_Click(sender As Object, e As EventArgs) Handles cmd_Restore_Str_Table.Click
        If CommPort_Free_Flag = False Then Exit Sub
        If Confirm(cmd_Restore_Str_Table) = False Then Exit Sub

        CommPort_Free_Timer.Stop()
        CommPort_Free_Timer.Interval = CommPort_Free_Time_Setting * 1000
        CommPort_Free_Flag = False
        CommPort_Free_Timer.Start()

        Dim recivedPacketlth As UInt16 = LEN_ACK

        Dim send_Packet() As Byte = {}
        ReDim send_Packet(8 + 7)
        ' The restore command is sent with no payload in a 16-byte buffer.
        SendCommPort(SetPacket_DevMes(0, 1, &HE0, CMD_RESTR_STR_TABLE, 0, 0, 0, send_Packet))

        LoggerWrite(Color.Yellow, "Send command:", "CMD_RESTR_STR_TABLE")

        ReDim send_Packet(recivedPacketlth)

        Dim timeOutTimer As New Stopwatch()
        timeOutTimer.Start()
        While timeOutTimer.ElapsedMilliseconds < ACK_TIME
            Application.DoEvents()
        End While
        timeOutTimer.Stop()

        send_Packet = GetSerialData(recivedPacketlth)

        If RecivingProccess(send_Packet, 0) Then
            LoggerWrite(Color.LimeGreen, "Command Ack: OK!", "")
            lbl_Status_Message.Text = LanguageString(5, LCID_)
            GetConnect = True
        Else
            LoggerWrite(Color.Pink, "No Command Ack!", "")
            lbl_Status_Message.Text = LanguageString(6, LCID_)
        End If

        CommPort_Free_Flag = True
        CommPort_Free_Timer.Stop()
    End Sub

    ''' <summary>
    ''' Saves the grid as a header line followed by one line per row, with the four cells joined by
    ''' commas and a trailing comma, like StrTable.txt.
    ''' </summary>
    Private Sub cmd_SaveToFile_Click(sender As Object, e As EventArgs) Handles cmd_SaveToFile.Click
        Dim sfd As New SaveFileDialog

        sfd.Filter = "MultiSafe Controller Lngs String Table Files|*.mst|All files|*.*"
        sfd.FilterIndex = 1
        sfd.ShowDialog()
        ' The dialog result is not checked; an empty file name, as after a cancel, skips the save.
        If sfd.FileName <> "" Then
            Dim i As Integer
            Dim inputString As String = " *** MultiSafe Controller String Table for Languages *** " & vbCrLf

            For i = 0 To DataGridView1.RowCount - 1
                inputString = inputString & DataGridView1.Rows(i).Cells(0).Value.ToString & ","
                inputString = inputString & DataGridView1.Rows(i).Cells(1).Value.ToString & ","
                inputString = inputString & DataGridView1.Rows(i).Cells(2).Value.ToString & ","
                inputString = inputString & DataGridView1.Rows(i).Cells(3).Value.ToString & "," & vbNewLine
            Next

            Try
                ' The file is overwritten (append False), unlike the appending used for
                ' StrTable.txt.
                My.Computer.FileSystem.WriteAllText( _
                     sfd.FileName, inputString, False)
                lbl_Status_Message.Text = LanguageString(5, LCID_)
            Catch ex As Exception
                LoggerWrite(Color.Pink, "Save File Error:", ex.Message)
                lbl_Status_Message.Text = LanguageString(6, LCID_)
            End Try

        End If
    End Sub


End Class
