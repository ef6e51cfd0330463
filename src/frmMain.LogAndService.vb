' Form logic for a controller on a serial port and for the files that go with it. String tables
' are loaded from .mst files into a grid and the byte buffer str_table_data, the event log is read
' from the device page by page and saved as a semicolon-separated file, and single commands such
' as reset and self-programming are sent. Every device exchange builds a packet with
' SetPacket_DevMes, sends it with SendCommPort, busy-waits with Application.DoEvents, reads a
' fixed-length reply with GetSerialData and judges it with RecivingProccess. The log read and
' Get_Status retry up to My.Settings.ActionRepeatNumber times and share CommPort_Free_Flag as a
' busy marker: each returns at once while it is False and sets it back to True when done.
' claSecondsToDate turns a count of seconds since 1970 into a timedate, using claDST for the
' summer-time hour, and DoCrc8 keeps a running Dallas/Maxim CRC-8 in the crc8 field.
#Region "Imports"

Imports System
Imports System.IO
Imports System.IO.Ports
Imports System.Threading
Imports System.IO.IsolatedStorage
Imports Microsoft.VisualBasic


Imports System.Windows
Imports System.Drawing
Imports Microsoft.VisualBasic.ApplicationServices

#End Region


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Byte count that Get_Status asks GetSerialData for when it reads the status-page reply.
    ''' </summary>
    Public Const LEN_STATUS_PAGE As Integer = 166

    ''' <summary>
    ''' Command codes passed to SetPacket_DevMes as the command byte of a packet.
    ''' </summary>
    Public Const CMD_READ_LOGG_PAGE As Integer = 7
    Public Const CMD_READ_STATUS_PAGE As Integer = 9
    Public Const CMD_RQ_RESET As Integer = 13
    Public Const CMD_PC_LOGIN As Integer = 23
    Public Const CMD_SET_RIGHTS As Integer = 24
    Public Const CMD_SET_CODE As Integer = 25

    ''' <summary>
    ''' Running CRC value for DoCrc8: each call folds one byte into it and leaves the new value here
    ''' for the next call.
    ''' </summary>
    Public crc8 As Byte

    ''' <summary>
    ''' The page range read by cmd_read_SafeLogg_Click. When start_page is greater than end_page,
    ''' the read wraps past MAX_LOGGPAGES - 1 back to page 0. The log is processed only if the
    ''' number of pages read equals logg_pages.
    ''' </summary>
    Public end_page As UInt16
    Public start_page As UInt16
    Public start_pointer As UInt16
    Public logg_pages As UInt16

    ''' <summary>
    ''' Copied from Activity_Counter_Setting once per page read and once per row saved during long
    ''' operations.
    ''' </summary>
    Public Activity_Counter As UInt16

    ''' <summary>
    ''' RqTime_Setting is the GetConnect_Timer interval used after a failed status read.
    ''' No_Answer_Flag is set just before Application.Exit when the user declines to retry.
    ''' </summary>
    Dim Activity_Counter_Setting As UInt32
    Dim RqTime_Setting As UInt32
    Dim No_Answer_Flag As Boolean

#Region " cmd_LoadFromFile_Click   "
    ''' <summary>
    ''' Loads a .mst file. The first line must contain the header text, followed by up to 67
    ''' (SRT_TABLE_LINE) comma-separated rows of four 16-character texts.
    ''' </summary>
    Private Sub cmd_LoadFromFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_LoadFromFile.Click
        Dim OpenFileDialog1 As New OpenFileDialog()
        OpenFileDialog1.Filter = "MultiSafe Controller Lngs String Table Files|*.mst|All files|*.*"
        OpenFileDialog1.FilterIndex = 1
        OpenFileDialog1.RestoreDirectory = True

        ' The grid and both buttons stay disabled while the file is read and are enabled again
        ' only at the end of a successful load, so any early exit below leaves them disabled.
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            DataGridView1.Enabled = False
            cmd_SaveToFile.Enabled = False
            cmd_DownLoad_Str_Table.Enabled = False

            Dim db_str() As String

            Dim sor As String
            Dim _sr As IO.StreamReader
            _sr = New IO.StreamReader(OpenFileDialog1.FileName)
            If _sr Is Nothing = True Then
                _sr.Close()
                lbl_Status_Message.Text = LanguageString(6, LCID_)
                Exit Sub
            End If

            Dim fejlec As String = _sr.ReadLine
            ' The first line only has to contain the marker text somewhere in it. An empty file
            ' gives Nothing here and is rejected as well.
            If fejlec Is Nothing OrElse fejlec.Contains(" *** MultiSafe Controller String Table for Languages *** ") = False Then
                LoggerWrite(Color.Pink, "String Table File is not valid !", OpenFileDialog1.FileName)
                _sr.Close()
                MsgBox(OpenFileDialog1.FileName + vbCrLf + "This is not valid Sring Table file!", MsgBoxStyle.Critical)
                Exit Sub
            End If
            DataGridView1.Rows.Clear()
            ' Reallocating zero-fills the buffer, so the byte after each 16-character field
            ' (offsets 16, 33, 50 and 67 of a row) stays 0 as its terminator, and rows after the
            ' last line read stay all zero.
            ReDim str_table_data(PAGE_SIZE * STR_TABLE_PAGES - 1)
            ' Reading stops at end of file or once the grid holds SRT_TABLE_LINE rows. Any further
            ' lines are ignored.
            Do While ((_sr.Peek() >= 0) And (DataGridView1.RowCount < SRT_TABLE_LINE))
                sor = _sr.ReadLine
                ' A line with fewer than four comma-separated fields makes db_str(3) throw, which
                ' lands in the Catch and ends the load.
                db_str = sor.Split(","c)
                Try
                    DataGridView1.Rows.Add(db_str(0), db_str(1), db_str(2), db_str(3))
                    ' Row r takes 68 bytes from r*68: four 17-byte slots at +0, +17, +34 and +51,
                    ' each holding 16 text bytes and the zero byte. RowCount - 1 is the row just
                    ' added, so the third line goes to bytes 136, 153, 170 and 187. BlockCopy
                    ' always copies 16 bytes, so a field shorter than 16 characters throws and a
                    ' longer one is cut.
                    Buffer.BlockCopy(ConvertStingToArray(db_str(0)), 0, str_table_data, (DataGridView1.RowCount - 1) * 68 + 0, 16)
                    Buffer.BlockCopy(ConvertStingToArray(db_str(1)), 0, str_table_data, (DataGridView1.RowCount - 1) * 68 + 17, 16)
                    Buffer.BlockCopy(ConvertStingToArray(db_str(2)), 0, str_table_data, (DataGridView1.RowCount - 1) * 68 + 34, 16)
                    Buffer.BlockCopy(ConvertStingToArray(db_str(3)), 0, str_table_data, (DataGridView1.RowCount - 1) * 68 + 51, 16)
                Catch ex As Exception
                    LoggerWrite(Color.Pink, "Load String Table error:", ex.Message)
                    _sr.Close()
                    lbl_Status_Message.Text = LanguageString(6, LCID_)
                    Exit Sub
                End Try


            Loop
            _sr.Close()

            LoggerWrite(Color.Yellow, "Load String Table file:", OpenFileDialog1.FileName)
            lbl_Status_Message.Text = LanguageString(5, LCID_)
            DataGridView1.Enabled = True
            DataGridView1.Visible = True
            cmd_SaveToFile.Enabled = True
            cmd_DownLoad_Str_Table.Enabled = True
        End If
    End Sub
#End Region


    ''' <summary>
    ''' Maps each character to one byte through Asc, so the array is exactly as long as the string,
    ''' and an empty string gives an empty array. A character whose Asc value is outside 0 to 255
    ''' makes CByte throw.
    ''' </summary>
    Public Function ConvertStingToArray(ByVal adat As String) As Byte()
        Dim _aRetVal As Byte()
        Dim DB As Integer

        Dim _array As Char() = adat.ToCharArray()
        ReDim _aRetVal(_array.Length - 1)
        For DB = 0 To (_array.Length - 1)
            _aRetVal(DB) = CByte(Asc(_array(DB)))
        Next

        Return _aRetVal

    End Function


    ''' <summary>
    ''' Keeps str_table_data in step with a grid edit by writing the new text into the same
    ''' 68-byte-row, 17-byte-slot layout that the file loader fills.
    ''' </summary>
    Private Sub DataGridView1_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        Dim db As Integer
        Dim str As String
        ' A cell with no value or only whitespace becomes the 16-character _EMPTY_ placeholder, so
        ' every slot keeps 16 printable bytes.
        If DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value Is Nothing Then
            DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = "    _EMPTY_     "
            str = "    _EMPTY_     "
        Else
            str = DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value.ToString()
        End If
        If Trim(str) = "" Then
            DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = "    _EMPTY_     "
            str = "    _EMPTY_     "
        End If
        ' The text is padded or cut to 16 characters, in the cell too, so that Save as writes fields
        ' that load back.
        str = Mid(str + Space(16), 1, 16)
        DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = str
        ' Seventeen bytes (indexes 0 to 16), so the terminating zero of the slot is rewritten
        ' together with the text.
        Dim _sor(16) As Byte

        For db = 0 To 15
            _sor(db) = CByte(Asc(Mid(str, db + 1, 1)))
        Next
        _sor(16) = 0

        ' Offset is row*68 + column*17. For example, row 1, column 2 writes bytes 102 to 118. Only
        ' columns 0 to 3 fall inside one row.
        Buffer.BlockCopy(_sor, 0, str_table_data, (e.RowIndex) * 68 + e.ColumnIndex * 17, 17)
        ' The coral background marks the cell as edited.
        DataGridView1.Rows(e.RowIndex).Cells(e.ColumnIndex).Style.BackColor = Color.LightCoral
    End Sub


