Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on each Main_Timer tick and is where queued work actually reaches the device. Button
    ''' handlers only set flags; the requests are sent from here. Nothing happens while
    ''' CommReceiver_Busy is set, so sending never overlaps an incoming frame being processed.
    ''' </summary>
    Private Sub Main_Timer_Tick(sender As Object, e As EventArgs) Handles Main_Timer.Tick
        If CommReceiver_Busy Then
            Exit Sub
        End If

        ' On the operation tab, the tick drives the inactivity countdown and the queued safe
        ' commands. On any other tab it only calls RQ_Ack.
        If TabControl1.SelectedTab Is tab_opration Then
            ' The progress bar shows the remaining activity time as ticks times the tick setting.
            ' For example, 6 ticks left with RqTime_Setting 500 gives a value of 3000.
            prb_Activity.Value = Activity_Counter * RqTime_Setting

            ' While the counter is above zero, each tick uses up one unit. Any button press
            ' reloads it from Activity_Counter_Setting.
            If Activity_Counter > 0 Then
                Activity_Counter = Activity_Counter - 1

                ' The password is sent only from the timer, never directly from the click handler.
                ' The text box is cleared straight after the attempt so the entered code does not
                ' stay on screen.
                If Rq_Send_Password_Flag Then
                    Rq_Send_Password_Flag = False
                    SendPassword(txt_Password.Text)
                    txt_Password.Text = ""

                End If

                ' Any set bit in RqSafeCommand_Flags means at least one of slots 0 to 5 is
                ' waiting. Sending a command restarts the full inactivity period.
                If RqSafeCommand_Flags > 0 Then
                    RqSafeCommand()
                    Activity_Counter = Activity_Counter_Setting
                End If

            ElseIf Activity_Counter_Setting = 0 Then
                ' An Activity_Counter_Setting of 0 turns the inactivity timeout off. Password and
                ' commands are then handled the same way, but without any countdown.
                If Rq_Send_Password_Flag Then
                    Rq_Send_Password_Flag = False
                    SendPassword(txt_Password.Text)
                    txt_Password.Text = ""
                End If
                If RqSafeCommand_Flags > 0 Then
                    RqSafeCommand()
                End If
            Else
                ' The counter has reached zero with a non-zero setting. CMD_PC_TIMEOUT is placed
                ' in slot 1 (bit &H2) and sent at once, replacing any open request already waiting
                ' in that slot. This repeats on each tick until a button reloads the counter.
                RqSafeCommand_Flags = RqSafeCommand_Flags Or &H2
                RqSafeCommand_Value(1) = CMD_PC_TIMEOUT
                RqSafeCommand()
            End If

            ' The status is refreshed on every tick of the operation tab, whichever branch ran
            ' above.
            Silent_Get_Status()

        Else
            RQ_Ack()
        End If
    End Sub

    ''' <summary>
    ''' Only queues an open request for slot 1 (bit &amp;H2 matching RqSafeCommand_Value(1)). The
    ''' next Main_Timer tick sends it through RqSafeCommand. The button is disabled so it cannot be
    ''' queued twice; it is not re-enabled here.
    ''' </summary>
    Private Sub cmd_Open1_Click(sender As Object, e As EventArgs) Handles cmd_Open1.Click
        Activity_Counter = Activity_Counter_Setting
        cmd_Open1.Enabled = False
        RqSafeCommand_Flags = RqSafeCommand_Flags Or &H2

        ' If the button caption contains LanguageString 82, the clear-open-flow command is queued
        ' instead of an open. Otherwise the immediate-open checkbox chooses between an immediate
        ' and a normal open.
        If cmd_Open1.Text.Contains(LanguageString(82, LCID_)) Then
            RqSafeCommand_Value(1) = CMD_PC_CLEAR_OPEN_FLOW
        Else
            If chk_OpenImed1.Checked = True Then
                RqSafeCommand_Value(1) = CMD_PC_SAFE_IMED_OPEN
            Else
                RqSafeCommand_Value(1) = CMD_PC_SAFE_OPEN
            End If
        End If
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Sends every queued safe command, slots 0 to 5, to the device in slot order. Each command is
    ''' retried until it is acknowledged or ActionRepeatNumber attempts have been used. The slot
    ''' index is passed in the packet next to the command value from RqSafeCommand_Value. The first
    ''' slot that is never acknowledged clears the whole queue and starts the no-answer handling.
    ''' </summary>
    Sub RqSafeCommand()
        Dim _i As Integer = 0
        Dim _repeat As UInt32
        Dim _serialdata() As Byte


        Do
            ' Bit _i of the flags selects slot _i. For example, flags &H0A queue slots 1 and 3.
            If RqSafeCommand_Flags And (2 ^ _i) Then
                ' The do loop tests its condition at the bottom, so each slot gets at least one
                ' attempt.
                _repeat = My.Settings.ActionRepeatNumber
                _serialdata = Nothing
                Dim _ack As Boolean = False

                Do
                    ' Every attempt first waits ACK_TIME milliseconds while pumping messages with
                    ' DoEvents. The UI stays responsive, and clicks during this wait can add bits
                    ' to RqSafeCommand_Flags.
                    Dim _TimeOut As New Stopwatch
                    _TimeOut.Start()
                    Do Until _TimeOut.ElapsedMilliseconds >= ACK_TIME
                        Application.DoEvents()
                    Loop
                    _TimeOut.Stop()

                    ' If the port has closed, the method leaves immediately. Any remaining flags
                    ' stay set for a later call.
                    If Not CommPort.IsOpen Then
                        Exit Sub
                    End If
                    ' A failed send ends the retry loop with _ack still False, which leads to the
                    ' no-answer branch below.
                    If Not SendCommPort(SetPacket_DevMes(0, 1, 224, RqSafeCommand_Value(_i), 0, _i, 0, _serialdata)) Then
                        Exit Do
                    End If

                    ' A second ACK_TIME wait gives the device time to answer before LEN_ACK bytes
                    ' are read.
                    _TimeOut.Restart()
                    Do Until _TimeOut.ElapsedMilliseconds >= ACK_TIME
                        Application.DoEvents()
                    Loop
                    _TimeOut.Stop()
                    ' A read exception is ignored. _serialdata then keeps its previous value,
                    ' Nothing on the first attempt, and RecivingProccess judges that value.
                    Try
                        _serialdata = GetSerialData(LEN_ACK)
                    Catch ex As Exception
                    End Try
                    _repeat -= 1
                    _ack = RecivingProccess(_serialdata, 0)
                Loop While Not _ack And _repeat > 0

                ' On acknowledgement, only this slot's bit is cleared. Bits set by clicks during
                ' the waits remain queued.
                If _ack Then
                    If (RqSafeCommand_Flags And (2 ^ _i)) = (2 ^ _i) Then
                        RqSafeCommand_Flags = RqSafeCommand_Flags And Not (2 ^ _i)
                    End If

                    ' If a lower slot was queued while this one was being sent, _i becomes -1 so
                    ' the increment restarts the scan at slot 0. For example, while slot 3 is
                    ' being sent the alarm sets bit 0. (flags And 7) is then non-zero, and the
                    ' alarm goes out next.
                    If _i > 0 Then
                        If RqSafeCommand_Flags And (2 ^ _i) - 1 Then
                            _i = -1
                        End If
                    End If
                Else
                    ' With no acknowledgement, every queued command is dropped and Main_Timer is
                    ' stopped, so no tick can resend them during the prompt.
                    RqSafeCommand_Flags = 0
                    LoggerWrite(Color.Pink, "No Command Ack! ", " Exit !")
                    lbl_Status_Message.Text = LanguageString(4, LCID_)
                    Main_Timer.Stop()
                    Application.DoEvents()

                    ' If the user has already declined to continue, the method leaves without
                    ' asking again.
                    If No_Answer_Flag Then
                        Exit Do
                    End If
                    ' Answering No sets No_Answer_Flag and exits the application. Answering Yes
                    ' restarts the connection attempt with GetConnect_Timer, resets the status and
                    ' starts Main_Timer again.
                    If DialogResult.No = MessageBox.Show(LanguageString(94, LCID_), LanguageString(4, LCID_), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) Then
                        No_Answer_Flag = True
                        Application.Exit()
                        Application.DoEvents()
                        Exit Do
                    End If
                    GetConnect_Timer.Interval = RqTime_Setting
                    GetConnect_Timer.Start()
                    Init_Status()
                    Main_Timer.Start()

                    Exit Do
                End If
            End If
            ' The scan covers slots 0 to 5, the six bits used by the buttons.
            _i += 1
        Loop Until _i > 5
    End Sub
    ''' <summary>
    ''' Same as cmd_Open1_Click, but for slot 2, bit &amp;H4.
    ''' </summary>
    Private Sub cmd_Open2_Click(sender As Object, e As EventArgs) Handles cmd_Open2.Click
        Activity_Counter = Activity_Counter_Setting
        cmd_Open2.Enabled = False
        RqSafeCommand_Flags = RqSafeCommand_Flags Or &H4
        If cmd_Open2.Text.Contains(LanguageString(82, LCID_)) Then
            RqSafeCommand_Value(2) = CMD_PC_CLEAR_OPEN_FLOW
        Else
            If chk_OpenImed2.Checked = True Then
                RqSafeCommand_Value(2) = CMD_PC_SAFE_IMED_OPEN
            Else
                RqSafeCommand_Value(2) = CMD_PC_SAFE_OPEN
            End If

        End If

        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Same as cmd_Open1_Click, but for slot 3, bit &amp;H8.
    ''' </summary>
    Private Sub cmd_Open3_Click(sender As Object, e As EventArgs) Handles cmd_Open3.Click
        Activity_Counter = Activity_Counter_Setting
        cmd_Open3.Enabled = False
        RqSafeCommand_Flags = RqSafeCommand_Flags Or &H8
        If cmd_Open3.Text.Contains(LanguageString(82, LCID_)) Then
            RqSafeCommand_Value(3) = CMD_PC_CLEAR_OPEN_FLOW
        Else
            If chk_OpenImed3.Checked Then
                RqSafeCommand_Value(3) = CMD_PC_SAFE_IMED_OPEN
            Else
                RqSafeCommand_Value(3) = CMD_PC_SAFE_OPEN
            End If
        End If

        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Same as cmd_Open1_Click, but for slot 4, bit &amp;H10.
    ''' </summary>
    Private Sub cmd_Open4_Click(sender As Object, e As EventArgs) Handles cmd_Open4.Click
        Activity_Counter = Activity_Counter_Setting
        cmd_Open4.Enabled = False
        RqSafeCommand_Flags = RqSafeCommand_Flags Or &H10
        If cmd_Open4.Text.Contains(LanguageString(82, LCID_)) Then
            RqSafeCommand_Value(4) = CMD_PC_CLEAR_OPEN_FLOW
        Else
            If chk_OpenImed4.Checked Then
                RqSafeCommand_Value(4) = CMD_PC_SAFE_IMED_OPEN
            Else
                RqSafeCommand_Value(4) = CMD_PC_SAFE_OPEN
            End If
        End If

        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Queues the open-all request in slot 5, bit &amp;H20, which RqSafeCommand sends last when
    ''' several slots are pending.
    ''' </summary>
    Private Sub cmd_OpenAll_Click(sender As Object, e As EventArgs) Handles cmd_OpenAll.Click
        Activity_Counter = Activity_Counter_Setting
        cmd_OpenAll.Enabled = False
        RqSafeCommand_Flags = RqSafeCommand_Flags Or &H20

        If cmd_OpenAll.Text.Contains(LanguageString(82, LCID_)) Then
            RqSafeCommand_Value(5) = CMD_PC_CLEAR_OPEN_FLOW
        Else
            If chk_OpenImedAll.Checked Then
                RqSafeCommand_Value(5) = CMD_PC_SAFE_IMED_OPEN
            Else
                RqSafeCommand_Value(5) = CMD_PC_SAFE_OPEN
            End If
        End If

        Application.DoEvents()

    End Sub


    ''' <summary>
    ''' Queues CMD_PC_ALARM in slot 0, bit &amp;H1. Slot 0 has the highest priority in
    ''' RqSafeCommand's scan.
    ''' </summary>
    Private Sub cmd_Alarm_Click(sender As Object, e As EventArgs) Handles cmd_Alarm.Click
        Activity_Counter = Activity_Counter_Setting
        cmd_Alarm.Enabled = False
        RqSafeCommand_Flags = RqSafeCommand_Flags Or &H1
        RqSafeCommand_Value(0) = CMD_PC_ALARM

        Application.DoEvents()
        ' Unlike the open buttons, the alarm button is enabled again straight away, so it can be
        ' pressed repeatedly.
        cmd_Alarm.Enabled = True

    End Sub

    ''' <summary>
    ''' Sends the operator code as a CMD_PC_LOGIN packet, using the same retry and ack pattern as
    ''' RqSafeCommand. It first waits for CommPort_Free_Flag and then holds it for the exchange.
    ''' </summary>
    Sub SendPassword(password As String)
        Dim _repeat As UInt32
        Dim _serialdata() As Byte
        Dim _reply() As Byte = Nothing
        Dim _ack As Boolean = False

        password = Trim(password)
        ' After trimming, only 2 to 8 numeric characters are sent. Anything else is dropped
        ' silently.
        If password.Length < 2 Or password.Length > 8 Then
            Exit Sub
        End If

        If Not IsNumeric(password) Then
            Exit Sub
        End If
        ' The code is padded with dots to a fixed 8 characters. For example, "1234" becomes
        ' "1234....", which encodes to 8 bytes.
        Do Until password.Length >= 8
            password &= "."
        Loop

        _serialdata = System.Text.Encoding.UTF8.GetBytes(password)

        ' The shared receive buffer is emptied so old bytes cannot be taken as this reply.
        recived_data = New Byte(-1) {}

        ' Waits, while pumping messages, until no other exchange holds the port.
        Do Until CommPort_Free_Flag
            Application.DoEvents()
        Loop

        ' The port is claimed and the free timer restarted. The setting is in seconds, so a value
        ' of 5 gives an interval of 5000 ms.
        CommPort_Free_Timer.Stop()
        CommPort_Free_Timer.Interval = CommPort_Free_Time_Setting * 1000
        CommPort_Free_Flag = False
        CommPort_Free_Timer.Start()

        _repeat = My.Settings.ActionRepeatNumber
        Do
            Dim _TimeOut As New Stopwatch
            _TimeOut.Start()
            Do Until _TimeOut.ElapsedMilliseconds >= ACK_TIME
                Application.DoEvents()
            Loop
            _TimeOut.Stop()

            If Not CommPort.IsOpen Then
                Exit Sub
            End If
            If Not SendCommPort(SetPacket_DevMes(0, 1, 224, CMD_PC_LOGIN, 0, 0, _serialdata.Length, _serialdata)) Then
                Exit Do
            End If

            _TimeOut.Restart()
            Do Until _TimeOut.ElapsedMilliseconds >= ACK_TIME
                Application.DoEvents()
            Loop
            _TimeOut.Stop()

            Try
                _reply = GetSerialData(LEN_ACK)
            Catch ex As Exception
            End Try
            _repeat -= 1
            _ack = RecivingProccess(_reply, 0)
        Loop While Not _ack And _repeat > 0

        ' On acknowledgement, the port is released for other users of CommPort_Free_Flag.
        If _ack Then
            CommPort_Free_Flag = True
            CommPort_Free_Timer.Stop()

            ' N_Ack_Flag set after the exchange means the device refused the code. The timer is
            ' stopped while the warning is shown so no tick runs behind the modal box.
            If N_Ack_Flag Then
                N_Ack_Flag = False
                Main_Timer.Stop()

                MessageBox.Show(LanguageString(87, LCID_), grpbox_Password.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Main_Timer.Start()

            Else
                ' An accepted code sets Send_Password_Flag.
                Send_Password_Flag = True
            End If
        Else
            LoggerWrite(Color.Pink, "No Command Ack! ", " Exit !")
            lbl_Status_Message.Text = LanguageString(4, LCID_)
            Main_Timer.Stop()
            Application.DoEvents()


            ' No answer follows the same choice as in RqSafeCommand: exit the application, or
            ' reconnect and restart the timers.
            If DialogResult.No = MessageBox.Show(LanguageString(94, LCID_), LanguageString(4, LCID_), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) Then
                No_Answer_Flag = True

                Application.Exit()
                Application.DoEvents()
            Else
                GetConnect_Timer.Interval = RqTime_Setting
                GetConnect_Timer.Start()
                Init_Status()
                Main_Timer.Start()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Only queues the login. Main_Timer sends the text box content on its next tick on the
    ''' operation tab.
    ''' </summary>
    Private Sub cmd_Password_Click(sender As Object, e As EventArgs) Handles cmd_Password.Click
        Activity_Counter = Activity_Counter_Setting
        Rq_Send_Password_Flag = True
    End Sub
    ''' <summary>
    ''' Switches the settings tab between the settings group and the codes group.
    ''' </summary>
    Private Sub cmd_Setting_Click(sender As Object, e As EventArgs) Handles cmd_Return_Setting.Click
        grpbox_Setting.Visible = True
        grpbox_Codes.Visible = False
    End Sub
    Private Sub cmd_Codes_Click(sender As Object, e As EventArgs) Handles cmd_Codes.Click
        grpbox_Setting.Visible = False
        grpbox_Codes.Visible = True
    End Sub
    ''' <summary>
    ''' Loads the rights byte of the zero-based user index into the eight checkboxes. It also saves
    ''' a copy in Selected_Rights_Temp, so later edits can tell whether the user had no rights
    ''' before.
    ''' </summary>
    Sub Set_Selected_Rights(user As UShort)
        Selected_Rights_Temp = Selected_Rights(user)

        If Selected_Rights(user) > 0 Then
            lbl_User.Text = LanguageString(98, LCID_)

            ' The bit layout is I &H80, B &H40, P &H20, A &H10, S4 &H8, S3 &H4, S2 &H2, S1 &H1.
            ' For example, &H93 checks I, A, S2 and S1.
            If (Selected_Rights(user) And &H80) = &H80 Then
                chk_Selected_Rights_I.CheckState = CheckState.Checked
            Else
                chk_Selected_Rights_I.CheckState = CheckState.Unchecked
            End If


            If (Selected_Rights(user) And &H40) = &H40 Then
                chk_Selected_Rights_B.CheckState = CheckState.Checked
            Else
                chk_Selected_Rights_B.CheckState = CheckState.Unchecked
            End If

            If (Selected_Rights(user) And &H20) = &H20 Then
                chk_Selected_Rights_P.CheckState = CheckState.Checked
            Else
                chk_Selected_Rights_P.CheckState = CheckState.Unchecked
            End If

            If (Selected_Rights(user) And &H10) = &H10 Then
                chk_Selected_Rights_A.CheckState = CheckState.Checked
            Else
                chk_Selected_Rights_A.CheckState = CheckState.Unchecked
            End If

            If (Selected_Rights(user) And &H8) = &H8 Then
                chk_Selected_Rights_S4.CheckState = CheckState.Checked
            Else
                chk_Selected_Rights_S4.CheckState = CheckState.Unchecked
            End If

            If (Selected_Rights(user) And &H4) = &H4 Then
                chk_Selected_Rights_S3.CheckState = CheckState.Checked
            Else
                chk_Selected_Rights_S3.CheckState = CheckState.Unchecked
            End If

            If (Selected_Rights(user) And &H2) = &H2 Then
                chk_Selected_Rights_S2.CheckState = CheckState.Checked
            Else
                chk_Selected_Rights_S2.CheckState = CheckState.Unchecked
            End If

            If (Selected_Rights(user) And &H1) = &H1 Then
                chk_Selected_Rights_S1.CheckState = CheckState.Checked
            Else
                chk_Selected_Rights_S1.CheckState = CheckState.Unchecked
            End If

        Else
            ' A rights byte of zero shows the other label, and every box is cleared.
            lbl_User.Text = LanguageString(99, LCID_)
            chk_Selected_Rights_S1.CheckState = CheckState.Unchecked
            chk_Selected_Rights_S2.CheckState = CheckState.Unchecked
            chk_Selected_Rights_S3.CheckState = CheckState.Unchecked
            chk_Selected_Rights_S4.CheckState = CheckState.Unchecked

            chk_Selected_Rights_A.CheckState = CheckState.Unchecked
            chk_Selected_Rights_P.CheckState = CheckState.Unchecked
            chk_Selected_Rights_B.CheckState = CheckState.Unchecked
            chk_Selected_Rights_I.CheckState = CheckState.Unchecked

        End If
        ' Resets the pending-change markers that the checkbox handlers set.
        cmb_Select_User.BackColor = SystemColors.Window
        cmd_Rights_Validation.Visible = False
    End Sub
    ''' <summary>
    ''' Sets or clears bit &amp;H10 in the selected user's rights byte to match the box. The handler
    ''' runs after the checkbox has already toggled its state. Changes are ignored while another
    ''' exchange holds the port.
    ''' </summary>
    Private Sub chk_Selected_Rights_A_Click(sender As Object, e As EventArgs) Handles chk_Selected_Rights_A.Click
        If Not CommPort_Free_Flag Then
            Exit Sub
        End If

        If chk_Selected_Rights_A.CheckState = CheckState.Checked Then
            Selected_Rights(cmb_Select_User.SelectedIndex) = CByte(Selected_Rights(cmb_Select_User.SelectedIndex) Or &H10)
        Else
            ' &HEF is &HFF with bit &H10 removed, so only this right is cleared. For example, &H93
            ' And &HEF gives &H83.
            Selected_Rights(cmb_Select_User.SelectedIndex) = CByte(Selected_Rights(cmb_Select_User.SelectedIndex) And &HEF)
        End If

        ' Pink marks an unsaved change. A user who had no rights when selected
        ' (Selected_Rights_Temp = 0) also needs a new code, so the password boxes are marked.
        ' Otherwise the validation button is shown.
        cmb_Select_User.BackColor = Color.LightPink

        If Selected_Rights_Temp = 0 Then
            txt_NewPassword1.BackColor = Color.LightPink
            txt_NewPassword2.BackColor = Color.LightPink
        Else
            cmd_Rights_Validation.Visible = True
        End If
        tab_settings.Focus()
    End Sub
    ''' <summary>
    ''' Same pattern for bit &amp;H40. User index 0 can never lose this right: the box is forced
    ''' back to checked and the byte is left unchanged.
    ''' </summary>
    Private Sub chk_Selected_Rights_B_Click(sender As Object, e As EventArgs) Handles chk_Selected_Rights_B.Click
        If Not CommPort_Free_Flag Then
            Exit Sub
        End If
        If cmb_Select_User.SelectedIndex = 0 Then
            chk_Selected_Rights_B.CheckState = CheckState.Checked
            Exit Sub
        End If


        If chk_Selected_Rights_B.CheckState = CheckState.Checked Then
            Selected_Rights(cmb_Select_User.SelectedIndex) = CByte(Selected_Rights(cmb_Select_User.SelectedIndex) Or &H40)
        Else
            Selected_Rights(cmb_Select_User.SelectedIndex) = CByte(Selected_Rights(cmb_Select_User.SelectedIndex) And &HBF)
        End If

        cmb_Select_User.BackColor = Color.LightPink
        cmb_Select_User.BackColor = Color.LightPink

        If Selected_Rights_Temp = 0 Then
            txt_NewPassword1.BackColor = Color.LightPink
            txt_NewPassword2.BackColor = Color.LightPink
        Else
            cmd_Rights_Validation.Visible = True
        End If
        tab_settings.Focus()
    End Sub
    ''' <summary>
    ''' Same pattern for bit &amp;H80, with the same lock on user index 0 as the B right.
    ''' </summary>
    Private Sub chk_Selected_Rights_I_Click(sender As Object, e As EventArgs) Handles chk_Selected_Rights_I.Click
        If Not CommPort_Free_Flag Then
            Exit Sub
        End If

        If cmb_Select_User.SelectedIndex = 0 Then
            chk_Selected_Rights_I.CheckState = CheckState.Checked
            Exit Sub
        End If


        If chk_Selected_Rights_I.CheckState = CheckState.Checked Then
            Selected_Rights(cmb_Select_User.SelectedIndex) = CByte(Selected_Rights(cmb_Select_User.SelectedIndex) Or &H80)
        Else
            Selected_Rights(cmb_Select_User.SelectedIndex) = CByte(Selected_Rights(cmb_Select_User.SelectedIndex) And &H7F)
        End If

        cmb_Select_User.BackColor = Color.LightPink
        cmb_Select_User.BackColor = Color.LightPink

        If Selected_Rights_Temp = 0 Then
            txt_NewPassword1.BackColor = Color.LightPink
            txt_NewPassword2.BackColor = Color.LightPink
        Else
            cmd_Rights_Validation.Visible = True
        End If
        tab_settings.Focus()
    End Sub
    ''' <summary>
    ''' Same pattern for bit &amp;H20, cleared with mask &amp;HDF.
    ''' </summary>
    Private Sub chk_Selected_Rights_P_Click(sender As Object, e As EventArgs) Handles chk_Selected_Rights_P.Click
        If Not CommPort_Free_Flag Then
            Exit Sub
        End If

        If chk_Selected_Rights_P.CheckState = CheckState.Checked Then
            Selected_Rights(cmb_Select_User.SelectedIndex) = CByte(Selected_Rights(cmb_Select_User.SelectedIndex) Or &H20)
        Else
            Selected_Rights(cmb_Select_User.SelectedIndex) = CByte(Selected_Rights(cmb_Select_User.SelectedIndex) And &HDF)
        End If

        cmb_Select_User.BackColor = Color.LightPink
        cmb_Select_User.BackColor = Color.LightPink

        If Selected_Rights_Temp = 0 Then
            txt_NewPassword1.BackColor = Color.LightPink
            txt_NewPassword2.BackColor = Color.LightPink
        Else
            cmd_Rights_Validation.Visible = True
        End If
        tab_settings.Focus()
    End Sub
    ''' <summary>
    ''' Same pattern for bit &amp;H1, cleared with mask &amp;HFE.
    ''' </summary>
    Private Sub chk_Selected_Rights_S1_Click(sender As Object, e As EventArgs) Handles chk_Selected_Rights_S1.Click
        If Not CommPort_Free_Flag Then
            Exit Sub
        End If

        If chk_Selected_Rights_S1.CheckState = CheckState.Checked Then
            Selected_Rights(cmb_Select_User.SelectedIndex) = CByte(Selected_Rights(cmb_Select_User.SelectedIndex) Or &H1)
        Else
            Selected_Rights(cmb_Select_User.SelectedIndex) = CByte(Selected_Rights(cmb_Select_User.SelectedIndex) And &HFE)
        End If

        cmb_Select_User.BackColor = Color.LightPink
        cmb_Select_User.BackColor = Color.LightPink

        If Selected_Rights_Temp = 0 Then
            txt_NewPassword1.BackColor = Color.LightPink
            txt_NewPassword2.BackColor = Color.LightPink
        Else
            cmd_Rights_Validation.Visible = True
        End If
        tab_settings.Focus()
    End Sub
    ''' <summary>
    ''' Same pattern for bit &amp;H2, cleared with mask &amp;HFD.
    ''' </summary>
    Private Sub chk_Selected_Rights_S2_Click(sender As Object, e As EventArgs) Handles chk_Selected_Rights_S2.Click
        If Not CommPort_Free_Flag Then
            Exit Sub
        End If

        If chk_Selected_Rights_S2.CheckState = CheckState.Checked Then
            Selected_Rights(cmb_Select_User.SelectedIndex) = CByte(Selected_Rights(cmb_Select_User.SelectedIndex) Or &H2)
        Else
            Selected_Rights(cmb_Select_User.SelectedIndex) = CByte(Selected_Rights(cmb_Select_User.SelectedIndex) And &HFD)
        End If

        cmb_Select_User.BackColor = Color.LightPink
        cmb_Select_User.BackColor = Color.LightPink

        If Selected_Rights_Temp = 0 Then
            txt_NewPassword1.BackColor = Color.LightPink
            txt_NewPassword2.BackColor = Color.LightPink
        Else
            cmd_Rights_Validation.Visible = True
        End If
        tab_settings.Focus()
    End Sub
    ''' <summary>
    ''' Same pattern for bit &amp;H4, cleared with mask &amp;HFB.
    ''' </summary>
    Private Sub chk_Selected_Rights_S3_Click(sender As Object, e As EventArgs) Handles chk_Selected_Rights_S3.Click
        If Not CommPort_Free_Flag Then
            Exit Sub
        End If

        If chk_Selected_Rights_S3.CheckState = CheckState.Checked Then
            Selected_Rights(cmb_Select_User.SelectedIndex) = CByte(Selected_Rights(cmb_Select_User.SelectedIndex) Or &H4)
        Else
            Selected_Rights(cmb_Select_User.SelectedIndex) = CByte(Selected_Rights(cmb_Select_User.SelectedIndex) And &HFB)
        End If

        cmb_Select_User.BackColor = Color.LightPink
        cmb_Select_User.BackColor = Color.LightPink

        If Selected_Rights_Temp = 0 Then
            txt_NewPassword1.BackColor = Color.LightPink
            txt_NewPassword2.BackColor = Color.LightPink
        Else
            cmd_Rights_Validation.Visible = True
        End If
        tab_settings.Focus()
    End Sub
    ''' <summary>
    ''' Same pattern for bit &amp;H8, cleared with mask &amp;HF7.
    ''' </summary>
    Private Sub chk_Selected_Rights_S4_Click(sender As Object, e As EventArgs) Handles chk_Selected_Rights_S4.Click
        If Not CommPort_Free_Flag Then
            Exit Sub
        End If

        If chk_Selected_Rights_S4.CheckState = CheckState.Checked Then
            Selected_Rights(cmb_Select_User.SelectedIndex) = CByte(Selected_Rights(cmb_Select_User.SelectedIndex) Or &H8)
        Else
            Selected_Rights(cmb_Select_User.SelectedIndex) = CByte(Selected_Rights(cmb_Select_User.SelectedIndex) And &HF7)
        End If

        cmb_Select_User.BackColor = Color.LightPink
        cmb_Select_User.BackColor = Color.LightPink

        If Selected_Rights_Temp = 0 Then
            txt_NewPassword1.BackColor = Color.LightPink
            txt_NewPassword2.BackColor = Color.LightPink
        Else
            cmd_Rights_Validation.Visible = True
        End If
        tab_settings.Focus()
    End Sub
    Private Sub cmb_Select_User_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Select_User.SelectedIndexChanged
        ' Ignored while the form is loading or while MakeStatus_Flag is set.
        If MainFrmLoadFlag Or MakeStatus_Flag Then
            Exit Sub
        End If

        Set_Selected_Rights(CUShort(cmb_Select_User.SelectedIndex))
        ' Selected_User is one-based, while Set_Selected_Rights and Selected_Rights use the
        ' zero-based combo index. For example, the third entry gives index 2 and Selected_User 3.
        Selected_User = CUShort(cmb_Select_User.SelectedIndex + 1)
        txt_NewPassword1.Text = ""
        txt_NewPassword1.BackColor = SystemColors.Window

        txt_NewPassword2.Text = ""
        txt_NewPassword2.BackColor = SystemColors.Window

        tab_settings.Focus()
        Silent_Get_Status()
    End Sub
    ''' <summary>
    ''' Sends a new code for the given user slot as a CMD_SET_CODE packet and then follows up on the
    ''' result. The rights argument is the user's rights byte from before editing. Zero means the
    ''' user is new, so the edited rights are sent with SetRights after the code is accepted.
    ''' </summary>
    Sub SetCode(usercode As String, user As UShort, rights As Byte)
        Dim _repeat As UInt32
        Dim _serialdata() As Byte
        Dim _reply() As Byte = Nothing
        Dim _ack As Boolean = False

        ' Non-numeric codes and codes shorter than 2 characters are rejected with the same
        ' message.
        usercode = usercode.Trim
        If Not IsNumeric(usercode) Then
            MessageBox.Show(LanguageString(87, LCID_), grpbox_NewPassword.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Exit Sub
        End If

        If usercode.Length < 2 Then
            MessageBox.Show(LanguageString(87, LCID_), grpbox_NewPassword.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Exit Sub
        End If
        ' The code is padded with dots to 8 characters and then cut to 8. For example, "12"
        ' becomes "12......", and "1234567890" becomes "12345678".
        Do Until usercode.Length >= 8
            usercode &= "."
        Loop
        usercode = usercode.Substring(0, 8)
        _serialdata = System.Text.Encoding.UTF8.GetBytes(usercode)

        recived_data = New Byte(-1) {}

        ' The port is claimed for this exchange the same way as in SendPassword, but without
        ' waiting for it to be free first.
        CommPort_Free_Timer.Stop()
        CommPort_Free_Timer.Interval = CommPort_Free_Time_Setting * 1000
        CommPort_Free_Flag = False
        CommPort_Free_Timer.Start()

        _repeat = My.Settings.ActionRepeatNumber
        Do
            Dim _TimeOut As New Stopwatch
            _TimeOut.Start()
            Do Until _TimeOut.ElapsedMilliseconds >= ACK_TIME
                Application.DoEvents()
            Loop
            _TimeOut.Stop()

            If Not CommPort.IsOpen Then
                Exit Sub
            End If
            ' The user index is passed in the packet's slot position, where RqSafeCommand passes
            ' its command slot.
            If Not SendCommPort(SetPacket_DevMes(0, 1, 224, CMD_SET_CODE, 0, user, _serialdata.Length, _serialdata)) Then
                Exit Do
            End If

            _TimeOut.Restart()
            Do Until _TimeOut.ElapsedMilliseconds >= ACK_TIME
                Application.DoEvents()
            Loop
            _TimeOut.Stop()
            Try
                _reply = GetSerialData(LEN_ACK)
            Catch ex As Exception

            End Try
            _repeat -= 1
            _ack = RecivingProccess(_reply, 0)
        Loop While Not _ack And _repeat > 0

        ' On acknowledgement, the port is released. N_Ack_Flag here means the device refused the
        ' code.
        If _ack Then
            CommPort_Free_Flag = True
            CommPort_Free_Timer.Stop()
            If N_Ack_Flag Then
                N_Ack_Flag = False
                MessageBox.Show(LanguageString(88, LCID_), grpbox_NewPassword.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                ' For a user who had no rights before, the rights edited in the checkboxes are
                ' sent now. Otherwise only the status is refreshed.
                If rights = 0 Then
                    SetRights(Selected_Rights(user), user)
                Else
                    Silent_Get_Status()
                End If
            End If
        Else
            ' Without an acknowledgement, the failure is only logged and shown in the status
            ' label. There is no prompt and no timer restart here.
            LoggerWrite(Color.Pink, "No Command Ack! ", " Exit !")
            lbl_Status_Message.Text = LanguageString(4, LCID_)

        End If
    End Sub
    ''' <summary>
    ''' Sends the code typed twice for the selected user, after two checks.
    ''' </summary>
    Private Sub cmd_NewPasword_Click(sender As Object, e As EventArgs) Handles cmd_NewPasword.Click
        ' The user must have at least one right ticked, so a new user needs rights chosen before a
        ' code.
        If Selected_Rights(cmb_Select_User.SelectedIndex) = 0 Then
            MessageBox.Show(LanguageString(90, LCID_), grpbox_NewPassword.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Exit Sub
        End If

        ' Both entries must match exactly. The boxes are cleared before sending so the code does
        ' not stay visible.
        If txt_NewPassword1.Text <> txt_NewPassword2.Text Then
            MessageBox.Show(LanguageString(89, LCID_), grpbox_NewPassword.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        Dim _usercode As String
        _usercode = txt_NewPassword1.Text
        txt_NewPassword1.Text = ""
        txt_NewPassword2.Text = ""

        ' Selected_Rights_Temp tells SetCode whether to send the edited rights afterwards.
        SetCode(_usercode, cmb_Select_User.SelectedIndex, Selected_Rights_Temp)
    End Sub
End Class
