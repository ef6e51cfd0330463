' Loads device settings from a chosen XML file into Settings, checking each numeric element
' against a fixed range, and then shows them in the settings controls through Show_Settings with
' pink highlight colours. Each recognised element overwrites one field as it is met, so an element
' missing from the file keeps the current value and a repeated element keeps its last value. A
' failed conversion, a range failure, malformed XML or a missing MultiSafeSettings end tag
' restores the copy of Settings taken before reading and reports the message. Two elements are
' written to My.Settings and saved at once, so that restore does not undo them. After a load or a
' cancelled dialog, the load button is hidden and the read button, which calls Get_Status, is
' shown.
Imports System.Xml

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Public Structure timedate
        Dim second As Int64
        Dim minute As Int64
        Dim hour As Int64
        Dim day As Int64
        Dim month As Int64
        Dim year As Int64
    End Structure

    ''' <summary>
    ''' Holds one device configuration as filled by the loader and shown by Show_Settings; the
    ''' loader accepts lng 0 to 3, Min_Code_Length 2 to 8, Safe_Count 1 to 4, Open_Time 3 to 99 and
    ''' Alarm_Time 1 to 60.
    ''' </summary>
    Public Structure Device_Settings
        Dim Enable_Blinker As Boolean
        Dim lng As UInt16
        Dim Min_Code_Length As UInt16
        ''' <summary>
        ''' Kept as a character code, not as a digit: the loader adds 48 to the file's digit and
        ''' Show_Settings turns it back with Chr, so a file value of 8 is stored as 56 and shown as
        ''' "8".
        ''' </summary>
        Dim Alarm_Code As Byte
        Dim Silent_Alarm As Boolean
        Dim Ext_Alarm As Boolean
        Dim Alarm_Time As UInt16
        ''' <summary>
        ''' Shown multiplied by ten in txt_OpenTime, so a stored 5 appears as "50" and the accepted
        ''' range 3 to 99 appears as 30 to 990.
        ''' </summary>
        Dim Open_Time As UInt16
        Dim Safe_Count As UInt16
        Dim Rq_Repeat_Code As Boolean
        Dim Failed_Time As UInt16
        Dim Key_Sound As Boolean
        Dim Open_Sound As Boolean
        Dim Close_Sound As Boolean
        ''' <summary>
        ''' The four delay arrays are declared without a size, so they must be allocated before this
        ''' code runs, with at least four entries each: the loader and Show_Settings index 0 to 3,
        ''' where index 0 is Safe1 and index 3 is Safe4, and the Clone calls at the start of the
        ''' load need them to exist.
        ''' </summary>
        Dim SetSafeOpenDelay() As UInt16
        Dim SetAlarmLockTime() As UInt16
        Dim SetImediateOpenDelay() As UInt16
        Dim SetSafeCloseDelay() As UInt16
    End Structure

    Private Sub cmd_settings_load_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_settings_load.Click

        Dim openFileDialog As OpenFileDialog
        Dim oldSettings As Device_Settings
        Dim isXmlOK As Boolean

        If IsNothing(Settings) Then Exit Sub

        ' Kept so the catch block can assign it back when any element fails to convert, fails its
        ' range check, or the closing tag is missing. The delay arrays are copied, since the
        ' structure copy would share them with Settings.
        oldSettings = Settings
        oldSettings.SetSafeOpenDelay = Settings.SetSafeOpenDelay.Clone()
        oldSettings.SetAlarmLockTime = Settings.SetAlarmLockTime.Clone()
        oldSettings.SetImediateOpenDelay = Settings.SetImediateOpenDelay.Clone()
        oldSettings.SetSafeCloseDelay = Settings.SetSafeCloseDelay.Clone()
        ' Becomes True only when the reader passes the MultiSafeSettings end tag; the check after
        ' the loop turns a file without that tag into a load error.
        isXmlOK = False

        openFileDialog = New OpenFileDialog
        openFileDialog.Filter = "MultiSafe Settings Files|*.xml|All files|*.*"
        openFileDialog.FilterIndex = 1

        ' The dialog result is not checked; a cancelled dialog leaves FileName empty, and the test
        ' below uses that instead.
        openFileDialog.ShowDialog()

        ' With no file chosen, nothing is read, but the button swap at the end still runs.
        If Not openFileDialog.FileName = "" Then

            ' Receives the Inactive_Time text; the conversion from the string happens on
            ' assignment, so non-numeric or negative text throws and is handled like any other
            ' element error.
            Dim value As UInt32

            Try

                ' Malformed XML makes Read throw an XmlException, which reaches the same catch
                ' block and restores the old settings.
                Using reader As XmlReader = XmlReader.Create(openFileDialog.FileName)

                    While reader.Read()

                        Select Case reader.NodeType

                            Case XmlNodeType.Element

                                ' Names are matched exactly as written, and any other element,
                                ' including the MultiSafeSettings start tag, is passed over
                                ' without effect.
                                Select Case reader.Name

                                    Case "SystemLog_Enable"
                                        ' The text is converted to the setting's type on
                                        ' assignment and the setting is saved at once, so a later
                                        ' error in the same file does not undo it.
                                        My.Settings.SystemLog = reader.ReadString()
                                        My.Settings.Save()
                                    Case "Open_Sound_Signal"
                                        ' The element text is converted to Boolean on assignment,
                                        ' so "True" or "False" (in any case) or a numeric string
                                        ' is accepted, where a number other than zero gives True;
                                        ' any other text throws and triggers the restore.
                                        Settings.Open_Sound = reader.ReadString()
                                    Case "Close_Sound_Signal"
                                        Settings.Close_Sound = reader.ReadString()
                                    Case "Keyboard_Sound_Signal"
                                        Settings.Key_Sound = reader.ReadString()

                                    Case "Display_Lang_Idx"
                                        ' CUInt rejects empty or non-numeric text and negative
                                        ' numbers, and a value that does not fit UInt16 fails on
                                        ' the assignment, so only the upper bound needs checking
                                        ' here; for example, 4 passes CUInt and then fails the
                                        ' check below.
                                        Settings.lng = CUInt(reader.ReadString())
                                        If Settings.lng < 0 Or Settings.lng > 3 Then _
                                            Throw New Exception("Invalid <Display_Lang_Idx> : " & Settings.lng.ToString)

                                    Case "Silent_Alarm_Enable"
                                        Settings.Silent_Alarm = reader.ReadString()
                                    Case "Code_Repeat_Enable"
                                        Settings.Rq_Repeat_Code = reader.ReadString()
                                    Case "Safe_Count"
                                        Settings.Safe_Count = CUInt(reader.ReadString())
                                        If Settings.Safe_Count < 1 Or Settings.Safe_Count > 4 Then _
                                            Throw New Exception("Invalid <Safe_Count> : " & Settings.Safe_Count.ToString)
                                    Case "Min_Code_Length"
                                        Settings.Min_Code_Length = CUInt(reader.ReadString())
                                        If Settings.Min_Code_Length < 2 Or Settings.Min_Code_Length > 8 Then _
                                            Throw New Exception("Invalid <Min_Code_Length> : " & Settings.Min_Code_Length.ToString)
                                    Case "Output_Time"
                                        ' The file's Output_Time value lands in Open_Time;
                                        ' Show_Settings displays it times ten.
                                        Settings.Open_Time = CUInt(reader.ReadString())
                                        If Settings.Open_Time < 3 Or Settings.Open_Time > 99 Then _
                                            Throw New Exception("Invalid <Output_Time> : " & Settings.Open_Time.ToString)
                                    Case "Inactive_Time"
                                        ' An empty, non-numeric or negative value throws, while a
                                        ' value that is too large is clamped instead of rejected:
                                        ' 600 becomes 0, but 120 is kept. Either way it is saved
                                        ' to My.Settings at once and survives a later failure.
                                        value = reader.ReadString()
                                        If value > 5 * 60 Then value = 0
                                        My.Settings.Activity_Timeout = value
                                        My.Settings.Save()
                                    Case "Alarm_Code"
                                        ' The digit from the file is shifted by 48 into the code
                                        ' of the digit character; only 7, 8 and 9 survive the
                                        ' check (55 to 57), and the message subtracts 48 again so
                                        ' it shows the digit as written. A value above 207
                                        ' overflows the Byte on assignment and also ends in the
                                        ' catch block.
                                        Settings.Alarm_Code = CByte(reader.ReadString()) + 48
                                        If Settings.Alarm_Code < 55 Or Settings.Alarm_Code > 57 Then _
                                            Throw New Exception("Invalid <Alarm_Code> : " & (Settings.Alarm_Code - 48).ToString)
                                    Case "Alarm_Relay_Time"
                                        Settings.Alarm_Time = CUInt(reader.ReadString())
                                        If Settings.Alarm_Time < 1 Or Settings.Alarm_Time > 60 Then _
                                            Throw New Exception("Invalid <Alarm_Relay_Time> : " & Settings.Alarm_Time.ToString)
                                    Case "Status_Sign_Enable"
                                        Settings.Enable_Blinker = reader.ReadString()
                                    Case "Ext_Alarm_Enable"
                                        Settings.Ext_Alarm = reader.ReadString()
                                    Case "Safe1_OpenDelay"
                                        ' Each per-safe element writes one slot of the shared
                                        ' array, Safe1 to index 0 through Safe4 to index 3. The
                                        ' upper bounds are 1899 for open delay and alarm lock
                                        ' time, 99 for immediate open delay and 999 for close
                                        ' delay; the lower bound of 0 is already enforced by
                                        ' CUInt.
                                        Settings.SetSafeOpenDelay(0) = CUInt(reader.ReadString())
                                        If Settings.SetSafeOpenDelay(0) < 0 Or Settings.SetSafeOpenDelay(0) > 1899 Then _
                                        Throw New Exception("Invalid <Safe1_OpenDelay> : " & Settings.SetSafeOpenDelay(0).ToString)
                                    Case "Safe1_AlarmLockTime"
                                        Settings.SetAlarmLockTime(0) = CUInt(reader.ReadString())
                                        If Settings.SetAlarmLockTime(0) < 0 Or Settings.SetAlarmLockTime(0) > 1899 Then _
                                        Throw New Exception("Invalid <Safe1_AlarmLockTime> : " & Settings.SetAlarmLockTime(0).ToString)
                                    Case "Safe1_ImediateOpenDelay"
                                        Settings.SetImediateOpenDelay(0) = CUInt(reader.ReadString())
                                        If Settings.SetImediateOpenDelay(0) < 0 Or Settings.SetImediateOpenDelay(0) > 99 Then _
                                        Throw New Exception("Invalid <Safe1_ImediateOpenDelay> : " & Settings.SetImediateOpenDelay(0).ToString)
                                    Case "Safe1_SafeCloseDelay"
                                        Settings.SetSafeCloseDelay(0) = CUInt(reader.ReadString())
                                        If Settings.SetSafeCloseDelay(0) < 0 Or Settings.SetSafeCloseDelay(0) > 999 Then _
                                        Throw New Exception("Invalid <Safe1_SafeCloseDelay> : " & Settings.SetSafeCloseDelay(0).ToString)
                                    Case "Safe2_OpenDelay"
                                        Settings.SetSafeOpenDelay(1) = CUInt(reader.ReadString())
                                        If Settings.SetSafeOpenDelay(1) < 0 Or Settings.SetSafeOpenDelay(1) > 1899 Then _
                                        Throw New Exception("Invalid <Safe2_OpenDelay> : " & Settings.SetSafeOpenDelay(1).ToString)
                                    Case "Safe2_AlarmLockTime"
                                        Settings.SetAlarmLockTime(1) = CUInt(reader.ReadString())
                                        If Settings.SetAlarmLockTime(1) < 0 Or Settings.SetAlarmLockTime(1) > 1899 Then _
                                        Throw New Exception("Invalid <Safe2_AlarmLockTime> : " & Settings.SetAlarmLockTime(1).ToString)
                                    Case "Safe2_ImediateOpenDelay"
                                        Settings.SetImediateOpenDelay(1) = CUInt(reader.ReadString())
                                        If Settings.SetImediateOpenDelay(1) < 0 Or Settings.SetImediateOpenDelay(1) > 99 Then _
                                        Throw New Exception("Invalid <Safe2_ImediateOpenDelay> : " & Settings.SetImediateOpenDelay(1).ToString)
                                    Case "Safe2_SafeCloseDelay"
                                        Settings.SetSafeCloseDelay(1) = CUInt(reader.ReadString())
                                        If Settings.SetSafeCloseDelay(1) < 0 Or Settings.SetSafeCloseDelay(1) > 999 Then _
                                        Throw New Exception("Invalid <Safe2_SafeCloseDelay> : " & Settings.SetSafeCloseDelay(1).ToString)
                                    Case "Safe3_OpenDelay"
                                        Settings.SetSafeOpenDelay(2) = CUInt(reader.ReadString())
                                        If Settings.SetSafeOpenDelay(2) < 0 Or Settings.SetSafeOpenDelay(2) > 1899 Then _
                                        Throw New Exception("Invalid <Safe3_OpenDelay> : " & Settings.SetSafeOpenDelay(2).ToString)
                                    Case "Safe3_AlarmLockTime"
                                        Settings.SetAlarmLockTime(2) = CUInt(reader.ReadString())
                                        If Settings.SetAlarmLockTime(2) < 0 Or Settings.SetAlarmLockTime(2) > 1899 Then _
                                        Throw New Exception("Invalid <Safe3_AlarmLockTime> : " & Settings.SetAlarmLockTime(2).ToString)
                                    Case "Safe3_ImediateOpenDelay"
                                        Settings.SetImediateOpenDelay(2) = CUInt(reader.ReadString())
                                        If Settings.SetImediateOpenDelay(2) < 0 Or Settings.SetImediateOpenDelay(2) > 99 Then _
                                        Throw New Exception("Invalid <Safe3_ImediateOpenDelay> : " & Settings.SetImediateOpenDelay(2).ToString)
                                    Case "Safe3_SafeCloseDelay"
                                        Settings.SetSafeCloseDelay(2) = CUInt(reader.ReadString())
                                        If Settings.SetSafeCloseDelay(2) < 0 Or Settings.SetSafeCloseDelay(2) > 999 Then _
                                        Throw New Exception("Invalid <Safe3_SafeCloseDelay> : " & Settings.SetSafeCloseDelay(2).ToString)
                                    Case "Safe4_OpenDelay"
                                        Settings.SetSafeOpenDelay(3) = CUInt(reader.ReadString())
                                        If Settings.SetSafeOpenDelay(3) < 0 Or Settings.SetSafeOpenDelay(3) > 1899 Then _
                                        Throw New Exception("Invalid <Safe4_OpenDelay> : " & Settings.SetSafeOpenDelay(3).ToString)
                                    Case "Safe4_AlarmLockTime"
                                        Settings.SetAlarmLockTime(3) = CUInt(reader.ReadString())
                                        If Settings.SetAlarmLockTime(3) < 0 Or Settings.SetAlarmLockTime(3) > 1899 Then _
                                        Throw New Exception("Invalid <Safe4_AlarmLockTime> : " & Settings.SetAlarmLockTime(3).ToString)
                                    Case "Safe4_ImediateOpenDelay"
                                        Settings.SetImediateOpenDelay(3) = CUInt(reader.ReadString())
                                        If Settings.SetImediateOpenDelay(3) < 0 Or Settings.SetImediateOpenDelay(3) > 99 Then _
                                        Throw New Exception("Invalid <Safe4_ImediateOpenDelay> : " & Settings.SetImediateOpenDelay(3).ToString)
                                    Case "Safe4_SafeCloseDelay"
                                        Settings.SetSafeCloseDelay(3) = CUInt(reader.ReadString())
                                        If Settings.SetSafeCloseDelay(3) < 0 Or Settings.SetSafeCloseDelay(3) > 999 Then _
                                        Throw New Exception("Invalid <Safe4_SafeCloseDelay> : " & Settings.SetSafeCloseDelay(3).ToString)
                                End Select
                            ' Element text is already taken by ReadString in the element cases,
                            ' which stops on the element's end tag, so the next Read comes to the
                            ' node after it and text nodes need no handling.
                            Case XmlNodeType.Text
                            ' Any element can end in an end tag, but only the root's end tag marks
                            ' the file as complete.
                            Case XmlNodeType.EndElement
                                If reader.Name = "MultiSafeSettings" Then isXmlOK = True
                        End Select

                    End While

                    ' The Using block also disposes the reader; closing it here releases the file
                    ' before the completeness check.
                    reader.Close()

                End Using

                ' Reached only when every element converted and passed its check, so this is the
                ' last failure that can restore the old settings.
                If Not isXmlOK Then Throw New Exception("File not valid MultiSafe Settings !")

            Catch ex As Exception

                ' Only Settings is restored; My.Settings values saved during the loop stay
                ' changed, and the controls are not redrawn because Show_Settings is not called on
                ' this path.
                Settings = oldSettings
                lbl_Status_Message.Text = ex.Message
                LoggerWrite(Color.Red, "Settings Load Error:", ex.Message)
                MessageBox.Show(ex.Message, "Settings Load Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Leaving here also skips the button swap below, so after a failed load the load
                ' button stays available for another try.
                Exit Sub

            End Try

            ' Set before the controls are filled and cleared only after DoEvents has processed the
            ' queued messages, so code that reads the flag during those control updates sees it as
            ' True.
            LoadSettingsFlag = True

            RqTime_Setting = My.Settings.RqTime
            Activity_Counter_Setting = My.Settings.Activity_Timeout

            Try
                ' The index is computed in Double and rounded by CUInt: for example, an
                ' Activity_Timeout of 90 with an RqTime of 1 gives 1.5, which rounds to 2. An
                ' index outside the list, or an overflow, is swallowed and leaves the combo box as
                ' it was.
                cmb_ProgramTimeout.SelectedIndex = CUInt(Activity_Counter_Setting * RqTime_Setting / 60)
            Catch
            End Try

            ' Every field written from Settings is marked pink, and the per-safe delay boxes are
            ' marked in the lighter pink.
            Show_Settings(Color.Pink, Color.Pink, Color.LightPink)

            ' Shown only after a successful load, since the error path exits before this line.
            cmd_Validation.Visible = True

        End If

        ' Runs after a successful load or a cancelled dialog, but never after an error.
        cmd_settings_read.Visible = True
        cmd_settings_load.Visible = False
        Application.DoEvents()


        LoadSettingsFlag = False

    End Sub

    ''' <summary>
    ''' Writes Settings (and the SystemLog setting) into the settings fields; check_color is the back
    ''' colour of the check boxes, mark_color that of the other general fields, safe_color that of
    ''' the per-safe delay boxes.
    ''' </summary>
    Public Sub Show_Settings(ByVal check_color As Color, ByVal mark_color As Color, ByVal safe_color As Color)
        If My.Settings.SystemLog Then
            chk_SystemLog.CheckState = CheckState.Checked
        Else
            chk_SystemLog.CheckState = CheckState.Unchecked
        End If
        ' The colours mark every field written from Settings, whether or not the file contained or
        ' changed that value.
        chk_SystemLog.BackColor = check_color

        If Settings.Enable_Blinker Then
            chk_EnableBlinker.CheckState = CheckState.Checked
        Else
            chk_EnableBlinker.CheckState = CheckState.Unchecked
        End If
        chk_EnableBlinker.BackColor = check_color

        ' Needs the combo box to hold at least lng + 1 items; the loader limits lng to 0 to 3.
        cmb_SetLng.SelectedIndex = Settings.lng
        cmb_SetLng.BackColor = mark_color
        txt_MinCodeLenght.Text = Settings.Min_Code_Length.ToString
        txt_MinCodeLenght.BackColor = mark_color
        ' Converts the stored character code back to its digit, for example 57 to "9".
        txt_AlarmCode.Text = Chr(Settings.Alarm_Code)
        txt_AlarmCode.BackColor = mark_color

        If Settings.Silent_Alarm Then
            chk_SilentAlarm.CheckState = CheckState.Checked
        Else
            chk_SilentAlarm.CheckState = CheckState.Unchecked
        End If
        chk_SilentAlarm.BackColor = check_color
        If Settings.Ext_Alarm Then
            chk_ExtAlarm.CheckState = CheckState.Checked
        Else
            chk_ExtAlarm.CheckState = CheckState.Unchecked
        End If
        chk_ExtAlarm.BackColor = check_color
        txt_AlarmTime.Text = Settings.Alarm_Time.ToString
        txt_AlarmTime.BackColor = mark_color
        ' The stored value is displayed times ten, for example 12 as "120".
        txt_OpenTime.Text = (10 * Settings.Open_Time).ToString
        txt_OpenTime.BackColor = mark_color
        txt_SafeCount.Text = Settings.Safe_Count.ToString
        txt_SafeCount.BackColor = mark_color

        If Settings.Rq_Repeat_Code Then
            chk_CodeRepeat.CheckState = CheckState.Checked
        Else
            chk_CodeRepeat.CheckState = CheckState.Unchecked
        End If
        chk_CodeRepeat.BackColor = check_color

        If Settings.Key_Sound Then
            chk_KeySound.CheckState = CheckState.Checked
        Else
            chk_KeySound.CheckState = CheckState.Unchecked
        End If
        chk_KeySound.BackColor = check_color

        If Settings.Open_Sound Then
            chk_OpenSound.CheckState = CheckState.Checked
        Else
            chk_OpenSound.CheckState = CheckState.Unchecked
        End If
        chk_OpenSound.BackColor = check_color

        If Settings.Close_Sound Then
            chk_CloseSound.CheckState = CheckState.Checked
        Else
            chk_CloseSound.CheckState = CheckState.Unchecked
        End If
        chk_CloseSound.BackColor = check_color

        ' The "000" format pads to at least three digits, so 5 shows as "005" while 1899 keeps all
        ' four digits.
        txt_SafeOpenDelay0.Text = Settings.SetSafeOpenDelay(0).ToString("000")
        ' The per-safe delay boxes use safe_color instead of mark_color, which sets them apart
        ' from the general settings.
        txt_SafeOpenDelay0.BackColor = safe_color
        txt_SafeCloseDelay0.Text = Settings.SetSafeCloseDelay(0).ToString("000")
        txt_SafeCloseDelay0.BackColor = safe_color
        txt_SafeImedDelay0.Text = Settings.SetImediateOpenDelay(0).ToString("000")
        txt_SafeImedDelay0.BackColor = safe_color
        txt_SafeLockDelay0.Text = Settings.SetAlarmLockTime(0).ToString("000")
        txt_SafeLockDelay0.BackColor = safe_color
        txt_SafeOpenDelay1.Text = Settings.SetSafeOpenDelay(1).ToString("000")
        txt_SafeOpenDelay1.BackColor = safe_color
        txt_SafeCloseDelay1.Text = Settings.SetSafeCloseDelay(1).ToString("000")
        txt_SafeCloseDelay1.BackColor = safe_color
        txt_SafeImedDelay1.Text = Settings.SetImediateOpenDelay(1).ToString("000")
        txt_SafeImedDelay1.BackColor = safe_color
        txt_SafeLockDelay1.Text = Settings.SetAlarmLockTime(1).ToString("000")
        txt_SafeLockDelay1.BackColor = safe_color
        txt_SafeOpenDelay2.Text = Settings.SetSafeOpenDelay(2).ToString("000")
        txt_SafeOpenDelay2.BackColor = safe_color
        txt_SafeCloseDelay2.Text = Settings.SetSafeCloseDelay(2).ToString("000")
        txt_SafeCloseDelay2.BackColor = safe_color
        txt_SafeImedDelay2.Text = Settings.SetImediateOpenDelay(2).ToString("000")
        txt_SafeImedDelay2.BackColor = safe_color
        txt_SafeLockDelay2.Text = Settings.SetAlarmLockTime(2).ToString("000")
        txt_SafeLockDelay2.BackColor = safe_color
        txt_SafeOpenDelay3.Text = Settings.SetSafeOpenDelay(3).ToString("000")
        txt_SafeOpenDelay3.BackColor = safe_color
        txt_SafeCloseDelay3.Text = Settings.SetSafeCloseDelay(3).ToString("000")
        txt_SafeCloseDelay3.BackColor = safe_color
        txt_SafeImedDelay3.Text = Settings.SetImediateOpenDelay(3).ToString("000")
        txt_SafeImedDelay3.BackColor = safe_color
        txt_SafeLockDelay3.Text = Settings.SetAlarmLockTime(3).ToString("000")
        txt_SafeLockDelay3.BackColor = safe_color
    End Sub

    Private Sub cmd_settings_read_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_settings_read.Click

        ' Reading is left entirely to Get_Status; the load handler makes this button visible in
        ' place of the load button.
        Get_Status()

    End Sub

End Class