#Region "cmd_read_SafeLogg_Click"

    ''' <summary>
    ''' Reads the event log one page at a time, retrying each page, then hands all pages to
    ''' Proccess_EventLogg. The tab control is disabled for the whole read.
    ''' </summary>
    Private Sub cmd_read_SafeLogg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_read_SafeLogg.Click
        Dim PageCounter As UInt16
        Dim Send_Okay As Boolean
        Dim idopont_jav As Boolean = False
        Dim start_page_num As Integer
        Dim end_page_num As Integer

        ' Another exchange holds the port, so nothing is started.
        If CommPort_Free_Flag = False Then Exit Sub

        TabControl1.Enabled = False

        ' Used first as the packet buffer for SetPacket_DevMes and then replaced by each reply
        ' from GetSerialData.
        Dim FrameSending(PAGE_SIZE + LEN_ACK) As Byte
        Dim command As Byte = CMD_READ_LOGG_PAGE
        recived_data = New Byte() {}
        ' Init Event Logg
        DataGridView_SafeLogg.Enabled = False
        DataGridView_SafeLogg.RowsDefaultCellStyle.ForeColor = SystemColors.GrayText
        cmd_SaveLogg.Enabled = False
        ' Setting up progress bar
        lbl_Status_Message.Text = LanguageString(24, LCID_)
        ' The bar's maximum is logg_pages, which matches the PageCounter test after the loop.
        ToolStripProgressBar1.Maximum = logg_pages
        ToolStripProgressBar1.Value = 0
        ToolStripProgressBar1.Visible = True
        lbl_RxT.Visible = True
        lbl_TxT.Visible = True
        PageCounter = 0
        ' Local copies move through the range, so start_page and end_page keep their values for
        ' the wrap test inside the loop.
        start_page_num = start_page
        end_page_num = end_page
        idopont_jav = False
        Do

            ' Each page re-arms CommPort_Free_Timer with CommPort_Free_Time_Setting seconds and
            ' marks the port busy.
            CommPort_Free_Timer.Stop()
            CommPort_Free_Timer.Interval = CommPort_Free_Time_Setting * 1000
            CommPort_Free_Flag = False ' Characters have been received in the acceptance buffer
            CommPort_Free_Timer.Start()

            ' Each page gets its own full set of ActionRepeatNumber attempts.
            Dim cmd_repeat_counter As UInt32 = My.Settings.ActionRepeatNumber
            Dim Ack_Okay As Boolean = False
            Do
                Dim watch = New Stopwatch()
                watch.Start()
                ' The busy-wait with DoEvents keeps the form responsive during the ACK_TIME pause
                ' before every send.
                While watch.ElapsedMilliseconds < ACK_TIME 'if a longer
                    Application.DoEvents()      ' value is needed
                End While
                watch.Stop()

                If CommPort.IsOpen = False Then
                    Exit Do
                End If
                ' The page number goes out as a high byte Fix(n/256) and a low byte n Mod 256.
                ' Page 300, for example, is sent as 1 and 44.
                Send_Okay = SendCommPort(SetPacket_DevMes(start_page_num, 1, &HE0, command, Fix(start_page_num / 256), start_page_num Mod 256, 0, FrameSending))

                If Send_Okay = False Then Exit Do

                ' Start resumes the stopwatch without resetting it, so this wait ends once the
                ' total since the first wait reaches PAGE_RW_TIME.
                watch.Start()
                While watch.ElapsedMilliseconds < PAGE_RW_TIME 'if a longer
                    Application.DoEvents()      ' value is needed
                End While
                watch.Stop()

                LoggerWrite(Color.Yellow, "Send command:", "CMD_READ_LOGG_PAGE = " + (start_page_num + 1).ToString + " / " + logg_pages.ToString + " / repeat: " + CStr(My.Settings.ActionRepeatNumber - cmd_repeat_counter))

                Try
                    ' Expects a full page reply of LEN_LOGG_PAGE bytes. RecivingProccess below is
                    ' given the page number together with the frame.
                    FrameSending = GetSerialData(LEN_LOGG_PAGE)
                Catch ex As Exception
                    LoggerWrite(Color.Pink, "No Command Ack!", " repeat: " + CStr(My.Settings.ActionRepeatNumber - cmd_repeat_counter))
                End Try

                cmd_repeat_counter = cmd_repeat_counter - 1
                Ack_Okay = RecivingProccess(FrameSending, start_page_num)

            Loop While (Ack_Okay = False) And (cmd_repeat_counter > 0)
            ' A page that no attempt got accepted (no answer, a failed send or a closed port) stops
            ' the whole read, and processing is then skipped because PageCounter no longer equals
            ' logg_pages.
            If Ack_Okay Then
                LoggerWrite(Color.LimeGreen, "Command Ack: OK!", "")
            Else
                LoggerWrite(Color.Pink, "No Command Ack! ", " Exit !")
                ' Restore form control status 
                lbl_Status_Message.Text = LanguageString(4, LCID_)
                Exit Do
            End If

            ' Wrapped log: the range first runs to MAX_LOGGPAGES - 1. When that page is done,
            ' start_page_num becomes -1 (0 after the increment) and the end becomes end_page.
            ' idopont_jav stops the end from being pushed back to the top again. With start_page =
            ' MAX_LOGGPAGES - 2 and end_page = 1, the pages read are MAX-2, MAX-1, 0 and 1. Equal
            ' start and end read exactly one page.
            If start_page <> end_page Then
                If (start_page > end_page) And (start_page_num = MAX_LOGGPAGES - 1) Then
                    start_page_num = -1
                    end_page_num = end_page
                    idopont_jav = True
                End If
                If (start_page > end_page) And (idopont_jav = False) Then end_page_num = MAX_LOGGPAGES - 1
            End If

            start_page_num = start_page_num + 1
            PageCounter = PageCounter + 1 'increase of progress bar display
            ToolStripProgressBar1.Value = PageCounter

            ' Counts as activity on every page, as cmd_SaveLogg_Click does on every row.
            Activity_Counter = Activity_Counter_Setting

        Loop While start_page_num <= end_page_num

        ToolStripProgressBar1.Visible = False
        lbl_RxT.Visible = False
        lbl_TxT.Visible = False
        If PageCounter = logg_pages Then
            ' A positive return means the pages were turned into grid rows, and the grid and Save
            ' button are enabled. Otherwise only the error status text is shown.
            If Proccess_EventLogg(logg_pages, start_pointer) > 0 Then
                DataGridView_SafeLogg.RowsDefaultCellStyle.ForeColor = SystemColors.ControlText
                lbl_Status_Message.Text = LanguageString(5, LCID_)
                cmd_SaveLogg.Enabled = True
                DataGridView_SafeLogg.Enabled = True
                DataGridView_SafeLogg.Visible = True
            Else
                lbl_Status_Message.Text = LanguageString(6, LCID_)
            End If
        End If
        ' Reached after a full read and after any early Exit Do, so the port is always released
        ' here.
        CommPort_Free_Flag = True
        CommPort_Free_Timer.Stop()
        TabControl1.Enabled = True

    End Sub
