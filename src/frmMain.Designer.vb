Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.CommPort = New System.IO.Ports.SerialPort(Me.components)
        Me.Tx_Timer = New System.Windows.Forms.Timer(Me.components)
        Me.tab_service = New System.Windows.Forms.TabPage()
        Me.cmd_G_Reset = New System.Windows.Forms.Button()
        Me.cmd_Save_ResStr = New System.Windows.Forms.Button()
        Me.cmd_UpdateFirmWare = New System.Windows.Forms.Button()
        Me.cmd_Send_Reset = New System.Windows.Forms.Button()
        Me.cmd_make_tds = New System.Windows.Forms.Button()
        Me.tab_safelog = New System.Windows.Forms.TabPage()
        Me.grpbox_Records = New System.Windows.Forms.GroupBox()
        Me.btn_Record_Reset = New System.Windows.Forms.Button()
        Me.lbl_Records = New System.Windows.Forms.Label()
        Me.grpbox_TotalRecords = New System.Windows.Forms.GroupBox()
        Me.btn_Total_Reset = New System.Windows.Forms.Button()
        Me.lbl_TotalRecords = New System.Windows.Forms.Label()
        Me.cmd_SaveLogg = New System.Windows.Forms.Button()
        Me.cmd_read_SafeLogg = New System.Windows.Forms.Button()
        Me.Grpbox_SafeLogg = New System.Windows.Forms.GroupBox()
        Me.DataGridView_SafeLogg = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_languages = New System.Windows.Forms.TabPage()
        Me.cmd_LoadFromFile = New System.Windows.Forms.Button()
        Me.cmd_SaveToFile = New System.Windows.Forms.Button()
        Me.cmd_Restore_Str_Table = New System.Windows.Forms.Button()
        Me.cmd_Read_Str_Table = New System.Windows.Forms.Button()
        Me.cmd_DownLoad_Str_Table = New System.Windows.Forms.Button()
        Me.gprbox_languages = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tab_syslog = New System.Windows.Forms.TabPage()
        Me.grpbox_EventLog = New System.Windows.Forms.GroupBox()
        Me.lvLogger = New System.Windows.Forms.ListView()
        Me.tab_opration = New System.Windows.Forms.TabPage()
        Me.prb_Activity = New System.Windows.Forms.ProgressBar()
        Me.cmd_Alarm = New System.Windows.Forms.Button()
        Me.grpbox_SafeOperations = New System.Windows.Forms.GroupBox()
        Me.grpbox_OpenAll = New System.Windows.Forms.GroupBox()
        Me.cmd_OpenAll = New System.Windows.Forms.Button()
        Me.chk_OpenImedAll = New System.Windows.Forms.CheckBox()
        Me.grpbox_Open4 = New System.Windows.Forms.GroupBox()
        Me.lbl_SafeStatus4 = New System.Windows.Forms.Label()
        Me.cmd_Open4 = New System.Windows.Forms.Button()
        Me.chk_OpenImed4 = New System.Windows.Forms.CheckBox()
        Me.grpbox_Open3 = New System.Windows.Forms.GroupBox()
        Me.lbl_SafeStatus3 = New System.Windows.Forms.Label()
        Me.cmd_Open3 = New System.Windows.Forms.Button()
        Me.chk_OpenImed3 = New System.Windows.Forms.CheckBox()
        Me.grpbox_Open2 = New System.Windows.Forms.GroupBox()
        Me.lbl_SafeStatus2 = New System.Windows.Forms.Label()
        Me.cmd_Open2 = New System.Windows.Forms.Button()
        Me.chk_OpenImed2 = New System.Windows.Forms.CheckBox()
        Me.grpbox_Open1 = New System.Windows.Forms.GroupBox()
        Me.lbl_SafeStatus1 = New System.Windows.Forms.Label()
        Me.cmd_Open1 = New System.Windows.Forms.Button()
        Me.chk_OpenImed1 = New System.Windows.Forms.CheckBox()
        Me.grpbox_Password = New System.Windows.Forms.GroupBox()
        Me.cmd_Password = New System.Windows.Forms.Button()
        Me.txt_Password = New System.Windows.Forms.TextBox()
        Me.grpbox_User = New System.Windows.Forms.GroupBox()
        Me.lbl_UserId = New System.Windows.Forms.Label()
        Me.chk_S1 = New System.Windows.Forms.CheckBox()
        Me.chk_S2 = New System.Windows.Forms.CheckBox()
        Me.chk_S3 = New System.Windows.Forms.CheckBox()
        Me.chk_S4 = New System.Windows.Forms.CheckBox()
        Me.chk_A = New System.Windows.Forms.CheckBox()
        Me.chk_P = New System.Windows.Forms.CheckBox()
        Me.chk_B = New System.Windows.Forms.CheckBox()
        Me.chk_I = New System.Windows.Forms.CheckBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tab_settings = New System.Windows.Forms.TabPage()
        Me.cmd_settings_read = New System.Windows.Forms.Button()
        Me.cmd_settings_load = New System.Windows.Forms.Button()
        Me.cmd_settings_save = New System.Windows.Forms.Button()
        Me.cmd_Validation = New System.Windows.Forms.Button()
        Me.grpbox_Settings = New System.Windows.Forms.GroupBox()
        Me.grpbox_Setting = New System.Windows.Forms.GroupBox()
        Me.cmd_SetTime = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.chk_SystemLog = New System.Windows.Forms.CheckBox()
        Me.lbl_SystemLog = New System.Windows.Forms.Label()
        Me.cmd_Codes = New System.Windows.Forms.Button()
        Me.lbl_LngSelect = New System.Windows.Forms.Label()
        Me.cmb_SetLng = New System.Windows.Forms.ComboBox()
        Me.chk_KeySound = New System.Windows.Forms.CheckBox()
        Me.lbl_KeySound = New System.Windows.Forms.Label()
        Me.chk_OpenSound = New System.Windows.Forms.CheckBox()
        Me.chk_CloseSound = New System.Windows.Forms.CheckBox()
        Me.lbl_OpenSound = New System.Windows.Forms.Label()
        Me.lbl_CloseSound = New System.Windows.Forms.Label()
        Me.chk_SilentAlarm = New System.Windows.Forms.CheckBox()
        Me.chk_CodeRepeat = New System.Windows.Forms.CheckBox()
        Me.lbl_SilentAlarm = New System.Windows.Forms.Label()
        Me.lbl_CodeRepeat = New System.Windows.Forms.Label()
        Me.grpbox_SpecSettings = New System.Windows.Forms.GroupBox()
        Me.lbl_ProgramTimeout = New System.Windows.Forms.Label()
        Me.cmb_ProgramTimeout = New System.Windows.Forms.ComboBox()
        Me.lbl_Version = New System.Windows.Forms.Label()
        Me.cmd_FirmWareDownLoad = New System.Windows.Forms.Button()
        Me.cmd_RestoreSettings = New System.Windows.Forms.Button()
        Me.chk_EnableBlinker = New System.Windows.Forms.CheckBox()
        Me.chk_ExtAlarm = New System.Windows.Forms.CheckBox()
        Me.lbl_EnableBlinker = New System.Windows.Forms.Label()
        Me.lbl_ExtAlarm = New System.Windows.Forms.Label()
        Me.lbl_OpenTime = New System.Windows.Forms.Label()
        Me.txt_OpenTime = New System.Windows.Forms.TextBox()
        Me.lbl_MinCodeLenght = New System.Windows.Forms.Label()
        Me.txt_MinCodeLenght = New System.Windows.Forms.TextBox()
        Me.lbl_AlarmTime = New System.Windows.Forms.Label()
        Me.txt_AlarmTime = New System.Windows.Forms.TextBox()
        Me.lbl_AlarmCode = New System.Windows.Forms.Label()
        Me.txt_AlarmCode = New System.Windows.Forms.TextBox()
        Me.lbl_SafeCount = New System.Windows.Forms.Label()
        Me.txt_SafeCount = New System.Windows.Forms.TextBox()
        Me.grpbox_Safe3 = New System.Windows.Forms.GroupBox()
        Me.lbl_SafeCloseDelay3 = New System.Windows.Forms.Label()
        Me.txt_SafeCloseDelay3 = New System.Windows.Forms.TextBox()
        Me.lbl_SafeLockDelay3 = New System.Windows.Forms.Label()
        Me.txt_SafeLockDelay3 = New System.Windows.Forms.TextBox()
        Me.lbl_SafeImedDelay3 = New System.Windows.Forms.Label()
        Me.txt_SafeImedDelay3 = New System.Windows.Forms.TextBox()
        Me.lbl_SafeOpenDelay3 = New System.Windows.Forms.Label()
        Me.txt_SafeOpenDelay3 = New System.Windows.Forms.TextBox()
        Me.grpbox_Safe2 = New System.Windows.Forms.GroupBox()
        Me.lbl_SafeCloseDelay2 = New System.Windows.Forms.Label()
        Me.txt_SafeCloseDelay2 = New System.Windows.Forms.TextBox()
        Me.lbl_SafeLockDelay2 = New System.Windows.Forms.Label()
        Me.txt_SafeLockDelay2 = New System.Windows.Forms.TextBox()
        Me.lbl_SafeImedDelay2 = New System.Windows.Forms.Label()
        Me.txt_SafeImedDelay2 = New System.Windows.Forms.TextBox()
        Me.lbl_SafeOpenDelay2 = New System.Windows.Forms.Label()
        Me.txt_SafeOpenDelay2 = New System.Windows.Forms.TextBox()
        Me.grpbox_Safe1 = New System.Windows.Forms.GroupBox()
        Me.lbl_SafeCloseDelay1 = New System.Windows.Forms.Label()
        Me.txt_SafeCloseDelay1 = New System.Windows.Forms.TextBox()
        Me.lbl_SafeLockDelay1 = New System.Windows.Forms.Label()
        Me.txt_SafeLockDelay1 = New System.Windows.Forms.TextBox()
        Me.lbl_SafeImedDelay1 = New System.Windows.Forms.Label()
        Me.txt_SafeImedDelay1 = New System.Windows.Forms.TextBox()
        Me.lbl_SafeOpenDelay1 = New System.Windows.Forms.Label()
        Me.txt_SafeOpenDelay1 = New System.Windows.Forms.TextBox()
        Me.grpbox_Safe0 = New System.Windows.Forms.GroupBox()
        Me.lbl_SafeCloseDelay0 = New System.Windows.Forms.Label()
        Me.txt_SafeCloseDelay0 = New System.Windows.Forms.TextBox()
        Me.lbl_SafeLockDelay0 = New System.Windows.Forms.Label()
        Me.txt_SafeLockDelay0 = New System.Windows.Forms.TextBox()
        Me.lbl_SafeImedDelay0 = New System.Windows.Forms.Label()
        Me.txt_SafeImedDelay0 = New System.Windows.Forms.TextBox()
        Me.lbl_SafeOpenDelay0 = New System.Windows.Forms.Label()
        Me.txt_SafeOpenDelay0 = New System.Windows.Forms.TextBox()
        Me.grpbox_Codes = New System.Windows.Forms.GroupBox()
        Me.lbl_User = New System.Windows.Forms.Label()
        Me.cmb_Select_User = New System.Windows.Forms.ComboBox()
        Me.grpbox_NewPassword = New System.Windows.Forms.GroupBox()
        Me.txt_NewPassword1 = New System.Windows.Forms.TextBox()
        Me.cmd_NewPasword = New System.Windows.Forms.Button()
        Me.txt_NewPassword2 = New System.Windows.Forms.TextBox()
        Me.grpbox_UserRights = New System.Windows.Forms.GroupBox()
        Me.cmd_Rights_Validation = New System.Windows.Forms.Button()
        Me.chk_Selected_Rights_S1 = New System.Windows.Forms.CheckBox()
        Me.chk_Selected_Rights_S2 = New System.Windows.Forms.CheckBox()
        Me.chk_Selected_Rights_S3 = New System.Windows.Forms.CheckBox()
        Me.chk_Selected_Rights_S4 = New System.Windows.Forms.CheckBox()
        Me.chk_Selected_Rights_A = New System.Windows.Forms.CheckBox()
        Me.chk_Selected_Rights_P = New System.Windows.Forms.CheckBox()
        Me.chk_Selected_Rights_B = New System.Windows.Forms.CheckBox()
        Me.chk_Selected_Rights_I = New System.Windows.Forms.CheckBox()
        Me.cmd_Return_Setting = New System.Windows.Forms.Button()
        Me.StatusMessage_Time = New System.Windows.Forms.Timer(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.Menu_CommPort = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmb_CommPort = New System.Windows.Forms.ToolStripComboBox()
        Me.Menu_Languages = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmb_Language = New System.Windows.Forms.ToolStripComboBox()
        Me.Menu_Refresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.lbl_CommPort = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_Status_Message = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.lbl_RxT = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lbl_TxT = New System.Windows.Forms.ToolStripStatusLabel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.GetConnect_Timer = New System.Windows.Forms.Timer(Me.components)
        Me.Password_Timer = New System.Windows.Forms.Timer(Me.components)
        Me.Main_Timer = New System.Windows.Forms.Timer(Me.components)
        Me.CommPort_Free_Timer = New System.Windows.Forms.Timer(Me.components)
        Me.Blinker_Timer = New System.Windows.Forms.Timer(Me.components)
        Me.Rx_Timer = New System.Windows.Forms.Timer(Me.components)
        Me.tab_service.SuspendLayout()
        Me.tab_safelog.SuspendLayout()
        Me.grpbox_Records.SuspendLayout()
        Me.grpbox_TotalRecords.SuspendLayout()
        Me.Grpbox_SafeLogg.SuspendLayout()
        CType(Me.DataGridView_SafeLogg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_languages.SuspendLayout()
        Me.gprbox_languages.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_syslog.SuspendLayout()
        Me.grpbox_EventLog.SuspendLayout()
        Me.tab_opration.SuspendLayout()
        Me.grpbox_SafeOperations.SuspendLayout()
        Me.grpbox_OpenAll.SuspendLayout()
        Me.grpbox_Open4.SuspendLayout()
        Me.grpbox_Open3.SuspendLayout()
        Me.grpbox_Open2.SuspendLayout()
        Me.grpbox_Open1.SuspendLayout()
        Me.grpbox_Password.SuspendLayout()
        Me.grpbox_User.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tab_settings.SuspendLayout()
        Me.grpbox_Settings.SuspendLayout()
        Me.grpbox_Setting.SuspendLayout()
        Me.grpbox_SpecSettings.SuspendLayout()
        Me.grpbox_Safe3.SuspendLayout()
        Me.grpbox_Safe2.SuspendLayout()
        Me.grpbox_Safe1.SuspendLayout()
        Me.grpbox_Safe0.SuspendLayout()
        Me.grpbox_Codes.SuspendLayout()
        Me.grpbox_NewPassword.SuspendLayout()
        Me.grpbox_UserRights.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CommPort
        '
        Me.CommPort.BaudRate = COMMPORT_BAUDRATE
        Me.CommPort.PortName = "COM2"
        '
        'Tx_Timer
        '
        Me.Tx_Timer.Enabled = True
        Me.Tx_Timer.Interval = 1000
        '
        'tab_service
        '
        Me.tab_service.BackColor = System.Drawing.Color.Gainsboro
        Me.tab_service.BackgroundImage = My.Resources.Resources.Dorrafen_M3
        Me.tab_service.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.tab_service.Controls.Add(Me.cmd_G_Reset)
        Me.tab_service.Controls.Add(Me.cmd_Save_ResStr)
        Me.tab_service.Controls.Add(Me.cmd_UpdateFirmWare)
        Me.tab_service.Controls.Add(Me.cmd_Send_Reset)
        Me.tab_service.Controls.Add(Me.cmd_make_tds)
        Me.tab_service.Location = New System.Drawing.Point(4, 22)
        Me.tab_service.Name = "tab_service"
        Me.tab_service.Size = New System.Drawing.Size(429, 398)
        Me.tab_service.TabIndex = 4
        Me.tab_service.Text = "Service"
        Me.tab_service.UseVisualStyleBackColor = True
        '
        'cmd_G_Reset
        '
        Me.cmd_G_Reset.BackColor = System.Drawing.Color.Transparent
        Me.cmd_G_Reset.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmd_G_Reset.FlatAppearance.BorderSize = 2
        Me.cmd_G_Reset.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmd_G_Reset.Location = New System.Drawing.Point(297, 257)
        Me.cmd_G_Reset.Name = "cmd_G_Reset"
        Me.cmd_G_Reset.Size = New System.Drawing.Size(110, 25)
        Me.cmd_G_Reset.TabIndex = 28
        Me.cmd_G_Reset.Text = "Send G Reset"
        Me.cmd_G_Reset.UseVisualStyleBackColor = False
        '
        'cmd_Save_ResStr
        '
        Me.cmd_Save_ResStr.Location = New System.Drawing.Point(297, 170)
        Me.cmd_Save_ResStr.Name = "cmd_Save_ResStr"
        Me.cmd_Save_ResStr.Size = New System.Drawing.Size(110, 25)
        Me.cmd_Save_ResStr.TabIndex = 27
        Me.cmd_Save_ResStr.Text = "Save ResStr"
        Me.cmd_Save_ResStr.UseVisualStyleBackColor = True
        '
        'cmd_UpdateFirmWare
        '
        Me.cmd_UpdateFirmWare.Location = New System.Drawing.Point(297, 305)
        Me.cmd_UpdateFirmWare.Name = "cmd_UpdateFirmWare"
        Me.cmd_UpdateFirmWare.Size = New System.Drawing.Size(110, 25)
        Me.cmd_UpdateFirmWare.TabIndex = 24
        Me.cmd_UpdateFirmWare.Text = "Update FirmWare"
        Me.cmd_UpdateFirmWare.UseVisualStyleBackColor = True
        '
        'cmd_Send_Reset
        '
        Me.cmd_Send_Reset.BackColor = System.Drawing.Color.Transparent
        Me.cmd_Send_Reset.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmd_Send_Reset.FlatAppearance.BorderSize = 2
        Me.cmd_Send_Reset.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmd_Send_Reset.Location = New System.Drawing.Point(297, 213)
        Me.cmd_Send_Reset.Name = "cmd_Send_Reset"
        Me.cmd_Send_Reset.Size = New System.Drawing.Size(110, 25)
        Me.cmd_Send_Reset.TabIndex = 22
        Me.cmd_Send_Reset.Text = "Send Reset"
        Me.cmd_Send_Reset.UseVisualStyleBackColor = False
        '
        'cmd_make_tds
        '
        Me.cmd_make_tds.Location = New System.Drawing.Point(297, 346)
        Me.cmd_make_tds.Name = "cmd_make_tds"
        Me.cmd_make_tds.Size = New System.Drawing.Size(110, 25)
        Me.cmd_make_tds.TabIndex = 21
        Me.cmd_make_tds.Text = "Make .tds"
        Me.cmd_make_tds.UseVisualStyleBackColor = True
        '
        'tab_safelog
        '
        Me.tab_safelog.AllowDrop = True
        Me.tab_safelog.BackgroundImage = My.Resources.Resources.Dorrafen_M3
        Me.tab_safelog.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.tab_safelog.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tab_safelog.Controls.Add(Me.grpbox_Records)
        Me.tab_safelog.Controls.Add(Me.grpbox_TotalRecords)
        Me.tab_safelog.Controls.Add(Me.cmd_SaveLogg)
        Me.tab_safelog.Controls.Add(Me.cmd_read_SafeLogg)
        Me.tab_safelog.Controls.Add(Me.Grpbox_SafeLogg)
        Me.tab_safelog.Location = New System.Drawing.Point(4, 22)
        Me.tab_safelog.Name = "tab_safelog"
        Me.tab_safelog.Size = New System.Drawing.Size(429, 398)
        Me.tab_safelog.TabIndex = 3
        Me.tab_safelog.Text = "Safe Log"
        Me.tab_safelog.UseVisualStyleBackColor = True
        '
        'grpbox_Records
        '
        Me.grpbox_Records.Controls.Add(Me.btn_Record_Reset)
        Me.grpbox_Records.Controls.Add(Me.lbl_Records)
        Me.grpbox_Records.ForeColor = System.Drawing.SystemColors.Info
        Me.grpbox_Records.Location = New System.Drawing.Point(109, 352)
        Me.grpbox_Records.Name = "grpbox_Records"
        Me.grpbox_Records.Size = New System.Drawing.Size(124, 34)
        Me.grpbox_Records.TabIndex = 29
        Me.grpbox_Records.TabStop = False
        Me.grpbox_Records.Text = "Naplózott események"
        '
        'btn_Record_Reset
        '
        Me.btn_Record_Reset.AutoEllipsis = True
        Me.btn_Record_Reset.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_Record_Reset.Location = New System.Drawing.Point(7, 12)
        Me.btn_Record_Reset.Name = "btn_Record_Reset"
        Me.btn_Record_Reset.Size = New System.Drawing.Size(50, 20)
        Me.btn_Record_Reset.TabIndex = 1
        Me.btn_Record_Reset.Text = "Reset"
        Me.btn_Record_Reset.UseVisualStyleBackColor = True
        '
        'lbl_Records
        '
        Me.lbl_Records.ForeColor = System.Drawing.SystemColors.InfoText
        Me.lbl_Records.Location = New System.Drawing.Point(76, 16)
        Me.lbl_Records.Name = "lbl_Records"
        Me.lbl_Records.Size = New System.Drawing.Size(38, 13)
        Me.lbl_Records.TabIndex = 0
        Me.lbl_Records.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpbox_TotalRecords
        '
        Me.grpbox_TotalRecords.Controls.Add(Me.btn_Total_Reset)
        Me.grpbox_TotalRecords.Controls.Add(Me.lbl_TotalRecords)
        Me.grpbox_TotalRecords.ForeColor = System.Drawing.SystemColors.Info
        Me.grpbox_TotalRecords.Location = New System.Drawing.Point(5, 352)
        Me.grpbox_TotalRecords.Name = "grpbox_TotalRecords"
        Me.grpbox_TotalRecords.Size = New System.Drawing.Size(100, 34)
        Me.grpbox_TotalRecords.TabIndex = 28
        Me.grpbox_TotalRecords.TabStop = False
        Me.grpbox_TotalRecords.Text = "Total records"
        '
        'btn_Total_Reset
        '
        Me.btn_Total_Reset.AutoEllipsis = True
        Me.btn_Total_Reset.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_Total_Reset.Location = New System.Drawing.Point(2, 13)
        Me.btn_Total_Reset.Name = "btn_Total_Reset"
        Me.btn_Total_Reset.Size = New System.Drawing.Size(44, 20)
        Me.btn_Total_Reset.TabIndex = 2
        Me.btn_Total_Reset.Text = "Reset"
        Me.btn_Total_Reset.UseVisualStyleBackColor = True
        Me.btn_Total_Reset.Visible = False
        '
        'lbl_TotalRecords
        '
        Me.lbl_TotalRecords.ForeColor = System.Drawing.SystemColors.InfoText
        Me.lbl_TotalRecords.Location = New System.Drawing.Point(36, 16)
        Me.lbl_TotalRecords.Name = "lbl_TotalRecords"
        Me.lbl_TotalRecords.Size = New System.Drawing.Size(55, 15)
        Me.lbl_TotalRecords.TabIndex = 0
        Me.lbl_TotalRecords.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmd_SaveLogg
        '
        Me.cmd_SaveLogg.AutoEllipsis = True
        Me.cmd_SaveLogg.Enabled = False
        Me.cmd_SaveLogg.Location = New System.Drawing.Point(250, 361)
        Me.cmd_SaveLogg.Name = "cmd_SaveLogg"
        Me.cmd_SaveLogg.Size = New System.Drawing.Size(80, 25)
        Me.cmd_SaveLogg.TabIndex = 27
        Me.cmd_SaveLogg.Text = "Save as.."
        Me.cmd_SaveLogg.UseVisualStyleBackColor = True
        '
        'cmd_read_SafeLogg
        '
        Me.cmd_read_SafeLogg.AutoEllipsis = True
        Me.cmd_read_SafeLogg.Enabled = False
        Me.cmd_read_SafeLogg.Location = New System.Drawing.Point(346, 361)
        Me.cmd_read_SafeLogg.Name = "cmd_read_SafeLogg"
        Me.cmd_read_SafeLogg.Size = New System.Drawing.Size(70, 25)
        Me.cmd_read_SafeLogg.TabIndex = 25
        Me.cmd_read_SafeLogg.Text = "Reading"
        Me.cmd_read_SafeLogg.UseVisualStyleBackColor = True
        '
        'Grpbox_SafeLogg
        '
        Me.Grpbox_SafeLogg.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Grpbox_SafeLogg.Controls.Add(Me.DataGridView_SafeLogg)
        Me.Grpbox_SafeLogg.Location = New System.Drawing.Point(0, 0)
        Me.Grpbox_SafeLogg.Name = "Grpbox_SafeLogg"
        Me.Grpbox_SafeLogg.Size = New System.Drawing.Size(423, 344)
        Me.Grpbox_SafeLogg.TabIndex = 1
        Me.Grpbox_SafeLogg.TabStop = False
        Me.Grpbox_SafeLogg.Text = "Safe Event Log"
        '
        'DataGridView_SafeLogg
        '
        Me.DataGridView_SafeLogg.AllowUserToAddRows = False
        Me.DataGridView_SafeLogg.AllowUserToDeleteRows = False
        Me.DataGridView_SafeLogg.AllowUserToResizeColumns = False
        Me.DataGridView_SafeLogg.AllowUserToResizeRows = False
        Me.DataGridView_SafeLogg.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DataGridView_SafeLogg.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_SafeLogg.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4})
        Me.DataGridView_SafeLogg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView_SafeLogg.Location = New System.Drawing.Point(3, 16)
        Me.DataGridView_SafeLogg.MultiSelect = False
        Me.DataGridView_SafeLogg.Name = "DataGridView_SafeLogg"
        Me.DataGridView_SafeLogg.ReadOnly = True
        Me.DataGridView_SafeLogg.RowHeadersVisible = False
        Me.DataGridView_SafeLogg.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DataGridView_SafeLogg.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridView_SafeLogg.Size = New System.Drawing.Size(417, 325)
        Me.DataGridView_SafeLogg.TabIndex = 0
        Me.DataGridView_SafeLogg.Visible = False
        '
        'DataGridViewTextBoxColumn5
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Gainsboro
        Me.DataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridViewTextBoxColumn5.HeaderText = "N°:"
        Me.DataGridViewTextBoxColumn5.MaxInputLength = 4
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn5.Width = 40
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Info
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridViewTextBoxColumn1.HeaderText = "Date Time:"
        Me.DataGridViewTextBoxColumn1.MaxInputLength = 16
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn1.Width = 65
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Info
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewTextBoxColumn2.HeaderText = "UserID:"
        Me.DataGridViewTextBoxColumn2.MaxInputLength = 16
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn2.Width = 49
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Info
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridViewTextBoxColumn3.HeaderText = "Event:"
        Me.DataGridViewTextBoxColumn3.MaxInputLength = 16
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn3.Width = 44
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Info
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridViewTextBoxColumn4.HeaderText = "Note:"
        Me.DataGridViewTextBoxColumn4.MaxInputLength = 16
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn4.Width = 39
        '
        'tab_languages
        '
        Me.tab_languages.AllowDrop = True
        Me.tab_languages.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.tab_languages.BackgroundImage = My.Resources.Resources.Dorrafen_M3
        Me.tab_languages.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.tab_languages.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tab_languages.Controls.Add(Me.cmd_LoadFromFile)
        Me.tab_languages.Controls.Add(Me.cmd_SaveToFile)
        Me.tab_languages.Controls.Add(Me.cmd_Restore_Str_Table)
        Me.tab_languages.Controls.Add(Me.cmd_Read_Str_Table)
        Me.tab_languages.Controls.Add(Me.cmd_DownLoad_Str_Table)
        Me.tab_languages.Controls.Add(Me.gprbox_languages)
        Me.tab_languages.Location = New System.Drawing.Point(4, 22)
        Me.tab_languages.Name = "tab_languages"
        Me.tab_languages.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_languages.Size = New System.Drawing.Size(429, 398)
        Me.tab_languages.TabIndex = 2
        Me.tab_languages.Text = "Languages"
        Me.tab_languages.UseVisualStyleBackColor = True
        '
        'cmd_LoadFromFile
        '
        Me.cmd_LoadFromFile.AutoEllipsis = True
        Me.cmd_LoadFromFile.Location = New System.Drawing.Point(101, 362)
        Me.cmd_LoadFromFile.Name = "cmd_LoadFromFile"
        Me.cmd_LoadFromFile.Size = New System.Drawing.Size(87, 25)
        Me.cmd_LoadFromFile.TabIndex = 27
        Me.cmd_LoadFromFile.Text = "Load from File"
        Me.cmd_LoadFromFile.UseVisualStyleBackColor = True
        '
        'cmd_SaveToFile
        '
        Me.cmd_SaveToFile.AutoEllipsis = True
        Me.cmd_SaveToFile.Enabled = False
        Me.cmd_SaveToFile.Location = New System.Drawing.Point(15, 362)
        Me.cmd_SaveToFile.Name = "cmd_SaveToFile"
        Me.cmd_SaveToFile.Size = New System.Drawing.Size(80, 25)
        Me.cmd_SaveToFile.TabIndex = 26
        Me.cmd_SaveToFile.Text = "Save to File"
        Me.cmd_SaveToFile.UseVisualStyleBackColor = True
        '
        'cmd_Restore_Str_Table
        '
        Me.cmd_Restore_Str_Table.AutoEllipsis = True
        Me.cmd_Restore_Str_Table.Enabled = False
        Me.cmd_Restore_Str_Table.Location = New System.Drawing.Point(194, 362)
        Me.cmd_Restore_Str_Table.Name = "cmd_Restore_Str_Table"
        Me.cmd_Restore_Str_Table.Size = New System.Drawing.Size(70, 25)
        Me.cmd_Restore_Str_Table.TabIndex = 25
        Me.cmd_Restore_Str_Table.Text = "Restore"
        Me.cmd_Restore_Str_Table.UseVisualStyleBackColor = True
        '
        'cmd_Read_Str_Table
        '
        Me.cmd_Read_Str_Table.AutoEllipsis = True
        Me.cmd_Read_Str_Table.Enabled = False
        Me.cmd_Read_Str_Table.Location = New System.Drawing.Point(270, 362)
        Me.cmd_Read_Str_Table.Name = "cmd_Read_Str_Table"
        Me.cmd_Read_Str_Table.Size = New System.Drawing.Size(70, 25)
        Me.cmd_Read_Str_Table.TabIndex = 24
        Me.cmd_Read_Str_Table.Text = "Reading"
        Me.cmd_Read_Str_Table.UseVisualStyleBackColor = True
        '
        'cmd_DownLoad_Str_Table
        '
        Me.cmd_DownLoad_Str_Table.AutoEllipsis = True
        Me.cmd_DownLoad_Str_Table.Enabled = False
        Me.cmd_DownLoad_Str_Table.Location = New System.Drawing.Point(346, 362)
        Me.cmd_DownLoad_Str_Table.Name = "cmd_DownLoad_Str_Table"
        Me.cmd_DownLoad_Str_Table.Size = New System.Drawing.Size(70, 25)
        Me.cmd_DownLoad_Str_Table.TabIndex = 22
        Me.cmd_DownLoad_Str_Table.Text = "Writing"
        Me.cmd_DownLoad_Str_Table.UseVisualStyleBackColor = True
        '
        'gprbox_languages
        '
        Me.gprbox_languages.Controls.Add(Me.DataGridView1)
        Me.gprbox_languages.Location = New System.Drawing.Point(-1, 1)
        Me.gprbox_languages.Name = "gprbox_languages"
        Me.gprbox_languages.Size = New System.Drawing.Size(429, 344)
        Me.gprbox_languages.TabIndex = 0
        Me.gprbox_languages.TabStop = False
        Me.gprbox_languages.Text = "Display string table"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToResizeColumns = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4})
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(3, 16)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DataGridView1.Size = New System.Drawing.Size(423, 325)
        Me.DataGridView1.TabIndex = 0
        Me.DataGridView1.Visible = False
        '
        'Column1
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.Gainsboro
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle6
        Me.Column1.HeaderText = "1"
        Me.Column1.MaxInputLength = 16
        Me.Column1.Name = "Column1"
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column2
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Info
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle7
        Me.Column2.HeaderText = "2"
        Me.Column2.MaxInputLength = 16
        Me.Column2.Name = "Column2"
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column3
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Info
        Me.Column3.DefaultCellStyle = DataGridViewCellStyle8
        Me.Column3.HeaderText = "3"
        Me.Column3.MaxInputLength = 16
        Me.Column3.Name = "Column3"
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column4
        '
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Info
        Me.Column4.DefaultCellStyle = DataGridViewCellStyle9
        Me.Column4.HeaderText = "4"
        Me.Column4.MaxInputLength = 16
        Me.Column4.Name = "Column4"
        Me.Column4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'tab_syslog
        '
        Me.tab_syslog.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.tab_syslog.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tab_syslog.Controls.Add(Me.grpbox_EventLog)
        Me.tab_syslog.Location = New System.Drawing.Point(4, 22)
        Me.tab_syslog.Name = "tab_syslog"
        Me.tab_syslog.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_syslog.Size = New System.Drawing.Size(429, 398)
        Me.tab_syslog.TabIndex = 0
        Me.tab_syslog.Text = "Systemlog"
        Me.tab_syslog.UseVisualStyleBackColor = True
        '
        'grpbox_EventLog
        '
        Me.grpbox_EventLog.Controls.Add(Me.lvLogger)
        Me.grpbox_EventLog.Location = New System.Drawing.Point(4, 6)
        Me.grpbox_EventLog.Name = "grpbox_EventLog"
        Me.grpbox_EventLog.Size = New System.Drawing.Size(420, 387)
        Me.grpbox_EventLog.TabIndex = 0
        Me.grpbox_EventLog.TabStop = False
        Me.grpbox_EventLog.Text = "System Event Log"
        '
        'lvLogger
        '
        Me.lvLogger.Location = New System.Drawing.Point(110, 138)
        Me.lvLogger.Name = "lvLogger"
        Me.lvLogger.Size = New System.Drawing.Size(121, 96)
        Me.lvLogger.TabIndex = 2
        Me.lvLogger.UseCompatibleStateImageBehavior = False
        '
        'tab_opration
        '
        Me.tab_opration.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.tab_opration.BackgroundImage = My.Resources.Resources.Dorrafen_M3
        Me.tab_opration.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.tab_opration.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tab_opration.Controls.Add(Me.prb_Activity)
        Me.tab_opration.Controls.Add(Me.cmd_Alarm)
        Me.tab_opration.Controls.Add(Me.grpbox_SafeOperations)
        Me.tab_opration.Location = New System.Drawing.Point(4, 22)
        Me.tab_opration.Name = "tab_opration"
        Me.tab_opration.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_opration.Size = New System.Drawing.Size(429, 398)
        Me.tab_opration.TabIndex = 1
        Me.tab_opration.Text = "Safe Operation"
        Me.tab_opration.UseVisualStyleBackColor = True
        '
        'prb_Activity
        '
        Me.prb_Activity.Location = New System.Drawing.Point(-1, 349)
        Me.prb_Activity.Name = "prb_Activity"
        Me.prb_Activity.Size = New System.Drawing.Size(425, 10)
        Me.prb_Activity.TabIndex = 3
        '
        'cmd_Alarm
        '
        Me.cmd_Alarm.AutoEllipsis = True
        Me.cmd_Alarm.BackColor = System.Drawing.Color.Salmon
        Me.cmd_Alarm.Enabled = False
        Me.cmd_Alarm.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.cmd_Alarm.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd_Alarm.Location = New System.Drawing.Point(262, 363)
        Me.cmd_Alarm.Name = "cmd_Alarm"
        Me.cmd_Alarm.Size = New System.Drawing.Size(148, 28)
        Me.cmd_Alarm.TabIndex = 1
        Me.cmd_Alarm.Text = "Alarm"
        Me.cmd_Alarm.UseVisualStyleBackColor = False
        '
        'grpbox_SafeOperations
        '
        Me.grpbox_SafeOperations.Controls.Add(Me.grpbox_OpenAll)
        Me.grpbox_SafeOperations.Controls.Add(Me.grpbox_Open4)
        Me.grpbox_SafeOperations.Controls.Add(Me.grpbox_Open3)
        Me.grpbox_SafeOperations.Controls.Add(Me.grpbox_Open2)
        Me.grpbox_SafeOperations.Controls.Add(Me.grpbox_Open1)
        Me.grpbox_SafeOperations.Controls.Add(Me.grpbox_Password)
        Me.grpbox_SafeOperations.Controls.Add(Me.grpbox_User)
        Me.grpbox_SafeOperations.Location = New System.Drawing.Point(0, 0)
        Me.grpbox_SafeOperations.Name = "grpbox_SafeOperations"
        Me.grpbox_SafeOperations.Size = New System.Drawing.Size(423, 350)
        Me.grpbox_SafeOperations.TabIndex = 0
        Me.grpbox_SafeOperations.TabStop = False
        Me.grpbox_SafeOperations.Text = "Safe operations"
        '
        'grpbox_OpenAll
        '
        Me.grpbox_OpenAll.Controls.Add(Me.cmd_OpenAll)
        Me.grpbox_OpenAll.Controls.Add(Me.chk_OpenImedAll)
        Me.grpbox_OpenAll.Enabled = False
        Me.grpbox_OpenAll.Location = New System.Drawing.Point(4, 231)
        Me.grpbox_OpenAll.Name = "grpbox_OpenAll"
        Me.grpbox_OpenAll.Size = New System.Drawing.Size(414, 53)
        Me.grpbox_OpenAll.TabIndex = 6
        Me.grpbox_OpenAll.TabStop = False
        Me.grpbox_OpenAll.Text = "SafeAll"
        '
        'cmd_OpenAll
        '
        Me.cmd_OpenAll.AutoEllipsis = True
        Me.cmd_OpenAll.Location = New System.Drawing.Point(257, 17)
        Me.cmd_OpenAll.Name = "cmd_OpenAll"
        Me.cmd_OpenAll.Size = New System.Drawing.Size(120, 28)
        Me.cmd_OpenAll.TabIndex = 5
        Me.cmd_OpenAll.Text = "Időzitett nyitás"
        Me.cmd_OpenAll.UseVisualStyleBackColor = True
        '
        'chk_OpenImedAll
        '
        Me.chk_OpenImedAll.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chk_OpenImedAll.Location = New System.Drawing.Point(383, 14)
        Me.chk_OpenImedAll.Name = "chk_OpenImedAll"
        Me.chk_OpenImedAll.Size = New System.Drawing.Size(25, 31)
        Me.chk_OpenImedAll.TabIndex = 4
        Me.chk_OpenImedAll.Text = "A"
        Me.chk_OpenImedAll.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.chk_OpenImedAll.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.chk_OpenImedAll.UseVisualStyleBackColor = True
        '
        'grpbox_Open4
        '
        Me.grpbox_Open4.Controls.Add(Me.lbl_SafeStatus4)
        Me.grpbox_Open4.Controls.Add(Me.cmd_Open4)
        Me.grpbox_Open4.Controls.Add(Me.chk_OpenImed4)
        Me.grpbox_Open4.Enabled = False
        Me.grpbox_Open4.Location = New System.Drawing.Point(4, 177)
        Me.grpbox_Open4.Name = "grpbox_Open4"
        Me.grpbox_Open4.Size = New System.Drawing.Size(414, 53)
        Me.grpbox_Open4.TabIndex = 5
        Me.grpbox_Open4.TabStop = False
        Me.grpbox_Open4.Text = "Safe4"
        '
        'lbl_SafeStatus4
        '
        Me.lbl_SafeStatus4.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lbl_SafeStatus4.ForeColor = System.Drawing.Color.OrangeRed
        Me.lbl_SafeStatus4.Location = New System.Drawing.Point(6, 21)
        Me.lbl_SafeStatus4.Name = "lbl_SafeStatus4"
        Me.lbl_SafeStatus4.Size = New System.Drawing.Size(220, 20)
        Me.lbl_SafeStatus4.TabIndex = 6
        Me.lbl_SafeStatus4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmd_Open4
        '
        Me.cmd_Open4.AutoEllipsis = True
        Me.cmd_Open4.Location = New System.Drawing.Point(257, 17)
        Me.cmd_Open4.Name = "cmd_Open4"
        Me.cmd_Open4.Size = New System.Drawing.Size(120, 28)
        Me.cmd_Open4.TabIndex = 5
        Me.cmd_Open4.Text = "Időzitett nyitás"
        Me.cmd_Open4.UseVisualStyleBackColor = True
        '
        'chk_OpenImed4
        '
        Me.chk_OpenImed4.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chk_OpenImed4.Location = New System.Drawing.Point(383, 14)
        Me.chk_OpenImed4.Name = "chk_OpenImed4"
        Me.chk_OpenImed4.Size = New System.Drawing.Size(25, 31)
        Me.chk_OpenImed4.TabIndex = 4
        Me.chk_OpenImed4.Text = "A"
        Me.chk_OpenImed4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.chk_OpenImed4.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.chk_OpenImed4.UseVisualStyleBackColor = True
        '
        'grpbox_Open3
        '
        Me.grpbox_Open3.Controls.Add(Me.lbl_SafeStatus3)
        Me.grpbox_Open3.Controls.Add(Me.cmd_Open3)
        Me.grpbox_Open3.Controls.Add(Me.chk_OpenImed3)
        Me.grpbox_Open3.Enabled = False
        Me.grpbox_Open3.Location = New System.Drawing.Point(4, 123)
        Me.grpbox_Open3.Name = "grpbox_Open3"
        Me.grpbox_Open3.Size = New System.Drawing.Size(414, 53)
        Me.grpbox_Open3.TabIndex = 4
        Me.grpbox_Open3.TabStop = False
        Me.grpbox_Open3.Text = "Safe3"
        '
        'lbl_SafeStatus3
        '
        Me.lbl_SafeStatus3.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lbl_SafeStatus3.ForeColor = System.Drawing.Color.OrangeRed
        Me.lbl_SafeStatus3.Location = New System.Drawing.Point(6, 21)
        Me.lbl_SafeStatus3.Name = "lbl_SafeStatus3"
        Me.lbl_SafeStatus3.Size = New System.Drawing.Size(220, 20)
        Me.lbl_SafeStatus3.TabIndex = 6
        Me.lbl_SafeStatus3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmd_Open3
        '
        Me.cmd_Open3.AutoEllipsis = True
        Me.cmd_Open3.Location = New System.Drawing.Point(257, 17)
        Me.cmd_Open3.Name = "cmd_Open3"
        Me.cmd_Open3.Size = New System.Drawing.Size(120, 28)
        Me.cmd_Open3.TabIndex = 5
        Me.cmd_Open3.Text = "Időzitett nyitás"
        Me.cmd_Open3.UseVisualStyleBackColor = True
        '
        'chk_OpenImed3
        '
        Me.chk_OpenImed3.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chk_OpenImed3.Location = New System.Drawing.Point(383, 14)
        Me.chk_OpenImed3.Name = "chk_OpenImed3"
        Me.chk_OpenImed3.Size = New System.Drawing.Size(25, 31)
        Me.chk_OpenImed3.TabIndex = 4
        Me.chk_OpenImed3.Text = "A"
        Me.chk_OpenImed3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.chk_OpenImed3.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.chk_OpenImed3.UseVisualStyleBackColor = True
        '
        'grpbox_Open2
        '
        Me.grpbox_Open2.Controls.Add(Me.lbl_SafeStatus2)
        Me.grpbox_Open2.Controls.Add(Me.cmd_Open2)
        Me.grpbox_Open2.Controls.Add(Me.chk_OpenImed2)
        Me.grpbox_Open2.Enabled = False
        Me.grpbox_Open2.Location = New System.Drawing.Point(4, 69)
        Me.grpbox_Open2.Name = "grpbox_Open2"
        Me.grpbox_Open2.Size = New System.Drawing.Size(414, 53)
        Me.grpbox_Open2.TabIndex = 3
        Me.grpbox_Open2.TabStop = False
        Me.grpbox_Open2.Text = "Safe2"
        '
        'lbl_SafeStatus2
        '
        Me.lbl_SafeStatus2.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lbl_SafeStatus2.ForeColor = System.Drawing.Color.OrangeRed
        Me.lbl_SafeStatus2.Location = New System.Drawing.Point(6, 21)
        Me.lbl_SafeStatus2.Name = "lbl_SafeStatus2"
        Me.lbl_SafeStatus2.Size = New System.Drawing.Size(220, 20)
        Me.lbl_SafeStatus2.TabIndex = 6
        Me.lbl_SafeStatus2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmd_Open2
        '
        Me.cmd_Open2.AutoEllipsis = True
        Me.cmd_Open2.Location = New System.Drawing.Point(257, 17)
        Me.cmd_Open2.Name = "cmd_Open2"
        Me.cmd_Open2.Size = New System.Drawing.Size(120, 28)
        Me.cmd_Open2.TabIndex = 5
        Me.cmd_Open2.Text = "Időzitett nyitás"
        Me.cmd_Open2.UseVisualStyleBackColor = True
        '
        'chk_OpenImed2
        '
        Me.chk_OpenImed2.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chk_OpenImed2.Location = New System.Drawing.Point(383, 14)
        Me.chk_OpenImed2.Name = "chk_OpenImed2"
        Me.chk_OpenImed2.Size = New System.Drawing.Size(25, 31)
        Me.chk_OpenImed2.TabIndex = 4
        Me.chk_OpenImed2.Text = "A"
        Me.chk_OpenImed2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.chk_OpenImed2.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.chk_OpenImed2.UseVisualStyleBackColor = True
        '
        'grpbox_Open1
        '
        Me.grpbox_Open1.Controls.Add(Me.lbl_SafeStatus1)
        Me.grpbox_Open1.Controls.Add(Me.cmd_Open1)
        Me.grpbox_Open1.Controls.Add(Me.chk_OpenImed1)
        Me.grpbox_Open1.Enabled = False
        Me.grpbox_Open1.Location = New System.Drawing.Point(5, 15)
        Me.grpbox_Open1.Name = "grpbox_Open1"
        Me.grpbox_Open1.Size = New System.Drawing.Size(414, 53)
        Me.grpbox_Open1.TabIndex = 2
        Me.grpbox_Open1.TabStop = False
        Me.grpbox_Open1.Text = "Safe1"
        '
        'lbl_SafeStatus1
        '
        Me.lbl_SafeStatus1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lbl_SafeStatus1.ForeColor = System.Drawing.Color.OrangeRed
        Me.lbl_SafeStatus1.Location = New System.Drawing.Point(6, 21)
        Me.lbl_SafeStatus1.Name = "lbl_SafeStatus1"
        Me.lbl_SafeStatus1.Size = New System.Drawing.Size(220, 20)
        Me.lbl_SafeStatus1.TabIndex = 6
        Me.lbl_SafeStatus1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmd_Open1
        '
        Me.cmd_Open1.AutoEllipsis = True
        Me.cmd_Open1.Location = New System.Drawing.Point(257, 17)
        Me.cmd_Open1.Name = "cmd_Open1"
        Me.cmd_Open1.Size = New System.Drawing.Size(120, 28)
        Me.cmd_Open1.TabIndex = 5
        Me.cmd_Open1.Text = "Időzitett nyitás"
        Me.cmd_Open1.UseVisualStyleBackColor = True
        '
        'chk_OpenImed1
        '
        Me.chk_OpenImed1.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chk_OpenImed1.Location = New System.Drawing.Point(383, 14)
        Me.chk_OpenImed1.Name = "chk_OpenImed1"
        Me.chk_OpenImed1.Size = New System.Drawing.Size(25, 31)
        Me.chk_OpenImed1.TabIndex = 4
        Me.chk_OpenImed1.Text = "A"
        Me.chk_OpenImed1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.chk_OpenImed1.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.chk_OpenImed1.UseVisualStyleBackColor = True
        '
        'grpbox_Password
        '
        Me.grpbox_Password.Controls.Add(Me.cmd_Password)
        Me.grpbox_Password.Controls.Add(Me.txt_Password)
        Me.grpbox_Password.Enabled = False
        Me.grpbox_Password.Location = New System.Drawing.Point(259, 288)
        Me.grpbox_Password.Name = "grpbox_Password"
        Me.grpbox_Password.Size = New System.Drawing.Size(160, 55)
        Me.grpbox_Password.TabIndex = 1
        Me.grpbox_Password.TabStop = False
        Me.grpbox_Password.Text = "Password"
        '
        'cmd_Password
        '
        Me.cmd_Password.Location = New System.Drawing.Point(102, 26)
        Me.cmd_Password.Name = "cmd_Password"
        Me.cmd_Password.Size = New System.Drawing.Size(49, 23)
        Me.cmd_Password.TabIndex = 1
        Me.cmd_Password.Text = "Enter"
        Me.cmd_Password.UseVisualStyleBackColor = True
        '
        'txt_Password
        '
        Me.txt_Password.Location = New System.Drawing.Point(16, 27)
        Me.txt_Password.MaxLength = 8
        Me.txt_Password.Name = "txt_Password"
        Me.txt_Password.Size = New System.Drawing.Size(77, 20)
        Me.txt_Password.TabIndex = 0
        Me.txt_Password.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_Password.UseSystemPasswordChar = True
        '
        'grpbox_User
        '
        Me.grpbox_User.Controls.Add(Me.lbl_UserId)
        Me.grpbox_User.Controls.Add(Me.chk_S1)
        Me.grpbox_User.Controls.Add(Me.chk_S2)
        Me.grpbox_User.Controls.Add(Me.chk_S3)
        Me.grpbox_User.Controls.Add(Me.chk_S4)
        Me.grpbox_User.Controls.Add(Me.chk_A)
        Me.grpbox_User.Controls.Add(Me.chk_P)
        Me.grpbox_User.Controls.Add(Me.chk_B)
        Me.grpbox_User.Controls.Add(Me.chk_I)
        Me.grpbox_User.Enabled = False
        Me.grpbox_User.Location = New System.Drawing.Point(5, 288)
        Me.grpbox_User.Name = "grpbox_User"
        Me.grpbox_User.Size = New System.Drawing.Size(248, 55)
        Me.grpbox_User.TabIndex = 0
        Me.grpbox_User.TabStop = False
        Me.grpbox_User.Text = "User Rights"
        '
        'lbl_UserId
        '
        Me.lbl_UserId.AutoSize = True
        Me.lbl_UserId.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lbl_UserId.ForeColor = System.Drawing.Color.OrangeRed
        Me.lbl_UserId.Location = New System.Drawing.Point(9, 24)
        Me.lbl_UserId.Name = "lbl_UserId"
        Me.lbl_UserId.Size = New System.Drawing.Size(0, 24)
        Me.lbl_UserId.TabIndex = 8
        Me.lbl_UserId.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chk_S1
        '
        Me.chk_S1.AutoCheck = False
        Me.chk_S1.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chk_S1.Location = New System.Drawing.Point(221, 17)
        Me.chk_S1.Name = "chk_S1"
        Me.chk_S1.Size = New System.Drawing.Size(25, 31)
        Me.chk_S1.TabIndex = 7
        Me.chk_S1.Text = "S1"
        Me.chk_S1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.chk_S1.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.chk_S1.UseVisualStyleBackColor = True
        '
        'chk_S2
        '
        Me.chk_S2.AutoCheck = False
        Me.chk_S2.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chk_S2.Location = New System.Drawing.Point(196, 17)
        Me.chk_S2.Name = "chk_S2"
        Me.chk_S2.Size = New System.Drawing.Size(25, 31)
        Me.chk_S2.TabIndex = 6
        Me.chk_S2.Text = "S2"
        Me.chk_S2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.chk_S2.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.chk_S2.UseVisualStyleBackColor = True
        '
        'chk_S3
        '
        Me.chk_S3.AutoCheck = False
        Me.chk_S3.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chk_S3.Location = New System.Drawing.Point(171, 17)
        Me.chk_S3.Name = "chk_S3"
        Me.chk_S3.Size = New System.Drawing.Size(25, 31)
        Me.chk_S3.TabIndex = 5
        Me.chk_S3.Text = "S3"
        Me.chk_S3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.chk_S3.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.chk_S3.UseVisualStyleBackColor = True
        '
        'chk_S4
        '
        Me.chk_S4.AutoCheck = False
        Me.chk_S4.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chk_S4.Location = New System.Drawing.Point(146, 17)
        Me.chk_S4.Name = "chk_S4"
        Me.chk_S4.Size = New System.Drawing.Size(25, 31)
        Me.chk_S4.TabIndex = 4
        Me.chk_S4.Text = "S4"
        Me.chk_S4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.chk_S4.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.chk_S4.UseVisualStyleBackColor = True
        '
        'chk_A
        '
        Me.chk_A.AutoCheck = False
        Me.chk_A.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chk_A.Location = New System.Drawing.Point(121, 17)
        Me.chk_A.Name = "chk_A"
        Me.chk_A.Size = New System.Drawing.Size(25, 31)
        Me.chk_A.TabIndex = 3
        Me.chk_A.Text = "A"
        Me.chk_A.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.chk_A.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.chk_A.UseVisualStyleBackColor = True
        '
        'chk_P
        '
        Me.chk_P.AutoCheck = False
        Me.chk_P.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chk_P.Location = New System.Drawing.Point(96, 17)
        Me.chk_P.Name = "chk_P"
        Me.chk_P.Size = New System.Drawing.Size(25, 31)
        Me.chk_P.TabIndex = 2
        Me.chk_P.Text = "P"
        Me.chk_P.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.chk_P.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.chk_P.UseVisualStyleBackColor = True
        '
        'chk_B
        '
        Me.chk_B.AutoCheck = False
        Me.chk_B.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chk_B.Location = New System.Drawing.Point(71, 17)
        Me.chk_B.Name = "chk_B"
        Me.chk_B.Size = New System.Drawing.Size(25, 31)
        Me.chk_B.TabIndex = 1
        Me.chk_B.Text = "B"
        Me.chk_B.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.chk_B.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.chk_B.UseVisualStyleBackColor = True
        '
        'chk_I
        '
        Me.chk_I.AutoCheck = False
        Me.chk_I.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chk_I.Location = New System.Drawing.Point(46, 17)
        Me.chk_I.Name = "chk_I"
        Me.chk_I.Size = New System.Drawing.Size(25, 31)
        Me.chk_I.TabIndex = 0
        Me.chk_I.Text = "I"
        Me.chk_I.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.chk_I.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.chk_I.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tab_opration)
        Me.TabControl1.Controls.Add(Me.tab_settings)
        Me.TabControl1.Controls.Add(Me.tab_safelog)
        Me.TabControl1.Controls.Add(Me.tab_languages)
        Me.TabControl1.Controls.Add(Me.tab_syslog)
        Me.TabControl1.Controls.Add(Me.tab_service)
        Me.TabControl1.Cursor = System.Windows.Forms.Cursors.Default
        Me.TabControl1.Location = New System.Drawing.Point(3, 3)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(437, 424)
        Me.TabControl1.TabIndex = 1
        '
        'tab_settings
        '
        Me.tab_settings.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.tab_settings.BackgroundImage = My.Resources.Resources.Dorrafen_M3
        Me.tab_settings.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.tab_settings.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tab_settings.Controls.Add(Me.cmd_settings_read)
        Me.tab_settings.Controls.Add(Me.cmd_settings_load)
        Me.tab_settings.Controls.Add(Me.cmd_settings_save)
        Me.tab_settings.Controls.Add(Me.cmd_Validation)
        Me.tab_settings.Controls.Add(Me.grpbox_Settings)
        Me.tab_settings.Location = New System.Drawing.Point(4, 22)
        Me.tab_settings.Name = "tab_settings"
        Me.tab_settings.Size = New System.Drawing.Size(429, 398)
        Me.tab_settings.TabIndex = 5
        Me.tab_settings.Text = "Settings"
        Me.tab_settings.UseVisualStyleBackColor = True
        '
        'cmd_settings_read
        '
        Me.cmd_settings_read.AutoEllipsis = True
        Me.cmd_settings_read.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cmd_settings_read.Enabled = False
        Me.cmd_settings_read.Location = New System.Drawing.Point(55, 362)
        Me.cmd_settings_read.Name = "cmd_settings_read"
        Me.cmd_settings_read.Size = New System.Drawing.Size(106, 24)
        Me.cmd_settings_read.TabIndex = 28
        Me.cmd_settings_read.Text = "Reading"
        Me.cmd_settings_read.UseVisualStyleBackColor = True
        Me.cmd_settings_read.Visible = False
        '
        'cmd_settings_load
        '
        Me.cmd_settings_load.AutoEllipsis = True
        Me.cmd_settings_load.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cmd_settings_load.Enabled = False
        Me.cmd_settings_load.Location = New System.Drawing.Point(56, 361)
        Me.cmd_settings_load.Name = "cmd_settings_load"
        Me.cmd_settings_load.Size = New System.Drawing.Size(106, 24)
        Me.cmd_settings_load.TabIndex = 3
        Me.cmd_settings_load.Text = "Loading"
        Me.cmd_settings_load.UseVisualStyleBackColor = True
        '
        'cmd_settings_save
        '
        Me.cmd_settings_save.AutoEllipsis = True
        Me.cmd_settings_save.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cmd_settings_save.Enabled = False
        Me.cmd_settings_save.Location = New System.Drawing.Point(181, 361)
        Me.cmd_settings_save.Name = "cmd_settings_save"
        Me.cmd_settings_save.Size = New System.Drawing.Size(106, 24)
        Me.cmd_settings_save.TabIndex = 2
        Me.cmd_settings_save.Text = "Save As"
        Me.cmd_settings_save.UseVisualStyleBackColor = True
        '
        'cmd_Validation
        '
        Me.cmd_Validation.AutoEllipsis = True
        Me.cmd_Validation.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cmd_Validation.Location = New System.Drawing.Point(303, 361)
        Me.cmd_Validation.Name = "cmd_Validation"
        Me.cmd_Validation.Size = New System.Drawing.Size(106, 24)
        Me.cmd_Validation.TabIndex = 1
        Me.cmd_Validation.Text = "Validation"
        Me.cmd_Validation.UseVisualStyleBackColor = True
        Me.cmd_Validation.Visible = False
        '
        'grpbox_Settings
        '
        Me.grpbox_Settings.Controls.Add(Me.grpbox_Setting)
        Me.grpbox_Settings.Controls.Add(Me.grpbox_SpecSettings)
        Me.grpbox_Settings.Controls.Add(Me.grpbox_Safe3)
        Me.grpbox_Settings.Controls.Add(Me.grpbox_Safe2)
        Me.grpbox_Settings.Controls.Add(Me.grpbox_Safe1)
        Me.grpbox_Settings.Controls.Add(Me.grpbox_Safe0)
        Me.grpbox_Settings.Controls.Add(Me.grpbox_Codes)
        Me.grpbox_Settings.Cursor = System.Windows.Forms.Cursors.Default
        Me.grpbox_Settings.Location = New System.Drawing.Point(-2, 0)
        Me.grpbox_Settings.Name = "grpbox_Settings"
        Me.grpbox_Settings.Size = New System.Drawing.Size(426, 351)
        Me.grpbox_Settings.TabIndex = 0
        Me.grpbox_Settings.TabStop = False
        Me.grpbox_Settings.Text = "Settings"
        '
        'grpbox_Setting
        '
        Me.grpbox_Setting.Controls.Add(Me.cmd_SetTime)
        Me.grpbox_Setting.Controls.Add(Me.Button1)
        Me.grpbox_Setting.Controls.Add(Me.chk_SystemLog)
        Me.grpbox_Setting.Controls.Add(Me.lbl_SystemLog)
        Me.grpbox_Setting.Controls.Add(Me.cmd_Codes)
        Me.grpbox_Setting.Controls.Add(Me.lbl_LngSelect)
        Me.grpbox_Setting.Controls.Add(Me.cmb_SetLng)
        Me.grpbox_Setting.Controls.Add(Me.chk_KeySound)
        Me.grpbox_Setting.Controls.Add(Me.lbl_KeySound)
        Me.grpbox_Setting.Controls.Add(Me.chk_OpenSound)
        Me.grpbox_Setting.Controls.Add(Me.chk_CloseSound)
        Me.grpbox_Setting.Controls.Add(Me.lbl_OpenSound)
        Me.grpbox_Setting.Controls.Add(Me.lbl_CloseSound)
        Me.grpbox_Setting.Controls.Add(Me.chk_SilentAlarm)
        Me.grpbox_Setting.Controls.Add(Me.chk_CodeRepeat)
        Me.grpbox_Setting.Controls.Add(Me.lbl_SilentAlarm)
        Me.grpbox_Setting.Controls.Add(Me.lbl_CodeRepeat)
        Me.grpbox_Setting.Cursor = System.Windows.Forms.Cursors.Default
        Me.grpbox_Setting.Enabled = False
        Me.grpbox_Setting.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpbox_Setting.Location = New System.Drawing.Point(5, 139)
        Me.grpbox_Setting.Name = "grpbox_Setting"
        Me.grpbox_Setting.Size = New System.Drawing.Size(415, 89)
        Me.grpbox_Setting.TabIndex = 5
        Me.grpbox_Setting.TabStop = False
        Me.grpbox_Setting.Text = "More settings"
        '
        'cmd_SetTime
        '
        Me.cmd_SetTime.AutoEllipsis = True
        Me.cmd_SetTime.Location = New System.Drawing.Point(7, 62)
        Me.cmd_SetTime.Name = "cmd_SetTime"
        Me.cmd_SetTime.Size = New System.Drawing.Size(114, 23)
        Me.cmd_SetTime.TabIndex = 27
        Me.cmd_SetTime.Text = ">"
        Me.cmd_SetTime.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.AutoEllipsis = True
        Me.Button1.Location = New System.Drawing.Point(-62, 58)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(16, 22)
        Me.Button1.TabIndex = 26
        Me.Button1.Text = ">"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'chk_SystemLog
        '
        Me.chk_SystemLog.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chk_SystemLog.Checked = True
        Me.chk_SystemLog.CheckState = System.Windows.Forms.CheckState.Indeterminate
        Me.chk_SystemLog.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chk_SystemLog.Location = New System.Drawing.Point(105, 44)
        Me.chk_SystemLog.Name = "chk_SystemLog"
        Me.chk_SystemLog.Size = New System.Drawing.Size(16, 13)
        Me.chk_SystemLog.TabIndex = 25
        Me.chk_SystemLog.UseVisualStyleBackColor = True
        '
        'lbl_SystemLog
        '
        Me.lbl_SystemLog.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lbl_SystemLog.Location = New System.Drawing.Point(8, 43)
        Me.lbl_SystemLog.Name = "lbl_SystemLog"
        Me.lbl_SystemLog.Size = New System.Drawing.Size(88, 15)
        Me.lbl_SystemLog.TabIndex = 24
        Me.lbl_SystemLog.Text = "System Log"
        Me.lbl_SystemLog.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmd_Codes
        '
        Me.cmd_Codes.AutoEllipsis = True
        Me.cmd_Codes.Location = New System.Drawing.Point(8, 16)
        Me.cmd_Codes.Name = "cmd_Codes"
        Me.cmd_Codes.Size = New System.Drawing.Size(35, 23)
        Me.cmd_Codes.TabIndex = 22
        Me.cmd_Codes.Text = ">"
        Me.cmd_Codes.UseVisualStyleBackColor = True
        '
        'lbl_LngSelect
        '
        Me.lbl_LngSelect.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lbl_LngSelect.Location = New System.Drawing.Point(274, 18)
        Me.lbl_LngSelect.Name = "lbl_LngSelect"
        Me.lbl_LngSelect.Size = New System.Drawing.Size(92, 14)
        Me.lbl_LngSelect.TabIndex = 21
        Me.lbl_LngSelect.Text = "Language select"
        Me.lbl_LngSelect.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmb_SetLng
        '
        Me.cmb_SetLng.FormattingEnabled = True
        Me.cmb_SetLng.Items.AddRange(New Object() {"1", "2", "3", "4"})
        Me.cmb_SetLng.Location = New System.Drawing.Point(370, 15)
        Me.cmb_SetLng.MaxDropDownItems = 4
        Me.cmb_SetLng.MaxLength = 1
        Me.cmb_SetLng.Name = "cmb_SetLng"
        Me.cmb_SetLng.Size = New System.Drawing.Size(35, 21)
        Me.cmb_SetLng.TabIndex = 20
        '
        'chk_KeySound
        '
        Me.chk_KeySound.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chk_KeySound.Checked = True
        Me.chk_KeySound.CheckState = System.Windows.Forms.CheckState.Indeterminate
        Me.chk_KeySound.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chk_KeySound.Location = New System.Drawing.Point(246, 66)
        Me.chk_KeySound.Name = "chk_KeySound"
        Me.chk_KeySound.Size = New System.Drawing.Size(18, 14)
        Me.chk_KeySound.TabIndex = 19
        Me.chk_KeySound.UseVisualStyleBackColor = True
        '
        'lbl_KeySound
        '
        Me.lbl_KeySound.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lbl_KeySound.Location = New System.Drawing.Point(131, 65)
        Me.lbl_KeySound.Name = "lbl_KeySound"
        Me.lbl_KeySound.Size = New System.Drawing.Size(108, 16)
        Me.lbl_KeySound.TabIndex = 18
        Me.lbl_KeySound.Text = "Keyb. sound enable"
        Me.lbl_KeySound.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chk_OpenSound
        '
        Me.chk_OpenSound.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chk_OpenSound.Checked = True
        Me.chk_OpenSound.CheckState = System.Windows.Forms.CheckState.Indeterminate
        Me.chk_OpenSound.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chk_OpenSound.Location = New System.Drawing.Point(246, 18)
        Me.chk_OpenSound.Name = "chk_OpenSound"
        Me.chk_OpenSound.Size = New System.Drawing.Size(18, 14)
        Me.chk_OpenSound.TabIndex = 17
        Me.chk_OpenSound.UseVisualStyleBackColor = True
        '
        'chk_CloseSound
        '
        Me.chk_CloseSound.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chk_CloseSound.Checked = True
        Me.chk_CloseSound.CheckState = System.Windows.Forms.CheckState.Indeterminate
        Me.chk_CloseSound.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chk_CloseSound.Location = New System.Drawing.Point(246, 43)
        Me.chk_CloseSound.Name = "chk_CloseSound"
        Me.chk_CloseSound.Size = New System.Drawing.Size(18, 14)
        Me.chk_CloseSound.TabIndex = 16
        Me.chk_CloseSound.UseVisualStyleBackColor = True
        '
        'lbl_OpenSound
        '
        Me.lbl_OpenSound.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lbl_OpenSound.Location = New System.Drawing.Point(131, 17)
        Me.lbl_OpenSound.Name = "lbl_OpenSound"
        Me.lbl_OpenSound.Size = New System.Drawing.Size(108, 16)
        Me.lbl_OpenSound.TabIndex = 15
        Me.lbl_OpenSound.Text = "Open sound enable"
        Me.lbl_OpenSound.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_CloseSound
        '
        Me.lbl_CloseSound.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lbl_CloseSound.Location = New System.Drawing.Point(131, 42)
        Me.lbl_CloseSound.Name = "lbl_CloseSound"
        Me.lbl_CloseSound.Size = New System.Drawing.Size(108, 16)
        Me.lbl_CloseSound.TabIndex = 14
        Me.lbl_CloseSound.Text = "Close sound enable"
        Me.lbl_CloseSound.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chk_SilentAlarm
        '
        Me.chk_SilentAlarm.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chk_SilentAlarm.Checked = True
        Me.chk_SilentAlarm.CheckState = System.Windows.Forms.CheckState.Indeterminate
        Me.chk_SilentAlarm.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chk_SilentAlarm.Location = New System.Drawing.Point(389, 42)
        Me.chk_SilentAlarm.Name = "chk_SilentAlarm"
        Me.chk_SilentAlarm.Size = New System.Drawing.Size(18, 14)
        Me.chk_SilentAlarm.TabIndex = 13
        Me.chk_SilentAlarm.UseVisualStyleBackColor = True
        '
        'chk_CodeRepeat
        '
        Me.chk_CodeRepeat.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chk_CodeRepeat.Checked = True
        Me.chk_CodeRepeat.CheckState = System.Windows.Forms.CheckState.Indeterminate
        Me.chk_CodeRepeat.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chk_CodeRepeat.Location = New System.Drawing.Point(390, 67)
        Me.chk_CodeRepeat.Name = "chk_CodeRepeat"
        Me.chk_CodeRepeat.Size = New System.Drawing.Size(18, 14)
        Me.chk_CodeRepeat.TabIndex = 12
        Me.chk_CodeRepeat.UseVisualStyleBackColor = True
        '
        'lbl_SilentAlarm
        '
        Me.lbl_SilentAlarm.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lbl_SilentAlarm.Location = New System.Drawing.Point(274, 41)
        Me.lbl_SilentAlarm.Name = "lbl_SilentAlarm"
        Me.lbl_SilentAlarm.Size = New System.Drawing.Size(108, 16)
        Me.lbl_SilentAlarm.TabIndex = 11
        Me.lbl_SilentAlarm.Text = "Silent Alarm enable"
        Me.lbl_SilentAlarm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_CodeRepeat
        '
        Me.lbl_CodeRepeat.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lbl_CodeRepeat.Location = New System.Drawing.Point(274, 66)
        Me.lbl_CodeRepeat.Name = "lbl_CodeRepeat"
        Me.lbl_CodeRepeat.Size = New System.Drawing.Size(108, 16)
        Me.lbl_CodeRepeat.TabIndex = 10
        Me.lbl_CodeRepeat.Text = "Code repeat enable"
        Me.lbl_CodeRepeat.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpbox_SpecSettings
        '
        Me.grpbox_SpecSettings.Controls.Add(Me.lbl_ProgramTimeout)
        Me.grpbox_SpecSettings.Controls.Add(Me.cmb_ProgramTimeout)
        Me.grpbox_SpecSettings.Controls.Add(Me.lbl_Version)
        Me.grpbox_SpecSettings.Controls.Add(Me.cmd_FirmWareDownLoad)
        Me.grpbox_SpecSettings.Controls.Add(Me.cmd_RestoreSettings)
        Me.grpbox_SpecSettings.Controls.Add(Me.chk_EnableBlinker)
        Me.grpbox_SpecSettings.Controls.Add(Me.chk_ExtAlarm)
        Me.grpbox_SpecSettings.Controls.Add(Me.lbl_EnableBlinker)
        Me.grpbox_SpecSettings.Controls.Add(Me.lbl_ExtAlarm)
        Me.grpbox_SpecSettings.Controls.Add(Me.lbl_OpenTime)
        Me.grpbox_SpecSettings.Controls.Add(Me.txt_OpenTime)
        Me.grpbox_SpecSettings.Controls.Add(Me.lbl_MinCodeLenght)
        Me.grpbox_SpecSettings.Controls.Add(Me.txt_MinCodeLenght)
        Me.grpbox_SpecSettings.Controls.Add(Me.lbl_AlarmTime)
        Me.grpbox_SpecSettings.Controls.Add(Me.txt_AlarmTime)
        Me.grpbox_SpecSettings.Controls.Add(Me.lbl_AlarmCode)
        Me.grpbox_SpecSettings.Controls.Add(Me.txt_AlarmCode)
        Me.grpbox_SpecSettings.Controls.Add(Me.lbl_SafeCount)
        Me.grpbox_SpecSettings.Controls.Add(Me.txt_SafeCount)
        Me.grpbox_SpecSettings.Cursor = System.Windows.Forms.Cursors.Default
        Me.grpbox_SpecSettings.Enabled = False
        Me.grpbox_SpecSettings.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpbox_SpecSettings.Location = New System.Drawing.Point(5, 232)
        Me.grpbox_SpecSettings.Name = "grpbox_SpecSettings"
        Me.grpbox_SpecSettings.Size = New System.Drawing.Size(413, 113)
        Me.grpbox_SpecSettings.TabIndex = 4
        Me.grpbox_SpecSettings.TabStop = False
        Me.grpbox_SpecSettings.Text = "Special sttings"
        '
        'lbl_ProgramTimeout
        '
        Me.lbl_ProgramTimeout.AutoEllipsis = True
        Me.lbl_ProgramTimeout.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lbl_ProgramTimeout.Location = New System.Drawing.Point(8, 87)
        Me.lbl_ProgramTimeout.Name = "lbl_ProgramTimeout"
        Me.lbl_ProgramTimeout.Size = New System.Drawing.Size(95, 18)
        Me.lbl_ProgramTimeout.TabIndex = 27
        Me.lbl_ProgramTimeout.Text = "Inactive time [min.]"
        Me.lbl_ProgramTimeout.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmb_ProgramTimeout
        '
        Me.cmb_ProgramTimeout.FormattingEnabled = True
        Me.cmb_ProgramTimeout.Items.AddRange(New Object() {"00", "01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12", "13", "14", "15"})
        Me.cmb_ProgramTimeout.Location = New System.Drawing.Point(105, 86)
        Me.cmb_ProgramTimeout.MaxDropDownItems = 16
        Me.cmb_ProgramTimeout.MaxLength = 1
        Me.cmb_ProgramTimeout.Name = "cmb_ProgramTimeout"
        Me.cmb_ProgramTimeout.Size = New System.Drawing.Size(41, 21)
        Me.cmb_ProgramTimeout.TabIndex = 26
        '
        'lbl_Version
        '
        Me.lbl_Version.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl_Version.Location = New System.Drawing.Point(257, 92)
        Me.lbl_Version.Name = "lbl_Version"
        Me.lbl_Version.Size = New System.Drawing.Size(148, 16)
        Me.lbl_Version.TabIndex = 25
        Me.lbl_Version.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmd_FirmWareDownLoad
        '
        Me.cmd_FirmWareDownLoad.AutoEllipsis = True
        Me.cmd_FirmWareDownLoad.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd_FirmWareDownLoad.Location = New System.Drawing.Point(151, 66)
        Me.cmd_FirmWareDownLoad.Name = "cmd_FirmWareDownLoad"
        Me.cmd_FirmWareDownLoad.Size = New System.Drawing.Size(111, 24)
        Me.cmd_FirmWareDownLoad.TabIndex = 24
        Me.cmd_FirmWareDownLoad.Text = "FirmWare download"
        Me.cmd_FirmWareDownLoad.UseVisualStyleBackColor = True
        '
        'cmd_RestoreSettings
        '
        Me.cmd_RestoreSettings.AutoEllipsis = True
        Me.cmd_RestoreSettings.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd_RestoreSettings.Location = New System.Drawing.Point(151, 40)
        Me.cmd_RestoreSettings.Name = "cmd_RestoreSettings"
        Me.cmd_RestoreSettings.Size = New System.Drawing.Size(111, 24)
        Me.cmd_RestoreSettings.TabIndex = 14
        Me.cmd_RestoreSettings.Text = "Factory settings"
        Me.cmd_RestoreSettings.UseVisualStyleBackColor = True
        '
        'chk_EnableBlinker
        '
        Me.chk_EnableBlinker.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chk_EnableBlinker.Checked = True
        Me.chk_EnableBlinker.CheckState = System.Windows.Forms.CheckState.Indeterminate
        Me.chk_EnableBlinker.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chk_EnableBlinker.Location = New System.Drawing.Point(389, 45)
        Me.chk_EnableBlinker.Name = "chk_EnableBlinker"
        Me.chk_EnableBlinker.Size = New System.Drawing.Size(18, 14)
        Me.chk_EnableBlinker.TabIndex = 13
        Me.chk_EnableBlinker.UseVisualStyleBackColor = True
        '
        'chk_ExtAlarm
        '
        Me.chk_ExtAlarm.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chk_ExtAlarm.Checked = True
        Me.chk_ExtAlarm.CheckState = System.Windows.Forms.CheckState.Indeterminate
        Me.chk_ExtAlarm.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chk_ExtAlarm.Location = New System.Drawing.Point(390, 70)
        Me.chk_ExtAlarm.Name = "chk_ExtAlarm"
        Me.chk_ExtAlarm.Size = New System.Drawing.Size(18, 14)
        Me.chk_ExtAlarm.TabIndex = 12
        Me.chk_ExtAlarm.UseVisualStyleBackColor = True
        '
        'lbl_EnableBlinker
        '
        Me.lbl_EnableBlinker.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lbl_EnableBlinker.Location = New System.Drawing.Point(276, 44)
        Me.lbl_EnableBlinker.Name = "lbl_EnableBlinker"
        Me.lbl_EnableBlinker.Size = New System.Drawing.Size(108, 16)
        Me.lbl_EnableBlinker.TabIndex = 11
        Me.lbl_EnableBlinker.Text = "Blinker enable"
        Me.lbl_EnableBlinker.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_ExtAlarm
        '
        Me.lbl_ExtAlarm.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lbl_ExtAlarm.Location = New System.Drawing.Point(276, 69)
        Me.lbl_ExtAlarm.Name = "lbl_ExtAlarm"
        Me.lbl_ExtAlarm.Size = New System.Drawing.Size(108, 16)
        Me.lbl_ExtAlarm.TabIndex = 10
        Me.lbl_ExtAlarm.Text = "Ext Alarm enable"
        Me.lbl_ExtAlarm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_OpenTime
        '
        Me.lbl_OpenTime.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lbl_OpenTime.Location = New System.Drawing.Point(8, 67)
        Me.lbl_OpenTime.Name = "lbl_OpenTime"
        Me.lbl_OpenTime.Size = New System.Drawing.Size(95, 16)
        Me.lbl_OpenTime.TabIndex = 9
        Me.lbl_OpenTime.Text = "Output time"
        Me.lbl_OpenTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_OpenTime
        '
        Me.txt_OpenTime.BackColor = System.Drawing.SystemColors.Window
        Me.txt_OpenTime.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txt_OpenTime.Location = New System.Drawing.Point(105, 63)
        Me.txt_OpenTime.MaxLength = 3
        Me.txt_OpenTime.Name = "txt_OpenTime"
        Me.txt_OpenTime.ReadOnly = True
        Me.txt_OpenTime.Size = New System.Drawing.Size(32, 20)
        Me.txt_OpenTime.TabIndex = 8
        Me.txt_OpenTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_OpenTime.WordWrap = False
        '
        'lbl_MinCodeLenght
        '
        Me.lbl_MinCodeLenght.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lbl_MinCodeLenght.Location = New System.Drawing.Point(8, 44)
        Me.lbl_MinCodeLenght.Name = "lbl_MinCodeLenght"
        Me.lbl_MinCodeLenght.Size = New System.Drawing.Size(89, 16)
        Me.lbl_MinCodeLenght.TabIndex = 7
        Me.lbl_MinCodeLenght.Text = "minCode l."
        Me.lbl_MinCodeLenght.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_MinCodeLenght
        '
        Me.txt_MinCodeLenght.BackColor = System.Drawing.SystemColors.Window
        Me.txt_MinCodeLenght.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txt_MinCodeLenght.Location = New System.Drawing.Point(105, 40)
        Me.txt_MinCodeLenght.MaxLength = 3
        Me.txt_MinCodeLenght.Name = "txt_MinCodeLenght"
        Me.txt_MinCodeLenght.ReadOnly = True
        Me.txt_MinCodeLenght.Size = New System.Drawing.Size(32, 20)
        Me.txt_MinCodeLenght.TabIndex = 6
        Me.txt_MinCodeLenght.TabStop = False
        Me.txt_MinCodeLenght.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_AlarmTime
        '
        Me.lbl_AlarmTime.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lbl_AlarmTime.Location = New System.Drawing.Point(276, 19)
        Me.lbl_AlarmTime.Name = "lbl_AlarmTime"
        Me.lbl_AlarmTime.Size = New System.Drawing.Size(89, 16)
        Me.lbl_AlarmTime.TabIndex = 5
        Me.lbl_AlarmTime.Text = "Alarm relay time"
        Me.lbl_AlarmTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_AlarmTime
        '
        Me.txt_AlarmTime.BackColor = System.Drawing.SystemColors.Window
        Me.txt_AlarmTime.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txt_AlarmTime.Location = New System.Drawing.Point(373, 17)
        Me.txt_AlarmTime.MaxLength = 3
        Me.txt_AlarmTime.Name = "txt_AlarmTime"
        Me.txt_AlarmTime.ReadOnly = True
        Me.txt_AlarmTime.Size = New System.Drawing.Size(32, 20)
        Me.txt_AlarmTime.TabIndex = 4
        Me.txt_AlarmTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_AlarmTime.WordWrap = False
        '
        'lbl_AlarmCode
        '
        Me.lbl_AlarmCode.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lbl_AlarmCode.Location = New System.Drawing.Point(149, 18)
        Me.lbl_AlarmCode.Name = "lbl_AlarmCode"
        Me.lbl_AlarmCode.Size = New System.Drawing.Size(79, 19)
        Me.lbl_AlarmCode.TabIndex = 3
        Me.lbl_AlarmCode.Text = "AlarmCode"
        Me.lbl_AlarmCode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_AlarmCode
        '
        Me.txt_AlarmCode.BackColor = System.Drawing.SystemColors.Window
        Me.txt_AlarmCode.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txt_AlarmCode.Location = New System.Drawing.Point(230, 17)
        Me.txt_AlarmCode.MaxLength = 3
        Me.txt_AlarmCode.Name = "txt_AlarmCode"
        Me.txt_AlarmCode.ReadOnly = True
        Me.txt_AlarmCode.Size = New System.Drawing.Size(32, 20)
        Me.txt_AlarmCode.TabIndex = 2
        Me.txt_AlarmCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_SafeCount
        '
        Me.lbl_SafeCount.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lbl_SafeCount.Location = New System.Drawing.Point(8, 17)
        Me.lbl_SafeCount.Name = "lbl_SafeCount"
        Me.lbl_SafeCount.Size = New System.Drawing.Size(89, 20)
        Me.lbl_SafeCount.TabIndex = 1
        Me.lbl_SafeCount.Text = "Safes"
        Me.lbl_SafeCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_SafeCount
        '
        Me.txt_SafeCount.BackColor = System.Drawing.SystemColors.Window
        Me.txt_SafeCount.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txt_SafeCount.Location = New System.Drawing.Point(105, 17)
        Me.txt_SafeCount.MaxLength = 3
        Me.txt_SafeCount.Name = "txt_SafeCount"
        Me.txt_SafeCount.ReadOnly = True
        Me.txt_SafeCount.Size = New System.Drawing.Size(32, 20)
        Me.txt_SafeCount.TabIndex = 0
        Me.txt_SafeCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'grpbox_Safe3
        '
        Me.grpbox_Safe3.Controls.Add(Me.lbl_SafeCloseDelay3)
        Me.grpbox_Safe3.Controls.Add(Me.txt_SafeCloseDelay3)
        Me.grpbox_Safe3.Controls.Add(Me.lbl_SafeLockDelay3)
        Me.grpbox_Safe3.Controls.Add(Me.txt_SafeLockDelay3)
        Me.grpbox_Safe3.Controls.Add(Me.lbl_SafeImedDelay3)
        Me.grpbox_Safe3.Controls.Add(Me.txt_SafeImedDelay3)
        Me.grpbox_Safe3.Controls.Add(Me.lbl_SafeOpenDelay3)
        Me.grpbox_Safe3.Controls.Add(Me.txt_SafeOpenDelay3)
        Me.grpbox_Safe3.Cursor = System.Windows.Forms.Cursors.Default
        Me.grpbox_Safe3.Enabled = False
        Me.grpbox_Safe3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpbox_Safe3.Location = New System.Drawing.Point(317, 19)
        Me.grpbox_Safe3.Name = "grpbox_Safe3"
        Me.grpbox_Safe3.Size = New System.Drawing.Size(103, 117)
        Me.grpbox_Safe3.TabIndex = 3
        Me.grpbox_Safe3.TabStop = False
        Me.grpbox_Safe3.Text = "4. Safe dlys [sec]"
        '
        'lbl_SafeCloseDelay3
        '
        Me.lbl_SafeCloseDelay3.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lbl_SafeCloseDelay3.Location = New System.Drawing.Point(8, 47)
        Me.lbl_SafeCloseDelay3.Name = "lbl_SafeCloseDelay3"
        Me.lbl_SafeCloseDelay3.Size = New System.Drawing.Size(46, 16)
        Me.lbl_SafeCloseDelay3.TabIndex = 7
        Me.lbl_SafeCloseDelay3.Text = "Close"
        Me.lbl_SafeCloseDelay3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_SafeCloseDelay3
        '
        Me.txt_SafeCloseDelay3.BackColor = System.Drawing.SystemColors.Window
        Me.txt_SafeCloseDelay3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txt_SafeCloseDelay3.Location = New System.Drawing.Point(62, 46)
        Me.txt_SafeCloseDelay3.MaxLength = 3
        Me.txt_SafeCloseDelay3.Name = "txt_SafeCloseDelay3"
        Me.txt_SafeCloseDelay3.ReadOnly = True
        Me.txt_SafeCloseDelay3.Size = New System.Drawing.Size(32, 20)
        Me.txt_SafeCloseDelay3.TabIndex = 6
        Me.txt_SafeCloseDelay3.TabStop = False
        Me.txt_SafeCloseDelay3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_SafeLockDelay3
        '
        Me.lbl_SafeLockDelay3.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lbl_SafeLockDelay3.Location = New System.Drawing.Point(8, 95)
        Me.lbl_SafeLockDelay3.Name = "lbl_SafeLockDelay3"
        Me.lbl_SafeLockDelay3.Size = New System.Drawing.Size(54, 16)
        Me.lbl_SafeLockDelay3.TabIndex = 5
        Me.lbl_SafeLockDelay3.Text = "Lock"
        Me.lbl_SafeLockDelay3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_SafeLockDelay3
        '
        Me.txt_SafeLockDelay3.BackColor = System.Drawing.SystemColors.Window
        Me.txt_SafeLockDelay3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txt_SafeLockDelay3.Location = New System.Drawing.Point(62, 94)
        Me.txt_SafeLockDelay3.MaxLength = 3
        Me.txt_SafeLockDelay3.Name = "txt_SafeLockDelay3"
        Me.txt_SafeLockDelay3.ReadOnly = True
        Me.txt_SafeLockDelay3.Size = New System.Drawing.Size(32, 20)
        Me.txt_SafeLockDelay3.TabIndex = 4
        Me.txt_SafeLockDelay3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_SafeLockDelay3.WordWrap = False
        '
        'lbl_SafeImedDelay3
        '
        Me.lbl_SafeImedDelay3.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lbl_SafeImedDelay3.Location = New System.Drawing.Point(8, 71)
        Me.lbl_SafeImedDelay3.Name = "lbl_SafeImedDelay3"
        Me.lbl_SafeImedDelay3.Size = New System.Drawing.Size(54, 19)
        Me.lbl_SafeImedDelay3.TabIndex = 3
        Me.lbl_SafeImedDelay3.Text = "Imediately"
        Me.lbl_SafeImedDelay3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_SafeImedDelay3
        '
        Me.txt_SafeImedDelay3.BackColor = System.Drawing.SystemColors.Window
        Me.txt_SafeImedDelay3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txt_SafeImedDelay3.Location = New System.Drawing.Point(62, 70)
        Me.txt_SafeImedDelay3.MaxLength = 3
        Me.txt_SafeImedDelay3.Name = "txt_SafeImedDelay3"
        Me.txt_SafeImedDelay3.ReadOnly = True
        Me.txt_SafeImedDelay3.Size = New System.Drawing.Size(32, 20)
        Me.txt_SafeImedDelay3.TabIndex = 2
        Me.txt_SafeImedDelay3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_SafeOpenDelay3
        '
        Me.lbl_SafeOpenDelay3.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lbl_SafeOpenDelay3.Location = New System.Drawing.Point(8, 22)
        Me.lbl_SafeOpenDelay3.Name = "lbl_SafeOpenDelay3"
        Me.lbl_SafeOpenDelay3.Size = New System.Drawing.Size(46, 20)
        Me.lbl_SafeOpenDelay3.TabIndex = 1
        Me.lbl_SafeOpenDelay3.Text = "Open"
        Me.lbl_SafeOpenDelay3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_SafeOpenDelay3
        '
        Me.txt_SafeOpenDelay3.BackColor = System.Drawing.SystemColors.Window
        Me.txt_SafeOpenDelay3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txt_SafeOpenDelay3.Location = New System.Drawing.Point(62, 22)
        Me.txt_SafeOpenDelay3.MaxLength = 3
        Me.txt_SafeOpenDelay3.Name = "txt_SafeOpenDelay3"
        Me.txt_SafeOpenDelay3.ReadOnly = True
        Me.txt_SafeOpenDelay3.Size = New System.Drawing.Size(32, 20)
        Me.txt_SafeOpenDelay3.TabIndex = 0
        Me.txt_SafeOpenDelay3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'grpbox_Safe2
        '
        Me.grpbox_Safe2.Controls.Add(Me.lbl_SafeCloseDelay2)
        Me.grpbox_Safe2.Controls.Add(Me.txt_SafeCloseDelay2)
        Me.grpbox_Safe2.Controls.Add(Me.lbl_SafeLockDelay2)
        Me.grpbox_Safe2.Controls.Add(Me.txt_SafeLockDelay2)
        Me.grpbox_Safe2.Controls.Add(Me.lbl_SafeImedDelay2)
        Me.grpbox_Safe2.Controls.Add(Me.txt_SafeImedDelay2)
        Me.grpbox_Safe2.Controls.Add(Me.lbl_SafeOpenDelay2)
        Me.grpbox_Safe2.Controls.Add(Me.txt_SafeOpenDelay2)
        Me.grpbox_Safe2.Cursor = System.Windows.Forms.Cursors.Default
        Me.grpbox_Safe2.Enabled = False
        Me.grpbox_Safe2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpbox_Safe2.Location = New System.Drawing.Point(213, 19)
        Me.grpbox_Safe2.Name = "grpbox_Safe2"
        Me.grpbox_Safe2.Size = New System.Drawing.Size(103, 117)
        Me.grpbox_Safe2.TabIndex = 2
        Me.grpbox_Safe2.TabStop = False
        Me.grpbox_Safe2.Text = "3. Safe dlys [sec]"
        '
        'lbl_SafeCloseDelay2
        '
        Me.lbl_SafeCloseDelay2.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lbl_SafeCloseDelay2.Location = New System.Drawing.Point(8, 47)
        Me.lbl_SafeCloseDelay2.Name = "lbl_SafeCloseDelay2"
        Me.lbl_SafeCloseDelay2.Size = New System.Drawing.Size(46, 16)
        Me.lbl_SafeCloseDelay2.TabIndex = 7
        Me.lbl_SafeCloseDelay2.Text = "Close"
        Me.lbl_SafeCloseDelay2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_SafeCloseDelay2
        '
        Me.txt_SafeCloseDelay2.BackColor = System.Drawing.SystemColors.Window
        Me.txt_SafeCloseDelay2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txt_SafeCloseDelay2.Location = New System.Drawing.Point(62, 46)
        Me.txt_SafeCloseDelay2.MaxLength = 3
        Me.txt_SafeCloseDelay2.Name = "txt_SafeCloseDelay2"
        Me.txt_SafeCloseDelay2.ReadOnly = True
        Me.txt_SafeCloseDelay2.Size = New System.Drawing.Size(32, 20)
        Me.txt_SafeCloseDelay2.TabIndex = 6
        Me.txt_SafeCloseDelay2.TabStop = False
        Me.txt_SafeCloseDelay2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_SafeLockDelay2
        '
        Me.lbl_SafeLockDelay2.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lbl_SafeLockDelay2.Location = New System.Drawing.Point(8, 95)
        Me.lbl_SafeLockDelay2.Name = "lbl_SafeLockDelay2"
        Me.lbl_SafeLockDelay2.Size = New System.Drawing.Size(54, 16)
        Me.lbl_SafeLockDelay2.TabIndex = 5
        Me.lbl_SafeLockDelay2.Text = "Lock"
        Me.lbl_SafeLockDelay2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_SafeLockDelay2
        '
        Me.txt_SafeLockDelay2.BackColor = System.Drawing.SystemColors.Window
        Me.txt_SafeLockDelay2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txt_SafeLockDelay2.Location = New System.Drawing.Point(62, 94)
        Me.txt_SafeLockDelay2.MaxLength = 3
        Me.txt_SafeLockDelay2.Name = "txt_SafeLockDelay2"
        Me.txt_SafeLockDelay2.ReadOnly = True
        Me.txt_SafeLockDelay2.Size = New System.Drawing.Size(32, 20)
        Me.txt_SafeLockDelay2.TabIndex = 4
        Me.txt_SafeLockDelay2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_SafeLockDelay2.WordWrap = False
        '
        'lbl_SafeImedDelay2
        '
        Me.lbl_SafeImedDelay2.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lbl_SafeImedDelay2.Location = New System.Drawing.Point(8, 71)
        Me.lbl_SafeImedDelay2.Name = "lbl_SafeImedDelay2"
        Me.lbl_SafeImedDelay2.Size = New System.Drawing.Size(54, 19)
        Me.lbl_SafeImedDelay2.TabIndex = 3
        Me.lbl_SafeImedDelay2.Text = "Imediately"
        Me.lbl_SafeImedDelay2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_SafeImedDelay2
        '
        Me.txt_SafeImedDelay2.BackColor = System.Drawing.SystemColors.Window
        Me.txt_SafeImedDelay2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txt_SafeImedDelay2.Location = New System.Drawing.Point(62, 70)
        Me.txt_SafeImedDelay2.MaxLength = 3
        Me.txt_SafeImedDelay2.Name = "txt_SafeImedDelay2"
        Me.txt_SafeImedDelay2.ReadOnly = True
        Me.txt_SafeImedDelay2.Size = New System.Drawing.Size(32, 20)
        Me.txt_SafeImedDelay2.TabIndex = 2
        Me.txt_SafeImedDelay2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_SafeOpenDelay2
        '
        Me.lbl_SafeOpenDelay2.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lbl_SafeOpenDelay2.Location = New System.Drawing.Point(8, 22)
        Me.lbl_SafeOpenDelay2.Name = "lbl_SafeOpenDelay2"
        Me.lbl_SafeOpenDelay2.Size = New System.Drawing.Size(46, 20)
        Me.lbl_SafeOpenDelay2.TabIndex = 1
        Me.lbl_SafeOpenDelay2.Text = "Open"
        Me.lbl_SafeOpenDelay2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_SafeOpenDelay2
        '
        Me.txt_SafeOpenDelay2.BackColor = System.Drawing.SystemColors.Window
        Me.txt_SafeOpenDelay2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txt_SafeOpenDelay2.Location = New System.Drawing.Point(62, 22)
        Me.txt_SafeOpenDelay2.MaxLength = 3
        Me.txt_SafeOpenDelay2.Name = "txt_SafeOpenDelay2"
        Me.txt_SafeOpenDelay2.ReadOnly = True
        Me.txt_SafeOpenDelay2.Size = New System.Drawing.Size(32, 20)
        Me.txt_SafeOpenDelay2.TabIndex = 0
        Me.txt_SafeOpenDelay2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'grpbox_Safe1
        '
        Me.grpbox_Safe1.Controls.Add(Me.lbl_SafeCloseDelay1)
        Me.grpbox_Safe1.Controls.Add(Me.txt_SafeCloseDelay1)
        Me.grpbox_Safe1.Controls.Add(Me.lbl_SafeLockDelay1)
        Me.grpbox_Safe1.Controls.Add(Me.txt_SafeLockDelay1)
        Me.grpbox_Safe1.Controls.Add(Me.lbl_SafeImedDelay1)
        Me.grpbox_Safe1.Controls.Add(Me.txt_SafeImedDelay1)
        Me.grpbox_Safe1.Controls.Add(Me.lbl_SafeOpenDelay1)
        Me.grpbox_Safe1.Controls.Add(Me.txt_SafeOpenDelay1)
        Me.grpbox_Safe1.Cursor = System.Windows.Forms.Cursors.Default
        Me.grpbox_Safe1.Enabled = False
        Me.grpbox_Safe1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpbox_Safe1.Location = New System.Drawing.Point(109, 19)
        Me.grpbox_Safe1.Name = "grpbox_Safe1"
        Me.grpbox_Safe1.Size = New System.Drawing.Size(103, 117)
        Me.grpbox_Safe1.TabIndex = 1
        Me.grpbox_Safe1.TabStop = False
        Me.grpbox_Safe1.Text = "2. Safe dlys [sec]"
        '
        'lbl_SafeCloseDelay1
        '
        Me.lbl_SafeCloseDelay1.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lbl_SafeCloseDelay1.Location = New System.Drawing.Point(8, 47)
        Me.lbl_SafeCloseDelay1.Name = "lbl_SafeCloseDelay1"
        Me.lbl_SafeCloseDelay1.Size = New System.Drawing.Size(46, 16)
        Me.lbl_SafeCloseDelay1.TabIndex = 7
        Me.lbl_SafeCloseDelay1.Text = "Close"
        Me.lbl_SafeCloseDelay1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_SafeCloseDelay1
        '
        Me.txt_SafeCloseDelay1.BackColor = System.Drawing.SystemColors.Window
        Me.txt_SafeCloseDelay1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txt_SafeCloseDelay1.Location = New System.Drawing.Point(62, 46)
        Me.txt_SafeCloseDelay1.MaxLength = 3
        Me.txt_SafeCloseDelay1.Name = "txt_SafeCloseDelay1"
        Me.txt_SafeCloseDelay1.ReadOnly = True
        Me.txt_SafeCloseDelay1.Size = New System.Drawing.Size(32, 20)
        Me.txt_SafeCloseDelay1.TabIndex = 6
        Me.txt_SafeCloseDelay1.TabStop = False
        Me.txt_SafeCloseDelay1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_SafeLockDelay1
        '
        Me.lbl_SafeLockDelay1.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lbl_SafeLockDelay1.Location = New System.Drawing.Point(8, 95)
        Me.lbl_SafeLockDelay1.Name = "lbl_SafeLockDelay1"
        Me.lbl_SafeLockDelay1.Size = New System.Drawing.Size(54, 16)
        Me.lbl_SafeLockDelay1.TabIndex = 5
        Me.lbl_SafeLockDelay1.Text = "Lock"
        Me.lbl_SafeLockDelay1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_SafeLockDelay1
        '
        Me.txt_SafeLockDelay1.BackColor = System.Drawing.SystemColors.Window
        Me.txt_SafeLockDelay1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txt_SafeLockDelay1.Location = New System.Drawing.Point(62, 94)
        Me.txt_SafeLockDelay1.MaxLength = 3
        Me.txt_SafeLockDelay1.Name = "txt_SafeLockDelay1"
        Me.txt_SafeLockDelay1.ReadOnly = True
        Me.txt_SafeLockDelay1.Size = New System.Drawing.Size(32, 20)
        Me.txt_SafeLockDelay1.TabIndex = 4
        Me.txt_SafeLockDelay1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_SafeLockDelay1.WordWrap = False
        '
        'lbl_SafeImedDelay1
        '
        Me.lbl_SafeImedDelay1.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lbl_SafeImedDelay1.Location = New System.Drawing.Point(8, 71)
        Me.lbl_SafeImedDelay1.Name = "lbl_SafeImedDelay1"
        Me.lbl_SafeImedDelay1.Size = New System.Drawing.Size(54, 19)
        Me.lbl_SafeImedDelay1.TabIndex = 3
        Me.lbl_SafeImedDelay1.Text = "Imediately"
        Me.lbl_SafeImedDelay1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_SafeImedDelay1
        '
        Me.txt_SafeImedDelay1.BackColor = System.Drawing.SystemColors.Window
        Me.txt_SafeImedDelay1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txt_SafeImedDelay1.Location = New System.Drawing.Point(62, 70)
        Me.txt_SafeImedDelay1.MaxLength = 3
        Me.txt_SafeImedDelay1.Name = "txt_SafeImedDelay1"
        Me.txt_SafeImedDelay1.ReadOnly = True
        Me.txt_SafeImedDelay1.Size = New System.Drawing.Size(32, 20)
        Me.txt_SafeImedDelay1.TabIndex = 2
        Me.txt_SafeImedDelay1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_SafeOpenDelay1
        '
        Me.lbl_SafeOpenDelay1.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lbl_SafeOpenDelay1.Location = New System.Drawing.Point(8, 22)
        Me.lbl_SafeOpenDelay1.Name = "lbl_SafeOpenDelay1"
        Me.lbl_SafeOpenDelay1.Size = New System.Drawing.Size(46, 20)
        Me.lbl_SafeOpenDelay1.TabIndex = 1
        Me.lbl_SafeOpenDelay1.Text = "Open"
        Me.lbl_SafeOpenDelay1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_SafeOpenDelay1
        '
        Me.txt_SafeOpenDelay1.BackColor = System.Drawing.SystemColors.Window
        Me.txt_SafeOpenDelay1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txt_SafeOpenDelay1.Location = New System.Drawing.Point(62, 22)
        Me.txt_SafeOpenDelay1.MaxLength = 3
        Me.txt_SafeOpenDelay1.Name = "txt_SafeOpenDelay1"
        Me.txt_SafeOpenDelay1.ReadOnly = True
        Me.txt_SafeOpenDelay1.Size = New System.Drawing.Size(32, 20)
        Me.txt_SafeOpenDelay1.TabIndex = 0
        Me.txt_SafeOpenDelay1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'grpbox_Safe0
        '
        Me.grpbox_Safe0.Controls.Add(Me.lbl_SafeCloseDelay0)
        Me.grpbox_Safe0.Controls.Add(Me.txt_SafeCloseDelay0)
        Me.grpbox_Safe0.Controls.Add(Me.lbl_SafeLockDelay0)
        Me.grpbox_Safe0.Controls.Add(Me.txt_SafeLockDelay0)
        Me.grpbox_Safe0.Controls.Add(Me.lbl_SafeImedDelay0)
        Me.grpbox_Safe0.Controls.Add(Me.txt_SafeImedDelay0)
        Me.grpbox_Safe0.Controls.Add(Me.lbl_SafeOpenDelay0)
        Me.grpbox_Safe0.Controls.Add(Me.txt_SafeOpenDelay0)
        Me.grpbox_Safe0.Cursor = System.Windows.Forms.Cursors.Default
        Me.grpbox_Safe0.Enabled = False
        Me.grpbox_Safe0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpbox_Safe0.Location = New System.Drawing.Point(5, 19)
        Me.grpbox_Safe0.Name = "grpbox_Safe0"
        Me.grpbox_Safe0.Size = New System.Drawing.Size(103, 117)
        Me.grpbox_Safe0.TabIndex = 0
        Me.grpbox_Safe0.TabStop = False
        Me.grpbox_Safe0.Text = "1. Safe dlys [sec]"
        '
        'lbl_SafeCloseDelay0
        '
        Me.lbl_SafeCloseDelay0.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lbl_SafeCloseDelay0.Location = New System.Drawing.Point(8, 47)
        Me.lbl_SafeCloseDelay0.Name = "lbl_SafeCloseDelay0"
        Me.lbl_SafeCloseDelay0.Size = New System.Drawing.Size(46, 16)
        Me.lbl_SafeCloseDelay0.TabIndex = 7
        Me.lbl_SafeCloseDelay0.Text = "Close"
        Me.lbl_SafeCloseDelay0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_SafeCloseDelay0
        '
        Me.txt_SafeCloseDelay0.BackColor = System.Drawing.SystemColors.Window
        Me.txt_SafeCloseDelay0.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txt_SafeCloseDelay0.Location = New System.Drawing.Point(62, 46)
        Me.txt_SafeCloseDelay0.MaxLength = 3
        Me.txt_SafeCloseDelay0.Name = "txt_SafeCloseDelay0"
        Me.txt_SafeCloseDelay0.ReadOnly = True
        Me.txt_SafeCloseDelay0.Size = New System.Drawing.Size(32, 20)
        Me.txt_SafeCloseDelay0.TabIndex = 6
        Me.txt_SafeCloseDelay0.TabStop = False
        Me.txt_SafeCloseDelay0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_SafeLockDelay0
        '
        Me.lbl_SafeLockDelay0.AutoEllipsis = True
        Me.lbl_SafeLockDelay0.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lbl_SafeLockDelay0.Location = New System.Drawing.Point(8, 95)
        Me.lbl_SafeLockDelay0.Name = "lbl_SafeLockDelay0"
        Me.lbl_SafeLockDelay0.Size = New System.Drawing.Size(54, 16)
        Me.lbl_SafeLockDelay0.TabIndex = 5
        Me.lbl_SafeLockDelay0.Text = "Lock"
        Me.lbl_SafeLockDelay0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_SafeLockDelay0
        '
        Me.txt_SafeLockDelay0.BackColor = System.Drawing.SystemColors.Window
        Me.txt_SafeLockDelay0.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txt_SafeLockDelay0.Location = New System.Drawing.Point(62, 94)
        Me.txt_SafeLockDelay0.MaxLength = 3
        Me.txt_SafeLockDelay0.Name = "txt_SafeLockDelay0"
        Me.txt_SafeLockDelay0.ReadOnly = True
        Me.txt_SafeLockDelay0.Size = New System.Drawing.Size(32, 20)
        Me.txt_SafeLockDelay0.TabIndex = 4
        Me.txt_SafeLockDelay0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_SafeLockDelay0.WordWrap = False
        '
        'lbl_SafeImedDelay0
        '
        Me.lbl_SafeImedDelay0.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lbl_SafeImedDelay0.Location = New System.Drawing.Point(8, 71)
        Me.lbl_SafeImedDelay0.Name = "lbl_SafeImedDelay0"
        Me.lbl_SafeImedDelay0.Size = New System.Drawing.Size(54, 19)
        Me.lbl_SafeImedDelay0.TabIndex = 3
        Me.lbl_SafeImedDelay0.Text = "Imediately"
        Me.lbl_SafeImedDelay0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_SafeImedDelay0
        '
        Me.txt_SafeImedDelay0.BackColor = System.Drawing.SystemColors.Window
        Me.txt_SafeImedDelay0.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txt_SafeImedDelay0.Location = New System.Drawing.Point(62, 70)
        Me.txt_SafeImedDelay0.MaxLength = 3
        Me.txt_SafeImedDelay0.Name = "txt_SafeImedDelay0"
        Me.txt_SafeImedDelay0.ReadOnly = True
        Me.txt_SafeImedDelay0.Size = New System.Drawing.Size(32, 20)
        Me.txt_SafeImedDelay0.TabIndex = 2
        Me.txt_SafeImedDelay0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_SafeOpenDelay0
        '
        Me.lbl_SafeOpenDelay0.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lbl_SafeOpenDelay0.Location = New System.Drawing.Point(8, 22)
        Me.lbl_SafeOpenDelay0.Name = "lbl_SafeOpenDelay0"
        Me.lbl_SafeOpenDelay0.Size = New System.Drawing.Size(46, 20)
        Me.lbl_SafeOpenDelay0.TabIndex = 1
        Me.lbl_SafeOpenDelay0.Text = "Open"
        Me.lbl_SafeOpenDelay0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_SafeOpenDelay0
        '
        Me.txt_SafeOpenDelay0.BackColor = System.Drawing.SystemColors.Window
        Me.txt_SafeOpenDelay0.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txt_SafeOpenDelay0.Location = New System.Drawing.Point(62, 22)
        Me.txt_SafeOpenDelay0.MaxLength = 3
        Me.txt_SafeOpenDelay0.Name = "txt_SafeOpenDelay0"
        Me.txt_SafeOpenDelay0.ReadOnly = True
        Me.txt_SafeOpenDelay0.Size = New System.Drawing.Size(32, 20)
        Me.txt_SafeOpenDelay0.TabIndex = 0
        Me.txt_SafeOpenDelay0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'grpbox_Codes
        '
        Me.grpbox_Codes.Controls.Add(Me.lbl_User)
        Me.grpbox_Codes.Controls.Add(Me.cmb_Select_User)
        Me.grpbox_Codes.Controls.Add(Me.grpbox_NewPassword)
        Me.grpbox_Codes.Controls.Add(Me.grpbox_UserRights)
        Me.grpbox_Codes.Controls.Add(Me.cmd_Return_Setting)
        Me.grpbox_Codes.Cursor = System.Windows.Forms.Cursors.Default
        Me.grpbox_Codes.Enabled = False
        Me.grpbox_Codes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpbox_Codes.Location = New System.Drawing.Point(6, 139)
        Me.grpbox_Codes.Name = "grpbox_Codes"
        Me.grpbox_Codes.Size = New System.Drawing.Size(415, 89)
        Me.grpbox_Codes.TabIndex = 6
        Me.grpbox_Codes.TabStop = False
        Me.grpbox_Codes.Text = "Codes"
        '
        'lbl_User
        '
        Me.lbl_User.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.lbl_User.ForeColor = System.Drawing.Color.Salmon
        Me.lbl_User.Location = New System.Drawing.Point(48, 14)
        Me.lbl_User.Name = "lbl_User"
        Me.lbl_User.Size = New System.Drawing.Size(163, 20)
        Me.lbl_User.TabIndex = 26
        Me.lbl_User.Text = "Active user"
        Me.lbl_User.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmb_Select_User
        '
        Me.cmb_Select_User.FormattingEnabled = True
        Me.cmb_Select_User.Location = New System.Drawing.Point(217, 12)
        Me.cmb_Select_User.MaxDropDownItems = 16
        Me.cmb_Select_User.MaxLength = 1
        Me.cmb_Select_User.Name = "cmb_Select_User"
        Me.cmb_Select_User.Size = New System.Drawing.Size(35, 21)
        Me.cmb_Select_User.TabIndex = 25
        '
        'grpbox_NewPassword
        '
        Me.grpbox_NewPassword.Controls.Add(Me.txt_NewPassword1)
        Me.grpbox_NewPassword.Controls.Add(Me.cmd_NewPasword)
        Me.grpbox_NewPassword.Controls.Add(Me.txt_NewPassword2)
        Me.grpbox_NewPassword.Enabled = False
        Me.grpbox_NewPassword.Location = New System.Drawing.Point(264, 13)
        Me.grpbox_NewPassword.Name = "grpbox_NewPassword"
        Me.grpbox_NewPassword.Size = New System.Drawing.Size(145, 71)
        Me.grpbox_NewPassword.TabIndex = 24
        Me.grpbox_NewPassword.TabStop = False
        Me.grpbox_NewPassword.Text = "New password"
        '
        'txt_NewPassword1
        '
        Me.txt_NewPassword1.Location = New System.Drawing.Point(7, 19)
        Me.txt_NewPassword1.MaxLength = 8
        Me.txt_NewPassword1.Name = "txt_NewPassword1"
        Me.txt_NewPassword1.Size = New System.Drawing.Size(77, 20)
        Me.txt_NewPassword1.TabIndex = 2
        Me.txt_NewPassword1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_NewPassword1.UseSystemPasswordChar = True
        '
        'cmd_NewPasword
        '
        Me.cmd_NewPasword.Location = New System.Drawing.Point(90, 45)
        Me.cmd_NewPasword.Name = "cmd_NewPasword"
        Me.cmd_NewPasword.Size = New System.Drawing.Size(49, 23)
        Me.cmd_NewPasword.TabIndex = 1
        Me.cmd_NewPasword.Text = "Enter"
        Me.cmd_NewPasword.UseVisualStyleBackColor = True
        '
        'txt_NewPassword2
        '
        Me.txt_NewPassword2.Location = New System.Drawing.Point(7, 46)
        Me.txt_NewPassword2.MaxLength = 8
        Me.txt_NewPassword2.Name = "txt_NewPassword2"
        Me.txt_NewPassword2.Size = New System.Drawing.Size(77, 20)
        Me.txt_NewPassword2.TabIndex = 0
        Me.txt_NewPassword2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt_NewPassword2.UseSystemPasswordChar = True
        '
        'grpbox_UserRights
        '
        Me.grpbox_UserRights.Controls.Add(Me.cmd_Rights_Validation)
        Me.grpbox_UserRights.Controls.Add(Me.chk_Selected_Rights_S1)
        Me.grpbox_UserRights.Controls.Add(Me.chk_Selected_Rights_S2)
        Me.grpbox_UserRights.Controls.Add(Me.chk_Selected_Rights_S3)
        Me.grpbox_UserRights.Controls.Add(Me.chk_Selected_Rights_S4)
        Me.grpbox_UserRights.Controls.Add(Me.chk_Selected_Rights_A)
        Me.grpbox_UserRights.Controls.Add(Me.chk_Selected_Rights_P)
        Me.grpbox_UserRights.Controls.Add(Me.chk_Selected_Rights_B)
        Me.grpbox_UserRights.Controls.Add(Me.chk_Selected_Rights_I)
        Me.grpbox_UserRights.Enabled = False
        Me.grpbox_UserRights.Location = New System.Drawing.Point(6, 36)
        Me.grpbox_UserRights.Name = "grpbox_UserRights"
        Me.grpbox_UserRights.Size = New System.Drawing.Size(248, 48)
        Me.grpbox_UserRights.TabIndex = 23
        Me.grpbox_UserRights.TabStop = False
        Me.grpbox_UserRights.Text = "User Rights"
        '
        'cmd_Rights_Validation
        '
        Me.cmd_Rights_Validation.AutoEllipsis = True
        Me.cmd_Rights_Validation.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmd_Rights_Validation.Location = New System.Drawing.Point(7, 21)
        Me.cmd_Rights_Validation.Name = "cmd_Rights_Validation"
        Me.cmd_Rights_Validation.Size = New System.Drawing.Size(35, 23)
        Me.cmd_Rights_Validation.TabIndex = 8
        Me.cmd_Rights_Validation.Text = ">>>"
        Me.cmd_Rights_Validation.UseVisualStyleBackColor = True
        '
        'chk_Selected_Rights_S1
        '
        Me.chk_Selected_Rights_S1.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chk_Selected_Rights_S1.Location = New System.Drawing.Point(221, 13)
        Me.chk_Selected_Rights_S1.Name = "chk_Selected_Rights_S1"
        Me.chk_Selected_Rights_S1.Size = New System.Drawing.Size(25, 31)
        Me.chk_Selected_Rights_S1.TabIndex = 7
        Me.chk_Selected_Rights_S1.Text = "S1"
        Me.chk_Selected_Rights_S1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.chk_Selected_Rights_S1.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.chk_Selected_Rights_S1.UseVisualStyleBackColor = True
        '
        'chk_Selected_Rights_S2
        '
        Me.chk_Selected_Rights_S2.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chk_Selected_Rights_S2.Location = New System.Drawing.Point(196, 13)
        Me.chk_Selected_Rights_S2.Name = "chk_Selected_Rights_S2"
        Me.chk_Selected_Rights_S2.Size = New System.Drawing.Size(25, 31)
        Me.chk_Selected_Rights_S2.TabIndex = 6
        Me.chk_Selected_Rights_S2.Text = "S2"
        Me.chk_Selected_Rights_S2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.chk_Selected_Rights_S2.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.chk_Selected_Rights_S2.UseVisualStyleBackColor = True
        '
        'chk_Selected_Rights_S3
        '
        Me.chk_Selected_Rights_S3.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chk_Selected_Rights_S3.Location = New System.Drawing.Point(171, 13)
        Me.chk_Selected_Rights_S3.Name = "chk_Selected_Rights_S3"
        Me.chk_Selected_Rights_S3.Size = New System.Drawing.Size(25, 31)
        Me.chk_Selected_Rights_S3.TabIndex = 5
        Me.chk_Selected_Rights_S3.Text = "S3"
        Me.chk_Selected_Rights_S3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.chk_Selected_Rights_S3.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.chk_Selected_Rights_S3.UseVisualStyleBackColor = True
        '
        'chk_Selected_Rights_S4
        '
        Me.chk_Selected_Rights_S4.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chk_Selected_Rights_S4.Location = New System.Drawing.Point(146, 13)
        Me.chk_Selected_Rights_S4.Name = "chk_Selected_Rights_S4"
        Me.chk_Selected_Rights_S4.Size = New System.Drawing.Size(25, 31)
        Me.chk_Selected_Rights_S4.TabIndex = 4
        Me.chk_Selected_Rights_S4.Text = "S4"
        Me.chk_Selected_Rights_S4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.chk_Selected_Rights_S4.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.chk_Selected_Rights_S4.UseVisualStyleBackColor = True
        '
        'chk_Selected_Rights_A
        '
        Me.chk_Selected_Rights_A.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chk_Selected_Rights_A.Location = New System.Drawing.Point(121, 13)
        Me.chk_Selected_Rights_A.Name = "chk_Selected_Rights_A"
        Me.chk_Selected_Rights_A.Size = New System.Drawing.Size(25, 31)
        Me.chk_Selected_Rights_A.TabIndex = 3
        Me.chk_Selected_Rights_A.Text = "A"
        Me.chk_Selected_Rights_A.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.chk_Selected_Rights_A.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.chk_Selected_Rights_A.UseVisualStyleBackColor = True
        '
        'chk_Selected_Rights_P
        '
        Me.chk_Selected_Rights_P.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chk_Selected_Rights_P.Location = New System.Drawing.Point(96, 13)
        Me.chk_Selected_Rights_P.Name = "chk_Selected_Rights_P"
        Me.chk_Selected_Rights_P.Size = New System.Drawing.Size(25, 31)
        Me.chk_Selected_Rights_P.TabIndex = 2
        Me.chk_Selected_Rights_P.Text = "P"
        Me.chk_Selected_Rights_P.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.chk_Selected_Rights_P.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.chk_Selected_Rights_P.UseVisualStyleBackColor = True
        '
        'chk_Selected_Rights_B
        '
        Me.chk_Selected_Rights_B.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chk_Selected_Rights_B.Location = New System.Drawing.Point(71, 13)
        Me.chk_Selected_Rights_B.Name = "chk_Selected_Rights_B"
        Me.chk_Selected_Rights_B.Size = New System.Drawing.Size(25, 31)
        Me.chk_Selected_Rights_B.TabIndex = 1
        Me.chk_Selected_Rights_B.Text = "B"
        Me.chk_Selected_Rights_B.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.chk_Selected_Rights_B.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.chk_Selected_Rights_B.UseVisualStyleBackColor = True
        '
        'chk_Selected_Rights_I
        '
        Me.chk_Selected_Rights_I.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chk_Selected_Rights_I.Location = New System.Drawing.Point(46, 13)
        Me.chk_Selected_Rights_I.Name = "chk_Selected_Rights_I"
        Me.chk_Selected_Rights_I.Size = New System.Drawing.Size(25, 31)
        Me.chk_Selected_Rights_I.TabIndex = 0
        Me.chk_Selected_Rights_I.Text = "I"
        Me.chk_Selected_Rights_I.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.chk_Selected_Rights_I.TextImageRelation = System.Windows.Forms.TextImageRelation.TextAboveImage
        Me.chk_Selected_Rights_I.UseVisualStyleBackColor = True
        '
        'cmd_Return_Setting
        '
        Me.cmd_Return_Setting.AutoEllipsis = True
        Me.cmd_Return_Setting.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmd_Return_Setting.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.cmd_Return_Setting.Location = New System.Drawing.Point(7, 13)
        Me.cmd_Return_Setting.Name = "cmd_Return_Setting"
        Me.cmd_Return_Setting.Size = New System.Drawing.Size(35, 23)
        Me.cmd_Return_Setting.TabIndex = 22
        Me.cmd_Return_Setting.Text = "<<<"
        Me.cmd_Return_Setting.UseVisualStyleBackColor = True
        '
        'StatusMessage_Time
        '
        Me.StatusMessage_Time.Enabled = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripDropDownButton1, Me.lbl_CommPort, Me.lbl_Status_Message, Me.ToolStripProgressBar1, Me.lbl_RxT, Me.lbl_TxT})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 473)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.ShowItemToolTips = True
        Me.StatusStrip1.Size = New System.Drawing.Size(443, 22)
        Me.StatusStrip1.TabIndex = 24
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_CommPort, Me.Menu_Languages, Me.Menu_Refresh})
        Me.ToolStripDropDownButton1.Image = CType(resources.GetObject("ToolStripDropDownButton1.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(29, 20)
        Me.ToolStripDropDownButton1.Text = "Settings"
        Me.ToolStripDropDownButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        '
        'Menu_CommPort
        '
        Me.Menu_CommPort.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmb_CommPort})
        Me.Menu_CommPort.Name = "Menu_CommPort"
        Me.Menu_CommPort.Size = New System.Drawing.Size(134, 22)
        Me.Menu_CommPort.Text = "CommPort"
        '
        'cmb_CommPort
        '
        Me.cmb_CommPort.Name = "cmb_CommPort"
        Me.cmb_CommPort.Size = New System.Drawing.Size(121, 21)
        '
        'Menu_Languages
        '
        Me.Menu_Languages.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmb_Language})
        Me.Menu_Languages.Name = "Menu_Languages"
        Me.Menu_Languages.Size = New System.Drawing.Size(134, 22)
        Me.Menu_Languages.Text = "Language"
        '
        'cmb_Language
        '
        Me.cmb_Language.Name = "cmb_Language"
        Me.cmb_Language.Size = New System.Drawing.Size(121, 21)
        '
        'Menu_Refresh
        '
        Me.Menu_Refresh.Name = "Menu_Refresh"
        Me.Menu_Refresh.Size = New System.Drawing.Size(134, 22)
        Me.Menu_Refresh.Text = "Refresh"
        Me.Menu_Refresh.Visible = False
        '
        'lbl_CommPort
        '
        Me.lbl_CommPort.Image = My.Resources.Resources.CommPort
        Me.lbl_CommPort.Name = "lbl_CommPort"
        Me.lbl_CommPort.Size = New System.Drawing.Size(16, 17)
        '
        'lbl_Status_Message
        '
        Me.lbl_Status_Message.AutoSize = False
        Me.lbl_Status_Message.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lbl_Status_Message.Name = "lbl_Status_Message"
        Me.lbl_Status_Message.Size = New System.Drawing.Size(255, 17)
        Me.lbl_Status_Message.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(100, 16)
        Me.ToolStripProgressBar1.Visible = False
        '
        'lbl_RxT
        '
        Me.lbl_RxT.Name = "lbl_RxT"
        Me.lbl_RxT.Size = New System.Drawing.Size(20, 17)
        Me.lbl_RxT.Text = "Rx"
        Me.lbl_RxT.Visible = False
        '
        'lbl_TxT
        '
        Me.lbl_TxT.Name = "lbl_TxT"
        Me.lbl_TxT.Size = New System.Drawing.Size(19, 17)
        Me.lbl_TxT.Text = "Tx"
        Me.lbl_TxT.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.Dorrafen_M2
        Me.PictureBox1.InitialImage = My.Resources.Resources.Dorrafen_M
        Me.PictureBox1.Location = New System.Drawing.Point(3, 424)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(435, 50)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 25
        Me.PictureBox1.TabStop = False
        '
        'GetConnect_Timer
        '
        Me.GetConnect_Timer.Interval = 3000
        '
        'Password_Timer
        '
        Me.Password_Timer.Enabled = True
        Me.Password_Timer.Interval = 1000
        '
        'Main_Timer
        '
        Me.Main_Timer.Interval = 3000
        '
        'CommPort_Free_Timer
        '
        Me.CommPort_Free_Timer.Interval = 8000
        '
        'Blinker_Timer
        '
        Me.Blinker_Timer.Interval = 500
        '
        'Rx_Timer
        '
        Me.Rx_Timer.Enabled = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.BackgroundImage = My.Resources.Resources.Dorrafen_M
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(443, 495)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(451, 529)
        Me.MinimumSize = New System.Drawing.Size(451, 529)
        Me.Name = "frmMain"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MultiSafeToolkit"
        Me.tab_service.ResumeLayout(False)
        Me.tab_safelog.ResumeLayout(False)
        Me.grpbox_Records.ResumeLayout(False)
        Me.grpbox_TotalRecords.ResumeLayout(False)
        Me.Grpbox_SafeLogg.ResumeLayout(False)
        CType(Me.DataGridView_SafeLogg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_languages.ResumeLayout(False)
        Me.gprbox_languages.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_syslog.ResumeLayout(False)
        Me.grpbox_EventLog.ResumeLayout(False)
        Me.tab_opration.ResumeLayout(False)
        Me.grpbox_SafeOperations.ResumeLayout(False)
        Me.grpbox_OpenAll.ResumeLayout(False)
        Me.grpbox_Open4.ResumeLayout(False)
        Me.grpbox_Open3.ResumeLayout(False)
        Me.grpbox_Open2.ResumeLayout(False)
        Me.grpbox_Open1.ResumeLayout(False)
        Me.grpbox_Password.ResumeLayout(False)
        Me.grpbox_Password.PerformLayout()
        Me.grpbox_User.ResumeLayout(False)
        Me.grpbox_User.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.tab_settings.ResumeLayout(False)
        Me.grpbox_Settings.ResumeLayout(False)
        Me.grpbox_Setting.ResumeLayout(False)
        Me.grpbox_SpecSettings.ResumeLayout(False)
        Me.grpbox_SpecSettings.PerformLayout()
        Me.grpbox_Safe3.ResumeLayout(False)
        Me.grpbox_Safe3.PerformLayout()
        Me.grpbox_Safe2.ResumeLayout(False)
        Me.grpbox_Safe2.PerformLayout()
        Me.grpbox_Safe1.ResumeLayout(False)
        Me.grpbox_Safe1.PerformLayout()
        Me.grpbox_Safe0.ResumeLayout(False)
        Me.grpbox_Safe0.PerformLayout()
        Me.grpbox_Codes.ResumeLayout(False)
        Me.grpbox_NewPassword.ResumeLayout(False)
        Me.grpbox_NewPassword.PerformLayout()
        Me.grpbox_UserRights.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
