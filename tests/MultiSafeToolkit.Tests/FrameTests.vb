''' <summary>Frames, event log records and .tds files: the encodings the jobs rest on.</summary>
Public Class FrameTests
    Inherits SessionTests(Of SessionFixture)

    Public Sub New(ByVal fixture As SessionFixture)
        MyBase.New(fixture)
    End Sub

    ''' <summary>A controller reply as protocol.md section 2 has it, with every later AA doubled.</summary>
    Private Function ReplyFrame(ByVal pointer As Integer, ByVal code As Byte, ByVal payload() As Byte) As List(Of Byte)
        ' The plain text is the 7-byte header (1, E0, pointer high, pointer low, reply code, two
        ' zero bytes) and then the payload. No padding is added, so callers pick payload sizes
        ' that make it a multiple of 8: 161 gives 168, 1 gives 8 and 153 gives 160.
        Dim plain(7 + payload.Length - 1) As Byte
        payload.CopyTo(plain, 7)
        plain(0) = 1 : plain(1) = &HE0 : plain(2) = CByte(pointer >> 8) : plain(3) = CByte(pointer And &HFF) : plain(4) = code
        ' L is the count of plain bytes plus 2, with no cap, so 168 plain bytes give 170, which is
        ' AA.
        Dim body As New List(Of Byte)({CByte(plain.Length + 2)})
        body.AddRange(form.DESEncrypt(plain))
        ' The CRC covers L and the encrypted bytes and is appended low byte first.
        Dim crc As Integer = CrcOf(body)
        body.Add(CByte(crc And &HFF))
        body.Add(CByte(crc >> 8))
        ' After the AA E0 start, each AA byte is doubled, and a single 00 closes the frame.
        Dim frame As New List(Of Byte)({&HAA, &HE0})
        For Each b As Byte In body
            frame.Add(b)
            If b = &HAA Then frame.Add(b)
        Next
        frame.Add(0)
        Return frame
    End Function

    Private Function CrcOf(ByVal bytes As IEnumerable(Of Byte)) As Integer
        Dim crc As Long = 0
        ' The form's private CRC16 field is set to 0 through reflection, and then the bytes go
        ' through DoCrc16 one by one; the value of the last call is taken as the CRC of all of
        ' them.
        form.GetType().GetField("CRC16", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(form, 0L)
        For Each b As Byte In bytes
            crc = form.DoCrc16(b)
        Next
        Return CInt(crc)
    End Function

    Private Function Accepts(ByVal frame As List(Of Byte), ByVal pointer As Integer) As Boolean
        ' Feeds the frame to the form's non-public receive routine along with the pointer it
        ' expects, and returns that routine's Boolean result.
        Return CBool(Harness.Call(form, "RecivingProccess", frame.ToArray(), pointer))
    End Function

    <Fact>
    Public Sub A_reply_passes_only_with_its_crc_and_pointer_and_a_nack_is_flagged()
        ' 161 bytes of payload make 168 encrypted bytes, so L is AA and is stuffed.
        Dim frame As List(Of Byte) = ReplyFrame(5, 0, New Byte(160) {})
        ' L = AA shows up twice, right after the two start bytes.
        Assert.Equal(Of Byte)({&HAA, &HE0, &HAA, &HAA}, frame.Take(4))
        Assert.True(Accepts(frame, 5))
        ' The same frame is refused when a different pointer is expected.
        Assert.False(Accepts(frame, 6))
        Assert.False(form.N_Ack_Flag)
        ' The frame ends in CRC low, CRC high and 00, so this byte belongs to the CRC; flipping
        ' one bit of it must make the frame fail.
        frame(frame.Count - 3) = CByte(frame(frame.Count - 3) Xor 1)
        Assert.False(Accepts(frame, 5))
        Assert.True(Accepts(ReplyFrame(0, frame_nack, New Byte(0) {}), 0))
        Assert.True(form.N_Ack_Flag)
    End Sub
    Private Const frame_nack As Byte = 26

    <Fact>
    Public Sub A_status_page_shows_user_rights_safes_settings_and_log_counters()
        Dim page(148 + 4) As Byte
        page(9) = 2 ' two safes
        ' Little-endian 300 is 44 + 1 * 256, stored at the open delay of safe 1.
        page(15) = &H2C : page(16) = 1 ' safe 1 open delay 300
        ' The rights byte of user 3 sits at STATUS_USER_RIGHTS + 2.
        page(47 + 2) = &H31 ' user 3: P, A, S1
        page(63) = 3
        ' State 1 is SAFE_OPEN_DELAY and state 3 is SAFE_LOCKED; their seconds are the low bytes
        ' of the UInt16 values at 68 and 70.
        page(64) = 1 : page(68) = 7 ' safe 1: open delay running, 7 s
        page(65) = 3 : page(70) = 4 ' safe 2: locked, 4 s
        ' Records 20, start page 1, end page 2, start pointer 9 and 2 log pages, each at its
        ' STATUS_* offset from 78 to 85.
        page(78) = 20 : page(80) = 1 : page(82) = 2 : page(84) = 9 : page(85) = 2
        ' The version text goes at STATUS_VERSION, padded with spaces to 29 bytes, and the label
        ' shows it trimmed.
        Text.Encoding.ASCII.GetBytes("V 9.9".PadRight(29)).CopyTo(page, 87)
        Assert.True(Accepts(ReplyFrame(0, 9, page), 0))
        Assert.Equal("3", form.lbl_UserId.Text)
        Assert.True(form.chk_P.Checked And form.chk_A.Checked And form.chk_S1.Checked)
        Assert.False(form.chk_I.Checked Or form.chk_B.Checked Or form.chk_S2.Checked)
        Assert.True(form.grpbox_Open1.Enabled)
        Assert.False(form.grpbox_Open2.Enabled)
        Assert.False(form.grpbox_Codes.Enabled)
        Assert.True(form.grpbox_Setting.Enabled And form.grpbox_Safe1.Enabled)
        Assert.False(form.grpbox_Safe2.Enabled)
        ' While the open delay runs, the open button of safe 1 offers to cancel.
        Assert.Equal("Cancel", form.cmd_Open1.Text)
        Assert.Equal("7 sec > Safe open", form.lbl_SafeStatus1.Text)
        Assert.Equal("4 sec < Safe is locked", form.lbl_SafeStatus2.Text)
        Assert.Equal("300", form.txt_SafeOpenDelay0.Text)
        Assert.Equal("2", form.txt_SafeCount.Text)
        Assert.Equal("20", form.lbl_Records.Text)
        Assert.Equal({1, 2, 9, 2}, {CInt(form.start_page), CInt(form.end_page), CInt(form.start_pointer), CInt(form.logg_pages)})
        Assert.Equal("V 9.9", form.lbl_Version.Text)
        Harness.Click(form.Menu_Refresh)
    End Sub

    <Fact>
    Public Sub An_event_record_shows_when_its_crc8_checks_out_and_dashes_when_not()
        Dim page(255) As Byte
        For i As Integer = 0 To 255
            page(i) = &HFF
        Next
        Dim record() As Byte = {&H80, &H51, &H1, &H5A, 1, 33, 0, 0, 0, 0, 0, 0, 0, 0, 0}
        ' crc8 is reset and then filled by DoCrc8 over the 15 bytes, and the result is stored as
        ' byte 15 of both copies.
        form.crc8 = 0
        For Each b As Byte In record
            form.DoCrc8(b)
        Next
        For copy As Integer = 0 To 1
            record.CopyTo(page, copy * 16)
            page(copy * 16 + 15) = form.crc8
        Next
        ' The user byte of the second copy changes after its CRC was taken, so its CRC-8 no longer
        ' matches and its event shows as dashes.
        page(16 + 4) = 2
        form.recived_data = page
        form.records_number = 2
        Assert.Equal(2, CInt(form.Proccess_EventLogg(1, 0)))
        Dim rows = form.DataGridView_SafeLogg.Rows
        Assert.Equal("1", CStr(rows(0).Cells(2).Value))
        Assert.Equal("Alarm from PC", CStr(rows(0).Cells(3).Value))
        Assert.Contains("2017", CStr(rows(0).Cells(1).Value))
        Assert.Equal("---", CStr(rows(1).Cells(3).Value))
    End Sub

    <Fact>
    Public Sub A_time_with_summer_time_asked_gains_an_hour_until_02_00_on_the_last_Sunday_of_October()
        ' Gives the seconds since 1970 of the date as written, with no time-zone shift.
        Dim seconds As Func(Of Date, Long) = Function(d) CLng((d - New Date(1970, 1, 1)).TotalSeconds)
        ' 29 October 2017 is the last Sunday of that October: 00:30 comes before 02:00, so it
        ' gains an hour, while 02:30 stays as it is.
        Dim summer As frmMain.timedate = form.claSecondsToDate(seconds(New Date(2017, 10, 29, 0, 30, 0)), True)
        Assert.Equal({29L, 1L, 30L}, {summer.day, summer.hour, summer.minute})
        Dim winter As frmMain.timedate = form.claSecondsToDate(seconds(New Date(2017, 10, 29, 2, 30, 0)), True)
        Assert.Equal({29L, 2L, 30L}, {winter.day, winter.hour, winter.minute})
    End Sub

    <Fact>
    Public Sub J24_a_tds_made_from_an_enc_file_is_accepted_and_a_changed_one_refused()
        ' The .enc file holds 256 bytes written as hex text 00, 01, up to FF.
        Dim tds_file As String = session.MakeTds("firmware.enc", 256)
        Harness.Answer(tds_file)
        ' The .tds given to the file dialog is read back into the bytes 0 to 255.
        Dim data() As Byte = form.Convert_encFile_binDataField()
        Assert.Equal(256, data.Length)
        Assert.Equal(Of Byte)({0, 1, 2, 3}, data.Take(4))
        Assert.Equal(&HFF, CInt(data(255)))
        Dim tds() As Byte = File.ReadAllBytes(tds_file)
        ' Flipping bit 6 of one byte in the .tds must make it refused, which gives Nothing.
        tds(10) = CByte(tds(10) Xor &H40)
        File.WriteAllBytes(tds_file, tds)
        Harness.Answer(tds_file)
        Assert.Null(form.Convert_encFile_binDataField())

        ' A hex file of another name gets its .tds beside it and stays as it was.
        Dim hex_file As String = Harness.NewFile("firmware.hex")
        File.WriteAllText(hex_file, "00FF")
        Harness.Answer(hex_file)
        Assert.True(form.Make_TDS_File())
        ' The hex file keeps its text; only a .tds with the same base name is added beside it.
        Assert.Equal("00FF", File.ReadAllText(hex_file))
        Assert.True(File.Exists(Path.ChangeExtension(hex_file, ".tds")))
    End Sub
End Class