#End Region

#Region "claSecondsToDate"
    ''' <summary>
    ''' Converts seconds since 1970-01-01 00:00:00 into a timedate. When rq_dst is set and the
    ''' result falls in summer time, it adds one hour. Example: z = 0 gives 1970-01-01 00:00:00.
    ''' </summary>
    Public Function claSecondsToDate(ByVal z As Int64, ByVal rq_dst As Boolean) As timedate
        Dim DaysUntilEndOfPreviousMonth(13) As Integer
        Dim righttimedate_date As Object
        Dim YearLength As Integer
        Dim DayOfYear As Integer
        Dim DayInMonth As Integer
        Dim Past_dst As Boolean
        Dim Rest As Long

        Dim timedate_br As New timedate

        ' Entry m is the number of days before month m in a non-leap year. A leap year adds 1 for
        ' months after February.
        DaysUntilEndOfPreviousMonth(0) = 0
        DaysUntilEndOfPreviousMonth(1) = 0
        DaysUntilEndOfPreviousMonth(2) = 31
        DaysUntilEndOfPreviousMonth(3) = 59
        DaysUntilEndOfPreviousMonth(4) = 90
        DaysUntilEndOfPreviousMonth(5) = 120
        DaysUntilEndOfPreviousMonth(6) = 151
        DaysUntilEndOfPreviousMonth(7) = 181
        DaysUntilEndOfPreviousMonth(8) = 212
        DaysUntilEndOfPreviousMonth(9) = 243
        DaysUntilEndOfPreviousMonth(10) = 273
        DaysUntilEndOfPreviousMonth(11) = 304
        DaysUntilEndOfPreviousMonth(12) = 334
        DaysUntilEndOfPreviousMonth(13) = 365

        ' Values above 3153600000 are treated as 0, which gives 1970-01-01 00:00:00.
        If z > 3153600000.0 Then
            Rest = 0
        Else
            Rest = z
        End If

        Past_dst = False
        Do
            If Past_dst Then
                Rest = z + 3600
            End If
            ' Splits the count into seconds, minutes and hours. What remains in Quotient is whole
            ' days.
            Dim Quotient As Long = Fix(Rest / 60)
            timedate_br.second = Rest - 60 * Quotient
            Rest = Fix(Quotient / 60)
            timedate_br.minute = Quotient - 60 * Rest

            Quotient = Fix(Rest / 24)
            timedate_br.hour = Rest - 24 * Quotient

            ' Adding 731 days (1968 and 1969) counts from 1968, a leap year, so every 1461-day
            ' block starts with a leap year and (year And 3) = 0 marks one. For day 0: Rest =
            ' 2924, year = 2 and DayOfYear = (2924 - 2922) / 4 = 0.
            Rest = 4 * (Quotient + 731)

            timedate_br.year = Fix(Rest / 1461)

            DayOfYear = Fix((Rest - 1461 * timedate_br.year) / 4)

            ' Searches down from December for the last month whose start is not after DayOfYear.
            ' For DayOfYear 59 in a leap year, March starts at 60, so February is found and the
            ' day is 59 - 31 + 1 = 29. In a non-leap year the result is March 1.
            timedate_br.month = 13
            Do
                timedate_br.month = timedate_br.month - 1
                If (timedate_br.month > 2) And ((timedate_br.year And 3) = 0) Then
                    DayInMonth = 1
                Else
                    DayInMonth = 0
                End If

                YearLength = DaysUntilEndOfPreviousMonth(timedate_br.month) + DayInMonth
            Loop While (DayOfYear < YearLength)

            timedate_br.day = DayOfYear - YearLength + 1
            If timedate_br.day = 0 Then timedate_br.day = 1


            ' Both branches add 1968 to the 1968-based count, so 2 gives 1970 and 40 gives 2008.
            If timedate_br.year < 32 Then
                timedate_br.year = timedate_br.year + 68 + 1900
            Else
                timedate_br.year = timedate_br.year + (-32) + 2000
            End If

            ' The date is rebuilt as a text string for claDST. If that time is in summer time, the
            ' loop runs a second pass from z + 3600 and then stops, so at most one hour is added.
            If rq_dst Then
                righttimedate_date = CStr(DateSerial(timedate_br.year, timedate_br.month, timedate_br.day)) + _
                  " " + _
                  CStr(TimeSerial(timedate_br.hour, timedate_br.minute, timedate_br.second))
            Else
                Exit Do
            End If

            If Past_dst Then Exit Do

            If claDST(righttimedate_date) Then
                Past_dst = True
            Else
                Exit Do
            End If
        Loop
        claSecondsToDate = timedate_br
    End Function
