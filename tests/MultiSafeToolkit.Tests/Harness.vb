Imports System.Reflection

''' <summary>
''' The safe controller stand-in on a fresh socat pty pair: the program's end is linked under
''' /dev/ttySMS*, so that SerialPort.GetPortNames lists it.
''' </summary>
Public Class StandIn
    Implements IDisposable
    Private Shared count As Integer
    Public ReadOnly PortName As String
    Private ReadOnly socat As Process
    Private ReadOnly controller As Process

    Public Sub New()
        count += 1
        PortName = "/dev/ttySMS" & Process.GetCurrentProcess().Id & "_" & count
        Dim stub_end As String = Path.Combine(Path.GetTempPath(), "msafe-stub-" & Process.GetCurrentProcess().Id & "_" & count)
        socat = Process.Start("socat", "pty,raw,echo=0,link=" & PortName & " pty,raw,echo=0,link=" & stub_end)
        Harness.WaitFor(Function() File.Exists(PortName) And File.Exists(stub_end), 10)
        Dim start As New ProcessStartInfo("mono", """" & Harness.Beside("SafeController.exe") & """ " & stub_end) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        controller = Process.Start(start)
        controller.StandardOutput.ReadLine()
    End Sub

    ''' <summary>Stops the stand-in, so that what the program sends waits unanswered in the pty.</summary>
    Public Sub Pause()
        Process.Start("kill", "-STOP " & controller.Id).WaitForExit()
    End Sub

    Public Sub [Resume]()
        Process.Start("kill", "-CONT " & controller.Id).WaitForExit()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        controller.Kill()
        ' SIGTERM, so that socat removes its links.
        Process.Start("kill", socat.Id.ToString).WaitForExit()
        socat.WaitForExit()
    End Sub
End Class

''' <summary>
''' The program as main starts it, against its own stand-in: the built-in text tables, frmMain
''' registered as the main form, shown, and left until the first status read fills it.
''' </summary>
Public Class Session
    Implements IDisposable
    Public ReadOnly Controller As New StandIn
    Public ReadOnly Form As frmMain

    Public Sub New()
        AppSettings.CommPort = Controller.PortName
        AppSettings.InitTime = 1
        ' One try a command: a reply is taken at its first answer.
        AppSettings.ActionRepeatNumber = 1
        LanguageString = DefLanguageString
        LogString = DefLogString
        Form = New frmMain
        Harness.SetMainForm(Form)
        Form.Show()
        Harness.WaitFor(Function() Form.lbl_Version.Text <> "", 30)
    End Sub

    ''' <summary>Logs in with the factory code of user 1 (Enter in the password box), and waits until the code went out.</summary>
    Public Sub Login(Optional ByVal code As String = "1234")
        Form.TabControl1.SelectedTab = Form.tab_opration
        Form.txt_Password.Text = code
        Harness.Call(Form, "txt_Password_KeyDown", Form.txt_Password, New KeyEventArgs(Keys.Enter))
        Harness.WaitFor(Function() Form.lbl_UserId.Text <> "" And Not CBool(Harness.Field(Form, "Rq_Send_Password_Flag")), 20)
    End Sub

    ''' <summary>Refreshes the status, reads the event log into its grid and returns its rows.</summary>
    Public Function ReadLog() As List(Of String())
        Harness.Click(Form.Menu_Refresh)
        Form.TabControl1.SelectedTab = Form.tab_safelog
        Harness.Click(Form.cmd_read_SafeLogg)
        Return Form.DataGridView_SafeLogg.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells.Cast(Of DataGridViewCell)().Select(Function(c) CStr(c.Value)).ToArray()).ToList()
    End Function

    Public Function LastEvent() As String
        Return ReadLog().Last()(3)
    End Function

    ''' <summary>
    ''' Makes a .tds with Make_TDS_File from an .enc file of byte_count bytes (0, 1, 2, ... as hex
    ''' text) and returns its path.
    ''' </summary>
    Public Function MakeTds(ByVal enc_name As String, ByVal byte_count As Integer) As String
        Dim enc_file As String = Harness.NewFile(enc_name)
        File.WriteAllText(enc_file, String.Concat(Enumerable.Range(0, byte_count).Select(Function(i) (i Mod 256).ToString("X2"))))
        Harness.Answer(enc_file)
        Assert.True(Form.Make_TDS_File())
        Return Path.ChangeExtension(enc_file, ".tds")
    End Function

    ''' <summary>
    ''' Clicks button on tab, the port closing (a pulled adapter) once the status bar shows the
    ''' text status; then sees the window usable, opens the port again and reads the status.
    ''' </summary>
    Public Sub UnplugDuring(ByVal tab As TabPage, ByVal status As Integer, ByVal button As Object, ByVal ParamArray answers() As Object)
        Form.TabControl1.SelectedTab = tab
        Harness.WhenTrue(Function() Form.lbl_Status_Message.Text = LanguageString(status, Form.LCID_), AddressOf Form.CommPort.Close)
        Harness.Answer(answers)
        Harness.Click(button)
        Assert.False(Form.CommPort.IsOpen)
        Assert.True(Form.TabControl1.Enabled)
        Assert.False(Form.ToolStripProgressBar1.Visible)
        Form.CommPort.Open()
        Harness.WaitFor(Function() Form.CommPort_Free_Flag, 20)
        Harness.Click(Form.Menu_Refresh)
    End Sub

    ''' <summary>
    ''' Runs a step on tab with the program's port on a pty whose far end is gone, so that every
    ''' send fails. The no-answer box that this brings is answered Yes, with the port then closed;
    ''' then the stand-in's port is chosen again and the status read.
    ''' </summary>
    Public Sub OnADeadPort(ByVal tab As TabPage, ByVal [step] As Action)
        Form.TabControl1.SelectedTab = tab
        Dim gone As New StandIn
        Harness.ChoosePort(Form, gone.PortName)
        gone.Dispose()
        Harness.WhenTrue(Function() Application.OpenForms.Cast(Of Form)().Any(Function(f) f.Visible AndAlso Not TypeOf f Is frmMain),
                         Sub()
                             Form.CommPort.Close()
                             Harness.Answer(DialogResult.Yes)
                         End Sub)
        [step]()
        Harness.WaitFor(Function() Not Form.CommPort.IsOpen, 20)
        Harness.ChoosePort(Form, Controller.PortName)
        Harness.WaitFor(Function() Form.CommPort_Free_Flag, 20)
        Harness.Click(Form.Menu_Refresh)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Main_Timer.Stop()
        Form.GetConnect_Timer.Stop()
        Form.CommPort.Close()
        Harness.SetMainForm(Nothing)
        Form.Dispose()
        Controller.Dispose()
    End Sub
