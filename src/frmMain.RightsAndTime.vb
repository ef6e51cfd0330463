' Sends user-rights, clock, acknowledgement and reset commands to a device over the serial port,
' and handles the form events around them. SetRights, SetTime and RQ_Ack share one pattern. Each
' clears CommPort_Free_Flag to mark the port busy, then repeats wait, send, wait and
' read-acknowledgement up to My.Settings.ActionRepeatNumber times. SetRights and SetTime release
' the flag when an acknowledgement arrives and RQ_Ack after its loop; otherwise
' CommPort_Free_Timer_Tick releases it after CommPort_Free_Time_Setting seconds. The reset
' handlers send once and read one acknowledgement, and the remaining handlers colour log rows,
' track activity, refresh the port list, blink the password prompt and export settings to XML.
Imports System.Xml
Imports System.IO
Imports System.IO.Ports
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Text
Imports System.Threading
Imports System.Threading.Timer
Imports System.ComponentModel.Design
Imports System.Drawing.Design

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Declarations"

    ''' <summary>
    ''' One rights byte per entry of cmb_Select_User. cmd_Rights_Validation_Click indexes it with
    ''' the combo's SelectedIndex, so its length must cover every selectable user.
    ''' </summary>
    Public Selected_Rights() As Byte

    ''' <summary>
    ''' While True, cmb_ProgramTimeout_SelectedIndexChanged returns at once, so filling the combo
    ''' during form load neither changes nor saves the timeout.
    ''' </summary>
    Public MainFrmLoadFlag As Boolean

    ''' <summary>
    ''' Read by Blinker_Timer_Tick: when False, the blinker stops on its next tick that restores the
    ''' title.
    ''' </summary>
    Public Blinker_Enable_Flag As Boolean

    ''' <summary>
    ''' Like MainFrmLoadFlag, makes cmb_ProgramTimeout_SelectedIndexChanged return at once while
    ''' True.
    ''' </summary>
    Private LoadSettingsFlag As Boolean

#End Region

