' Handles shutdown of the main form and declares its designer-bound controls and timers. On
' FormClosing, unless No_Answer_Flag is set, an exit command goes into request slot 0 and
' RqSafeCommand is called. WinForms raises FormClosing before FormClosed, so this request is made
' while CommPort is still open. FormClosed then closes and disposes CommPort, logs the end of the
' application and stops the process with End.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents chk_OpenImed1 As System.Windows.Forms.CheckBox
    Friend WithEvents cmd_Open1 As System.Windows.Forms.Button
    Friend WithEvents lbl_SafeStatus1 As System.Windows.Forms.Label
    Friend WithEvents grpbox_OpenAll As System.Windows.Forms.GroupBox
    Friend WithEvents cmd_OpenAll As System.Windows.Forms.Button
    Friend WithEvents chk_OpenImedAll As System.Windows.Forms.CheckBox
    Friend WithEvents grpbox_Open4 As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_SafeStatus4 As System.Windows.Forms.Label
    Friend WithEvents cmd_Open4 As System.Windows.Forms.Button
    Friend WithEvents chk_OpenImed4 As System.Windows.Forms.CheckBox
    Friend WithEvents grpbox_Open3 As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_SafeStatus3 As System.Windows.Forms.Label
    Friend WithEvents cmd_Open3 As System.Windows.Forms.Button
    Friend WithEvents chk_OpenImed3 As System.Windows.Forms.CheckBox
    Friend WithEvents grpbox_Open2 As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_SafeStatus2 As System.Windows.Forms.Label
    Friend WithEvents cmd_Open2 As System.Windows.Forms.Button
    Friend WithEvents chk_OpenImed2 As System.Windows.Forms.CheckBox
    Friend WithEvents Main_Timer As System.Windows.Forms.Timer
    Friend WithEvents cmd_Codes As System.Windows.Forms.Button
    Friend WithEvents grpbox_Codes As System.Windows.Forms.GroupBox
    Friend WithEvents cmd_Return_Setting As System.Windows.Forms.Button
    Friend WithEvents grpbox_NewPassword As System.Windows.Forms.GroupBox
    Friend WithEvents cmd_NewPasword As System.Windows.Forms.Button
    Friend WithEvents txt_NewPassword2 As System.Windows.Forms.TextBox
    Friend WithEvents grpbox_UserRights As System.Windows.Forms.GroupBox
    Friend WithEvents chk_Selected_Rights_S1 As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Selected_Rights_S2 As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Selected_Rights_S3 As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Selected_Rights_S4 As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Selected_Rights_A As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Selected_Rights_P As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Selected_Rights_B As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Selected_Rights_I As System.Windows.Forms.CheckBox
    Friend WithEvents cmb_Select_User As System.Windows.Forms.ComboBox
    Friend WithEvents cmd_Rights_Validation As System.Windows.Forms.Button
    Friend WithEvents txt_NewPassword1 As System.Windows.Forms.TextBox
    Friend WithEvents CommPort_Free_Timer As System.Windows.Forms.Timer
    Friend WithEvents Blinker_Timer As System.Windows.Forms.Timer
    Friend WithEvents lbl_User As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents chk_SystemLog As System.Windows.Forms.CheckBox
    Friend WithEvents lbl_SystemLog As System.Windows.Forms.Label
    Friend WithEvents cmd_SetTime As System.Windows.Forms.Button
    Friend WithEvents cmd_G_Reset As System.Windows.Forms.Button
    Friend WithEvents btn_Total_Reset As System.Windows.Forms.Button
    Friend WithEvents prb_Activity As System.Windows.Forms.ProgressBar
    Friend WithEvents Rx_Timer As System.Windows.Forms.Timer
    Friend WithEvents lbl_ProgramTimeout As System.Windows.Forms.Label
    Friend WithEvents cmb_ProgramTimeout As System.Windows.Forms.ComboBox
    Friend WithEvents cmd_settings_load As System.Windows.Forms.Button
    Friend WithEvents cmd_settings_save As System.Windows.Forms.Button
    Friend WithEvents cmd_settings_read As System.Windows.Forms.Button

  Private Sub frmMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    ' CommPort is closed only when a port name the system currently reports contains
    ' CommPort.PortName; if none does, Close and Dispose are skipped and shutdown goes straight to
    ' the AppEnd log.
    For Each s_Element As String In System.IO.Ports.SerialPort.GetPortNames
      If s_Element.Contains(CommPort.PortName) = True Then
        Try
          CommPort.Close()
          CommPort.Dispose()
        Catch ex As Exception
          ' A failure while closing is logged in red and not rethrown, so shutdown still reaches
          ' the AppEnd log line and End.
          LoggerWrite(Color.Red, "CommPort Close Error:", ex.Message)
        End Try
        ' The loop stops after the first matching name, so Close and Dispose run at most once even
        ' if several reported names contain the port name.
        Exit For
      End If
    Next

    ' This is written before End because End stops the program at once, so no code after it in
    ' this handler runs.
    LoggerWrite(Color.Yellow, "AppEnd", "")
    End
  End Sub



  Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    ' When No_Answer_Flag is True no exit command is requested, and the form closes without
    ' calling RqSafeCommand.
    If No_Answer_Flag = False Then
      ' Bit &H1 marks request slot 0 as pending; Or sets it while keeping any other request bits
      ' already set in RqSafeCommand_Flags.
      RqSafeCommand_Flags = RqSafeCommand_Flags Or &H1
      RqSafeCommand_Value(0) = CMD_PC_EXIT

      ' The flag and value must be set before this call, since they are the only input given to
      ' RqSafeCommand here.
      Call RqSafeCommand()
    End If
  End Sub

End Class