#End Region

    ' Daylight saving time

#Region "claDST"
    ''' <summary>
    ''' Decides summer time from month, day, weekday and hour. The change falls on the last Sunday
    ''' of March (from 02:00) and of October.
    ''' </summary>
    Public Function claDST(ByVal datum_formatum As Object) As Boolean
        Dim wkdif As Object
        ' 0 for Sunday up to 6 for Saturday.
        wkdif = Weekday(datum_formatum, FirstDayOfWeek.Sunday) - 1
        If Month(datum_formatum) < 3 Or Month(datum_formatum) > 10 Then
            claDST = False
        ElseIf Month(datum_formatum) > 3 And Month(datum_formatum) < 10 Then
            claDST = True
        ElseIf Month(datum_formatum) = 3 Then
            ' Day - wkdif is the most recent Sunday. If it is before the 25th, the last Sunday of
            ' the month is still to come. Wednesday 27 March gives 27 < 28, which is not yet
            ' summer time because the last Sunday is the 31st.
            If Day(datum_formatum) < wkdif + 25 Then
                claDST = False
            ElseIf wkdif > 0 Then
                ' Past the last Sunday. Otherwise today is that Sunday, and summer time starts at
                ' 02:00.
                claDST = True
            ElseIf Hour(datum_formatum) >= 2 Then
                claDST = True
            Else
                claDST = False
            End If
        Else
            ' October mirrors March: before the last Sunday it is still summer time, after it it
            ' is not, and on that Sunday it ends at 02:00 (the hour given is standard time).
            If Day(datum_formatum) < wkdif + 25 Then
                claDST = True
            ElseIf wkdif > 0 Then
                claDST = False
            Else
                claDST = Hour(datum_formatum) < 2
            End If

        End If
    End Function