#Region "Implementing Function"

    ''' <summary>
    ''' Sends CMD_SET_RIGHTS with a one-byte payload holding rights, passing user to
    ''' SetPacket_DevMes beside it, and retries until RecivingProccess accepts an acknowledgement.
    ''' On success it frees the port and calls Silent_Get_Status; otherwise it logs and shows
    ''' LanguageString(4).
    ''' </summary>
    Public Sub SetRights(ByVal rights As Byte, ByVal user As UInt16)
        ' A rights value of 0 needs confirmation. The prompt numbers the user from one
        ' (SelectedIndex 0 shows as 1), and Cancel aborts before anything is sent.
        If rights = 0 Then
            If MsgBoxResult.Cancel = MessageBox.Show((cmb_Select_User.SelectedIndex + 1).ToString + "." + LanguageString(91, LCID_), grpbox_UserRights.Text, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) Then
                Exit Sub
            End If

        End If

        Dim InData(0) As Byte
        InData(0) = rights

        Dim AckData(-1) As Byte
        Dim i As UInteger

        ReDim recived_data(-1)

        ' Marks the port busy and arms the fallback timer. The interval is in milliseconds, so a
        ' setting of 5 gives 5000; if this method returns early, the timer's tick frees the port
        ' later.
        CommPort_Free_Timer.Stop()
        CommPort_Free_Timer.Interval = CommPort_Free_Time_Setting * 1000
        CommPort_Free_Flag = False
        CommPort_Free_Timer.Start()

        i = My.Settings.ActionRepeatNumber
        ' A Do...Loop While body runs at least once. i counts the remaining attempts, and it
        ' reaches 0 only when every attempt went unacknowledged or a send failed.
        Do

            ' Each attempt first waits ACK_TIME ms while pumping messages with DoEvents, so the UI
            ' stays responsive but other event handlers can run during the wait.
            Dim TSWX As New Stopwatch
            TSWX.Start()
            While TSWX.ElapsedMilliseconds < ACK_TIME
                Application.DoEvents()
            End While
            TSWX.Stop()

            ' A closed port ends the method without logging, and CommPort_Free_Flag stays False
            ' until CommPort_Free_Timer_Tick fires.
            If Not CommPort.IsOpen Then
                Exit Sub
            End If

            ' A failed send forces i to 0, so the code after the loop takes the no-acknowledgement
            ' branch instead of retrying.
            If Not SendCommPort(SetPacket_DevMes(0, 1, &HE0, CMD_SET_RIGHTS, 0, user, InData.Length, InData)) Then
                i = 0
                Exit Do
            End If

            TSWX.Start()
            While TSWX.ElapsedMilliseconds < ACK_TIME
                Application.DoEvents()
            End While
            TSWX.Stop()

            ' Read errors are swallowed: AckData then keeps its previous contents, which is the
            ' empty array on the first attempt, and RecivingProccess decides from that.
            Try
                AckData = GetSerialData(LEN_ACK)
            Catch ex As Exception
            End Try

            ' A True result ends the retries with i still above 0, which the check after the loop
            ' reads as success.
            If RecivingProccess(AckData, 0) Then ' Command Successfuly received! 
                Exit Do
            End If
            i -= 1
        Loop While i > 0

        If i > 0 Then
            CommPort_Free_Flag = True
            CommPort_Free_Timer.Stop()


            Call Silent_Get_Status()

        Else
            LoggerWrite(Color.Pink, "No Command Ack! ", " Exit !")
            lbl_Status_Message.Text = LanguageString(4, LCID_)

        End If


    End Sub


    ''' <summary>
    ''' Clears both new-password boxes and applies the rights byte stored for the selected user,
    ''' passing the zero-based combo index as the user number. A user must be selected, because an
    ''' index of -1 cannot index Selected_Rights.
    ''' </summary>
    Private Sub cmd_Rights_Validation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Rights_Validation.Click

        txt_NewPassword1.Text = ""
        txt_NewPassword2.Text = ""

        SetRights(Selected_Rights(cmb_Select_User.SelectedIndex), cmb_Select_User.SelectedIndex)

    End Sub
    ''' <summary>
    ''' Checks that the device still answers by sending CMD_ACK with retries, but only when the port
    ''' is not already busy. If no attempt is acknowledged, the user chooses between quitting the
    ''' application and restarting the connection timers.
    ''' </summary>
    Public Sub RQ_Ack()

        If CommPort_Free_Flag Then

            Dim InData(-1) As Byte

            Dim i As UInteger

            ReDim recived_data(-1)

            i = My.Settings.ActionRepeatNumber
            Do

                ' Unlike SetRights and SetTime, the busy flag and fallback timer are re-armed on
                ' every attempt, so the timeout counts from the latest try.
                CommPort_Free_Timer.Stop()
                CommPort_Free_Timer.Interval = CommPort_Free_Time_Setting * 1000
                CommPort_Free_Flag = False
                CommPort_Free_Timer.Start()

                Dim TSWX As New Stopwatch
                TSWX.Start()
                While TSWX.ElapsedMilliseconds < ACK_TIME
                    Application.DoEvents()
                End While
                TSWX.Stop()


                If Not CommPort.IsOpen Then
                    Exit Sub
                End If

                ' CMD_ACK is sent with no data; only the acknowledgement is checked.
                If Not SendCommPort(SetPacket_DevMes(0, 1, &HE0, CMD_ACK, 0, 0, 0, InData)) Then
                    i = 0
                    Exit Do
                End If

                TSWX.Start()
                While TSWX.ElapsedMilliseconds < ACK_TIME
                    Application.DoEvents()
                End While
                TSWX.Stop()

                Try
                    ' The reply overwrites InData. A swallowed read error leaves it as it was,
                    ' empty on the first attempt.
                    InData = GetSerialData(LEN_ACK)
                Catch ex As Exception
                End Try

                If RecivingProccess(InData, 0) Then ' Command Successfuly received! 
                    Exit Do
                End If
                i -= 1
            Loop While i > 0

            ' i is unsigned, so <= 0 means exactly 0: every attempt went unacknowledged or a send
            ' was refused.
            If i <= 0 Then
                LoggerWrite(Color.Pink, "No Command Ack! ", " Exit !")
                lbl_Status_Message.Text = LanguageString(4, LCID_)
                ' Main_Timer is stopped before the modal question so it does not tick while the
                ' box is open, and it is restarted only on the Yes path.
                Main_Timer.Stop()
                Application.DoEvents()
                ' No sets No_Answer_Flag and exits the application. Yes restarts GetConnect_Timer
                ' at RqTime_Setting, resets the status with Init_Status and resumes Main_Timer.
                If DialogResult.No = MessageBox.Show(LanguageString(94, LCID_), LanguageString(4, LCID_), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) Then
                    No_Answer_Flag = True
                    Application.Exit()
                    Application.DoEvents()
                Else
                    GetConnect_Timer.Interval = RqTime_Setting
                    GetConnect_Timer.Start()

                    Call Init_Status()

                    Main_Timer.Start()
                End If
            End If

            ' The port is released whatever the outcome, including after a failed check.
            CommPort_Free_Flag = True
            CommPort_Free_Timer.Stop()
        End If


    End Sub
