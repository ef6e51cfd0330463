' Starts the program and provides its logging and its readers for comma-separated table files.
' main stops if another process has the same name, loads the language and log string tables
' (falling back to DefLanguageString and DefLogString), and sets at most one mode flag from a
' control file. It then runs frmMain until the form closes. LoggerWrite sends each entry, on the
' form's thread, to the form's list view and to a daily app.log file. mvarMainForm is shared by
' main and the logger: it is set only after the files are read, so startup loading errors reach
' neither the list view nor the log file.
Imports MultiSafeToolkit.modStr

Module modMain
    ''' <summary>
    ''' Set by main from the control file's first cell; the ElseIf makes at most one of the two
    ''' flags True.
    ''' </summary>
    Public publisher_flag As Boolean
    Public boss_flag As Boolean
    ''' <summary>
    ''' Stays Nothing until main creates the form and again after the Finally block; LoggerWrite
    ''' does nothing while it is Nothing.
    ''' </summary>
    Private mvarMainForm As frmMain = Nothing

    Public Sub main()
        ' PrevInstance counts the current process too, so any second process with the same name
        ' ends this one before anything loads.
        If PrevInstance() Then

            Exit Sub

        End If

        publisher_flag = False
        boss_flag = False

        Try

            If My.Computer.FileSystem.FileExists("LngStr.res") = False Then
                LanguageString = DefLanguageString
            Else
                ' A wrong header or a read error returns Nothing; the defaults are kept then.
                LanguageString = GetResLngStrFile("LngStr.res")
                If IsNothing(LanguageString) Then LanguageString = DefLanguageString
            End If


            If My.Computer.FileSystem.FileExists("LogStr.res") = False Then
                LogString = DefLogString
            Else
                LogString = GetResLogStrFile("LogStr.res")
                If IsNothing(LogString) Then LogString = DefLogString
            End If

            ' The control file is named after the application title plus ".cnt"; only cell (0,0),
            ' the first field of the first line after the header, is tested.
            If My.Computer.FileSystem.FileExists(My.Application.Info.Title & ".cnt") Then
                Dim str(,) As String = GetCntrlFile(My.Application.Info.Title & ".cnt")

                ' For a two-dimensional array Length is the total cell count; a header-only file
                ' yields Nothing and is skipped here.
                If Not IsNothing(str) AndAlso str.Length > 0 Then
                    ' The first pattern is tested first, so a cell that matches both patterns sets
                    ' only publisher_flag.
                    If str(0, 0) Like "*AllaNex*" Then
                        publisher_flag = True
                    ElseIf str(0, 0) Like "*Boss*" Then
                        boss_flag = True
                    End If
                End If

            End If

            mvarMainForm = New frmMain
            Application.EnableVisualStyles()
            ' Application.Run blocks until the main form closes; Application.Exit runs only after
            ' that.
            Application.Run(mvarMainForm)
            Application.Exit()

        Catch ex As Exception
            ' The log line is written only if the form exists and SystemLog is on; the box always
            ' shows the error.
            LoggerWrite(Color.Red, "Program Error:", ex.Message)
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        Finally
            ' Runs on both normal exit and error, so the form is disposed once and the logger sees
            ' Nothing afterwards.
            If Not IsNothing(mvarMainForm) Then
                mvarMainForm.Dispose()
                mvarMainForm = Nothing
            End If
        End Try

        End

    End Sub

    Private Delegate Sub ThSafeLoggerbeIrasCallback(ByVal lv As ListView, ByVal hatterszin As Color, ByVal event_str As String, ByVal message As String)

    ''' <summary>
    ''' Does all list-view and file logging; a call from another thread re-invokes itself
    ''' synchronously on the list view's thread through the delegate.
    ''' </summary>
    Private Sub ThSafeLoggerbeIras(ByVal lv As ListView, ByVal hatterszin As Color, ByVal event_str As String, ByVal message As String)
        If IsNothing(lv) = True Then
            Exit Sub
        End If

        If lv.InvokeRequired Then
            Dim d As New ThSafeLoggerbeIrasCallback(AddressOf ThSafeLoggerbeIras)
            lv.Invoke(d, New Object() {lv, hatterszin, event_str, message})
            Exit Sub
        Else
            With lv

                .SuspendLayout()
                .BeginUpdate()
                ' The first entry configures the list view and adds its three columns, so the form
                ' need not predefine them.
                If .Columns.Count = 0 Then
                    .MultiSelect = False
                    .FullRowSelect = True
                    .HideSelection = False
                    .GridLines = True
                    .View = View.Details
                    .Columns.Add("    TimeStamp", 130)
                    .Columns.Add("Event", 130)
                    .Columns.Add("Message", 300)
                End If

                ' Line breaks and tabs are replaced so that the entry stays one row and the
                ' tab-separated log file line keeps exactly three fields.
                message = message.Replace(vbCrLf, "/")
                message = message.Replace(vbTab, ";")

                Dim visible_flag As Boolean

                ' Auto-scrolling follows new entries only when nothing is selected or the last row
                ' is selected, so a user reading an older row is not pulled away.
                If .SelectedItems.Count = 0 Or .Items.Count = 0 Then
                    visible_flag = True
                ElseIf .SelectedItems(0) Is .Items(.Items.Count - 1) Then
                    visible_flag = True
                Else
                    visible_flag = False
                End If

                Dim lvi As ListViewItem

                lvi = New ListViewItem
                Dim date_now As Date
                date_now = Now()

                ' The local date-time text plus a colon and three-digit milliseconds; 7 ms becomes
                ' ":007", so entries within one second still sort by text.
                lvi.Text = date_now.ToLocalTime & ":" & (date_now.Millisecond).ToString("D3")

                lvi.SubItems.Add(event_str)
                lvi.SubItems.Add(message)

                lvi.BackColor = hatterszin

                .Items.Add(lvi)


                ' Keeps at most 1000 rows, dropping the oldest first; the file log is not trimmed.
                While .Items.Count > 1000
                    .Items.RemoveAt(0)
                End While

                If visible_flag = True Then
                    .Items.Item(.Items.Count - 1).Selected = True
                    .EnsureVisible(.Items.Count - 1)
                End If
                .EndUpdate()
                .ResumeLayout(False)
                Dim dir_temp As String
                dir_temp = My.Application.Info.DirectoryPath
                ' Builds the folder path yyyy\yyyy_MM\yyyy_MM_dd under the application folder,
                ' giving one log folder per day.
                dir_temp = dir_temp & "\" & Format(date_now, "yyyy")
                dir_temp = dir_temp & "\" & Format(date_now, "yyyy_MM")
                dir_temp = dir_temp & "\" & Format(date_now, "yyyy_MM_dd")
                ' CreateDirectory also creates any missing year and month folders above the day
                ' folder.
                If My.Computer.FileSystem.DirectoryExists(dir_temp) = False Then
                    My.Computer.FileSystem.CreateDirectory(dir_temp)
                End If
                dir_temp = dir_temp & "\" & "app.log"
                Dim kiirando As String
                kiirando = lvi.Text & vbTab & event_str & vbTab & message & vbCrLf
                ' True appends, so each entry adds one line to that day's file.
                My.Computer.FileSystem.WriteAllText(dir_temp, kiirando, True)

            End With


        End If

    End Sub

    Public Sub LoggerWrite(ByVal hatterszin As Color, ByVal event_str As String, ByVal message As String)
        ' When SystemLog is off, both the list view row and the file line are skipped.
        If My.Settings.SystemLog = False Then
            Exit Sub
        End If
        If IsNothing(mvarMainForm) = False Then
            ThSafeLoggerbeIras(mvarMainForm.lvLogger, hatterszin, event_str, message)
        End If
    End Sub

    Public Function PrevInstance() As Boolean
        ' GetProcessesByName includes this process, so an upper bound above zero means at least
        ' one other process with this name.
        If UBound(Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)) > 0 Then
            PrevInstance = True
        Else
            PrevInstance = False
        End If
    End Function

