''' <summary>J0, J1, J2: the start and the status bar menu.</summary>
Public Class StartTests
    Inherits SessionTests(Of SessionFixture)

    ''' <summary>
    ''' No login here, so these tests see the window as it opened.
    ''' </summary>
    Public Sub New(ByVal fixture As SessionFixture)
        MyBase.New(fixture)
    End Sub

    <Fact>
    Public Sub J0_the_window_reads_the_status_and_shows_every_tab_in_the_chosen_language()
        ' The first four tab captions must be English, the version must come from the controller,
        ' and the log must hold one record.
        Assert.Equal({"Safe operations", "Settings", "Event Log", "Language set"}, form.TabControl1.TabPages.Cast(Of TabPage)().Take(4).Select(Function(t) t.Text).ToArray())
        Assert.Equal("MultiSafe stand-in fw 1.00", form.lbl_Version.Text)
        Assert.True(form.grpbox_Password.Enabled)
        Assert.Equal("1", form.lbl_Records.Text)
    End Sub

    <Fact>
    Public Sub J0_main_with_bad_LngStr_and_LogStr_res_still_opens_the_window_with_the_built_in_tables()
        ' Both resource files have a header that doesn't match and a short row, so main must fall
        ' back to the built-in tables.
        File.WriteAllText("LngStr.res", "no table here" & vbCrLf & "0,Angol,")
        File.WriteAllText("LogStr.res", "no table here" & vbCrLf & "0,Nincs,")
        ' The port named "none" is expected to fail to open, which brings up a third box.
        AppSettings.CommPort = "none"
        ' main runs on its own STA thread, as Windows Forms needs. The thread is a background
        ' thread so it cannot keep the test process alive.
        Dim program As New Threading.Thread(AddressOf modMain.main) With {.IsBackground = True}
        program.SetApartmentState(Threading.ApartmentState.STA)
        Try
            program.Start()
            ' The two tables' boxes, then the box of the port that can't be opened.
            Harness.WaitFor(Function()
                                ' Each pass answers any visible box that isn't a main window,
                                ' through Invoke on its own thread. The wait ends once a second,
                                ' visible main window appears.
                                Dim box As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible And Not TypeOf f Is frmMain)
                                If box IsNot Nothing Then box.Invoke(Sub() box.DialogResult = DialogResult.OK)
                                Return Application.OpenForms.OfType(Of frmMain)().Any(Function(f) f IsNot session.Form AndAlso f.Visible)
                            End Function, 30)
            Dim started As frmMain = Application.OpenForms.OfType(Of frmMain)().First(Function(f) f IsNot session.Form)
            ' The started window's controls belong to main's thread, so they are read through
            ' Invoke. Its captions and LogString(46, 1) come from the built-in tables.
            Assert.Equal("Safe operations", CStr(started.Invoke(Function() started.tab_opration.Text)))
            Assert.Equal("Delayed open", CStr(started.Invoke(Function() started.cmd_Open1.Text)))
            Assert.Equal("PC Exit", LogString(46, 1))
            ' main ends the process once its window closes, so its thread is parked for good.
            started.BeginInvoke(Sub() Threading.Thread.Sleep(Threading.Timeout.Infinite))
        Finally
            ' Finally deletes the bad files, restores the port setting, and gives the session's
            ' window back to the harness as the main form.
            File.Delete("LngStr.res")
            File.Delete("LogStr.res")
            AppSettings.CommPort = session.Controller.PortName
            Harness.SetMainForm(session.Form)
        End Try
    End Sub

    <Fact>
    Public Sub J1_choosing_the_port_opens_it_and_saves_the_setting()
        ' COM1 is set first so that choosing the controller's port is a real change. Reload then
        ' confirms the choice was saved.
        AppSettings.CommPort = "COM1"
        Harness.ChoosePort(form, session.Controller.PortName)
        Assert.True(form.CommPort.IsOpen)
        Assert.Equal(session.Controller.PortName, form.CommPort.PortName)
        AppSettings.Reload()
        Assert.Equal(session.Controller.PortName, AppSettings.CommPort)
    End Sub

    <Fact>
    Public Sub J1_a_window_started_on_a_port_that_cannot_open_reads_the_status_once_a_port_is_chosen()
        ' A second controller gives the new window its own port. The missing device name makes the
        ' start fail with one box, which is answered OK.
        Using controller As New StandIn
            AppSettings.CommPort = "/dev/ttySMSmissing"
            Harness.Answer(DialogResult.OK)
            Dim started As New frmMain
            Try
                started.Show()
                Assert.Equal(0, Harness.Unanswered)
                ' Once the port is chosen and the window refreshed, the version, delay 0 and all
                ' 16 user entries are read.
                Harness.ChoosePort(started, controller.PortName)
                Harness.Click(started.Menu_Refresh)
                Assert.Equal("MultiSafe stand-in fw 1.00", started.lbl_Version.Text)
                Assert.Equal("010", started.txt_SafeOpenDelay0.Text)
                Assert.Equal(16, started.cmb_Select_User.Items.Count)
            Finally
                ' The timers are stopped and the port closed before Dispose, so nothing acts on
                ' the disposed window. The port setting goes back to the session's.
                started.Main_Timer.Stop()
                started.GetConnect_Timer.Stop()
                started.CommPort.Close()
                started.Dispose()
                AppSettings.CommPort = session.Controller.PortName
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub J0_a_status_read_whose_send_fails_asks_whether_to_go_on()
        ' The question raised by the failed send is answered. The version label keeps the value
        ' read before.
        session.OnADeadPort(form.tab_opration, Sub() Harness.Click(form.Menu_Refresh))
        Assert.Equal(0, Harness.Unanswered)
        Assert.Equal("MultiSafe stand-in fw 1.00", form.lbl_Version.Text)
    End Sub

    <Fact>
    Public Sub J2_choosing_the_language_changes_the_captions_and_saves_it()
        Try
            ' Index 1 gives the French captions and saves LCID 2. Finally goes back to English,
            ' which is checked after the block.
            form.cmb_Language.SelectedIndex = 1
            Assert.Equal("Parametres", form.tab_settings.Text)
            Assert.Equal("Ouverture différée", form.cmd_Open1.Text)
            AppSettings.Reload()
            Assert.Equal(2UI, AppSettings.LCID)
        Finally
            form.cmb_Language.SelectedIndex = 0
        End Try
        Assert.Equal("Settings", form.tab_settings.Text)
    End Sub