End Class

Public Module Harness
    Private ReadOnly answers As New Queue(Of Object)
    Private answer_timer As Timer

    Friend ReadOnly Property AppSettings As Global.MultiSafeToolkit.My.MySettings
        Get
            Return Global.MultiSafeToolkit.My.MySettings.Default
        End Get
    End Property

    ''' <summary>A user's click: a check box toggles, then Click is raised. A control that is not enabled can't be clicked.</summary>
    Public Sub Click(ByVal control As Object)
        Assert.True(control.Enabled, control.Name & " is not enabled")
        [Call](control, "OnClick", EventArgs.Empty)
    End Sub

    Private ReadOnly work_folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "msafe-tests-" & Guid.NewGuid().ToString("N"))).FullName

    ''' <summary>A path in this run's own folder, for the files a test makes.</summary>
    Public Function NewFile(ByVal file_name As String) As String
        Return Path.Combine(work_folder, file_name)
    End Function

    Public Function Beside(ByVal file_name As String) As String
        Return Path.Combine(Path.GetDirectoryName(GetType(Harness).Assembly.Location), file_name)
    End Function

    ''' <summary>Sets modMain's main form, as main does before Application.Run.</summary>
    Public Sub SetMainForm(ByVal form As frmMain)
        GetType(frmMain).Assembly.GetType("MultiSafeToolkit.modMain").GetField("mvarMainForm", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, form)
    End Sub

    ''' <summary>Runs a non-public member of the form, as its event would.</summary>
    Public Function [Call](ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(target, args)
    End Function

    Public Function Field(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(target)
    End Function

    ''' <summary>Chooses a port in the status bar's CommPort menu.</summary>
    Public Sub ChoosePort(ByVal form As frmMain, ByVal port_name As String)
        [Call](form, "Menu_CommPort_DropDownOpening", form.Menu_CommPort, EventArgs.Empty)
        form.cmb_CommPort.SelectedItem = port_name
    End Sub

    ''' <summary>Runs action once condition holds, checked on a timer while the program works.</summary>
    Public Sub WhenTrue(ByVal condition As Func(Of Boolean), ByVal action As Action)
        Dim check As New Timer With {.Interval = 20}
        AddHandler check.Tick, Sub()
                                   If Not condition() Then Return
                                   check.Stop()
                                   action()
                               End Sub
        check.Start()
    End Sub

    Public Sub WaitFor(ByVal condition As Func(Of Boolean), ByVal seconds As Integer)
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Do Until condition()
            If watch.Elapsed.TotalSeconds > seconds Then Throw New TimeoutException("condition not met")
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>
    ''' Queues the answers to the next dialogs, the way a user gives them: a DialogResult for a
    ''' message box, text for an input box (typed, then OK), a path for a file dialog (typed, then
    ''' the accept button).
    ''' </summary>
    Public Sub Answer(ParamArray given() As Object)
        For Each a As Object In given
            answers.Enqueue(a)
        Next
        If answer_timer Is Nothing Then
            answer_timer = New Timer With {.Interval = 150}
            AddHandler answer_timer.Tick, AddressOf AnswerDialog
            answer_timer.Start()
        End If
    End Sub

    ''' <summary>The caption and the texts of the last dialog answered.</summary>
    Public LastDialogText As String

    Public ReadOnly Property Unanswered As Integer
        Get
            Return answers.Count
        End Get
    End Property

    Private Sub AnswerDialog(ByVal sender As Object, ByVal e As EventArgs)
        If answers.Count = 0 Then Return
        Dim dialog As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible AndAlso Not TypeOf f Is frmMain)
        If dialog Is Nothing Then Return
        Dim given As Object = answers.Dequeue()
        LastDialogText = dialog.Text & "|" & String.Join("|", dialog.GetType().GetFields(BindingFlags.NonPublic Or BindingFlags.Instance).Where(Function(f) f.FieldType Is GetType(String)).Select(Function(f) CStr(f.GetValue(dialog))))
        If TypeOf given Is DialogResult Then
            dialog.DialogResult = CType(given, DialogResult)
            Return
        End If
        Dim controls As List(Of Control) = AllControls(dialog)
        Dim entry As Control = controls.FirstOrDefault(Function(c) TypeOf c Is TextBox OrElse (TypeOf c Is ComboBox AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown))
        entry.Text = CStr(given)
        Dim accept As Button = CType(If(dialog.AcceptButton, controls.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "OK" OrElse b.Text.Replace("&", "") = "Open" OrElse b.Text.Replace("&", "") = "Save")), Button)
        accept.PerformClick()
    End Sub

    Private Function AllControls(ByVal parent As Control) As List(Of Control)
        Dim result As New List(Of Control)
        For Each c As Control In parent.Controls
            result.Add(c)
            result.AddRange(AllControls(c))
        Next
        Return result
    End Function
End Module
