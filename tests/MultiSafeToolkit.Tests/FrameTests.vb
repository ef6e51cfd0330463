''' <summary>Frames, event log records and .tds files: the encodings the jobs rest on.</summary>
Public Class FrameTests
    Implements IClassFixture(Of SessionFixture)
    Private ReadOnly form As frmMain

    Public Sub New(ByVal fixture As SessionFixture)
        form = fixture.Session.Form
    End Sub

    ''' <summary>A controller reply as protocol.md section 2 has it, with every later AA doubled.</summary>
    Private Function ReplyFrame(ByVal pointer As Integer, ByVal code As Byte, ByVal payload_length As Integer) As List(Of Byte)
        Dim plain(7 + payload_length - 1) As Byte
        plain(0) = 1 : plain(1) = &HE0 : plain(2) = CByte(pointer >> 8) : plain(3) = CByte(pointer And &HFF) : plain(4) = code
        Dim body As New List(Of Byte)({CByte(plain.Length + 2)})
        body.AddRange(CType(form.WelberelEncrypt(plain), Byte()))
        Dim crc As Integer = CrcOf(body)
        body.Add(CByte(crc And &HFF))
        body.Add(CByte(crc >> 8))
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
        For Each b As Byte In bytes
            crc = form.DoCrc16(b)
        Next
        Return CInt(crc)
    End Function

    Private Function Accepts(ByVal frame As List(Of Byte), ByVal pointer As Integer) As Boolean
        Return CBool(Harness.Call(form, "RecivingProccess", frame.ToArray(), pointer))
    End Function

    <Fact>
    Public Sub A_reply_passes_only_with_its_crc_and_pointer_and_a_nack_is_flagged()
        ' 161 bytes of payload make 168 encrypted bytes, so L is AA and is stuffed.
        Dim frame As List(Of Byte) = ReplyFrame(5, 0, 161)
        Assert.Equal(Of Byte)({&HAA, &HE0, &HAA, &HAA}, frame.Take(4))
        Assert.True(Accepts(frame, 5))
        Assert.False(Accepts(frame, 6))
        Assert.False(form.N_Ack_Flag)
        frame(frame.Count - 3) = CByte(frame(frame.Count - 3) Xor 1)
        Assert.False(Accepts(frame, 5))
        Assert.True(Accepts(ReplyFrame(0, frame_nack, 1), 0))
        Assert.True(form.N_Ack_Flag)
    End Sub
    Private Const frame_nack As Byte = 26

    <Fact>
    Public Sub An_event_record_shows_when_its_crc8_checks_out_and_dashes_when_not()
        Dim page(255) As Byte
        For i As Integer = 0 To 255
            page(i) = &HFF
        Next
        Dim record() As Byte = {&H80, &H51, &H1, &H5A, 1, 33, 0, 0, 0, 0, 0, 0, 0, 0, 0}
        form.crc8 = 0
        For Each b As Byte In record
            form.DoCrc8(b)
        Next
        For copy As Integer = 0 To 1
            record.CopyTo(page, copy * 16)
            page(copy * 16 + 15) = form.crc8
        Next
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
    Public Sub J24_a_tds_made_from_an_enc_file_is_accepted_and_a_changed_one_refused()
        Dim enc_file As String = Path.GetFullPath("firmware.enc")
        File.WriteAllText(enc_file, String.Concat(Enumerable.Range(0, 256).Select(Function(i) (i Mod 256).ToString("X2"))))
        Harness.Answer(enc_file)
        Assert.True(form.Make_TDS_File())
        Dim tds_file As String = Path.ChangeExtension(enc_file, ".tds")
        Harness.Answer(tds_file)
        Dim data() As Byte = form.Convert_encFile_binDataField()
        Assert.Equal(256, data.Length)
        Assert.Equal(Of Byte)({0, 1, 2, 3}, data.Take(4))
        Assert.Equal(&HFF, CInt(data(255)))
        Dim tds() As Byte = File.ReadAllBytes(tds_file)
        tds(10) = CByte(tds(10) Xor &H40)
        File.WriteAllBytes(tds_file, tds)
        Harness.Answer(tds_file)
        Assert.Null(form.Convert_encFile_binDataField())
    End Sub
End Class
