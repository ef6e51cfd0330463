''' <summary>J20 to J23: the controller's display strings against the stand-in.</summary>
Public Class LanguageSetTests
    Inherits SessionTests(Of SessionFixture)

    ''' <summary>
    ''' xUnit builds a new instance of this class for every test, so each test starts with the
    ''' Language set tab selected, whatever tab the test before it left open.
    ''' </summary>
    Public Sub New(ByVal fixture As SessionFixture)
        MyBase.New(fixture)
        form.TabControl1.SelectedTab = form.tab_languages
    End Sub

    ''' <summary>
    ''' Reads one grid cell as a string. The column 2 cells checked below come back padded to 16
    ''' characters, for example "HU text 05      ".
    ''' </summary>
    Private Function Cell(ByVal row As Integer, ByVal column As Integer) As String
        Return CStr(form.DataGridView1.Rows(row).Cells(column).Value)
    End Function

    <Fact>
    Public Sub J20_to_J23_the_table_is_read_edited_saved_loaded_written_and_restored()
        Harness.Click(form.cmd_Read_Str_Table)
        ' Reading the table fills 67 grid rows and also writes StrTable.txt with one line per row.
        Assert.Equal(67, form.DataGridView1.RowCount)
        Assert.Equal("HU text 05      ", Cell(5, 2))
        Assert.Equal(67, File.ReadAllLines("StrTable.txt").Length)

        form.DataGridView1.Rows(5).Cells(2).Value = "Uj szoveg"
        ' Setting Value from code raises no edit event, so the handler is called directly. The
        ' 20-character text put in row 6 comes back cut to its first 16 characters.
        Harness.Call(form, "DataGridView1_CellEndEdit", form.DataGridView1, New DataGridViewCellEventArgs(2, 5))
        form.DataGridView1.Rows(6).Cells(2).Value = "Egy hosszu uj szoveg"
        Harness.Call(form, "DataGridView1_CellEndEdit", form.DataGridView1, New DataGridViewCellEventArgs(2, 6))
        Assert.Equal("Egy hosszu uj sz", Cell(6, 2))
        Dim mst_file As String = Harness.NewFile("table.mst")
        ' The same file is given to the save dialog and then to the load dialog, so the load reads
        ' back exactly what was just saved. Row 5 returns padded to 16 characters.
        Harness.Answer(mst_file)
        Harness.Click(form.cmd_SaveToFile)
        Harness.Answer(mst_file)
        Harness.Click(form.cmd_LoadFromFile)
        Assert.Equal(67, form.DataGridView1.RowCount)
        Assert.Equal("Uj szoveg       ", Cell(5, 2))

        ' Writing to the controller asks for confirmation, answered Yes here. The read that
        ' follows shows that both edits came back from the controller.
        Harness.Answer(DialogResult.Yes)
        Harness.Click(form.cmd_DownLoad_Str_Table)
        Assert.Equal("Operation success", form.lbl_Status_Message.Text)
        Harness.Click(form.cmd_Read_Str_Table)
        Assert.Equal({"Uj szoveg       ", "Egy hosszu uj sz"}, {Cell(5, 2), Cell(6, 2)})

        ' The restore is also confirmed. After it, row 5 holds its first text again.
        Harness.Answer(DialogResult.Yes)
        Harness.Click(form.cmd_Restore_Str_Table)
        Harness.Click(form.cmd_Read_Str_Table)
        Assert.Equal("HU text 05      ", Cell(5, 2))
    End Sub

    <Fact>
    Public Sub J21_J22_J20_a_68_row_file_loads_its_67_rows_and_a_port_that_closes_leaves_the_tab_usable()
        Dim mst_file As String = Harness.NewFile("rows68.mst")
        ' Builds a header line and 68 rows, each made of four fields padded to 16 characters and a
        ' trailing comma, such as "row 1           ,...,". The load is expected to keep only 67
        ' rows.
        File.WriteAllLines(mst_file, {" *** MultiSafe Controller String Table for Languages *** "}.Concat(Enumerable.Range(1, 68).Select(Function(i) String.Join(",", Enumerable.Repeat(("row " & i).PadRight(16), 4)) & ",")))
        Harness.Answer(mst_file)
        Harness.Click(form.cmd_LoadFromFile)
        Assert.Equal("Operation success", form.lbl_Status_Message.Text)
        Assert.Equal(67, form.DataGridView1.RowCount)
        ' "Writing Str Table ....", then "Reading Str Table ....".
        session.UnplugDuring(form.tab_languages, 27, form.cmd_DownLoad_Str_Table, DialogResult.Yes)
        ' After the port is closed during the write, the download button must be enabled again.
        ' The read button is then checked the same way.
        Assert.True(form.cmd_DownLoad_Str_Table.Enabled)
        session.UnplugDuring(form.tab_languages, 28, form.cmd_Read_Str_Table)
    End Sub
End Class
