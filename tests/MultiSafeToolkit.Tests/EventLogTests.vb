''' <summary>J17 to J19: the Event log tab against the stand-in.</summary>
Public Class EventLogTests
    Inherits SessionTests(Of SessionFixture)

    Public Sub New(ByVal fixture As SessionFixture)
        MyBase.New(fixture)
        ' Every test here starts with the factory code logged in, so the log also holds that
        ' login.
        session.Login()
    End Sub

    <Fact>
    Public Sub J17_the_log_shows_dates_users_events_and_notes_and_J18_saves_it()
        Dim rows As List(Of String()) = session.ReadLog()
        Assert.Equal({"0001", "0", "Safe Power Up", "St: 0 , 00"}, {rows(0)(0), rows(0)(2), rows(0)(3), rows(0)(4)})
        Assert.Equal(Now.Year, Date.Parse(rows(0)(1)).Year)
        ' The login made by the constructor should show as an event of user 1.
        Assert.Contains(rows, Function(r) r(2) = "1" And r(3) = "Change user from PC")
        Assert.Equal(Color.LightBlue, form.DataGridView_SafeLogg.Rows(0).Cells(0).Style.BackColor)
        Assert.True(form.cmd_SaveLogg.Enabled)

        Dim log_file As String = Harness.NewFile("events.log")
        Harness.Answer(log_file)
        Harness.Click(form.cmd_SaveLogg)
        Dim lines() As String = File.ReadAllLines(log_file)
        Assert.Equal(" *** MultiSafe Event Logg *** ", lines(0))
        ' Two lines come before the records, so the file holds one line per grid row plus two.
        Assert.Equal(rows.Count + 2, lines.Length)
        Assert.StartsWith("0001;", lines(2))
    End Sub

    <Fact>
    Public Sub J17_a_port_that_closes_or_fails_during_the_read_leaves_the_tab_usable()
        ' The port is closed once the status bar shows text 24 of the language table; then the
        ' read runs on a port whose far end is gone.
        session.UnplugDuring(form.tab_safelog, 24, form.cmd_read_SafeLogg)
        session.OnADeadPort(form.tab_safelog, Sub()
                                                  Harness.Click(form.cmd_read_SafeLogg)
                                                  Assert.Equal("No Answer!", form.lbl_Status_Message.Text)
                                              End Sub)
    End Sub

    <Fact>
    Public Sub J19_reset_empties_the_log_and_total_reset_restores_the_factory_state()
        ' The answer is queued before the click, so the confirmation box gets Yes.
        Harness.Answer(DialogResult.Yes)
        Harness.Click(form.btn_Record_Reset)
        Dim rows As List(Of String()) = session.ReadLog()
        Assert.Single(rows)
        Assert.Equal("Event log reset", rows(0)(3))
        Assert.False(form.btn_Total_Reset.Visible)
        ' Harness.Click checks Enabled only, so the hidden button is still clicked through
        ' OnClick.
        Harness.Click(form.btn_Total_Reset)
        Assert.Equal("Safe Power Up", session.LastEvent())
        ' A general reset sets the event count back to zero and then logs power-up, which gives 1.
        Assert.Equal("1", form.lbl_TotalRecords.Text)
        ' A general reset logs the user out and restores the factory codes, so the session logs in
        ' again.
        session.Login()
    End Sub
End Class
