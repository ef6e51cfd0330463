''' <summary>J9 to J16: the Settings tab against the stand-in.</summary>
Public Class SettingsTests
    Inherits SessionTests(Of SessionFixture)

    ''' <summary>
    ''' Each test logs in and opens the Settings tab.
    ''' </summary>
    Public Sub New(ByVal fixture As SessionFixture)
        MyBase.New(fixture)
        session.Login()
        form.TabControl1.SelectedTab = form.tab_settings
    End Sub

    ''' <summary>
    ''' Values checked after this call are the ones reloaded through Menu_Refresh, not the ones
    ''' typed into the fields.
    ''' </summary>
    Private Sub Refresh()
        Harness.Click(form.Menu_Refresh)
    End Sub

    <Fact>
    Public Sub J9_settings_read_from_the_controller_show_in_the_fields()
        Dim xml_file As String = Harness.NewFile("two_delays.xml")
        ' Elements with no whitespace between them.
        File.WriteAllText(xml_file, "<MultiSafeSettings><Safe1_OpenDelay>20</Safe1_OpenDelay><Safe2_OpenDelay>30</Safe2_OpenDelay></MultiSafeSettings>")
        Harness.Answer(xml_file)
        Harness.Click(form.cmd_settings_load)
        ' The load pads each delay to three digits, so 20 becomes "020" and 30 becomes "030".
        Assert.Equal({"020", "030"}, {form.txt_SafeOpenDelay0.Text, form.txt_SafeOpenDelay1.Text})
        ' Reading from the controller replaces the loaded values. Delay 0 returns to "010", the
        ' field colour returns to Window, and the groups are enabled.
        Harness.Click(form.cmd_settings_read)
        Assert.True(form.cmd_settings_load.Visible)
        Assert.Equal(SystemColors.Window, form.txt_SafeOpenDelay0.BackColor)
        Assert.True(form.grpbox_Setting.Enabled And form.grpbox_Safe3.Enabled)
        Assert.Equal("010", form.txt_SafeOpenDelay0.Text)
        Assert.Equal("003", form.txt_SafeImedDelay2.Text)
        Assert.Equal("4", form.txt_SafeCount.Text)
        Assert.Equal("8", form.txt_AlarmCode.Text)
        Assert.Equal("50", form.txt_OpenTime.Text)
        Assert.Equal(0, form.cmb_SetLng.SelectedIndex)
        Assert.Equal(CheckState.Checked, form.chk_KeySound.CheckState)
    End Sub

    <Fact>
    Public Sub J10_edited_fields_are_validated_and_kept_and_J11_factory_settings_restore_them()
        ' Clicking a field asks for its value. 25 is kept and shown as "025". 2000 is refused, and
        ' the field keeps "010".
        Harness.Answer("25")
        Harness.Click(form.txt_SafeOpenDelay1)
        Assert.Equal("025", form.txt_SafeOpenDelay1.Text)
        Harness.Answer("2000")
        Harness.Click(form.txt_SafeOpenDelay2)
        Assert.Equal("010", form.txt_SafeOpenDelay2.Text)
        ' Safe 1's close delay leaves safe 4's lock delay alone.
        Harness.Answer("7")
        ' Setting safe 1's close delay to 7 must leave safe 4's lock delay at "005" on screen and
        ' at 5 in SetAlarmLockTime(3).
        Harness.Click(form.txt_SafeCloseDelay0)
        Assert.Equal("005", form.txt_SafeLockDelay3.Text)
        Assert.Equal(5, CInt(form.Settings.SetAlarmLockTime(3)))
        Harness.Click(form.chk_KeySound)
        form.cmb_SetLng.SelectedIndex = 3
        ' The edits make the Validation button appear. Its confirmation is answered Yes, which
        ' logs "Setting from PC".
        Assert.True(form.cmd_Validation.Visible)
        Harness.Answer(DialogResult.Yes)
        Harness.Click(form.cmd_Validation)
        Assert.Equal("Setting from PC", session.LastEvent())
        Refresh()
        ' After the refresh, the edited delays, the unchecked key sound and language 3 come back,
        ' with no pink marking.
        Assert.Equal({"025", "007", "005"}, {form.txt_SafeOpenDelay1.Text, form.txt_SafeCloseDelay0.Text, form.txt_SafeLockDelay3.Text})
        Assert.Equal(CheckState.Unchecked, form.chk_KeySound.CheckState)
        Assert.Equal(3, form.cmb_SetLng.SelectedIndex)
        Assert.Equal(SystemColors.Window, form.txt_SafeOpenDelay1.BackColor)

        Harness.Answer(DialogResult.Yes)
        ' Restoring factory settings is confirmed. After the refresh, the edited delays are back
        ' at "010" and "005".
        Harness.Click(form.cmd_RestoreSettings)
        Refresh()
        Assert.Equal({"010", "005"}, {form.txt_SafeOpenDelay1.Text, form.txt_SafeCloseDelay0.Text})
        Assert.Equal("Restore factory settings", session.LastEvent())
    End Sub

    <Fact>
    Public Sub J12_settings_are_saved_to_xml_and_loaded_back_and_a_bad_value_changes_nothing()
        Dim xml_file As String = Harness.NewFile("settings.xml")
        Harness.Answer(xml_file)
        Harness.Click(form.cmd_settings_save)
        ' The saved file holds safe 2's open delay as the bare number 10. Replacing it with 33 and
        ' loading gives "033", marked pink, with Validation shown.
        Dim xml As String = File.ReadAllText(xml_file)
        Assert.Contains("<Safe2_OpenDelay>10</Safe2_OpenDelay>", xml)
        File.WriteAllText(xml_file, xml.Replace("<Safe2_OpenDelay>10<", "<Safe2_OpenDelay>33<"))
        Harness.Answer(xml_file)
        Harness.Click(form.cmd_settings_load)
        Assert.Equal("033", form.txt_SafeOpenDelay1.Text)
        Assert.Equal(Color.LightPink, form.txt_SafeOpenDelay1.BackColor)
        Assert.True(form.cmd_Validation.Visible)

        ' This edit pairs a valid 44 with an out-of-range 150. The load names the bad element and
        ' value, and the field keeps "033", so no field takes the file's values.
        File.WriteAllText(xml_file, xml.Replace("<Safe2_OpenDelay>10<", "<Safe2_OpenDelay>44<").Replace("<Safe4_ImediateOpenDelay>3<", "<Safe4_ImediateOpenDelay>150<"))
        Harness.Answer(xml_file, DialogResult.OK)
        Harness.Click(form.cmd_settings_load)
        Assert.Contains("Invalid <Safe4_ImediateOpenDelay> : 150", Harness.LastDialogText)
        Assert.Equal("033", form.txt_SafeOpenDelay1.Text)
        ' Validating sends 33, and safe 4's immediate delay stays "003". The factory restore at
        ' the end puts the controller back for the tests that follow.
        Harness.Answer(DialogResult.Yes)
        Harness.Click(form.cmd_Validation)
        Refresh()
        Assert.Equal({"033", "003"}, {form.txt_SafeOpenDelay1.Text, form.txt_SafeImedDelay3.Text})
        Harness.Answer(DialogResult.Yes)
        Harness.Click(form.cmd_RestoreSettings)
        Refresh()
    End Sub

    <Fact>
    Public Sub J13_the_controller_takes_the_pc_date_and_time()
        Harness.Click(form.cmd_SetTime)
        ' The last log row holds the event in column 3 and the date in column 4, which must
        ' contain the current year.
        Dim last As String() = session.ReadLog().Last()
        Assert.Equal("Date/Time setting from PC", last(3))
        Assert.Contains(Now.Year.ToString, last(4))
    End Sub

    <Fact>
    Public Sub J14_a_firmware_file_is_written_checked_and_taken()
        ' The queued answers are the Yes to the confirmation and the file made by MakeTds.
        ' Afterward the version label must start with "MultiSafe fw ".
        Harness.Answer(DialogResult.Yes, session.MakeTds("update.enc", 512))
        Harness.Click(form.cmd_FirmWareDownLoad)
        Assert.Equal("FirmWare changed", session.LastEvent())
        Assert.StartsWith("MultiSafe fw ", form.lbl_Version.Text)
    End Sub

    <Fact>
    Public Sub J14_a_port_that_closes_during_the_download_or_its_check_leaves_it_usable()
        Dim tds_file As String = session.MakeTds("unplugged.enc", 512)
        ' "Download FirmWare ...", then "Verify FirmWare ...".
        For Each status As Integer In {70, 71}
            ' The port is closed while each of the two statuses shows, and the download button
            ' must be enabled again afterward.
            session.UnplugDuring(form.tab_settings, status, form.cmd_FirmWareDownLoad, DialogResult.Yes, tds_file)
            Assert.True(form.cmd_FirmWareDownLoad.Enabled)
        Next
    End Sub

    <Fact>
    Public Sub J13_J16_a_send_that_fails_is_shown_as_no_answer()
        ' Each status check sits inside its own OnADeadPort run, so the message is read while the
        ' port is still dead. Both setting the time and validating rights must show "No Answer!".
        session.OnADeadPort(form.tab_settings, Sub()
                                                   Harness.Click(form.cmd_SetTime)
                                                   Assert.Equal("No Answer!", form.lbl_Status_Message.Text)
                                               End Sub)
        session.OnADeadPort(form.tab_settings, Sub()
                                                   Harness.Click(form.cmd_Codes)
                                                   ' User 0 is chosen and right A is toggled first, so
                                                   ' the rights send is what meets the dead port.
                                                   form.cmb_Select_User.SelectedIndex = 0
                                                   Harness.Click(form.chk_Selected_Rights_A)
                                                   Harness.Click(form.cmd_Rights_Validation)
                                                   Assert.Equal("No Answer!", form.lbl_Status_Message.Text)
                                               End Sub)
    End Sub

    <Fact>
    Public Sub J15_system_log_check_box_saves_the_setting_and_the_log_writes_the_day_file()
        ' The box is cleared first so the click always turns it on. Reload reads the saved setting
        ' back, which shows the click stored it.
        form.chk_SystemLog.Checked = False
        Harness.Click(form.chk_SystemLog)
        Assert.True(form.chk_SystemLog.Checked)
        AppSettings.Reload()
        Assert.True(AppSettings.SystemLog)
        Dim rows As Integer = form.lvLogger.Items.Count
        ' LoggerWrite adds one list view row and appends to app.log in year, year_month and
        ' year_month_day folders under the program directory. The event and the text are separated
        ' by a tab.
        LoggerWrite(Color.Yellow, "Test event", "a line")
        Assert.Equal(rows + 1, form.lvLogger.Items.Count)
        Dim day_file As String = Path.Combine(My.Application.Info.DirectoryPath, Now.ToString("yyyy"), Now.ToString("yyyy_MM"), Now.ToString("yyyy_MM_dd"), "app.log")
        Assert.Contains("Test event" & vbTab & "a line", File.ReadAllText(day_file))
    End Sub

    <Fact>
    Public Sub J16_users_get_rights_and_codes_and_are_erased()
        ' User 1 starts erased. Asking for a code before any right is set gives an error.
        form.cmb_Select_User.SelectedIndex = 1
        Assert.Equal("Erased user", form.lbl_User.Text)
        Harness.Answer(DialogResult.OK)
        Harness.Click(form.cmd_NewPasword)
        Assert.Contains("No exist right settings for user!", Harness.LastDialogText)
        ' Checking two rights marks the first code box pink until a code is entered.
        Harness.Click(form.chk_Selected_Rights_I)
        Harness.Click(form.chk_Selected_Rights_S2)
        Assert.Equal(Color.LightPink, form.txt_NewPassword1.BackColor)
        form.txt_NewPassword1.Text = "5678"
        ' 5678 and 5679 differ and are refused. 1234 is then refused as a code that already
        ' exists.
        form.txt_NewPassword2.Text = "5679"
        Harness.Answer(DialogResult.OK)
        Harness.Click(form.cmd_NewPasword)
        Assert.Contains("Codes not equal!", Harness.LastDialogText)
        form.txt_NewPassword1.Text = "1234"
        form.txt_NewPassword2.Text = "1234"
        Harness.Answer(DialogResult.OK)
        Harness.Click(form.cmd_NewPasword)
        Assert.Contains("Code exist!", Harness.LastDialogText)
        form.txt_NewPassword1.Text = "5678"
        form.txt_NewPassword2.Text = "5678"
        Harness.Click(form.cmd_NewPasword)
        Assert.Equal("Active user", form.lbl_User.Text)
        Assert.Equal(&H82, CInt(form.Selected_Rights(1)))
        Assert.Equal("Rights setting from PC", session.LastEvent())

        form.TabControl1.SelectedTab = form.tab_settings
        form.cmb_Select_User.SelectedIndex = 1
        Harness.Click(form.chk_Selected_Rights_I)
        Harness.Click(form.chk_Selected_Rights_S2)
        Harness.Answer(DialogResult.OK)
        Harness.Click(form.cmd_Rights_Validation)
        Assert.Equal("Erased user", form.lbl_User.Text)
        Assert.Equal("Code erase from PC", session.LastEvent())
    End Sub
End Class
