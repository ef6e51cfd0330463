' Safe controller stand-in: the controller's state (settings, users, clock, safes, event log,
' string tables, firmware) and what each command of ../shared/protocol.md does to it.
Public Class Controller
    Private Const ACK As Byte = 0
    Private Const NACK As Byte = 26
    Private Const PAGE As Integer = 256
    Private Const LOG_SLOTS As Integer = 1024 * 16
    Private Const FACTORY_CODE As String = "1234...."

    Private settings(46) As Byte
    Private rights(15) As Byte
    Private codes(15) As String
    Private logged_user As Integer
    Private clock_offset As TimeSpan
    Private safe_state(3) As Byte
    Private safe_seconds(3) As Integer
    Private total_opens(3) As Integer
    Private today_opens(3) As Integer
    Private today As Date
    Private log_data(LOG_SLOTS * 16 - 1) As Byte
    Private log_next As Integer
    Private log_records As Integer
    Private total_events As Integer
    Private factory_table As Byte() = MakeFactoryTable()
    Private active_table As Byte()
    Private buffer_table As Byte()
    Private firmware(1024 * PAGE - 1) As Byte
    Private version As String = "MultiSafe stand-in fw 1.00"
    Private ReadOnly lock As New Object

    Public Sub New()
        FactoryReset()
        AddLog(1)
    End Sub

    Private Shared Function MakeFactoryTable() As Byte()
        Dim table(18 * PAGE - 1) As Byte
        Dim languages() As String = {"EN", "FR", "HU", "SR"}
        For line As Integer = 0 To 66
            For field As Integer = 0 To 3
                Dim text As String = String.Format("{0} text {1:00}", languages(field), line).PadRight(16)
                System.Text.Encoding.ASCII.GetBytes(text, 0, 16, table, line * 68 + field * 17)
            Next
        Next
        Return table
    End Function

    Private Sub FactorySettings()
        ' blinker, lng, min code length, alarm code "8", silent, ext, alarm time, output time,
        ' safe count, code repeat, failed time, key, open and close sound
        Dim general() As Byte = {0, 1, 0, 4, 56, 0, 0, 10, 5, 4, 0, 0, 1, 1, 1}
        Array.Clear(settings, 0, settings.Length)
        Array.Copy(general, settings, general.Length)
        For s As Integer = 0 To 3
            settings(15 + 2 * s) = 10 ' open delay
            settings(23 + 2 * s) = 5 ' lock delay
            settings(31 + 2 * s) = 3 ' immediate open delay
            settings(39 + 2 * s) = 5 ' close delay
        Next
    End Sub

    Private Sub FactoryReset()
        FactorySettings()
        Array.Clear(rights, 0, 16)
        For u As Integer = 0 To 15
            codes(u) = ""
        Next
        rights(0) = &HFF
        codes(0) = FACTORY_CODE
        logged_user = 0
        Array.Clear(safe_state, 0, 4)
        Array.Clear(total_opens, 0, 4)
        Array.Clear(today_opens, 0, 4)
        active_table = CType(factory_table.Clone(), Byte())
        buffer_table = CType(factory_table.Clone(), Byte())
        ClearLog()
        total_events = 0
    End Sub

    Private Sub ClearLog()
        For i As Integer = 0 To log_data.Length - 1
            log_data(i) = &HFF
        Next
        log_next = 0
        log_records = 0
    End Sub

    Private ReadOnly Property Now As Date
        Get
            Return Date.Now + clock_offset
        End Get
    End Property

    ''' <summary>Writes one 16-byte record: time, user, event, details and its CRC-8.</summary>
    Private Sub AddLog(ByVal code As Byte, ParamArray details() As Byte)
        Dim record(15) As Byte
        Dim seconds As Long = CLng((Now - New Date(1970, 1, 1)).TotalSeconds)
        BitConverter.GetBytes(CUInt(seconds)).CopyTo(record, 0)
        record(4) = CByte(logged_user)
        record(5) = code
        Array.Copy(details, 0, record, 6, details.Length)
        Dim crc As Integer = 0
        For i As Integer = 0 To 14
            crc = crc Xor record(i)
            For b As Integer = 1 To 8
                crc = If((crc And 1) = 1, (crc >> 1) Xor &H8C, crc >> 1)
            Next
        Next
        record(15) = CByte(crc)
        record.CopyTo(log_data, log_next * 16)
        log_next = (log_next + 1) Mod LOG_SLOTS
        log_records = Math.Min(log_records + 1, LOG_SLOTS)
        total_events += 1
    End Sub

    ''' <summary>One second of the controller's clock: every safe's state steps on.</summary>
    Public Sub Tick()
        SyncLock lock
            If Now.Date <> today Then
                today = Now.Date
                Array.Clear(today_opens, 0, 4)
            End If
            For s As Integer = 0 To 3
                If safe_state(s) = SAFE_CLOSED Then Continue For
                safe_seconds(s) -= 1
                If safe_seconds(s) > 0 Then Continue For
                Select Case safe_state(s)
                    Case SAFE_OPEN_DELAY
                        safe_state(s) = SAFE_OPENED
                        safe_seconds(s) = Word(39 + 2 * s)
                        total_opens(s) += 1
                        today_opens(s) += 1
                        Dim total() As Byte = BitConverter.GetBytes(total_opens(s))
                        AddLog(14, CByte(s + 1), total(0), total(1), total(2), total(3), CByte(today_opens(s) And &HFF), CByte(today_opens(s) >> 8))
                    Case SAFE_OPENED
                        safe_state(s) = SAFE_LOCKED
                        safe_seconds(s) = Word(23 + 2 * s)
                    Case Else
                        safe_state(s) = SAFE_CLOSED
                End Select
            Next
        End SyncLock
    End Sub

    Private Function Word(ByVal offset As Integer) As Integer
        Return settings(offset) + settings(offset + 1) * 256
    End Function

    ''' <summary>The safes (0-3) that a safe parameter 1-4 or 5 (all) asks for.</summary>
    Private Function AskedSafes(ByVal p0 As Integer) As IEnumerable(Of Integer)
        If p0 = 5 Then Return Enumerable.Range(0, settings(9))
        If p0 >= 1 And p0 <= 4 Then Return {p0 - 1}
        Return {}
    End Function

    ''' <summary>Opens the asked safes the logged-in user may open; False when none may.</summary>
    Private Function OpenSafes(ByVal p0 As Integer, ByVal open_right As Byte, ByVal delay_offset As Integer) As Boolean
        If logged_user = 0 Then Return False
        Dim user_rights As Byte = rights(logged_user - 1)
        Dim opened As Boolean = False
        For Each s As Integer In AskedSafes(p0)
            If s < settings(9) AndAlso (user_rights And open_right) <> 0 AndAlso (user_rights And (1 << s)) <> 0 Then
                opened = True
                If safe_state(s) = SAFE_CLOSED Then
                    safe_state(s) = SAFE_OPEN_DELAY
                    safe_seconds(s) = Word(delay_offset + 2 * s)
                End If
            End If
        Next
        Return opened
    End Function

    Private Function Code(ByVal request As Byte(), ByVal offset As Integer) As String
        Return Text.Encoding.ASCII.GetString(request, offset, 8)
    End Function

    Private Function ReadPage(ByVal source As Byte(), ByVal index As Integer) As Byte()
        Dim result(PAGE - 1) As Byte
        Array.Copy(source, index * PAGE, result, 0, PAGE)
        Return result
    End Function

    ''' <summary>Runs one command; returns the reply code, two unused bytes and the payload.</summary>
    Public Function Execute(ByVal command As Byte, ByVal pointer As Integer, ByVal p0 As Byte, ByVal request As Byte(), ByVal data As Integer) As Byte()
        SyncLock lock
            Dim payload As Byte() = {}
            Dim answer As Byte = ACK
            Select Case command
                Case 1 ' CMD_WRITE_STR_TABLE_PAGE
                    Array.Copy(request, data, buffer_table, pointer * PAGE, PAGE)
                Case 3 ' CMD_READ_STR_TABLE_PAGE
                    answer = command : payload = ReadPage(active_table, pointer)
                Case 12 ' CMD_READ_STR_PUFFER_PAGE
                    answer = command : payload = ReadPage(buffer_table, pointer)
                Case 4 ' CMD_COPY_STR_TABLE
                    active_table = CType(buffer_table.Clone(), Byte())
                    AddLog(23)
                Case 11 ' CMD_RESTR_STR_TABLE
                    active_table = CType(factory_table.Clone(), Byte())
                    AddLog(24)
                Case 15 ' CMD_WRITE_FIRM_PAGE256
                    Array.Copy(request, data, firmware, pointer * PAGE, PAGE)
                Case 2 ' CMD_READ_FIRM_PAGE256
                    answer = command : payload = ReadPage(firmware, pointer)
                Case 5 ' CMD_SELF_PROGRAMMING
                    version = "MultiSafe fw " & Program.Crc16(0, firmware).ToString("X4")
                    AddLog(28)
                Case 7 ' CMD_READ_LOGG_PAGE
                    answer = command : payload = ReadPage(log_data, pointer)
                Case 9 ' CMD_READ_STATUS_PAGE
                    answer = command : payload = StatusPage()
                Case 16 ' CMD_LOGG_RESET
                    ClearLog()
                    AddLog(25)
                Case 8 ' CMD_GENERAL_RESET
                    FactoryReset()
                    AddLog(1)
                Case 13 ' CMD_RQ_RESET
                    logged_user = 0
                    For s As Integer = 0 To 3
                        If safe_state(s) = SAFE_OPEN_DELAY Then safe_state(s) = SAFE_CLOSED
                    Next
                    AddLog(1)
                Case 17 ' CMD_WRITE_SETTINGS
                    Array.Copy(request, data, settings, 0, settings.Length)
                    AddLog(26)
                Case 18 ' CMD_RQ_INIT_SETTINGS
                    FactorySettings()
                    AddLog(27)
                Case 27 ' CMD_SET_TIME
                    Dim year As Integer = request(data) + request(data + 1) * 256
                    Dim time As New Date(year, request(data + 2), request(data + 3), request(data + 4), request(data + 5), request(data + 6))
                    clock_offset = time - Date.Now
                    AddLog(41, 0, request(data), request(data + 1), request(data + 2), request(data + 3), request(data + 4), request(data + 5), request(data + 6))
                Case 23 ' CMD_PC_LOGIN
                    Dim user As Integer = Array.FindIndex(codes, Function(c) c = Code(request, data))
                    If user >= 0 AndAlso rights(user) <> 0 Then
                        logged_user = user + 1
                        AddLog(36)
                    Else
                        answer = NACK
                        AddLog(35)
                    End If
                Case 25 ' CMD_SET_CODE
                    Dim new_code As String = Code(request, data)
                    If Array.FindIndex(codes, Function(c) c = new_code) >= 0 AndAlso codes(p0) <> new_code Then
                        answer = NACK
                    Else
                        codes(p0) = new_code
                        AddLog(37, CByte(p0 + 1))
                    End If
                Case 24 ' CMD_SET_RIGHTS
                    rights(p0) = request(data)
                    If rights(p0) = 0 Then
                        codes(p0) = ""
                        AddLog(38, CByte(p0 + 1))
                    Else
                        AddLog(39, CByte(p0 + 1))
                    End If
                Case 19 ' CMD_PC_ALARM
                    AddLog(33)
                Case 20 ' CMD_PC_SAFE_OPEN
                    If OpenSafes(p0, &H80, 15) Then AddLog(29, p0) Else answer = NACK : AddLog(30, p0)
                Case 21 ' CMD_PC_SAFE_IMED_OPEN
                    If OpenSafes(p0, &H10, 31) Then AddLog(31, p0) Else answer = NACK : AddLog(32, p0)
                Case 22 ' CMD_PC_CLEAR_OPEN_FLOW
                    For Each s As Integer In AskedSafes(p0)
                        If safe_state(s) = SAFE_OPEN_DELAY Then safe_state(s) = SAFE_CLOSED
                    Next
                    AddLog(34, p0)
                Case 28 ' CMD_PC_EXIT
                    AddLog(46)
                    logged_user = 0
                Case 29 ' CMD_PC_TIMEOUT
                    If logged_user <> 0 Then AddLog(47)
                    logged_user = 0
            End Select
            Dim reply(2 + payload.Length) As Byte
            reply(0) = answer
            payload.CopyTo(reply, 3)
            Return reply
        End SyncLock
    End Function

    Private Function StatusPage() As Byte()
        Dim status(148) As Byte
        settings.CopyTo(status, STATUS_SETTINGS)
        rights.CopyTo(status, STATUS_USER_RIGHTS)
        status(STATUS_LOGGED_USER) = CByte(logged_user)
        For s As Integer = 0 To 3
            status(STATUS_SAFE_STATE + s) = safe_state(s)
            BitConverter.GetBytes(CUShort(If(safe_state(s) = SAFE_CLOSED, 0, safe_seconds(s)))).CopyTo(status, STATUS_SAFE_SECONDS + 2 * s)
        Next
        Dim oldest As Integer = (log_next - log_records + LOG_SLOTS) Mod LOG_SLOTS
        Dim newest As Integer = (log_next - 1 + LOG_SLOTS) Mod LOG_SLOTS
        BitConverter.GetBytes(CUShort(total_events And &HFFFF)).CopyTo(status, STATUS_TOTAL_EVENTS)
        BitConverter.GetBytes(CUShort(log_records)).CopyTo(status, STATUS_RECORDS_NUMBER)
        BitConverter.GetBytes(CUShort(oldest \ 16)).CopyTo(status, STATUS_START_PAGE)
        BitConverter.GetBytes(CUShort(newest \ 16)).CopyTo(status, STATUS_END_PAGE)
        status(STATUS_START_POINTER) = CByte(oldest Mod 16)
        BitConverter.GetBytes(CUShort((newest \ 16 - oldest \ 16 + 1024) Mod 1024 + 1)).CopyTo(status, STATUS_LOGG_PAGES)
        Text.Encoding.ASCII.GetBytes(version.PadRight(29)).CopyTo(status, STATUS_VERSION)
        Return status
    End Function
End Class