#Region "Configuration File Handling"

    ''' <summary>
    ''' Returns the data lines after the header as a grid indexed (line, field), or Nothing on a bad
    ''' header, a read error or a header-only file.
    ''' </summary>
    Public Function GetResLogStrFile(ByVal filename As String) As String(,)

        Dim buffer(,) As String = Nothing
        Dim temp() As String

        Try
            Dim myreader As IO.StreamReader
            myreader = New IO.StreamReader(filename)
            If myreader Is Nothing Then
                myreader.Close()

                Return buffer
            End If

            ' An empty file makes ReadLine return Nothing; the resulting exception goes to the
            ' Catch block, which returns Nothing.
            If myreader.ReadLine.Contains(" *** MultiSafeToolkit Log String Table *** ") = False Then
                LoggerWrite(Color.Pink, "String Table File is not valid !", filename)
                myreader.Close()
                MsgBox(filename & vbCrLf & "This is not valid Sring Table file!", MsgBoxStyle.Critical)

                Return buffer
            End If
            Dim items As Integer = 0

            ' The first pass only counts the lines after the header, to size the grid's first
            ' dimension.
            While myreader.Peek >= 0
                myreader.ReadLine()
                items += 1
            End While
            Dim lines As Integer = items

            myreader.Close()

            ' Reopens the file and skips the header so that the second pass starts at the first
            ' data line.
            myreader = New IO.StreamReader(filename)
            myreader.ReadLine()

            items = 0

            While myreader.Peek >= 0
                temp = myreader.ReadLine.Split(",")

                ' The second dimension grows to the longest line so far, so a shorter line (a blank
                ' one too) drops no fields. Text after the last comma is not stored: "a,b,c" keeps
                ' "a" and "b".
                If IsNothing(buffer) OrElse temp.GetUpperBound(0) - 1 > buffer.GetUpperBound(1) Then
                    ' ReDim Preserve may change only the last dimension, so rows stay 0 To lines,
                    ' one more than needed. A header plus three lines gives rows 0 to 3, and row 3
                    ' stays empty.
                    ReDim Preserve buffer(0 To lines, 0 To (temp.GetUpperBound(0) - 1))
                End If
                For i As Integer = 0 To temp.GetUpperBound(0) - 1

                    buffer(items, i) = temp(i)
                Next

                items += 1

            End While

            myreader.Close()
        Catch ex As Exception
            ' A failure after the first ReDim returns a partly filled grid, not Nothing.
            LoggerWrite(Color.Pink, "Load ResStrFile error:", ex.Message)

            Return buffer

        End Try

        Return buffer

    End Function

    ''' <summary>
    ''' Same two-pass layout and field rule as the log string reader, but it requires the language
    ''' table header marker.
    ''' </summary>
    Public Function GetResLngStrFile(ByVal filename As String) As String(,)

        Dim buffer(,) As String = Nothing
        Dim temp() As String

        Try
            Dim myreader As IO.StreamReader
            myreader = New IO.StreamReader(filename)
            If myreader Is Nothing Then
                myreader.Close()

                Return buffer
            End If

            If myreader.ReadLine.Contains(" *** MultiSafeToolkit Language String Table *** ") = False Then
                LoggerWrite(Color.Pink, "String Table File is not valid !", filename)
                myreader.Close()
                MsgBox(filename & vbCrLf & "This is not valid Sring Table file!", MsgBoxStyle.Critical)

                Return buffer
            End If
            Dim items As Integer = 0

            While myreader.Peek >= 0
                myreader.ReadLine()
                items += 1
            End While
            Dim lines As Integer = items

            myreader.Close()

            myreader = New IO.StreamReader(filename)
            myreader.ReadLine()

            items = 0

            While myreader.Peek >= 0
                temp = myreader.ReadLine.Split(",")

                If IsNothing(buffer) OrElse temp.GetUpperBound(0) - 1 > buffer.GetUpperBound(1) Then
                    ReDim Preserve buffer(0 To lines, 0 To (temp.GetUpperBound(0) - 1))
                End If
                For i As Integer = 0 To temp.GetUpperBound(0) - 1

                    buffer(items, i) = temp(i)
                Next

                items += 1

            End While

            myreader.Close()
        Catch ex As Exception
            LoggerWrite(Color.Pink, "Load ResStrFile error:", ex.Message)

            Return buffer

        End Try

        Return buffer

    End Function

    ''' <summary>
    ''' Same two-pass reader as the string tables, with its own header marker; main reads only cell
    ''' (0,0) of the result.
    ''' </summary>
    Public Function GetCntrlFile(ByVal filename As String) As String(,)
        'Application configuration file

        Dim buffer(,) As String = Nothing
        Dim temp() As String

        Try
            Dim myreader As IO.StreamReader
            myreader = New IO.StreamReader(filename)
            If myreader Is Nothing Then
                myreader.Close()

                Return buffer
            End If

            If myreader.ReadLine.Contains(" *** MultiSafeToolkit CntrlFile *** ") = False Then
                LoggerWrite(Color.Pink, "MultiSafeToolkit CntrlFile is not valid !", filename)
                myreader.Close()
                MsgBox(filename & vbCrLf & "This is not valid Sring Table file!", MsgBoxStyle.Critical)

                Return buffer
            End If
            Dim items As Integer = 0

            While myreader.Peek >= 0
                myreader.ReadLine()
                items += 1
            End While
            Dim lines As Integer = items

            myreader.Close()

            myreader = New IO.StreamReader(filename)
            myreader.ReadLine()

            items = 0

            While myreader.Peek >= 0
                temp = myreader.ReadLine.Split(",")

                ' As in the string readers, the field dimension grows to the widest line seen, and
                ' the last comma-separated field of each line is dropped.
                If IsNothing(buffer) OrElse temp.GetUpperBound(0) - 1 > buffer.GetUpperBound(1) Then
                    ReDim Preserve buffer(0 To lines, 0 To (temp.GetUpperBound(0) - 1))
                End If
                For i As Integer = 0 To temp.GetUpperBound(0) - 1

                    buffer(items, i) = temp(i)
                Next

                items += 1

            End While

            myreader.Close()
        Catch ex As Exception
            LoggerWrite(Color.Pink, "Load CntrlFile error:", ex.Message)

            Return buffer

        End Try

        Return buffer

    End Function

#End Region

End Module
