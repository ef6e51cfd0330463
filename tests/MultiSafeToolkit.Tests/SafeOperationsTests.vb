''' <summary>J3 to J8: the Safe operations tab against the stand-in.</summary>
Public Class SafeOperationsTests
    Inherits SessionTests(Of SessionFixture)

    ''' <summary>
    ''' Every test here starts logged in. J3 expects user 1 with the I, B and S4 rights.
    ''' </summary>
    Public Sub New(ByVal fixture As SessionFixture)
        MyBase.New(fixture)
        session.Login()
    End Sub

    ''' <summary>
    ''' Gives every wait in this class the same limit of 30 passed to the harness.
    ''' </summary>
    Private Sub WaitFor(ByVal condition As Func(Of Boolean))
        Harness.WaitFor(condition, 30)
    End Sub

    <Fact>
    Public Sub J3_a_wrong_code_is_refused_and_the_right_one_shows_the_user_and_rights()
        Assert.Equal("1", form.lbl_UserId.Text)
        Assert.True(form.chk_I.Checked And form.chk_B.Checked And form.chk_S4.Checked)
        ' OK is queued for the box that the wrong code brings up. The wait ends only once that box
        ' is answered and the password field is empty.
        Harness.Answer(DialogResult.OK)
        form.txt_Password.Text = "9999"
        Harness.Click(form.cmd_Password)
        WaitFor(Function() Harness.Unanswered = 0 And form.txt_Password.Text = "")
        Assert.Contains("Invalid code!", Harness.LastDialogText)
        Assert.Equal("Invalid password", session.LastEvent())
        Assert.False(form.N_Ack_Flag)

        ' A try that goes unanswered is sent again, code and all: the controller takes both.
        AppSettings.ActionRepeatNumber = 3
        ' The repeat count is 3 only inside this block. Finally sets it back to 1 even when an
        ' assertion fails, so the other tests keep single tries.
        Try
            form.TabControl1.SelectedTab = form.tab_opration
            form.txt_Password.Text = "1234"
            Harness.Click(form.cmd_Password)
            ' Pausing the controller leaves the first send unanswered. The condition starts a
            ' stopwatch the first time Rq_Send_Password_Flag reads false, then resumes the
            ' controller once 2500 ms have passed from then.
            session.Controller.Pause()
            Dim sent As Stopwatch = Nothing
            Dim resumed As Boolean = False
            Harness.WhenTrue(Function()
                                 If sent Is Nothing AndAlso Not CBool(Harness.Field(form, "Rq_Send_Password_Flag")) Then sent = Stopwatch.StartNew()
                                 Return sent IsNot Nothing AndAlso sent.ElapsedMilliseconds > 2500
                             End Function,
                             Sub()
                                 session.Controller.Resume()
                                 resumed = True
                             End Sub)
            ' The test goes on only after the controller has been resumed and the port is free
            ' again.
            WaitFor(Function() resumed And form.CommPort_Free_Flag)
        Finally
            AppSettings.ActionRepeatNumber = 1
        End Try
        Dim rows As List(Of String()) = session.ReadLog()
        ' The last two log rows must both show "Change user from PC" in column 3: one for the
        ' first try and one for the repeat.
        Assert.Equal({"Change user from PC", "Change user from PC"}, rows.Skip(rows.Count - 2).Select(Function(r) r(3)).ToArray())
    End Sub

    <Fact>
    Public Sub J4_opening_safe_1_counts_down_and_cancel_stops_it()
        form.TabControl1.SelectedTab = form.tab_opration
        Harness.Click(form.cmd_Open1)
        WaitFor(Function() form.lbl_SafeStatus1.Text.EndsWith(" sec > Safe open"))
        ' Val takes the leading number of the status text, so "12 sec > Safe open" gives 12. The
        ' next wait needs that number to fall, which shows the countdown is running.
        Dim first As Integer = CInt(Val(form.lbl_SafeStatus1.Text))
        WaitFor(Function() CInt(Val(form.lbl_SafeStatus1.Text)) < first)
        Assert.Equal("Cancel", form.cmd_Open1.Text)
        ' The same button, now labelled Cancel, stops the countdown. The status then clears and
        ' the caption returns to "Delayed open".
        Harness.Click(form.cmd_Open1)
        WaitFor(Function() form.lbl_SafeStatus1.Text = "")
        Assert.Equal("Delayed open", form.cmd_Open1.Text)
    End Sub

    <Fact>
    Public Sub J5_open_all_starts_every_safe_and_J6_the_alarm_is_logged()
        form.TabControl1.SelectedTab = form.tab_opration
        Harness.Click(form.cmd_OpenAll)
        ' The wait covers the first and the last safe. The second click cancels, and the test
        ' waits until safe 4's status is empty.
        WaitFor(Function() form.lbl_SafeStatus4.Text.EndsWith(" sec > Safe open") And form.lbl_SafeStatus1.Text.EndsWith(" sec > Safe open"))
        Harness.Click(form.cmd_OpenAll)
        WaitFor(Function() form.lbl_SafeStatus4.Text = "")
        Harness.Click(form.cmd_Alarm)
        ' RqSafeCommand_Flags returning to 0 shows the alarm request was handled before the log is
        ' read.
        WaitFor(Function() CInt(Harness.Field(form, "RqSafeCommand_Flags")) = 0)
        Assert.Equal("Alarm from PC", session.LastEvent())
    End Sub

    <Fact>
    Public Sub J4_an_open_whose_send_fails_asks_whether_to_go_on()
        ' The click runs while the port is dead. Afterward no queued answer is left over and no
        ' safe command is still pending.
        session.OnADeadPort(form.tab_opration, Sub() Harness.Click(form.cmd_Open1))
        Assert.Equal(0, Harness.Unanswered)
        Assert.Equal(0, CInt(Harness.Field(form, "RqSafeCommand_Flags")))
    End Sub

    <Fact>
    Public Sub J7_the_inactivity_time_logs_the_user_out()
        form.TabControl1.SelectedTab = form.tab_opration
        ' Index 1 of the timeout list must give an Activity_Timeout of 20. Finally selects index 0
        ' again whatever the outcome.
        form.cmb_ProgramTimeout.SelectedIndex = 1
        Assert.Equal(20UI, AppSettings.Activity_Timeout)
        form.Activity_Counter = 1
        Try
            WaitFor(Function() form.lbl_UserId.Text = "")
            ' After the logout, the user field is empty, entry 75 of the language table reads
            ' "Enter password ...", and the blinker timer is running.
            Assert.Equal("Enter password ...", LanguageString(75, 1))
            Assert.True(form.Blinker_Timer.Enabled)
        Finally
            form.cmb_ProgramTimeout.SelectedIndex = 0
        End Try
    End Sub

    <Fact>
    Public Sub J8_closing_the_window_tells_the_controller_the_pc_left()
        ' OnFormClosing is called directly with a user close, so the window stays open while the
        ' controller logs "PC Exit".
        Harness.Call(form, "OnFormClosing", New FormClosingEventArgs(CloseReason.UserClosing, False))
        Assert.Equal("PC Exit", session.LastEvent())
        ' Switching to language 1 changes how that same last event reads, to its French text.
        ' Index 0 is restored in Finally.
        form.cmb_Language.SelectedIndex = 1
        Try
            Assert.Equal("Sortie du PC", session.LastEvent())
        Finally
            form.cmb_Language.SelectedIndex = 0
        End Try
    End Sub
End Class
