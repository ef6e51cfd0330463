Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads a UInt16, low byte first, from the status page.
    ''' </summary>
    Private Function StatusWord(ByVal page() As Byte, ByVal offset As Integer) As UInt16
        ' Assembles the word from two bytes, low byte first, using Integer arithmetic: bytes 52
        ' and 18 give 52 + 18 * 256 = 4660. Both offset and offset + 1 must lie inside the page.
        Return CUShort(page(offset) + page(offset + 1) * 256)
    End Function

    ''' <summary>
    ''' The caption of an open button: Cancel while an open delay runs, else the one its "A" box
    ''' chooses.
    ''' </summary>
    Private Function OpenCaption(ByVal delay_running As Boolean, ByVal imed_box As CheckBox) As String
        ' A running open delay takes priority over the check box, so the caption is Cancel
        ' whatever the box holds.
        If delay_running Then Return LanguageString(82, LCID_)
        If imed_box.Checked Then Return LanguageString(80, LCID_)
        Return LanguageString(79, LCID_)
    End Function

    ''' <summary>
    ''' Fills the program from a status page: settings, users and rights, the logged-in user, the
    ''' safes, the event log counters and the version. MakeStatus_Flag is True for the duration.
    ''' </summary>
    Public Sub Proccess_Status(ByVal page() As Byte)
        Dim s As Integer
        ' Cleared only at the end of the method, so it stays True while every control below is
        ' being written.
        MakeStatus_Flag = True

        ' Settings, in the layout of Convert_Device_Settings_To_Bytes.
        Settings.Enable_Blinker = page(STATUS_SETTINGS + 1) <> 0
        ' Numeric settings take the raw byte. Each Boolean setting is True for any non-zero byte.
        Settings.lng = page(STATUS_SETTINGS + 2)
        Settings.Min_Code_Length = page(STATUS_SETTINGS + 3)
        Settings.Alarm_Code = page(STATUS_SETTINGS + 4)
        Settings.Silent_Alarm = page(STATUS_SETTINGS + 5) <> 0
        Settings.Ext_Alarm = page(STATUS_SETTINGS + 6) <> 0
        Settings.Alarm_Time = page(STATUS_SETTINGS + 7)
        Settings.Open_Time = page(STATUS_SETTINGS + 8)
        Settings.Safe_Count = page(STATUS_SETTINGS + 9)
        Settings.Rq_Repeat_Code = page(STATUS_SETTINGS + 10) <> 0
        Settings.Failed_Time = page(STATUS_SETTINGS + 11)
        Settings.Key_Sound = page(STATUS_SETTINGS + 12) <> 0
        Settings.Open_Sound = page(STATUS_SETTINGS + 13) <> 0
        Settings.Close_Sound = page(STATUS_SETTINGS + 14) <> 0
        ' Each per-safe array takes four words, eight bytes, starting at offsets +15, +23, +31 and
        ' +39. For s = 2 the open delay comes from bytes +19 and +20.
        For s = 0 To 3
            Settings.SetSafeOpenDelay(s) = StatusWord(page, STATUS_SETTINGS + 15 + 2 * s)
            Settings.SetAlarmLockTime(s) = StatusWord(page, STATUS_SETTINGS + 23 + 2 * s)
            Settings.SetImediateOpenDelay(s) = StatusWord(page, STATUS_SETTINGS + 31 + 2 * s)
            Settings.SetSafeCloseDelay(s) = StatusWord(page, STATUS_SETTINGS + 39 + 2 * s)
        Next
        ' Color.Empty and the window colour replace the pink marks that a file load sets. The
        ' validation button is shown only after such a load.
        Show_Settings(Color.Empty, SystemColors.Window, SystemColors.Window)
        cmd_Validation.Visible = False

        ' Users and rights.
        Selected_Rights = New Byte(15) {}
        ' There is one rights byte per user. User n uses index n - 1 (see below). The selected
        ' user's rights are refreshed only when the combo has a selection, since SelectedIndex is
        ' -1 otherwise.
        Buffer.BlockCopy(page, STATUS_USER_RIGHTS, Selected_Rights, 0, 16)
        If cmb_Select_User.SelectedIndex >= 0 Then Set_Selected_Rights(CUShort(cmb_Select_User.SelectedIndex))

        ' The logged-in user and its rights.
        Dim user As Byte = page(STATUS_LOGGED_USER)
        Dim rights As Byte = 0
        If user > 0 Then
            ' User numbers 1 to 16 map to indexes 0 to 15. User 0 means nobody is logged in and
            ' leaves rights at 0.
            rights = Selected_Rights(user - 1)
            lbl_UserId.Text = user.ToString
        Else
            lbl_UserId.Text = ""
        End If
        ' From the top bit down, the bits are I, B, P, A, then safes 4 to 1. For example, &H91
        ' sets I, A and S1.
        Rights_I = (rights And &H80) <> 0
        Rights_B = (rights And &H40) <> 0
        Rights_P = (rights And &H20) <> 0
        Rights_A = (rights And &H10) <> 0
        Rights_S4 = (rights And &H8) <> 0
        Rights_S3 = (rights And &H4) <> 0
        Rights_S2 = (rights And &H2) <> 0
        Rights_S1 = (rights And &H1) <> 0
        chk_I.Checked = Rights_I
        chk_B.Checked = Rights_B
        chk_P.Checked = Rights_P
        chk_A.Checked = Rights_A
        chk_S4.Checked = Rights_S4
        chk_S3.Checked = Rights_S3
        chk_S2.Checked = Rights_S2
        chk_S1.Checked = Rights_S1

        ' The password group blinks while nobody is logged in; Blinker_Timer_Tick stops it on the
        ' "Change user" caption once the flag is cleared.
        Blinker_Enable_Flag = (user = 0)
        If Blinker_Enable_Flag Then
            Blinker_Timer.Start()
        ElseIf Not Blinker_Timer.Enabled Then
            grpbox_Password.Text = LanguageString(100, LCID_)
        End If
        grpbox_Password.Enabled = True
        grpbox_User.Enabled = True

        ' Safe operations.
        Dim safe_rights() As Boolean = {Rights_S1, Rights_S2, Rights_S3, Rights_S4}
        Dim open_groups() As GroupBox = {grpbox_Open1, grpbox_Open2, grpbox_Open3, grpbox_Open4}
        Dim open_buttons() As Button = {cmd_Open1, cmd_Open2, cmd_Open3, cmd_Open4}
        ' The fifth box belongs to Open All. The per-safe loop indexes only the first four, while
        ' the loop further down enables all five.
        Dim imed_boxes() As CheckBox = {chk_OpenImed1, chk_OpenImed2, chk_OpenImed3, chk_OpenImed4, chk_OpenImedAll}
        Dim status_labels() As Label = {lbl_SafeStatus1, lbl_SafeStatus2, lbl_SafeStatus3, lbl_SafeStatus4}
        Dim setting_groups() As GroupBox = {grpbox_Safe0, grpbox_Safe1, grpbox_Safe2, grpbox_Safe3}
        Dim any_safe As Boolean = False
        Dim any_delay As Boolean = False
        For s = 0 To 3
            Dim state As Byte = page(STATUS_SAFE_STATE + s)
            Dim seconds As String = StatusWord(page, STATUS_SAFE_SECONDS + 2 * s).ToString
            Dim may_open As Boolean = safe_rights(s) And (Rights_I Or Rights_A) And (s < Settings.Safe_Count)
            open_groups(s).Enabled = may_open
            any_safe = any_safe Or may_open
            open_buttons(s).Enabled = True
            open_buttons(s).Text = OpenCaption(state = SAFE_OPEN_DELAY, imed_boxes(s))
            any_delay = any_delay Or (state = SAFE_OPEN_DELAY)
            Select Case state
                Case SAFE_OPEN_DELAY
                    ' The seconds word is shown in front of the state text. The must-close state
                    ' shows no count.
                    status_labels(s).Text = seconds + LanguageString(84, LCID_)
                Case SAFE_OPENED
                    status_labels(s).Text = seconds + LanguageString(85, LCID_)
                Case SAFE_LOCKED
                    status_labels(s).Text = seconds + LanguageString(86, LCID_)
                Case SAFE_MUST_CLOSE
                    status_labels(s).Text = LanguageString(83, LCID_)
                Case Else
                    status_labels(s).Text = ""
            End Select
            ' Each safe's delay settings need the P right and, like opening, a safe within
            ' Safe_Count.
            setting_groups(s).Enabled = Rights_P And (s < Settings.Safe_Count)
        Next
        ' The Open All group is enabled if at least one safe can be opened. Its caption switches
        ' to Cancel if any safe is in its open delay.
        grpbox_OpenAll.Enabled = any_safe
        cmd_OpenAll.Enabled = True
        cmd_OpenAll.Text = OpenCaption(any_delay, chk_OpenImedAll)
        For Each imed_box As CheckBox In imed_boxes
            imed_box.Enabled = Rights_A
        Next
        ' The alarm button needs a logged-in user.
        cmd_Alarm.Enabled = (user > 0)

        ' Settings with the P right, users and codes with the B right.
        grpbox_Setting.Enabled = Rights_P
        grpbox_SpecSettings.Enabled = Rights_P
        cmd_settings_save.Enabled = Rights_P
        cmd_settings_load.Enabled = Rights_P
        cmd_settings_read.Enabled = Rights_P
        grpbox_Codes.Enabled = Rights_B
        grpbox_UserRights.Enabled = Rights_B
        grpbox_NewPassword.Enabled = Rights_B

        ' Event log counters.
        lbl_TotalRecords.Text = StatusWord(page, STATUS_TOTAL_EVENTS).ToString
        ' These counters are kept in fields as well as shown. start_pointer is a single byte, the
        ' rest are words.
        records_number = StatusWord(page, STATUS_RECORDS_NUMBER)
        lbl_Records.Text = records_number.ToString
        start_page = StatusWord(page, STATUS_START_PAGE)
        end_page = StatusWord(page, STATUS_END_PAGE)
        start_pointer = page(STATUS_START_POINTER)
        logg_pages = StatusWord(page, STATUS_LOGG_PAGES)
        cmd_read_SafeLogg.Enabled = True

        ' Reads LEN_VERSION bytes as ASCII and trims surrounding spaces.
        lbl_Version.Text = System.Text.Encoding.ASCII.GetString(page, STATUS_VERSION, LEN_VERSION).Trim

        MakeStatus_Flag = False
    End Sub

    ''' <summary>
    ''' The status request of Get_Status without Init_Status, the progress bar, status messages or
    ''' the "Program continue?" prompt. Returns at once while the port is busy or closed.
    ''' </summary>
    Sub Silent_Get_Status()
        Dim cmd_repeat_counter As UInt32
        Dim FrameSending(0) As Byte

        ' Nothing is sent while another exchange holds the port or the port is closed.
        If CommPort_Free_Flag = False Then Exit Sub
        If CommPort.IsOpen = False Then Exit Sub

        ' Claims the port and restarts the timer with the setting in seconds converted to
        ' milliseconds: 5 gives 5000. The port is released again at the end.
        CommPort_Free_Timer.Stop()
        CommPort_Free_Timer.Interval = CommPort_Free_Time_Setting * 1000
        CommPort_Free_Flag = False
        CommPort_Free_Timer.Start()

        ' The counter is decremented after each attempt, so a setting of 3 sends the request at
        ' most three times.
        cmd_repeat_counter = My.Settings.ActionRepeatNumber
        Do
            ' A failed send ends the loop without a retry.
            If Not SendCommPort(SetPacket_DevMes(0, 1, &HE0, CMD_READ_STATUS_PAGE, 0, 0, 0, FrameSending)) Then Exit Do

            ' Waits STATUS_PAGE_READ_TIME milliseconds while still pumping UI events, so the form
            ' stays responsive.
            Dim watch As New Stopwatch
            watch.Start()
            While watch.ElapsedMilliseconds < STATUS_PAGE_READ_TIME
                Application.DoEvents()
            End While
            watch.Stop()

            ' If the read throws, FrameSending keeps its earlier contents. RecivingProccess judges
            ' that buffer, and a rejected frame triggers another attempt.
            Try
                FrameSending = GetSerialData(LEN_STATUS_PAGE)
            Catch ex As Exception
            End Try
            cmd_repeat_counter -= 1
        Loop While (RecivingProccess(FrameSending, 0) = False) And (cmd_repeat_counter > 0)

        ' Releases the port whether the status was received, retries ran out or the send failed.
        CommPort_Free_Flag = True
        CommPort_Free_Timer.Stop()
    End Sub

End Class