End Class

''' <summary>Test classes that share one session: the program against its own stand-in.</summary>
Public MustInherit Class SessionTests(Of TFixture As SessionFixture)
    Implements IClassFixture(Of TFixture)
    ''' <summary>
    ''' xUnit shares one fixture across all tests of a class, so settings, log rows and the selected
    ''' tab carry from one test to the next. Tests therefore restore what they change.
    ''' </summary>
    Protected ReadOnly session As Session
    Protected ReadOnly form As frmMain

    ''' <summary>
    ''' Every test in a class drives the same window, taken from the fixture's session.
    ''' </summary>
    Protected Sub New(ByVal fixture As TFixture)
        session = fixture.Session
        form = session.Form
    End Sub
End Class

''' <summary>
''' xUnit creates one fixture per test class and disposes it after the class's last test, which ends
''' the session.
''' </summary>
Public Class SessionFixture
    Implements IDisposable
    Public ReadOnly Session As New Session

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        Session.Dispose()
    End Sub
End Class

''' <summary>A session started with the Service setting on and the boss flag of MultiSafeToolkit.cnt.</summary>
Public Class ServiceFixture
    Inherits SessionFixture

    ''' <summary>
    ''' The shared constructor runs before the first ServiceFixture is created, so both flags are
    ''' set by the time the inherited Session field is built.
    ''' </summary>
    Shared Sub New()
        boss_flag = True
        AppSettings.Service = True
    End Sub

    ''' <summary>
    ''' The flags are cleared before the session is disposed, so later fixtures start without
    ''' service mode.
    ''' </summary>
    Public Overrides Sub Dispose()
        boss_flag = False
        AppSettings.Service = False
        MyBase.Dispose()
    End Sub
End Class