#End Region

#Region "Timer's Listing"
    ''' <summary>
    ''' Fallback release of the serial port. It fires CommPort_Free_Time_Setting seconds after a
    ''' command marked the port busy, then stops itself, acting as a one-shot until re-armed.
    ''' </summary>
    Private Sub CommPort_Free_Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommPort_Free_Timer.Tick
        CommPort_Free_Flag = True
        CommPort_Free_Timer.Stop()
        CommPort_Free_Timer.Interval = CommPort_Free_Time_Setting * 1000
    End Sub

    ''' <summary>
    ''' Each tick toggles the password group title between empty and LanguageString(75). While the
    ''' title is blank, an empty password box turns light pink, so the box blinks only when nothing
    ''' has been typed.
    ''' </summary>
    Private Sub Blinker_Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Blinker_Timer.Tick

        If grpbox_Password.Text = "" Then
            grpbox_Password.Text = LanguageString(75, LCID_)
            txt_Password.BackColor = System.Drawing.SystemColors.Window
            ' Stopping is checked only on the tick that restores the title, so the blinker ends
            ' with LanguageString(100) shown and the box back to the window colour.
            If Blinker_Enable_Flag = False Then
                grpbox_Password.Text = LanguageString(100, LCID_)
                Blinker_Timer.Stop()
            End If
        Else
            grpbox_Password.Text = ""
            If txt_Password.Text.Length = 0 Then
                txt_Password.BackColor = Color.LightPink
            Else
                txt_Password.BackColor = System.Drawing.SystemColors.Window
            End If
        End If

    End Sub

#End Region


#Region "Its work ..."

    ''' <summary>
    ''' Writes the checkbox state to My.Settings.SystemLog and saves at once, so the choice survives
    ''' a restart without a separate save step.
    ''' </summary>
    Private Sub chk_SystemLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_SystemLog.Click
        If chk_SystemLog.CheckState = CheckState.Checked Then
            My.Settings.SystemLog = True
        Else
            My.Settings.SystemLog = False
        End If
        My.Settings.Save()
    End Sub
    ''' <summary>
    ''' Sends the PC clock as CMD_SET_TIME using the same retry loop as SetRights. Unlike SetRights,
    ''' it does not call Silent_Get_Status after success.
    ''' </summary>
    Public Sub SetTime()

        ' Eight-byte payload: the year as two bytes, low byte first, then month, day, hour,
        ' minute, second and the .NET DayOfWeek value, where Sunday is 0.
        Dim InData(7) As Byte

        ' Year split example: 1000 gives 1000 Mod 256 = 232 and Fix(1000 / 256) = 3, and 3 * 256 +
        ' 232 rebuilds 1000.
        InData(0) = Now.Year Mod 256
        InData(1) = Fix(Now.Year / 256)
        InData(2) = Now.Month
        InData(3) = Now.Day
        InData(4) = Now.Hour
        InData(5) = Now.Minute
        InData(6) = Now.Second
        InData(7) = Now.DayOfWeek

        Dim AckData(-1) As Byte
        Dim i As UInteger

        ReDim recived_data(-1)

        CommPort_Free_Timer.Stop()
        CommPort_Free_Timer.Interval = CommPort_Free_Time_Setting * 1000
        CommPort_Free_Flag = False
        CommPort_Free_Timer.Start()

        i = My.Settings.ActionRepeatNumber
        Do

            Dim TSWX As New Stopwatch
            TSWX.Start()
            While TSWX.ElapsedMilliseconds < ACK_TIME
                Application.DoEvents()
            End While
            TSWX.Stop()

            If Not CommPort.IsOpen Then
                Exit Sub
            End If

            If Not SendCommPort(SetPacket_DevMes(0, 1, &HE0, CMD_SET_TIME, 0, 0, InData.Length, InData)) Then
                i = 0
                Exit Do
            End If

            TSWX.Start()
            While TSWX.ElapsedMilliseconds < ACK_TIME
                Application.DoEvents()
            End While
            TSWX.Stop()

            Try
                AckData = GetSerialData(LEN_ACK)
            Catch ex As Exception

            End Try

            If RecivingProccess(AckData, 0) Then ' Command Successfuly received! 
                Exit Do
            End If
            i -= 1
        Loop While i > 0

        ' i above 0 means an acknowledgement arrived. Only then is the port released here;
        ' otherwise CommPort_Free_Timer_Tick releases it later.
        If i > 0 Then
            CommPort_Free_Flag = True
            CommPort_Free_Timer.Stop()
        Else
            LoggerWrite(Color.Pink, "No Command Ack! ", " Exit !")
            lbl_Status_Message.Text = LanguageString(4, LCID_)

        End If
    End Sub
    Private Sub cmd_SetTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_SetTime.Click
        Call SetTime()
    End Sub

    ''' <summary>
    ''' Sends CMD_GENERAL_RESET once with a 16-byte zeroed buffer declared as length 0. It then
    ''' waits ACK_TIME ms and reports the outcome in the log and the status label.
    ''' </summary>
    Private Sub cmd_G_Reset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_G_Reset.Click
        Dim size As UInt16 = LEN_ACK
        Dim data(&HF) As Byte
        Dim ACKbytes() As Byte

        ' There are no retries here: a single read decides the result.
        SendCommPort(SetPacket_DevMes(0, 1, &HE0, CMD_GENERAL_RESET, 0, 0, 0, data))
        LoggerWrite(Color.Yellow, "Send command:", "CMD_GENERAL_RESET")

        ReDim ACKbytes(size)
        ' small delay
        Dim TSWX As New Stopwatch
        TSWX.Start()
        While TSWX.ElapsedMilliseconds < ACK_TIME
            Application.DoEvents()
        End While
        TSWX.Stop()

        ' There is no Try here, so an exception from GetSerialData leaves this click handler
        ' instead of being treated as a missing acknowledgement.
        ACKbytes = GetSerialData(size)

        If RecivingProccess(ACKbytes, 0) Then
            LoggerWrite(Color.LimeGreen, "Command Ack: OK!", "")
            lbl_Status_Message.Text = LanguageString(5, LCID_)
        Else
            LoggerWrite(Color.Pink, "No Command Ack!", "")
            lbl_Status_Message.Text = LanguageString(6, LCID_)
        End If
    End Sub

    ''' <summary>
    ''' Sends the same CMD_GENERAL_RESET packet and follows the same single send-and-read path as
    ''' cmd_G_Reset_Click, so a change to one should be checked against the other.
    ''' </summary>
    Private Sub btn_Total_Reset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Total_Reset.Click
        Dim size As UInt16 = LEN_ACK
        Dim data(&HF) As Byte
        Dim ACKbytes() As Byte

        ' There are no retries here: a single read decides the result.
        SendCommPort(SetPacket_DevMes(0, 1, &HE0, CMD_GENERAL_RESET, 0, 0, 0, data))
        LoggerWrite(Color.Yellow, "Send command:", "CMD_GENERAL_RESET")

        ReDim ACKbytes(size)
        ' small delay
        Dim TSWX As New Stopwatch
        TSWX.Start()
        While TSWX.ElapsedMilliseconds < ACK_TIME
            Application.DoEvents()
        End While
        TSWX.Stop()

        ACKbytes = GetSerialData(size)

        If RecivingProccess(ACKbytes, 0) Then
            LoggerWrite(Color.LimeGreen, "Command Ack: OK!", "")
            lbl_Status_Message.Text = LanguageString(5, LCID_)
        Else
            LoggerWrite(Color.Pink, "No Command Ack!", "")
            lbl_Status_Message.Text = LanguageString(6, LCID_)
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Colours the first five cells of the last visible row of DataGridView_SafeLogg by event code:
    ''' six codes give light coral, &amp;H1 light blue, &amp;H2 light green and four codes yellow.
    ''' Any other code leaves the row unchanged. A visible row must exist, because GetLastRow
    ''' returns -1 otherwise and Rows(-1) throws.
    ''' </summary>
    Public Sub ColorBars(ByVal inputbyte As Byte)

        Select Case inputbyte
            Case &HF, &H10, &H11, &H12, &H21, &H28
                DataGridView_SafeLogg.Rows(DataGridView_SafeLogg.Rows.GetLastRow(DataGridViewElementStates.Visible)).Cells(0).Style.BackColor = Color.LightCoral
                DataGridView_SafeLogg.Rows(DataGridView_SafeLogg.Rows.GetLastRow(DataGridViewElementStates.Visible)).Cells(1).Style.BackColor = Color.LightCoral
                DataGridView_SafeLogg.Rows(DataGridView_SafeLogg.Rows.GetLastRow(DataGridViewElementStates.Visible)).Cells(2).Style.BackColor = Color.LightCoral
                DataGridView_SafeLogg.Rows(DataGridView_SafeLogg.Rows.GetLastRow(DataGridViewElementStates.Visible)).Cells(3).Style.BackColor = Color.LightCoral
                DataGridView_SafeLogg.Rows(DataGridView_SafeLogg.Rows.GetLastRow(DataGridViewElementStates.Visible)).Cells(4).Style.BackColor = Color.LightCoral

            Case &H1
                DataGridView_SafeLogg.Rows(DataGridView_SafeLogg.Rows.GetLastRow(DataGridViewElementStates.Visible)).Cells(0).Style.BackColor = Color.LightBlue
                DataGridView_SafeLogg.Rows(DataGridView_SafeLogg.Rows.GetLastRow(DataGridViewElementStates.Visible)).Cells(1).Style.BackColor = Color.LightBlue
                DataGridView_SafeLogg.Rows(DataGridView_SafeLogg.Rows.GetLastRow(DataGridViewElementStates.Visible)).Cells(2).Style.BackColor = Color.LightBlue
                DataGridView_SafeLogg.Rows(DataGridView_SafeLogg.Rows.GetLastRow(DataGridViewElementStates.Visible)).Cells(3).Style.BackColor = Color.LightBlue
                DataGridView_SafeLogg.Rows(DataGridView_SafeLogg.Rows.GetLastRow(DataGridViewElementStates.Visible)).Cells(4).Style.BackColor = Color.LightBlue

            Case &H2
                DataGridView_SafeLogg.Rows(DataGridView_SafeLogg.Rows.GetLastRow(DataGridViewElementStates.Visible)).Cells(0).Style.BackColor = Color.LightGreen
                DataGridView_SafeLogg.Rows(DataGridView_SafeLogg.Rows.GetLastRow(DataGridViewElementStates.Visible)).Cells(1).Style.BackColor = Color.LightGreen
                DataGridView_SafeLogg.Rows(DataGridView_SafeLogg.Rows.GetLastRow(DataGridViewElementStates.Visible)).Cells(2).Style.BackColor = Color.LightGreen
                DataGridView_SafeLogg.Rows(DataGridView_SafeLogg.Rows.GetLastRow(DataGridViewElementStates.Visible)).Cells(3).Style.BackColor = Color.LightGreen
                DataGridView_SafeLogg.Rows(DataGridView_SafeLogg.Rows.GetLastRow(DataGridViewElementStates.Visible)).Cells(4).Style.BackColor = Color.LightGreen

            Case &H7, &H2A, &H2E, &H2F
                DataGridView_SafeLogg.Rows(DataGridView_SafeLogg.Rows.GetLastRow(DataGridViewElementStates.Visible)).Cells(0).Style.BackColor = Color.Yellow
                DataGridView_SafeLogg.Rows(DataGridView_SafeLogg.Rows.GetLastRow(DataGridViewElementStates.Visible)).Cells(1).Style.BackColor = Color.Yellow
                DataGridView_SafeLogg.Rows(DataGridView_SafeLogg.Rows.GetLastRow(DataGridViewElementStates.Visible)).Cells(2).Style.BackColor = Color.Yellow
                DataGridView_SafeLogg.Rows(DataGridView_SafeLogg.Rows.GetLastRow(DataGridViewElementStates.Visible)).Cells(3).Style.BackColor = Color.Yellow
                DataGridView_SafeLogg.Rows(DataGridView_SafeLogg.Rows.GetLastRow(DataGridViewElementStates.Visible)).Cells(4).Style.BackColor = Color.Yellow

        End Select

    End Sub

    ''' <summary>
    ''' Restarts Activity_Counter from Activity_Counter_Setting on each click; TabControl1_Click
    ''' below does the same.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        Activity_Counter = Activity_Counter_Setting
    End Sub

    Private Sub TabControl1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.Click
        Activity_Counter = Activity_Counter_Setting
    End Sub

    ''' <summary>
    ''' Rebuilds the port list each time the menu opens, so ports attached since the last opening
    ''' appear. The text is a placeholder until a port is picked.
    ''' </summary>
    Private Sub Menu_CommPort_DropDownOpening(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menu_CommPort.DropDownOpening
        Dim Ports() As String = SerialPort.GetPortNames
        cmb_CommPort.Items.Clear()
        cmb_CommPort.Items.AddRange(Ports)
        cmb_CommPort.Text = ">>>..."
    End Sub
    ''' <summary>
    ''' One-shot: clears the lbl_RxT highlight, stops, and restores the 100 ms interval for the next
    ''' time it is started.
    ''' </summary>
    Private Sub Rx_Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Rx_Timer.Tick
        lbl_RxT.BackColor = Color.Empty
        Rx_Timer.Stop()
        Rx_Timer.Interval = 100
    End Sub

    Private Sub cmb_ProgramTimeout_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmb_ProgramTimeout.SelectedIndexChanged

        If MainFrmLoadFlag Or LoadSettingsFlag Then Exit Sub

        ' Main_Timer is paused while the counter and progress bar change, and started again before
        ' the setting is saved.
        Main_Timer.Stop()

        ' Val reads the item's leading number and multiplies it by 20, so an item of 3 gives 60. A
        ' non-numeric item gives 0, which hides the progress bar.
        Activity_Counter_Setting = Val(cmb_ProgramTimeout.SelectedItem) * 20
        Activity_Counter = Activity_Counter_Setting
        My.Settings.Activity_Timeout = Activity_Counter_Setting

        If Activity_Counter_Setting > 0 Then
            ' The bar maximum is the counter times RqTime_Setting; for example, 60 with
            ' RqTime_Setting of 500 gives 30000.
            prb_Activity.Maximum = Activity_Counter * RqTime_Setting
            prb_Activity.Visible = True
        Else
            prb_Activity.Visible = False
        End If

        Main_Timer.Start()

        My.Settings.Save()
    End Sub
    ''' <summary>
    ''' Exports the device Settings plus the SystemLog and Activity_Timeout application settings to
    ''' an XML file the user picks. Nothing is written when Settings is Nothing or the dialog
    ''' returns no file name, as on Cancel.
    ''' </summary>
    Private Sub cmd_settings_save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_settings_save.Click
        Dim Fn As String
        If IsNothing(Settings) Then Exit Sub

        Dim SavDia As New SaveFileDialog
        SavDia.Filter = "Multisafe Settings Files|*.xml|All files|*.*"
        SavDia.FilterIndex = 1 'First item on filter list

        SavDia.ShowDialog()
        Fn = SavDia.FileName

        If Fn = "" Then Exit Sub

        ' ASCII encoding with no XML declaration and four-space indentation; CloseOutput makes the
        ' writer close the file it opened.
        Dim xmlset As New XmlWriterSettings()
        xmlset.OmitXmlDeclaration = True
        xmlset.Indent = True
        xmlset.IndentChars = "    "
        xmlset.CloseOutput = True
        xmlset.Encoding = New ASCIIEncoding

        Using w As XmlWriter = XmlWriter.Create(Fn, xmlset)
            ' Begin writing.
            w.WriteStartElement("MultiSafeSettings")

            w.WriteComment("General settings:")
            w.WriteElementString("SystemLog_Enable", My.Settings.SystemLog.ToString)
            w.WriteElementString("Open_Sound_Signal", Settings.Open_Sound.ToString)
            w.WriteElementString("Close_Sound_Signal", Settings.Close_Sound.ToString)
            w.WriteElementString("Keyboard_Sound_Signal", Settings.Key_Sound.ToString)
            w.WriteElementString("Display_Lang_Idx", Settings.lng.ToString)
            w.WriteElementString("Silent_Alarm_Enable", Settings.Silent_Alarm.ToString)
            w.WriteElementString("Code_Repeat_Enable", Settings.Rq_Repeat_Code.ToString)


            w.WriteComment("Special settings:")
            w.WriteElementString("Safe_Count", Settings.Safe_Count.ToString)
            w.WriteElementString("Min_Code_Length", Settings.Min_Code_Length.ToString)
            w.WriteElementString("Output_Time", Settings.Open_Time.ToString)
            w.WriteElementString("Inactive_Time", My.Settings.Activity_Timeout.ToString)
            ' Alarm_Code is written minus &H30, so a stored &H35 appears as 5 in the file.
            w.WriteElementString("Alarm_Code", (Settings.Alarm_Code - &H30).ToString)
            w.WriteElementString("Alarm_Relay_Time", Settings.Alarm_Time.ToString)
            w.WriteElementString("Status_Sign_Enable", Settings.Enable_Blinker.ToString)
            w.WriteElementString("Ext_Alarm_Enable", Settings.Ext_Alarm.ToString)


            w.WriteComment("Safe1 settings:")
            ' Safe indexes 0 to 3 are written under the one-based names Safe1 to Safe4.
            w.WriteElementString("Safe1_OpenDelay", Settings.SetSafeOpenDelay(0).ToString)
            w.WriteElementString("Safe1_AlarmLockTime", Settings.SetAlarmLockTime(0).ToString)
            w.WriteElementString("Safe1_ImediateOpenDelay", Settings.SetImediateOpenDelay(0).ToString)
            w.WriteElementString("Safe1_SafeCloseDelay", Settings.SetSafeCloseDelay(0).ToString)

            w.WriteComment("Safe2 settings:")
            w.WriteElementString("Safe2_OpenDelay", Settings.SetSafeOpenDelay(1).ToString)
            w.WriteElementString("Safe2_AlarmLockTime", Settings.SetAlarmLockTime(1).ToString)
            w.WriteElementString("Safe2_ImediateOpenDelay", Settings.SetImediateOpenDelay(1).ToString)
            w.WriteElementString("Safe2_SafeCloseDelay", Settings.SetSafeCloseDelay(1).ToString)

            w.WriteComment("Safe3 settings:")
            w.WriteElementString("Safe3_OpenDelay", Settings.SetSafeOpenDelay(2).ToString)
            w.WriteElementString("Safe3_AlarmLockTime", Settings.SetAlarmLockTime(2).ToString)
            w.WriteElementString("Safe3_ImediateOpenDelay", Settings.SetImediateOpenDelay(2).ToString)
            w.WriteElementString("Safe3_SafeCloseDelay", Settings.SetSafeCloseDelay(2).ToString)

            w.WriteComment("Safe4 settings:")
            w.WriteElementString("Safe4_OpenDelay", Settings.SetSafeOpenDelay(3).ToString)
            w.WriteElementString("Safe4_AlarmLockTime", Settings.SetAlarmLockTime(3).ToString)
            w.WriteElementString("Safe4_ImediateOpenDelay", Settings.SetImediateOpenDelay(3).ToString)
            w.WriteElementString("Safe4_SafeCloseDelay", Settings.SetSafeCloseDelay(3).ToString)

            ' "End" the "MultiSafeSettings" element.
            w.WriteEndElement()

            ' Complete the document.
            w.Flush()
            w.Close()

        End Using

    End Sub
End Class
