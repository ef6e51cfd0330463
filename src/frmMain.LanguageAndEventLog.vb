' Puts the main form's captions into the saved language and fills the serial-port and language
' menus. It switches the serial port and returns the settings view to a blank, unknown state. It
' turns the safe's event log, held in recived_data as 16-byte records, into grid rows, and sends a
' log-reset command to the device. LngSettings sets LngSettingsFlag while it rebuilds the combo
' boxes, so the two SelectedIndexChanged handlers ignore those changes and react only to the user.
' Proccess_EventLogg reads recived_data and then empties it on both of its return paths, so each
' buffer is shown once.
Imports System.IO.Ports

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Public Sub LngSettings()

        ' The port names are read before the flag is set and before the combo is cleared, so the
        ' list shows the ports present at this moment.
        Dim commports As String() = SerialPort.GetPortNames()

        ' While this is True, the cmb_CommPort and cmb_Language change handlers exit at once, so
        ' the Clear, AddRange and SelectedIndex calls below neither reopen the port nor save the
        ' language again; it is cleared at the end of this method.
        LngSettingsFlag = True

        ' LCID_ is 1-based and is used both to pick strings and, minus one, as the language combo
        ' index.
        LCID_ = My.Settings.LCID

        ToolStripDropDownButton1.ToolTipText = LanguageString(37, LCID_)

        'setup comm port menu

        cmb_CommPort.Items.Clear()
        cmb_CommPort.Items.AddRange(commports)
        ' If the saved port is not among the current names, no entry is selected, yet lbl_CommPort
        ' below still shows the saved name.
        For i As Integer = commports.GetLowerBound(0) To commports.GetUpperBound(0)
            ' The listed port with the saved name is selected.
            If commports(i) = My.Settings.CommPort Then
                cmb_CommPort.SelectedIndex = i
                Exit For
            End If
        Next

        ' The label shows the saved setting, not necessarily the port that is open.
        lbl_CommPort.Text = My.Settings.CommPort


        cmb_Language.Items.Clear()
        ' Four language names are listed, so LCID_ must be 1 to 4; for example, LCID_ 3 selects
        ' index 2, the entry built from LanguageString(2). A value outside that range makes the
        ' SelectedIndex assignment throw ArgumentOutOfRangeException.
        cmb_Language.Items.AddRange(New Object() {LanguageString(0, LCID_), LanguageString(1, LCID_), LanguageString(2, LCID_), LanguageString(3, LCID_)})
        cmb_Language.SelectedIndex = LCID_ - 1


        Menu_Refresh.Text = LanguageString(34, LCID_)
        Menu_Languages.Text = LanguageString(35, LCID_)
        Menu_CommPort.Text = LanguageString(36, LCID_)

        'Main Form
        grpbox_Open1.Text = "1. " + LanguageString(77, LCID_)
        ' The open-button caption follows its immediate-open checkbox: string 80 when it is
        ' checked, 79 otherwise. The same rule repeats for groups 2 to 4 and for the open-all
        ' group.
        If chk_OpenImed1.CheckState = CheckState.Checked Then
            cmd_Open1.Text = LanguageString(80, LCID_)
        Else
            cmd_Open1.Text = LanguageString(79, LCID_)
        End If

        grpbox_Open2.Text = "2. " + LanguageString(77, LCID_)
        If chk_OpenImed2.CheckState = CheckState.Checked Then
            cmd_Open2.Text = LanguageString(80, LCID_)
        Else
            cmd_Open2.Text = LanguageString(79, LCID_)
        End If

        grpbox_Open3.Text = "3. " + LanguageString(77, LCID_)
        If chk_OpenImed3.CheckState = CheckState.Checked Then
            cmd_Open3.Text = LanguageString(80, LCID_)
        Else
            cmd_Open3.Text = LanguageString(79, LCID_)
        End If

        grpbox_Open4.Text = "4. " + LanguageString(77, LCID_)
        If chk_OpenImed4.CheckState = CheckState.Checked Then
            cmd_Open4.Text = LanguageString(80, LCID_)
        Else
            cmd_Open4.Text = LanguageString(79, LCID_)
        End If

        grpbox_OpenAll.Text = LanguageString(78, LCID_)
        If chk_OpenImedAll.CheckState = CheckState.Checked Then
            cmd_OpenAll.Text = LanguageString(80, LCID_)
        Else
            cmd_OpenAll.Text = LanguageString(79, LCID_)
        End If

        cmd_Alarm.Text = LanguageString(81, LCID_)

        tab_opration.Text = LanguageString(74, LCID_)
        grpbox_SafeOperations.Text = LanguageString(74, LCID_)

        ' The password group title depends on Blinker_Enable_Flag, string 75 when it is set and
        ' 100 otherwise.
        If Blinker_Enable_Flag = True Then
            grpbox_Password.Text = LanguageString(75, LCID_)
        Else
            grpbox_Password.Text = LanguageString(100, LCID_)
        End If

        grpbox_User.Text = LanguageString(76, LCID_)

        cmd_SetTime.Text = LanguageString(103, LCID_)

        lbl_SystemLog.Text = LanguageString(101, LCID_)
        tab_settings.Text = LanguageString(40, LCID_)
        grpbox_Settings.Text = LanguageString(41, LCID_)

        lbl_SafeOpenDelay0.Text = LanguageString(42, LCID_)
        lbl_SafeCloseDelay0.Text = LanguageString(43, LCID_)
        lbl_SafeImedDelay0.Text = LanguageString(44, LCID_)
        lbl_SafeLockDelay0.Text = LanguageString(45, LCID_)
        ' Safe groups are shown as numbers 1 to 4 while their controls carry suffixes 0 to 3.
        grpbox_Safe0.Text = "1." + LanguageString(46, LCID_)

        lbl_SafeOpenDelay1.Text = LanguageString(42, LCID_)
        lbl_SafeCloseDelay1.Text = LanguageString(43, LCID_)
        lbl_SafeImedDelay1.Text = LanguageString(44, LCID_)
        lbl_SafeLockDelay1.Text = LanguageString(45, LCID_)
        grpbox_Safe1.Text = "2." + LanguageString(46, LCID_)

        lbl_SafeOpenDelay2.Text = LanguageString(42, LCID_)
        lbl_SafeCloseDelay2.Text = LanguageString(43, LCID_)
        lbl_SafeImedDelay2.Text = LanguageString(44, LCID_)
        lbl_SafeLockDelay2.Text = LanguageString(45, LCID_)
        grpbox_Safe2.Text = "3." + LanguageString(46, LCID_)

        lbl_SafeOpenDelay3.Text = LanguageString(42, LCID_)
        lbl_SafeCloseDelay3.Text = LanguageString(43, LCID_)
        lbl_SafeImedDelay3.Text = LanguageString(44, LCID_)
        lbl_SafeLockDelay3.Text = LanguageString(45, LCID_)
        grpbox_Safe3.Text = "4." + LanguageString(46, LCID_)

        grpbox_SpecSettings.Text = LanguageString(47, LCID_)

        lbl_SafeCount.Text = LanguageString(48, LCID_)
        lbl_MinCodeLenght.Text = LanguageString(49, LCID_)

        lbl_AlarmCode.Text = LanguageString(50, LCID_)
        lbl_AlarmTime.Text = LanguageString(51, LCID_)
        lbl_OpenTime.Text = LanguageString(52, LCID_)
        lbl_ExtAlarm.Text = LanguageString(53, LCID_)
        lbl_EnableBlinker.Text = LanguageString(54, LCID_)
        lbl_LngSelect.Text = LanguageString(55, LCID_)
        lbl_SilentAlarm.Text = LanguageString(56, LCID_)
        lbl_CodeRepeat.Text = LanguageString(57, LCID_)
        lbl_OpenSound.Text = LanguageString(58, LCID_)
        lbl_CloseSound.Text = LanguageString(59, LCID_)
        lbl_KeySound.Text = LanguageString(60, LCID_)

        grpbox_Setting.Text = LanguageString(61, LCID_)

        cmd_Validation.Text = LanguageString(65, LCID_)
        cmd_settings_load.Text = LanguageString(32, LCID_)
        cmd_settings_save.Text = LanguageString(23, LCID_)
        cmd_settings_read.Text = LanguageString(22, LCID_)
        cmd_RestoreSettings.Text = LanguageString(68, LCID_)
        cmd_FirmWareDownLoad.Text = LanguageString(72, LCID_)

        ' The ">" and "<" prefixes are added around the translated text on the navigation buttons.
        cmd_Codes.Text = ">   " + LanguageString(95, LCID_)
        lbl_ProgramTimeout.Text = LanguageString(104, LCID_)
        cmd_Return_Setting.Text = "<   " + LanguageString(92, LCID_)
        cmd_Rights_Validation.Text = ">   " + LanguageString(93, LCID_)
        grpbox_Codes.Text = LanguageString(95, LCID_)
        grpbox_UserRights.Text = LanguageString(96, LCID_)
        grpbox_NewPassword.Text = LanguageString(97, LCID_)

        cmd_DownLoad_Str_Table.Text = LanguageString(30, LCID_)
        cmd_LoadFromFile.Text = LanguageString(32, LCID_)
        cmd_Restore_Str_Table.Text = LanguageString(31, LCID_)
        cmd_SaveToFile.Text = LanguageString(23, LCID_)
        cmd_Read_Str_Table.Text = LanguageString(22, LCID_)

        tab_languages.Text = LanguageString(25, LCID_)
        gprbox_languages.Text = LanguageString(26, LCID_)

        grpbox_TotalRecords.Text = LanguageString(38, LCID_)
        grpbox_Records.Text = LanguageString(39, LCID_)
        cmd_read_SafeLogg.Text = LanguageString(22, LCID_)
        cmd_SaveLogg.Text = LanguageString(23, LCID_)
        tab_safelog.Text = LanguageString(21, LCID_)
        Grpbox_SafeLogg.Text = LanguageString(20, LCID_)
        ' Column 0 holds the record number and keeps its designer header; columns 1 to 4 match the
        ' time, number, event text and detail values that Proccess_EventLogg adds to each row.
        DataGridView_SafeLogg.Columns(1).HeaderText = LanguageString(17, LCID_)
        DataGridView_SafeLogg.Columns(2).HeaderText = LanguageString(16, LCID_)
        DataGridView_SafeLogg.Columns(3).HeaderText = LanguageString(18, LCID_)
        DataGridView_SafeLogg.Columns(4).HeaderText = LanguageString(19, LCID_)

        tab_syslog.Text = LanguageString(101, LCID_)

        ' Pending window messages are handled while LngSettingsFlag is still True, so the form
        ' repaints with the new captions and any handler reached from those messages still exits
        ' early.
        System.Windows.Forms.Application.DoEvents()

        LngSettingsFlag = False

    End Sub

    ''' <summary>
    ''' Re-reads the device state through Get_Status, as the Refresh menu item does.
    ''' </summary>
    Private Sub cmd_Refresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Get_Status()
    End Sub


    Private Sub lbl_Status_Message_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbl_Status_Message.TextChanged
        ' Empty text is ignored here. Any other message restarts the countdown, so a new message
        ' gets the full display time. StatusMessage_Time in settings is in seconds; for example, 5
        ' gives an interval of 5000 ms. The message then takes the place of the port label.
        If lbl_Status_Message.Text <> "" Then
            StatusMessage_Time.Stop()
            StatusMessage_Time.Interval = My.Settings.StatusMessage_Time * 1000
            StatusMessage_Time.Start()
            lbl_Status_Message.Visible = True
            lbl_CommPort.Visible = False
        End If
    End Sub

    Private Sub Menu_Refresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_Refresh.Click
        Get_Status()
    End Sub

    Private Sub cmb_Language_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_Language.SelectedIndexChanged

        ' Skips changes made by LngSettings itself, which would otherwise recurse into
        ' LngSettings.
        If LngSettingsFlag = True Then Exit Sub

        ' The drop-down is closed and repainted before the slower caption rebuild starts.
        ToolStripDropDownButton1.HideDropDown()
        System.Windows.Forms.Application.DoEvents()

        ' The combo index is zero-based and LCID_ is one-based; for example, the third entry
        ' (index 2) stores LCID_ 3. The value is saved before LngSettings rebuilds every caption
        ' with it.
        LCID_ = cmb_Language.SelectedIndex + 1
        My.Settings.LCID = LCID_
        My.Settings.Save()

        LngSettings()
    End Sub

    Private Sub cmb_CommPort_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_CommPort.SelectedIndexChanged

        ' Ignores the selection that LngSettings sets while it fills the list.
        If LngSettingsFlag = True Then Exit Sub

        ToolStripDropDownButton1.HideDropDown()
        System.Windows.Forms.Application.DoEvents()

        ' The old port is closed and disposed, and a new SerialPort is built with 8 data bits, one
        ' stop bit, no parity and COMMPORT_BAUDRATE. The name is assigned last, since an invalid
        ' name can throw. On any failure in this block, the message is shown and the saved port
        ' name is tried again on the new object, and the setting is left unchanged.
        Try
            CommPort.Close()
            CommPort.Dispose()
            CommPort = New SerialPort()

            CommPort.BaudRate = COMMPORT_BAUDRATE
            CommPort.DataBits = 8
            CommPort.StopBits = StopBits.One
            CommPort.Parity = Parity.None

            CommPort.PortName = CStr(Me.cmb_CommPort.SelectedItem)
        Catch ex As Exception
            lbl_Status_Message.Text = ex.Message
            Try
                CommPort.PortName = My.Settings.CommPort
                If CommPort.IsOpen = False Then CommPort.Open()
            Catch ex2 As Exception
                lbl_Status_Message.Text = ex2.Message
            End Try
            Exit Sub
        End Try

        Try
            ' If opening the chosen port fails, the new unopened object stays in CommPort and the
            ' saved setting is not changed.
            If CommPort.IsOpen = False Then CommPort.Open()
        Catch ex As Exception
            lbl_Status_Message.Text = ex.Message
            ToolStripDropDownButton1.HideDropDown()
            Exit Sub
        End Try

        ' The choice is saved only after the port has opened.
        My.Settings.CommPort = CStr(Me.cmb_CommPort.SelectedItem)
        My.Settings.Save()

        ' Setting this text also starts the status-message timer through
        ' lbl_Status_Message_TextChanged.
        lbl_Status_Message.Text = LanguageString(36, LCID_) + ": " + CommPort.PortName
        lbl_CommPort.Text = CommPort.PortName

    End Sub

    ''' <summary>
    ''' Blanks every settings field, resets back colours, marks each option checkbox Indeterminate,
    ''' and disables the user, password and open groups and the log buttons, so no earlier device
    ''' values stay on screen. InitStatus_Flag is True for the whole method and False after it.
    ''' </summary>
    Public Sub Init_Status()
        InitStatus_Flag = True

        ' The system-log checkbox is the one control that keeps a value, taken from the saved
        ' setting.
        If My.Settings.SystemLog = True Then
            chk_SystemLog.CheckState = CheckState.Checked
        Else
            chk_SystemLog.CheckState = CheckState.Unchecked
        End If

        grpbox_User.Enabled = False
        grpbox_Password.Enabled = False
        grpbox_Open1.Enabled = False
        grpbox_Open2.Enabled = False
        grpbox_Open3.Enabled = False
        grpbox_Open4.Enabled = False
        grpbox_OpenAll.Enabled = False

        lbl_Version.Text = ""

        Me.cmd_Validation.Visible = False

        cmb_SetLng.BackColor = SystemColors.Window

        txt_SafeOpenDelay0.Text = ""
        txt_SafeCloseDelay0.Text = ""
        txt_SafeImedDelay0.Text = ""
        txt_SafeLockDelay0.Text = ""
        txt_SafeOpenDelay0.BackColor = SystemColors.Window
        txt_SafeCloseDelay0.BackColor = SystemColors.Window
        txt_SafeImedDelay0.BackColor = SystemColors.Window
        txt_SafeLockDelay0.BackColor = SystemColors.Window

        txt_SafeOpenDelay1.Text = ""
        txt_SafeCloseDelay1.Text = ""
        txt_SafeImedDelay1.Text = ""
        txt_SafeLockDelay1.Text = ""

        txt_SafeOpenDelay1.BackColor = SystemColors.Window
        txt_SafeCloseDelay1.BackColor = SystemColors.Window
        txt_SafeImedDelay1.BackColor = SystemColors.Window
        txt_SafeLockDelay1.BackColor = SystemColors.Window

        txt_SafeOpenDelay2.Text = ""
        txt_SafeCloseDelay2.Text = ""
        txt_SafeImedDelay2.Text = ""
        txt_SafeLockDelay2.Text = ""
        txt_SafeOpenDelay2.BackColor = SystemColors.Window
        txt_SafeCloseDelay2.BackColor = SystemColors.Window
        txt_SafeImedDelay2.BackColor = SystemColors.Window
        txt_SafeLockDelay2.BackColor = SystemColors.Window

        txt_SafeOpenDelay3.Text = ""
        txt_SafeCloseDelay3.Text = ""
        txt_SafeImedDelay3.Text = ""
        txt_SafeLockDelay3.Text = ""
        txt_SafeOpenDelay3.BackColor = SystemColors.Window
        txt_SafeCloseDelay3.BackColor = SystemColors.Window
        txt_SafeImedDelay3.BackColor = SystemColors.Window
        txt_SafeLockDelay3.BackColor = SystemColors.Window

        txt_SafeCount.Text = ""
        txt_AlarmCode.Text = ""
        txt_AlarmTime.Text = ""
        txt_OpenTime.Text = ""
        txt_MinCodeLenght.Text = ""

        txt_SafeCount.BackColor = SystemColors.Window
        txt_AlarmCode.BackColor = SystemColors.Window
        txt_AlarmTime.BackColor = SystemColors.Window
        txt_OpenTime.BackColor = SystemColors.Window
        txt_MinCodeLenght.BackColor = SystemColors.Window

        ' Indeterminate is used so these options show neither on nor off until new values arrive.
        chk_EnableBlinker.CheckState = CheckState.Indeterminate
        chk_EnableBlinker.BackColor = SystemColors.ButtonFace

        chk_ExtAlarm.CheckState = CheckState.Indeterminate
        chk_ExtAlarm.BackColor = SystemColors.ButtonFace

        chk_OpenSound.CheckState = CheckState.Indeterminate
        chk_OpenSound.BackColor = SystemColors.ButtonFace

        chk_CloseSound.CheckState = CheckState.Indeterminate
        chk_CloseSound.BackColor = SystemColors.ButtonFace

        chk_KeySound.CheckState = CheckState.Indeterminate
        chk_KeySound.BackColor = SystemColors.ButtonFace

        chk_SilentAlarm.CheckState = CheckState.Indeterminate
        chk_SilentAlarm.BackColor = SystemColors.ButtonFace

        chk_CodeRepeat.CheckState = CheckState.Indeterminate
        chk_CodeRepeat.BackColor = SystemColors.ButtonFace

        Try
            ' Any exception from clearing the language selection is swallowed.
            cmb_SetLng.SelectedIndex = -1
        Catch

        End Try

        lbl_TotalRecords.Text = ""
        lbl_Records.Text = ""

        cmd_read_SafeLogg.Enabled = False
        cmd_SaveLogg.Enabled = False

        InitStatus_Flag = False
    End Sub

