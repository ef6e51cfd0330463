' Runs the settings tab, the firmware upload and the password box of the main form. Checkbox and
' language handlers copy edits into the shared Settings structure and show the validation button.
' That button packs Settings into a 47-byte block and sends it as one packet. All three device
' exchanges here follow one pattern: check and clear CommPort_Free_Flag, restart
' CommPort_Free_Timer, then for each packet wait, send, wait, read, and retry up to
' My.Settings.ActionRepeatNumber times until RecivingProccess accepts the reply. Firmware upload
' writes the file page by page and reads every page back, calling UpdateFirmWare only when the
' read-back matches the file.
Option Strict Off
Option Explicit On
Imports MultiSafeToolkit.modMain
Imports MultiSafeToolkit.modMultiSafeProtocol
Imports MultiSafeToolkit.modStr


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Clicks are ignored while a transfer holds the port. An indeterminate box counts as off.
    ''' The red back colour marks the option as changed, and the validation button offers to
    ''' write it.
    ''' </summary>
    Private Sub chk_OpenSound_Click(sender As Object, e As EventArgs) Handles chk_OpenSound.Click
        If CommPort_Free_Flag = False Then Exit Sub
        If chk_OpenSound.CheckState = CheckState.Checked Then Settings.Open_Sound = True Else Settings.Open_Sound = False
        chk_OpenSound.BackColor = Color.Red
        tab_settings.Focus()
        cmd_Validation.Visible = True
    End Sub

    ''' <summary>
    ''' Same pattern as the open-sound handler, here for Close_Sound; the handlers below repeat it
    ''' for key sound, external alarm, repeated code entry, blinker and silent alarm.
    ''' </summary>
    Private Sub chk_CloseSound_Click(sender As Object, e As EventArgs) Handles chk_CloseSound.Click
        If CommPort_Free_Flag = False Then Exit Sub
        If chk_CloseSound.CheckState = CheckState.Checked Then Settings.Close_Sound = True Else Settings.Close_Sound = False
        chk_CloseSound.BackColor = Color.Red
        tab_settings.Focus()
        cmd_Validation.Visible = True
    End Sub

    Private Sub chk_KeySound_Click(sender As Object, e As EventArgs) Handles chk_KeySound.Click
        If CommPort_Free_Flag = False Then Exit Sub
        If chk_KeySound.CheckState = CheckState.Checked Then Settings.Key_Sound = True Else Settings.Key_Sound = False
        chk_KeySound.BackColor = Color.Red
        tab_settings.Focus()
        cmd_Validation.Visible = True
    End Sub

    Private Sub chk_ExtAlarm_Click(sender As Object, e As EventArgs) Handles chk_ExtAlarm.Click
        If CommPort_Free_Flag = False Then Exit Sub
        If chk_ExtAlarm.CheckState = CheckState.Checked Then Settings.Ext_Alarm = True Else Settings.Ext_Alarm = False
        chk_ExtAlarm.BackColor = Color.Red
        tab_settings.Focus()
        cmd_Validation.Visible = True
    End Sub

    Private Sub chk_CodeRepeat_Click(sender As Object, e As EventArgs) Handles chk_CodeRepeat.Click
        If CommPort_Free_Flag = False Then Exit Sub
        If chk_CodeRepeat.CheckState = CheckState.Checked Then Settings.Rq_Repeat_Code = True Else Settings.Rq_Repeat_Code = False
        chk_CodeRepeat.BackColor = Color.Red
        tab_settings.Focus()
        cmd_Validation.Visible = True
    End Sub

    Private Sub chk_EnableBlinker_Click(sender As Object, e As EventArgs) Handles chk_EnableBlinker.Click
        If CommPort_Free_Flag = False Then Exit Sub
        If chk_EnableBlinker.CheckState = CheckState.Checked Then Settings.Enable_Blinker = True Else Settings.Enable_Blinker = False
        chk_EnableBlinker.BackColor = Color.Red
        tab_settings.Focus()
        cmd_Validation.Visible = True
    End Sub

    Private Sub chk_SilentAlarm_Click(sender As Object, e As EventArgs) Handles chk_SilentAlarm.Click
        If CommPort_Free_Flag = False Then Exit Sub
        If chk_SilentAlarm.CheckState = CheckState.Checked Then Settings.Silent_Alarm = True Else Settings.Silent_Alarm = False
        chk_SilentAlarm.BackColor = Color.Red
        tab_settings.Focus()
        cmd_Validation.Visible = True
    End Sub

    Private Sub cmb_SetLng_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmb_SetLng.SelectedIndexChanged
        ' Selection changes are ignored while any of the three flags is set, so changes made in
        ' those states are not recorded as edits and do not show the validation button.
        If (LngSettingsFlag = True) Or (InitStatus_Flag = True) Or (MakeStatus_Flag = True) Then Exit Sub
        ' The list position itself is stored, and it becomes byte 2 of the settings block, so the
        ' order of the combo items decides the value written.
        Settings.lng = cmb_SetLng.SelectedIndex
        ' LightPink rather than the checkboxes' red marks this edit.
        cmb_SetLng.BackColor = Color.LightPink
        tab_settings.Focus()
        cmd_Validation.Visible = True
    End Sub

    ''' <summary>
    ''' Builds the 47-byte settings block. Byte 0 is zero, bytes 1 to 14 hold single-byte options,
    ''' and bytes 15 to 46 hold four groups of four 16-bit values, each written low byte first.
    ''' </summary>
    Public Function Convert_Device_Settings_To_Bytes(ByVal settings As Device_Settings) As Byte()
        'byte total = 47
        Dim Struct(46) As Byte
        'WRITE_SETTINGS
        Struct(0) = 0
        ' The order of these assignments fixes the byte position of each option, so reordering
        ' them changes the block sent to the device.
        Struct(1) = settings.Enable_Blinker
        Struct(2) = settings.lng
        Struct(3) = settings.Min_Code_Length
        Struct(4) = settings.Alarm_Code
        Struct(5) = settings.Silent_Alarm
        Struct(6) = settings.Ext_Alarm
        Struct(7) = settings.Alarm_Time
        Struct(8) = settings.Open_Time
        Struct(9) = settings.Safe_Count
        Struct(10) = settings.Rq_Repeat_Code
        Struct(11) = settings.Failed_Time
        Struct(12) = settings.Key_Sound
        Struct(13) = settings.Open_Sound
        Struct(14) = settings.Close_Sound
        ' Each 16-bit value is split low byte then high byte: 1000 Mod 256 = 232 and Fix(1000 /
        ' 256) = 3 give the pair 232, 3. A value above 65535 gives a high byte over 255, and the
        ' implicit Byte conversion then throws OverflowException, so these values must stay within
        ' 0 to 65535.
        Struct(15) = (settings.SetSafeOpenDelay(0) Mod 256)
        Struct(16) = Fix(settings.SetSafeOpenDelay(0) / 256)
        Struct(17) = (settings.SetSafeOpenDelay(1) Mod 256)
        Struct(18) = Fix(settings.SetSafeOpenDelay(1) / 256)
        Struct(19) = (settings.SetSafeOpenDelay(2) Mod 256)
        Struct(20) = Fix(settings.SetSafeOpenDelay(2) / 256)
        Struct(21) = (settings.SetSafeOpenDelay(3) Mod 256)
        Struct(22) = Fix(settings.SetSafeOpenDelay(3) / 256)
        Struct(23) = (settings.SetAlarmLockTime(0) Mod 256)
        Struct(24) = Fix(settings.SetAlarmLockTime(0) / 256)
        Struct(25) = (settings.SetAlarmLockTime(1) Mod 256)
        Struct(26) = Fix(settings.SetAlarmLockTime(1) / 256)
        Struct(27) = (settings.SetAlarmLockTime(2) Mod 256)
        Struct(28) = Fix(settings.SetAlarmLockTime(2) / 256)
        Struct(29) = (settings.SetAlarmLockTime(3) Mod 256)
        Struct(30) = Fix(settings.SetAlarmLockTime(3) / 256)
        Struct(31) = (settings.SetImediateOpenDelay(0) Mod 256)
        Struct(32) = Fix(settings.SetImediateOpenDelay(0) / 256)
        Struct(33) = (settings.SetImediateOpenDelay(1) Mod 256)
        Struct(34) = Fix(settings.SetImediateOpenDelay(1) / 256)
        Struct(35) = (settings.SetImediateOpenDelay(2) Mod 256)
        Struct(36) = Fix(settings.SetImediateOpenDelay(2) / 256)
        Struct(37) = (settings.SetImediateOpenDelay(3) Mod 256)
        Struct(38) = Fix(settings.SetImediateOpenDelay(3) / 256)
        Struct(39) = (settings.SetSafeCloseDelay(0) Mod 256)
        Struct(40) = Fix(settings.SetSafeCloseDelay(0) / 256)
        Struct(41) = (settings.SetSafeCloseDelay(1) Mod 256)
        Struct(42) = Fix(settings.SetSafeCloseDelay(1) / 256)
        Struct(43) = (settings.SetSafeCloseDelay(2) Mod 256)
        Struct(44) = Fix(settings.SetSafeCloseDelay(2) / 256)
        Struct(45) = (settings.SetSafeCloseDelay(3) Mod 256)
        Struct(46) = Fix(settings.SetSafeCloseDelay(3) / 256)
        Return Struct
    End Function


    ''' <summary>
    ''' Asks the user to confirm an action before a device exchange, using string 73 as the question
    ''' and the clicked control's text as the caption.
    ''' </summary>
    Function Confirm(ByVal contrl As Control) As Boolean
        Dim DialogResult As System.Windows.Forms.DialogResult
        DialogResult = MessageBox.Show(LanguageString(73, LCID_), contrl.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
        ' Lets the form repaint where the dialog was before the caller starts its long exchange.
        Application.DoEvents()
        ' Only an explicit No cancels; the box offers just Yes and No.
        If (DialogResult = System.Windows.Forms.DialogResult.No) Then Return False Else Return True
    End Function


    ''' <summary>
    ''' Writes the edited Settings to the device as a single CMD_WRITE_SETTINGS packet, with
    ''' retries, and refreshes the status only after an acknowledged write.
    ''' </summary>
    Private Sub cmd_Validation_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmd_Validation.Click
        Dim i As Integer
        If CommPort_Free_Flag = False Then Exit Sub
        If Confirm(cmd_Validation) = False Then Exit Sub
        'sendsettings
        Dim RequestData As Byte() = Convert_Device_Settings_To_Bytes(Settings)
        Dim packet_type As Byte = CMD_WRITE_SETTINGS
        Dim recivedBuf() As Byte

        ' One packet only, so the loop runs once and the progress bar never moves past 0.
        Dim total_len As UShort = 1

        lbl_Status_Message.Text = LanguageString(66, LCID_)
        ToolStripProgressBar1.Maximum = total_len
        ToolStripProgressBar1.Value = 0
        ToolStripProgressBar1.Visible = True

        lbl_RxT.Visible = True
        lbl_TxT.Visible = True

        ' Marks the port busy and restarts the busy timer with the setting in seconds turned into
        ' milliseconds, e.g. 5 gives 5000.
        CommPort_Free_Timer.Stop()
        CommPort_Free_Timer.Interval = CommPort_Free_Time_Setting * 1000
        CommPort_Free_Flag = False
        CommPort_Free_Timer.Start()

        For i = 0 To (total_len - 1)
            ' counterX counts the remaining attempts: with ActionRepeatNumber 3 the packet is sent
            ' at most three times, logged as repeat 0, 1 and 2.
            Dim counterX As UInteger = My.Settings.ActionRepeatNumber
            Dim Ack_Okay As Boolean = False
            Do
                Dim Local_Timer1 As New Stopwatch
                Local_Timer1.Start()
                ' Busy-wait that calls DoEvents so the window stays responsive; other handlers can
                ' run meanwhile, which is why they test CommPort_Free_Flag first.
                Do Until (Local_Timer1.ElapsedMilliseconds >= ACK_TIME)
                    Application.DoEvents()
                Loop
                Local_Timer1.Stop()

                ' Leaving the For loop here keeps i below total_len, so the Get_Status call at the
                ' end is skipped.
                If CommPort.IsOpen = False Then Exit For 'глюк последовательного порта, а такое в природе случаеться (при переподключении виртуьального COM-порта)

                ' For the 47-byte block, Fix(47 / 256) gives 0 for the fifth argument; the length
                ' is also passed Mod PAGE_SIZE and in full. A failed send abandons the write with
                ' no retry.
                If SendCommPort(SetPacket_DevMes(i, 1, 224, packet_type, Fix(RequestData.Length / 256), (RequestData.Length Mod PAGE_SIZE), RequestData.Length, RequestData)) = False Then Exit For

                Local_Timer1.Start()
                ' Gives the device PAGE_RW_TIME to handle the packet before the reply is read.
                Do Until (Local_Timer1.ElapsedMilliseconds >= PAGE_RW_TIME)
                    Application.DoEvents()
                Loop
                Local_Timer1.Stop()
                LoggerWrite(Color.Yellow, "Send command:", "CMD_WRITE_SETTINGS = " & (i + 1).ToString & " / " & total_len.ToString & " / repeat: " & (My.Settings.ActionRepeatNumber - counterX))

                ' The buffer is reallocated on every attempt, so a reply from an earlier attempt
                ' is never judged again.
                ReDim recivedBuf(LEN_ACK)
                Try
                    ' If the read throws, the exception is only logged and recivedBuf stays the
                    ' zero-filled array from ReDim, which RecivingProccess then judges.
                    recivedBuf = GetSerialData(LEN_ACK)
                Catch ex As Exception
                    LoggerWrite(Color.Pink, "No Command Ack!", " repeat: " & (My.Settings.ActionRepeatNumber - counterX))
                End Try
                counterX -= 1
                Ack_Okay = RecivingProccess(recivedBuf, i)
            Loop Until Ack_Okay Or (counterX <= 0)

            If Ack_Okay Then
                LoggerWrite(Color.LimeGreen, "Command Ack: OK!", "")
            Else
                LoggerWrite(Color.Pink, "No Command Ack! ", " Exit !")
                ' String 4 is shown when all attempts fail.
                lbl_Status_Message.Text = LanguageString(4, LCID_)
                Exit For
            End If
            ToolStripProgressBar1.Value = i
        Next

        ' Both the completed and the abandoned path reach here, since every Exit For lands after
        ' the loop, so the port is always marked free again.
        ToolStripProgressBar1.Value = 0
        ToolStripProgressBar1.Visible = False

        CommPort_Free_Flag = True
        CommPort_Free_Timer.Stop()

        ' A For loop that runs to its end leaves i at end plus one, here 1 = total_len; any Exit
        ' For leaves i at 0, so the status refresh follows only an acknowledged write.
        If i = total_len Then Get_Status()

    End Sub

    ''' <summary>
    ''' Sends CMD_RQ_INIT_SETTINGS with the same retry pattern as the settings write; nothing in the
    ''' local Settings is changed here, and Get_Status follows an acknowledged request.
    ''' </summary>
    Private Sub cmd_RestoreSettings_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmd_RestoreSettings.Click
        Dim i As Integer = 0

        If CommPort_Free_Flag = False Then Exit Sub
        If Confirm(cmd_RestoreSettings) = False Then Exit Sub


        CommPort_Free_Timer.Stop()
        CommPort_Free_Timer.Interval = CommPort_Free_Time_Setting * 1000
        CommPort_Free_Flag = False
        CommPort_Free_Timer.Start()

        ' A 15-byte zero payload; the packet's length arguments are all zero.
        Dim RequestData(14) As Byte
        Dim packet_type As Byte = CMD_RQ_INIT_SETTINGS
        Dim total_len As UShort = 1

        lbl_Status_Message.Text = LanguageString(67, LCID_)
        ToolStripProgressBar1.Maximum = total_len
        ToolStripProgressBar1.Value = 0
        ToolStripProgressBar1.Visible = True

        lbl_RxT.Visible = True
        lbl_TxT.Visible = True

        For i = 0 To (total_len - 1)
            Dim counterX As UInteger = My.Settings.ActionRepeatNumber
            Dim Ack_Okay As Boolean = False
            Do

                Dim Local_Timer1 As New Stopwatch
                Local_Timer1.Start()
                Do Until (Local_Timer1.ElapsedMilliseconds >= ACK_TIME)
                    Application.DoEvents()
                Loop
                Local_Timer1.Stop()

                If CommPort.IsOpen = False Then
                    Exit For 'глюк последовательного порта, а такое в природе случаеться (при переподключении виртуьального COM-порта)
                End If

                If SendCommPort(SetPacket_DevMes(i, 1, 224, packet_type, 0, 0, 0, RequestData)) = False Then Exit For
                LoggerWrite(Color.Yellow, "Send command:", "CMD_RQ_INIT_SETTINGS = " & (i + 1).ToString & " / " & total_len.ToString & " / repeat: " & (My.Settings.ActionRepeatNumber - counterX))
                Local_Timer1.Start()
                ' This handler waits ACK_TIME, not PAGE_RW_TIME, between sending and reading.
                Do Until (Local_Timer1.ElapsedMilliseconds >= ACK_TIME)
                    Application.DoEvents()
                Loop
                Local_Timer1.Stop()

                Try
                    ' RequestData is reused as the receive buffer, so a repeat attempt passes the
                    ' previous reply, or the unchanged buffer when the read throws, to
                    ' SetPacket_DevMes.
                    RequestData = GetSerialData(LEN_ACK)
                Catch ex As Exception
                    LoggerWrite(Color.Pink, "No Command Ack!", " repeat: " & (My.Settings.ActionRepeatNumber - counterX))
                End Try
                counterX -= 1
                Ack_Okay = RecivingProccess(RequestData, i)
            Loop Until Ack_Okay Or (counterX <= 0)

            If Ack_Okay Then
                LoggerWrite(Color.LimeGreen, "Command Ack: OK!", "")
            Else
                LoggerWrite(Color.Pink, "No Command Ack! ", " Exit !")
                lbl_Status_Message.Text = LanguageString(4, LCID_)
                Exit For
            End If
            ToolStripProgressBar1.Value = i
        Next

        ToolStripProgressBar1.Value = 0
        ToolStripProgressBar1.Visible = False

        CommPort_Free_Flag = True
        CommPort_Free_Timer.Stop()
        ' Same completion test as the settings write: i equals total_len only when no Exit For
        ' ran.
        If i = total_len Then Get_Status()

    End Sub

    ''' <summary>
    ''' Uploads a firmware file in two passes: it writes every page, then reads every page back, and
    ''' calls UpdateFirmWare only when the read-back equals the file bytes.
    ''' </summary>
    Private Sub cmd_FirmWareDownLoad_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmd_FirmWareDownLoad.Click
        Dim total_len As UShort
        Dim i As Integer
        If CommPort_Free_Flag = False Then Exit Sub
        If Confirm(cmd_FirmWareDownLoad) = False Then Exit Sub
        'Send FirmWare
        Dim FirmWareBuffer As Byte() = Convert_encFile_binDataField()
        ' Convert_encFile_binDataField returning Nothing rejects the file before any port traffic.
        If FirmWareBuffer Is Nothing Then
            LoggerWrite(Color.Pink, "Error:", "This is not valid FirmWare file!")
            MsgBox(LanguageString(69, LCID_), MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        ' The button stays disabled through both passes and is enabled again at the end of either
        ' branch.
        cmd_FirmWareDownLoad.Enabled = False

        Dim RequestData() As Byte 'for tmpBytes
        Dim pack_len As UShort = PAGE_SIZE
        Dim packet_type As Byte = CMD_WRITE_FIRM_PAGE256
        Dim recivedBuf() As Byte

        ' Only whole pages are counted: a 1000-byte buffer with 256-byte pages gives Fix(3.9) = 3
        ' pages.
        total_len = Fix(FirmWareBuffer.Length / pack_len)
        ReDim RequestData((pack_len - 1))
        ReDim recivedBuf(LEN_ACK)

        ' The maximum is the last page index, because the bar is set to i after each page.
        ToolStripProgressBar1.Maximum = total_len - 1
        ToolStripProgressBar1.Value = 0
        ToolStripProgressBar1.Visible = True

        lbl_RxT.Visible = True
        lbl_TxT.Visible = True

        lbl_Status_Message.Text = LanguageString(70, LCID_)
        For i = 0 To (total_len - 1)

            ' The busy timer is restarted for every page, so its window applies to each page
            ' rather than to the whole upload.
            CommPort_Free_Timer.Stop()
            CommPort_Free_Timer.Interval = CommPort_Free_Time_Setting * 1000
            CommPort_Free_Flag = False
            CommPort_Free_Timer.Start()

            ' Copies page i from offset i * pack_len, e.g. page 2 of 256-byte pages starts at byte
            ' 512.
            Buffer.BlockCopy(FirmWareBuffer, i * pack_len, RequestData, 0, pack_len)
            Dim counter As UInteger = My.Settings.ActionRepeatNumber
            Dim Ack_Okay As Boolean = False
            Do

                Dim Local_Timer1 As New Stopwatch
                Local_Timer1.Start()
                Do Until (Local_Timer1.ElapsedMilliseconds >= ACK_TIME)
                    Application.DoEvents()
                Loop
                Local_Timer1.Stop()

                If CommPort.IsOpen = False Then Exit For 'глюк последовательного порта, а такое в природе случаеться (при переподключении виртуьального COM-порта)

                ' The page number is split into Fix(i / 256) and i Mod PAGE_SIZE, so page 3 gives
                ' 0 and 3 whenever PAGE_SIZE exceeds 3; the length argument is the full page size.
                If SendCommPort(SetPacket_DevMes(i, 1, 224, packet_type, Fix(i / 256), (i Mod PAGE_SIZE), pack_len, RequestData)) = False Then Exit For

                Local_Timer1.Start()
                Do Until (Local_Timer1.ElapsedMilliseconds >= PAGE_RW_TIME)
                    Application.DoEvents()
                Loop
                Local_Timer1.Stop()

                LoggerWrite(Color.Yellow, "Send command:", "CMD_WRITE_FIRMWARE PAGE = " & (i + 1).ToString & " / " & total_len.ToString & " / repeat: " & (My.Settings.ActionRepeatNumber - counter))
                Try
                    recivedBuf = GetSerialData(LEN_ACK)
                Catch ex As Exception
                    LoggerWrite(Color.Pink, "No Command Ack!", " repeat: " & (My.Settings.ActionRepeatNumber - counter))
                End Try
                counter -= 1
                Ack_Okay = RecivingProccess(recivedBuf, i)
            Loop Until Ack_Okay Or (counter <= 0)

            If Ack_Okay Then
                LoggerWrite(Color.LimeGreen, "Command Ack: OK!", "")
            Else
                LoggerWrite(Color.Pink, "No Command Ack! ", " Exit !")
                lbl_Status_Message.Text = LanguageString(4, LCID_)
                Exit For
            End If

            ToolStripProgressBar1.Value = i
        Next

        ' The read-back pass runs only when the write loop finished every page.
        If i = total_len Then
            'checksumm
            lbl_Status_Message.Text = LanguageString(71, LCID_)
            ' Reallocated to LEN_FIRM_PAGE + 1 bytes and sent as the payload of each read request,
            ' with a length argument of zero.
            recivedBuf = New Byte(LEN_FIRM_PAGE) {}
            packet_type = CMD_READ_FIRM_PAGE256
            ' recived_data starts empty for this pass; it is the array compared with the firmware
            ' buffer afterwards.
            ReDim recived_data(-1)
            For i = 0 To (total_len - 1)

                CommPort_Free_Timer.Stop()
                CommPort_Free_Timer.Interval = CommPort_Free_Time_Setting * 1000
                CommPort_Free_Flag = False
                CommPort_Free_Timer.Start()

                Dim counter As UInteger = My.Settings.ActionRepeatNumber
                Dim Ack_Okay As Boolean = False
                Do

                    Dim Local_Timer1 As New Stopwatch
                    Local_Timer1.Start()
                    Do Until (Local_Timer1.ElapsedMilliseconds >= ACK_TIME)
                        Application.DoEvents()
                    Loop
                    Local_Timer1.Stop()

                    If CommPort.IsOpen = False Then Exit For 'глюк последовательного порта, а такое в природе случаеться (при переподключении виртуьального COM-порта)

                    If SendCommPort(SetPacket_DevMes(i, 1, 224, packet_type, Fix(i / 256), (i Mod PAGE_SIZE), 0, recivedBuf)) = False Then Exit For

                    Local_Timer1.Start()
                    Do Until (Local_Timer1.ElapsedMilliseconds >= PAGE_RW_TIME)
                        Application.DoEvents()
                    Loop
                    Local_Timer1.Stop()

                    LoggerWrite(Color.Yellow, "Send command:", "CMD_READ_FIRMWARE PAGE = " & (i + 1).ToString & " / " & total_len.ToString & " / repeat: " & (My.Settings.ActionRepeatNumber - counter))
                    Try
                        ' Each read expects LEN_FIRM_PAGE bytes instead of an acknowledgement of
                        ' LEN_ACK bytes.
                        recivedBuf = GetSerialData(LEN_FIRM_PAGE)
                    Catch ex As Exception
                        LoggerWrite(Color.Pink, "No Command Ack!", " repeat: " & (My.Settings.ActionRepeatNumber - counter))
                    End Try
                    counter -= 1
                    Ack_Okay = RecivingProccess(recivedBuf, i)
                Loop Until Ack_Okay Or (counter <= 0)

                If Ack_Okay Then
                    LoggerWrite(Color.LimeGreen, "Command Ack: OK!", "")
                Else
                    LoggerWrite(Color.Pink, "No Command Ack! ", " Exit !")
                    lbl_Status_Message.Text = LanguageString(4, LCID_)
                    Exit For
                End If
                ToolStripProgressBar1.Value = i
            Next

            ToolStripProgressBar1.Visible = False
            lbl_RxT.Visible = False
            lbl_TxT.Visible = False

            CommPort_Free_Flag = True
            CommPort_Free_Timer.Stop()
            ' The comparison runs only when every page was read back; an interrupted read pass
            ' ends without a result message.
            If i = total_len Then
                If Compare_Arrays(FirmWareBuffer, recived_data) Then
                    LoggerWrite(Color.Yellow, "Command OK:", " FirmWare equal !")
                    lbl_Status_Message.Text = LanguageString(10, LCID_)
                    ' Reached only after a full write and a matching read-back.
                    UpdateFirmWare()
                Else
                    LoggerWrite(Color.Pink, "Command Abort:", " FirmWare no equal !")
                    lbl_Status_Message.Text = LanguageString(11, LCID_)
                End If
            End If

        Else
            ' The write pass stopped early; the indicators are hidden and no read-back is
            ' attempted.
            ToolStripProgressBar1.Visible = False
            lbl_RxT.Visible = False
            lbl_TxT.Visible = False
        End If

        cmd_FirmWareDownLoad.Enabled = True
    End Sub


    ''' <summary>
    ''' When the password wait runs out, the entered text is cleared and the password button
    ''' disabled; the interval is reset from Wait_for_Password seconds for the next start.
    ''' </summary>
    Private Sub Password_Timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Password_Timer.Tick
        Password_Timer.Stop()
        Password_Timer.Interval = My.Settings.Wait_for_Password * 1000
        cmd_Password.Enabled = False
        ' Clearing the text raises TextChanged with empty text, which returns at once, so the
        ' timer stays stopped until the user types again.
        txt_Password.Text = ""
    End Sub

    Private Sub txt_Password_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Password.Enter

    End Sub

    Private Sub txt_Password_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txt_Password.KeyDown
        ' Enter resets the activity counter and sets Rq_Send_Password_Flag for other code to act
        ' on; nothing is sent from this handler.
        If e.KeyCode = Keys.Enter Then
            Activity_Counter = Activity_Counter_Setting
            Rq_Send_Password_Flag = True
        End If
    End Sub

    Private Sub txt_Password_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txt_Password.TextChanged
        ' Every non-empty edit restarts the countdown, so the password is cleared
        ' Wait_for_Password seconds after the last keystroke.
        If txt_Password.Text = "" Then Exit Sub
        Password_Timer.Stop()
        Password_Timer.Interval = My.Settings.Wait_for_Password * 1000
        Password_Timer.Start()
        cmd_Password.Enabled = True
    End Sub

#Region "ImedeOpen CheckBockStatus control"
    ''' <summary>
    ''' Each of the five checkboxes switches its own open button's caption between strings 80
    ''' (checked) and 79 (unchecked).
    ''' </summary>
    Private Sub chk_OpenImed1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_OpenImed1.CheckedChanged
        If chk_OpenImed1.CheckState = CheckState.Checked Then cmd_Open1.Text = LanguageString(80, LCID_) Else cmd_Open1.Text = LanguageString(79, LCID_)
    End Sub
    Private Sub chk_OpenImed2_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_OpenImed2.CheckedChanged
        If chk_OpenImed2.CheckState = CheckState.Checked Then cmd_Open2.Text = LanguageString(80, LCID_) Else cmd_Open2.Text = LanguageString(79, LCID_)
    End Sub
    Private Sub chk_OpenImed3_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_OpenImed3.CheckedChanged
        If chk_OpenImed3.CheckState = CheckState.Checked Then cmd_Open3.Text = LanguageString(80, LCID_) Else cmd_Open3.Text = LanguageString(79, LCID_)
    End Sub
    Private Sub chk_OpenImed4_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_OpenImed4.CheckedChanged
        If chk_OpenImed4.CheckState = CheckState.Checked Then cmd_Open4.Text = LanguageString(80, LCID_) Else cmd_Open4.Text = LanguageString(79, LCID_)
    End Sub
    Private Sub chk_OpenImedAll_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_OpenImedAll.CheckedChanged
        If chk_OpenImedAll.CheckState = CheckState.Checked Then cmd_OpenAll.Text = LanguageString(80, LCID_) Else cmd_OpenAll.Text = LanguageString(79, LCID_)
    End Sub
#End Region ''ImedeOpen CheckBockStatus control

End Class
