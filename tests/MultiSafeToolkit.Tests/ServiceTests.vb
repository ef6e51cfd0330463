''' <summary>J25, J26 and the start's text tables.</summary>
Public Class ServiceTests
    Inherits SessionTests(Of ServiceFixture)

    ''' <summary>
    ''' The shared constructor of ServiceFixture sets boss_flag and AppSettings.Service before this
    ''' session is built. That is why the service tab and the total reset button are expected here.
    ''' </summary>
    Public Sub New(ByVal fixture As ServiceFixture)
        MyBase.New(fixture)
    End Sub

    <Fact>
    Public Sub J25_update_firmware_reset_and_general_reset_are_taken()
        Assert.Contains(form.tab_service, form.TabControl1.TabPages.Cast(Of TabPage)())
        form.TabControl1.SelectedTab = form.tab_safelog
        Assert.True(form.btn_Total_Reset.Visible)
        ' The firmware update must report success and log "FirmWare changed".
        Harness.Click(form.cmd_UpdateFirmWare)
        Assert.Equal("Operation success", form.lbl_Status_Message.Text)
        Assert.Equal("FirmWare changed", session.LastEvent())
        session.Login()
        ' After a reset and a refresh, no user is shown as logged in.
        Harness.Click(form.cmd_Send_Reset)
        Harness.Click(form.Menu_Refresh)
        Assert.Equal("", form.lbl_UserId.Text)
        Harness.Click(form.cmd_G_Reset)
        Assert.Equal("Operation success", form.lbl_Status_Message.Text)
        ' After the general reset, the log holds a single row: the power-up event.
        Dim rows As List(Of String()) = session.ReadLog()
        Assert.Single(rows)
        Assert.Equal("Safe Power Up", rows(0)(3))
    End Sub

    <Fact>
    Public Sub J26_save_resstr_writes_tables_that_the_next_start_reads()
        Harness.Click(form.cmd_Save_ResStr)
        ' The files written by cmd_Save_ResStr are read back with the same readers used at start.
        ' The languages table must keep as many columns as the built-in one.
        Dim languages(,) As String = GetResLngStrFile("LngStr.res")
        Dim events(,) As String = GetResLogStrFile("LogStr.res")
        Assert.Equal("Invalid code!", languages(87, 1))
        Assert.Equal("PC Exit", events(46, 1))
        Assert.Equal(DefLanguageString.GetUpperBound(1), languages.GetUpperBound(1))

        ' A table written by hand, with a blank last line, keeps its fields.
        Dim by_hand As String = Harness.NewFile("LngStr.res")
        ' The text has a header, one row ending in a comma, and an empty last line. Field 3 of row
        ' 0 must still read "Angol".
        File.WriteAllText(by_hand, " *** MultiSafeToolkit Language String Table *** " & vbCrLf & "0,English,Anglais,Angol,English," & vbCrLf & vbCrLf)
        Assert.Equal("Angol", GetResLngStrFile(by_hand)(0, 3))
    End Sub
End Class