#End Region


#Region "cmd_SaveLogg_Click"
    ''' <summary>
    ''' Writes the event-log grid to a text file with one semicolon-terminated line per row.
    ''' </summary>
    Private Sub cmd_SaveLogg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_SaveLogg.Click
        Dim sfd As New SaveFileDialog
        Dim db As Integer
        sfd.Filter = "MultiSafe Event logg Files|*.log|All files|*.*"
        sfd.FilterIndex = 1
        sfd.ShowDialog()
        ' A cancelled dialog leaves FileName empty.
        If sfd.FileName = "" Then Exit Sub
        TabControl1.Enabled = False
        ' Setting up progress bar
        lbl_Status_Message.Text = LanguageString(23, LCID_)
        ToolStripProgressBar1.Maximum = DataGridView_SafeLogg.RowCount
        ToolStripProgressBar1.Value = 0
        ToolStripProgressBar1.Visible = True
        Dim FirstChIn As TextWriter = Nothing
        Try
            FirstChIn = New StreamWriter(sfd.FileName)
            ' Layout is a marker line, then the five column headers, then one line per row. Every
            ' field, the last one included, is followed by a semicolon.
            FirstChIn.Write(" *** MultiSafe Event Logg *** ")
            FirstChIn.WriteLine()
            FirstChIn.Write(DataGridView_SafeLogg.Columns(0).HeaderText + ";")
            FirstChIn.Write(DataGridView_SafeLogg.Columns(1).HeaderText + ";")
            FirstChIn.Write(DataGridView_SafeLogg.Columns(2).HeaderText + ";")
            FirstChIn.Write(DataGridView_SafeLogg.Columns(3).HeaderText + ";")
            FirstChIn.Write(DataGridView_SafeLogg.Columns(4).HeaderText + ";")
            FirstChIn.WriteLine()
            For db = 0 To DataGridView_SafeLogg.RowCount - 1
                ' A cell with no value throws here, and the catch closes the file and reports a save
                ' error.
                FirstChIn.Write(DataGridView_SafeLogg.Rows(db).Cells(0).Value.ToString() + ";")
                FirstChIn.Write(DataGridView_SafeLogg.Rows(db).Cells(1).Value.ToString() + ";")
                FirstChIn.Write(DataGridView_SafeLogg.Rows(db).Cells(2).Value.ToString() + ";")
                FirstChIn.Write(DataGridView_SafeLogg.Rows(db).Cells(3).Value.ToString() + ";")
                FirstChIn.Write(DataGridView_SafeLogg.Rows(db).Cells(4).Value.ToString() + ";")
                FirstChIn.WriteLine()
                ' Value ends at RowCount - 1, which stays within the maximum. DoEvents keeps the
                ' form repainting during long saves.
                ToolStripProgressBar1.Value = db
                Activity_Counter = Activity_Counter_Setting
                Application.DoEvents()
            Next
            FirstChIn.Close()
            ToolStripProgressBar1.Visible = False
            TabControl1.Enabled = True
            lbl_Status_Message.Text = LanguageString(5, LCID_)
        Catch ex As Exception
            If FirstChIn IsNot Nothing Then FirstChIn.Close()
            LoggerWrite(Color.Pink, "Save File Error:", ex.Message)
            lbl_Status_Message.Text = LanguageString(6, LCID_)
            ToolStripProgressBar1.Visible = False
            TabControl1.Enabled = True
        End Try
    End Sub
#End Region


    Private Sub cmd_make_tds_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_make_tds.Click
        Make_TDS_File()
    End Sub


    ''' <summary>
    ''' Sends CMD_SELF_PROGRAMMING in a single attempt with no retry loop, then waits ACK_TIME and
    ''' reads a LEN_ACK-byte acknowledgement.
    ''' </summary>
    Private Sub cmd_UpdateFirmWare_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_UpdateFirmWare.Click
        Dim Send_Okay As Boolean
        Dim datagram_len As UInt16
        Dim reciving_data As Byte()

        datagram_len = LEN_ACK
        Dim FrameSending As Byte()
        ReDim FrameSending(15)

        Send_Okay = SendCommPort(SetPacket_DevMes(0, 1, &HE0, CMD_SELF_PROGRAMMING, 0, 0, 0, FrameSending))
        LoggerWrite(Color.Yellow, "Send command:", "CMD_SELF_PROGRAMMING")

        ReDim reciving_data(datagram_len)
        Dim watchs = New Stopwatch()
        watchs.Start()
        While watchs.ElapsedMilliseconds < ACK_TIME 'if a longer
            Application.DoEvents()      ' value is needed
        End While
        watchs.Stop()
        reciving_data = GetSerialData(datagram_len)
        If RecivingProccess(reciving_data, 0) Then
            LoggerWrite(Color.LimeGreen, "Command Ack: OK!", "")
            ' Restore form control status 
            lbl_Status_Message.Text = LanguageString(5, LCID_)
        Else
            LoggerWrite(Color.Pink, "No Command Ack!", "")
            ' Restore form control status 
            lbl_Status_Message.Text = LanguageString(6, LCID_)
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Sends CMD_RQ_RESET in a single attempt with no retry loop, then waits ACK_TIME and judges
    ''' the LEN_ACK-byte reply with RecivingProccess.
    ''' </summary>
    Private Sub cmd_Send_Reset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Send_Reset.Click
        Dim Send_Okay As Boolean
        Dim datagram_len As UInt16
        Dim reciving_data As Byte()

        datagram_len = LEN_ACK
        Dim FrameSending As Byte()
        ReDim FrameSending(15)

        Send_Okay = SendCommPort(SetPacket_DevMes(0, 1, &HE0, CMD_RQ_RESET, 0, 0, 0, FrameSending))
        LoggerWrite(Color.Yellow, "Send command:", "CMD_RQ_RESET")

        ReDim reciving_data(datagram_len)
        Dim watchs = New Stopwatch()
        watchs.Start()
        While watchs.ElapsedMilliseconds < ACK_TIME 'if a longer
            Application.DoEvents()      ' value is needed
        End While
        watchs.Stop()
        reciving_data = GetSerialData(datagram_len)
        If RecivingProccess(reciving_data, 0) Then
            LoggerWrite(Color.LimeGreen, "Command Ack: OK!", "")
            ' Restore form control status 
            lbl_Status_Message.Text = LanguageString(5, LCID_)
        Else
            LoggerWrite(Color.Pink, "No Command Ack!", "")
            ' Restore form control status 
            lbl_Status_Message.Text = LanguageString(6, LCID_)
            Exit Sub
        End If
    End Sub


#Region "cmd_Save_ResStr_Click"
    ''' <summary>
    ''' Dumps the two built-in string arrays into LogStr.res and LngStr.res in the current
    ''' directory. Each array row becomes one line, and every value is followed by a comma.
    ''' </summary>
    Private Sub cmd_Save_ResStr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Save_ResStr.Click
        Dim DB1, DB2 As Integer
        Dim xstr As String
        xstr = " *** MultiSafeToolkit Log String Table *** " + vbCrLf
        For DB1 = 0 To DefLogString.GetUpperBound(0)
            For DB2 = 0 To DefLogString.GetUpperBound(1)
                xstr = xstr + DefLogString(DB1, DB2) + ","
            Next
            xstr = xstr + vbCrLf
        Next

        ' Any earlier file of the same name is removed before it is written again.
        If My.Computer.FileSystem.FileExists("LogStr.res") Then My.Computer.FileSystem.DeleteFile("LogStr.res")


        Try
            My.Computer.FileSystem.WriteAllText("LogStr.res", xstr, False)
            lbl_Status_Message.Text = LanguageString(5, LCID_)
        Catch ex As Exception
            LoggerWrite(Color.Pink, "Save File Error:", ex.Message)
            lbl_Status_Message.Text = LanguageString(6, LCID_)
        End Try

        xstr = " *** MultiSafeToolkit Language String Table *** " + vbCrLf
        For DB1 = 0 To DefLanguageString.GetUpperBound(0)
            For DB2 = 0 To DefLanguageString.GetUpperBound(1)
                xstr = xstr + DefLanguageString(DB1, DB2) + ","
            Next
            xstr = xstr + vbCrLf
        Next

        If My.Computer.FileSystem.FileExists("LngStr.res") Then My.Computer.FileSystem.DeleteFile("LngStr.res")


        Try
            My.Computer.FileSystem.WriteAllText("LngStr.res", xstr, False)
            ' This status overwrites the one set for LogStr.res, so only the second write's result
            ' stays visible.
            lbl_Status_Message.Text = LanguageString(5, LCID_)
        Catch ex As Exception
            LoggerWrite(Color.Pink, "Save File Error:", ex.Message)
            lbl_Status_Message.Text = LanguageString(6, LCID_)
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' While a progress bar is showing, the status message is kept. Afterwards the label is
    ''' cleared, the port label shows again, and a pending GetConnect request runs Get_Status.
    ''' </summary>
    Private Sub StatusMessage_Time_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatusMessage_Time.Tick
        If ToolStripProgressBar1.Visible = True Then
            StatusMessage_Time.Start()
        Else
            StatusMessage_Time.Stop()
            StatusMessage_Time.Interval = My.Settings.StatusMessage_Time * 1000
            lbl_Status_Message.Visible = False
            lbl_CommPort.Visible = True
            lbl_Status_Message.Text = ""
            If GetConnect = True Then Get_Status()
        End If
    End Sub

    ''' <summary>
    ''' Filled once per form instance from the shared builder, and used as the lookup table for
    ''' DoCrc8.
    ''' </summary>
    Dim dscrc_table() As Byte = Make_Dscrc_Table()

    ''' <summary>
    ''' The Dallas/Maxim CRC-8 (x^8 + x^5 + x^4 + 1, bit-reversed &amp;H8C) of every byte value.
    ''' </summary>
    Private Shared Function Make_Dscrc_Table() As Byte()
        ' Each entry shifts the byte right eight times and XORs in &H8C whenever the bit shifted
        ' out was 1.
        Dim table(255) As Byte
        For n As Integer = 0 To 255
            Dim crc As Integer = n
            For b As Integer = 1 To 8
                ' For n = 1, the eight steps give &H8C, &H46, &H23, &H9D, &HC2, &H61, &HBC and
                ' finally table(1) = &H5E.
                If (crc And 1) = 1 Then crc = (crc >> 1) Xor &H8C Else crc >>= 1
            Next
            table(n) = CByte(crc)
        Next
        Return table
    End Function