#Region "Proc event logg"
    ''' <summary>
    ''' Lists records_number record slots from recived_data, starting at slot start_pointer, where
    ''' each slot is 16 bytes. Blank slots are skipped, and every other slot becomes one grid row
    ''' with a running number. When the pointer passes the end of the buffer it wraps to slot 0, and
    ''' the scan then stops on reaching start_pointer again. The return value is the number of rows
    ''' added, or 0 if adding a row fails.
    ''' </summary>
    Public Function Proccess_EventLogg(ByVal pages As UInt16, ByVal start_pointer As UInt16) As UInt16

        ' One text line is kept per slot, indexed by slot number, so 16 * pages must exceed every
        ' slot index the scan reaches; for example, pages = 2 gives slots 0 to 31.
        Dim strDataBuffer(16 * pages - 1) As String
        Dim strData(4) As String
        Dim time_val As DateTime

        DataGridView_SafeLogg.Rows.Clear()

        Dim records_count As UInt16 = 0
        Dim cur_pointer As UInt16 = start_pointer
        ' Without a wrap, slots start_pointer up to end_pointer - 1 are read; for example, start
        ' 10 with 5 records reads slots 10 to 14.
        Dim end_pointer As UInt16 = start_pointer + records_number

        Dim raw_data As UInt64
        Dim sec_data(3) As UInt64
        Dim tmp_date As timedate
        Dim i As Integer

        ' The condition is tested after the body, so the slot at start_pointer is always examined
        ' even when records_number is 0.
        Do

            'Check data packet crc8
            crc8 = 0
            ' i stops at the first byte that is not &HFF. It ends at 16 when all 16 bytes are
            ' &HFF, and at 15 when only the last byte differs.
            For i = 0 To 15
                If recived_data(cur_pointer * 16 + i) <> &HFF Then Exit For
            Next
            ' A slot counts as blank when no byte before index 15 differs from
            ' &HFF. Blank slots get no row and no number, and the wrap check still runs so a blank
            ' last slot cannot end the scan early.
            If i >= 15 Then
                'No record
                cur_pointer = cur_pointer + 1
                ' A blank slot can also trigger the wrap, and Continue Do goes straight to the
                ' loop test.
                If (cur_pointer * 16) >= recived_data.GetUpperBound(0) Then cur_pointer = 0 : end_pointer = start_pointer
                Continue Do
            End If

            For i = 0 To 15
                DoCrc8(recived_data(cur_pointer * 16 + i))
            Next

            ' crc8 starts at 0 and takes every byte of the record up to and including index
            ' 15, so a record that checks out leaves it at 0. A failed record
            ' is still numbered and listed, with "---" in every field.
            If crc8 <> 0 Then
                strData(1) = "---"
                strData(2) = "---"
                strData(3) = "---"
                strData(4) = "---"
            Else

                ' Bytes 0 to 3 form a little-endian seconds count. For example, bytes 16, 0, 0, 1
                ' give 16777216 + 16 = 16777232. A top byte of 127 or more is replaced by 0 before
                ' conversion.
                sec_data(0) = recived_data(cur_pointer * 16 + 0)
                sec_data(1) = recived_data(cur_pointer * 16 + 1)
                sec_data(2) = recived_data(cur_pointer * 16 + 2)
                sec_data(3) = recived_data(cur_pointer * 16 + 3)

                If sec_data(3) < 127 Then
                    raw_data = sec_data(3) * 16777216
                    raw_data = raw_data + sec_data(2) * 65536
                    raw_data = raw_data + sec_data(1) * 256
                    raw_data = raw_data + Int(sec_data(0))
                Else
                    raw_data = 0
                End If

                tmp_date = claSecondsToDate(raw_data, False)

                ' The fields returned by claSecondsToDate become a Date, which is shown in the
                ' current culture's format.
                time_val = New Date(tmp_date.year, tmp_date.month, tmp_date.day, tmp_date.hour, tmp_date.minute, tmp_date.second)

                strData(1) = time_val.ToString
                ' Byte 4 is shown as a plain number. Byte 5 is the event code: it picks the
                ' LogString text, the detail format below and the row colour.
                strData(2) = recived_data(cur_pointer * 16 + 4).ToString

                Try
                    ' If LogString throws for an unknown code, a fixed placeholder text is shown
                    ' in its place.
                    strData(3) = LogString(recived_data(cur_pointer * 16 + 5), LCID_)
                Catch
                    strData(3) = "___Invalid Event____"
                End Try

                Select Case recived_data(cur_pointer * 16 + 5)

                    ' Byte 6 is shown in hex. Bytes 7 and 8 are a little-endian 16-bit value with
                    ' at least two digits; for example, 5 and 1 give 261.
                    Case 1
                        sec_data(0) = recived_data(cur_pointer * 16 + 7)
                        sec_data(1) = recived_data(cur_pointer * 16 + 8)

                        raw_data = sec_data(1) * 256
                        raw_data = raw_data + Int(sec_data(0))

                        strData(4) = "St: " + Hex(recived_data(cur_pointer * 16 + 6)) + " , " + raw_data.ToString("00")

                    ' Bytes 7 and 8 give the year, low byte first, bytes 9 and 10 the month and
                    ' day, and bytes 11 to 13 the hour, minute and second.
                    Case 20, 41
                        sec_data(0) = recived_data(cur_pointer * 16 + 7)
                        sec_data(1) = recived_data(cur_pointer * 16 + 8)

                        raw_data = sec_data(1) * 256
                        raw_data = raw_data + Int(sec_data(0))

                        strData(4) = CStr(DateSerial(raw_data, recived_data(cur_pointer * 16 + 9), recived_data(cur_pointer * 16 + 10))) + " " + CStr(TimeSerial(recived_data(cur_pointer * 16 + 11), recived_data(cur_pointer * 16 + 12), recived_data(cur_pointer * 16 + 13)))

                    Case 21, 37, 38, 39
                        ' Byte 6 is shown as a number after the translated label 16.
                        strData(4) = LanguageString(16, LCID_) + ": " + recived_data(cur_pointer * 16 + 6).ToString

                    Case 8, 9, 10, 11, 12, 13, 22, 29, 30, 31, 32,
                        34, 40
                        ' Values 0 to 4 of byte 6 are shown as numbers, and anything higher is
                        ' shown as "M".
                        If recived_data(cur_pointer * 16 + 6) < 5 Then
                            strData(4) = LanguageString(13, LCID_) + ": " + recived_data(cur_pointer * 16 + 6).ToString
                        Else
                            strData(4) = LanguageString(13, LCID_) + ": M"
                        End If

                    Case 14
                        ' Bytes 11 and 12 are a little-endian 16-bit value padded to four digits;
                        ' for example, 7 and 0 give "0007".
                        sec_data(0) = recived_data(cur_pointer * 16 + 11)
                        sec_data(1) = recived_data(cur_pointer * 16 + 12)

                        raw_data = sec_data(1) * 256
                        raw_data = raw_data + Int(sec_data(0))

                        strData(4) = LanguageString(13, LCID_) + ": " + recived_data(cur_pointer * 16 + 6).ToString + ", " + LanguageString(12, LCID_) + " " + LanguageString(14, LCID_) + ": " + raw_data.ToString("0000") + " ; "

                        sec_data(0) = recived_data(cur_pointer * 16 + 7)
                        sec_data(1) = recived_data(cur_pointer * 16 + 8)
                        sec_data(2) = recived_data(cur_pointer * 16 + 9)
                        sec_data(3) = recived_data(cur_pointer * 16 + 10)

                        ' Bytes 7, 8, 9 and the one at offset 10 form a
                        ' little-endian 32-bit value.
                        raw_data = sec_data(3) * 16777216
                        ' The 32-bit value is appended after the 16-bit one and is also padded to
                        ' at least four digits.
                        raw_data = raw_data + sec_data(2) * 65536
                        raw_data = raw_data + sec_data(1) * 256
                        raw_data = raw_data + Int(sec_data(0))
                        strData(4) = strData(4) + LanguageString(15, LCID_) + ": " + raw_data.ToString("0000")

                    Case 23, 24, 25, 26, 28
                        strData(4) = "PC"

                    Case Else
                        ' Codes not listed above get an empty detail column.
                        strData(4) = ""
                End Select

            End If

            ' Every non-blank slot, including a failed one, gets the next number, so the number
            ' gives the row position, not the slot index.
            records_count = records_count + 1
            strData(0) = records_count.ToString("0000")

            ' The line is comma-separated with a trailing comma and a CRLF, and it is stored under
            ' the slot index, not the row number.
            strDataBuffer(cur_pointer) = strData(0) + "," + strData(1) + "," + strData(2) + "," + strData(3) + "," + strData(4) + "," + vbCrLf

            Try
                DataGridView_SafeLogg.Rows.Add(strData(0), strData(1), strData(2), strData(3), strData(4))
                ' The colour is chosen from raw byte 5 even when the record failed its check.
                ColorBars(recived_data(cur_pointer * 16 + 5))

            Catch ex As Exception
                LoggerWrite(Color.Pink, "SafeLogg error:", ex.Message)
                lbl_Status_Message.Text = LanguageString(6, LCID_)
                recived_data = New Byte() {}
                ' A grid error ends the whole parse. Rows already added stay, but the buffer is
                ' emptied and 0 is returned, not the count.
                Return 0
            End Try

            'Next record
            cur_pointer = cur_pointer + 1

            'if max number of pages is rached than return to zero page
            If (cur_pointer * 16) >= recived_data.GetUpperBound(0) Then cur_pointer = 0 : end_pointer = start_pointer

        Loop While cur_pointer < end_pointer

        ' The buffer is emptied on this path as well, so a second call has no data to read.
        recived_data = New Byte() {}
        Return records_count
    End Function
#End Region

#Region "Reset record number"
    Private Sub btn_Record_Reset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Record_Reset.Click

        ' Nothing is sent while another exchange holds the port or if the user does not confirm.
        If CommPort_Free_Flag = False Then Exit Sub
        If Confirm(Me.btn_Record_Reset) = False Then Exit Sub

        Dim frame_length As UInt16 = LEN_ACK
        Dim data(15) As Byte

        ' CMD_LOGG_RESET with a 16-byte zero payload.
        SendCommPort(SetPacket_DevMes(0, 1, &HE0, CMD_LOGG_RESET, 0, 0, 0, data))

        ' The sent command is written to the system log.
        LoggerWrite(Color.Yellow, "Send command:", "CMD_LOGG_RESET")

        ReDim data(frame_length)

        Dim sw As New Stopwatch

        sw.Start()
        ' This is a busy wait. DoEvents keeps the form responsive until ACK_TIME milliseconds have
        ' passed.
        Do While sw.ElapsedMilliseconds < ACK_TIME ' wait 50ms
            System.Windows.Forms.Application.DoEvents()
        Loop
        sw.Stop()

        ' Exactly LEN_ACK bytes are requested as the acknowledgement frame.
        data = GetSerialData(frame_length)

        'Check recived data
        If RecivingProccess(data, 0) = True Then
            ' After an acknowledged reset, existing rows are greyed out, the form is blanked
            ' through Init_Status, and GetConnect is set. Without an acknowledgement, only the
            ' failure is logged and shown.
            Me.DataGridView_SafeLogg.RowsDefaultCellStyle.ForeColor = SystemColors.GrayText
            Me.Init_Status()
            LoggerWrite(Color.LimeGreen, "Command Ack: OK!", "")
            lbl_Status_Message.Text = LanguageString(5, LCID_)
            GetConnect = True
        Else
            LoggerWrite(Color.Pink, "No Command Ack!", "")
            lbl_Status_Message.Text = LanguageString(6, LCID_)
        End If


    End Sub

#End Region

    Private Sub GetConnect_Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GetConnect_Timer.Tick

        ' The timer is stopped before Get_Status runs, and this handler does not start it again.
        ' The new interval, InitTime in seconds (for example 3 gives 3000 ms), applies the next
        ' time the timer is started.
        GetConnect_Timer.Stop()
        GetConnect_Timer.Interval = My.Settings.InitTime * 1000
        Get_Status()
    End Sub
End Class