#Region "DoCrc8"
    ''' <summary>
    ''' Folds one byte into the running crc8 through the table. The caller resets crc8 before the
    ''' first byte of a message. Starting from crc8 = 0, DoCrc8(1) returns &amp;H5E.
    ''' </summary>
    Public Function DoCrc8(ByVal x As Byte) As Byte
        crc8 = dscrc_table(crc8 Xor x)
        Return crc8
    End Function
#End Region

#Region "Get_Status"

    ''' <summary>
    ''' Reads the device status page with retries. On success it unlocks the string-table and
    ''' settings controls and runs Main_Timer. On failure it asks the user whether to keep trying or
    ''' to exit.
    ''' </summary>
    Sub Get_Status()
        Dim Send_Okay As Boolean
        Dim datagram_len As UInt16
        Dim cmd_repeat_counter As UInt32
        Dim Ack_Okay As Boolean

        ' Runs only while no other exchange holds the port and the port is open.
        If CommPort_Free_Flag = False Then Exit Sub
        If CommPort.IsOpen = False Then Exit Sub

        Dim FrameSending As Byte()
        ReDim FrameSending(0)
        Dim command As Byte = CMD_READ_STATUS_PAGE
        recived_data = New Byte() {}

        Init_Status()


        ' The status reply is LEN_STATUS_PAGE bytes, and STATUS_PAGE_READ_TIME is its wait.
        datagram_len = LEN_STATUS_PAGE

        ' Init Event Logg
        DataGridView_SafeLogg.Enabled = False
        cmd_SaveLogg.Enabled = False
        lbl_Status_Message.Text = LanguageString(33, LCID_)


        ' Setting up progress bar
        ToolStripProgressBar1.Maximum = 1
        ToolStripProgressBar1.Value = 0
        ToolStripProgressBar1.Visible = True
        lbl_RxT.Visible = True
        lbl_TxT.Visible = True

        cmd_repeat_counter = My.Settings.ActionRepeatNumber
        Do
            CommPort_Free_Timer.Stop()
            CommPort_Free_Timer.Interval = CommPort_Free_Time_Setting * 1000
            CommPort_Free_Flag = False ' Characters have been received in the acceptance buffer
            CommPort_Free_Timer.Start()

            Dim watch = New Stopwatch()
            watch.Start()
            While watch.ElapsedMilliseconds < ACK_TIME 'if a longer
                Application.DoEvents()      ' value is needed
            End While
            watch.Stop()

            ' Exit Do leaves Ack_Okay False, so a closed port or failed send goes to the no-answer
            ' dialog below.
            If CommPort.IsOpen = False Then
                Exit Do
            End If

            Send_Okay = SendCommPort(SetPacket_DevMes(0, 1, &HE0, command, 0, 0, 0, FrameSending))

            If Send_Okay = False Then Exit Do

            watch.Start()
            While watch.ElapsedMilliseconds < STATUS_PAGE_READ_TIME 'if a longer
                Application.DoEvents()      ' value is needed
            End While
            watch.Stop()

            LoggerWrite(Color.Yellow, "Send command:", "CMD_READ_STATUS_PAGE = 1 / 1 / repeat: " + CStr(My.Settings.ActionRepeatNumber - cmd_repeat_counter))

            Try
                FrameSending = GetSerialData(datagram_len)
            Catch ex As Exception
                LoggerWrite(Color.Pink, "No Command Ack!", " repeat: " + CStr(My.Settings.ActionRepeatNumber - cmd_repeat_counter))
            End Try
            cmd_repeat_counter = cmd_repeat_counter - 1
            Ack_Okay = RecivingProccess(FrameSending, 0)
        Loop While (Ack_Okay = False) And (cmd_repeat_counter > 0)
        ToolStripProgressBar1.Value = 1
        ToolStripProgressBar1.Visible = False
        lbl_RxT.Visible = False
        lbl_TxT.Visible = False

        ' The connect request is cleared whatever the outcome, so a retry needs GetConnect to be
        ' set again.
        GetConnect = False

        If Ack_Okay Then
            LoggerWrite(Color.LimeGreen, "Command Ack: OK!", "")
            cmd_Read_Str_Table.Enabled = True
            cmd_Restore_Str_Table.Enabled = True
            cmd_settings_read.Visible = False
            cmd_settings_load.Visible = True
            Main_Timer.Start()
        Else
            LoggerWrite(Color.Pink, "No Command Ack! ", " Exit !")
            ' Restore form control status 
            lbl_Status_Message.Text = LanguageString(4, LCID_)
            Main_Timer.Stop()
            Application.DoEvents()

            ' No exits the program. Yes re-arms GetConnect_Timer with RqTime_Setting and restarts
            ' Main_Timer to try again.
            If Windows.Forms.DialogResult.No = MessageBox.Show(LanguageString(94, LCID_), LanguageString(4, LCID_), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) Then
                No_Answer_Flag = True
                Application.Exit()
                Application.DoEvents()
            Else
                GetConnect_Timer.Interval = RqTime_Setting
                GetConnect_Timer.Start()
                Main_Timer.Start()
            End If
        End If
        ' The port is released on every path that reaches the end, whether the read succeeded or
        ' failed.
        CommPort_Free_Flag = True
        CommPort_Free_Timer.Stop()

    End Sub
#End Region
End Class
