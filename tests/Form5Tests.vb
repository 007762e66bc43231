Imports System.Linq
Imports NPOI.HSSF.UserModel
Imports 全能抽奖软件

''' <summary>The jobs of the results report, each through Form5 as the program opens it.</summary>
Public Class Form5Tests
    Implements IDisposable
    ''' <summary>
    ''' The last form opened; Dispose closes every open form anyway, including any Form8 a test
    ''' opened.
    ''' </summary>
    Private Report As Form5

    ''' <summary>
    ''' Reseeding before the form is constructed means its Load reads known rows; Show is what
    ''' raises Load.
    ''' </summary>
    Private Function Open(ByVal withRows As Boolean) As Form5
        Seed(withRows)
        Report = New Form5
        Report.Show()
        Return Report
    End Function

    ''' <summary>
    ''' Reads every row's cell in the grid column of that name, as strings, for comparison with
    ''' expected arrays.
    ''' </summary>
    Private Shared Function Column(ByVal grid As DataGridView, ByVal name As String) As String()
        Return grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(name).Value.ToString()).ToArray()
    End Function

    ''' <summary>Clicks the button, answering its dialogs with the files given, and returns the messages shown.</summary>
    Private Shared Function Click(ByVal button As Button, ParamArray files() As String) As String()
        ' The Dialogs timer answers the message boxes and save dialogs that run modally inside
        ' PerformClick, so the messages are complete when it returns.
        Using answers As New Dialogs(files)
            button.PerformClick()
            Return answers.Messages.ToArray()
        End Using
    End Function

    ''' <summary>
    ''' OpenForms is copied to a list first, because closing a form removes it from the collection
    ''' being walked.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each window As Form In Application.OpenForms.Cast(Of Form).ToList()
            window.Close()
        Next
    End Sub

    <Fact>
    Sub OpenListsPeriodsNewestFirstAndTheNewestPeriodsRows()
        Dim f = Open(True)
        ' The seed has two periods, and the newer is listed first. The grid shows only that
        ' period's single row, number 3, while the dataset holds all three rows.
        Assert.Equal({"2026-02", "2026-01"}, f.ComboBox1.Items.Cast(Of Data.DataRowView).Select(Function(r) r("Q11").ToString()))
        Assert.Equal({"3"}, Column(f.DataGridView1, "Q0DataGridViewTextBoxColumn"))
        Assert.Equal({"正常"}, Column(f.DataGridView1, "Column1"))
        Assert.Equal(3, f.DbDataSet.shuju.Rows.Count)
    End Sub

    <Fact>
    Sub ChoosingAPeriodListsOnlyItsRowsWithTheirState()
        Dim f = Open(True)
        ' Index 1 is the older period, with rows 1 and 2. The state column follows q12: "1" gives
        ' the first label and "0" the second, and row 3's null q12 also showed the second.
        f.ComboBox1.SelectedIndex = 1
        Assert.Equal({"1", "2"}, Column(f.DataGridView1, "Q0DataGridViewTextBoxColumn"))
        Assert.Equal({"弃奖", "正常"}, Column(f.DataGridView1, "Column1"))
    End Sub

    <Fact>
    Sub ClearingDeletesEveryRowAndRestartsTheNumbering()
        Dim f = Open(True)
        Assert.Equal({"数据已清空"}, Click(f.B2))
        ' SQLite returns counts as Long, hence 0L.
        Assert.Equal(0L, Query("select count(*) from shuju"))
        Assert.Equal(0, f.DbDataSet.shuju.Rows.Count)
        Assert.Equal(0, f.DataGridView1.Rows.Count)
        ' The new row gets q0 = 1, which shows that clearing also reset the table's autonumber.
        Query("insert into shuju (q11) values ('2026-03')")
        Assert.Equal(1L, Query("select q0 from shuju"))
    End Sub

    <Fact>
    Sub ExportHandsTheGridToExcel()
        Dim f = Open(True)
        Dim shown As New IO.StringWriter
        Dim out = Console.Out
        Console.SetOut(shown)
        Try
            f.B1.PerformClick()
        Finally
            Console.SetOut(out)
        End Try
        ' Only the selected newest period's row is exported after the header, with an empty
        ' image-address field.
        Assert.Equal({"序号	抽奖形式	奖期	奖项名	中奖号码	奖品	轮数	图片地址	抽奖时间	状态",
                      "3	图片	2026-02	三等奖	7	杯子	1		2026-01-01	正常"}, shown.ToString().Split({vbLf, vbCrLf}, StringSplitOptions.RemoveEmptyEntries))
    End Sub

    <Fact>
    Sub ExportOfAnEmptyGridSaysSoAndWritesNothing()
        ' With no rows, exporting only shows a message.
        Dim f = Open(False)
        Assert.Equal({"没有记录可以导出"}, Click(f.B1))
    End Sub

    ''' <summary>Runs the export with Excel.dll moved away from part.exe, as on a PC without Excel.</summary>
    Private Function ExportWithoutExcel(ByVal f As Form5, ParamArray files() As String) As String()
        ' The move is undone in Finally so later tests still find Excel.dll.
        Dim excel As String = Application.StartupPath & "/Excel.dll"
        IO.File.Move(excel, excel & ".away")
        Try
            Return Click(f.B1, files)
        Finally
            IO.File.Move(excel & ".away", excel)
        End Try
    End Function

    <Fact>
    Sub ExportWithoutExcelWritesTheCsvChosen()
        ' GetTempFileName creates a file, so adding .csv gives a fresh path that does not exist
        ' yet.
        Dim csv As String = IO.Path.GetTempFileName() & ".csv"
        Assert.Equal({"恭喜，成功导出！"}, ExportWithoutExcel(Open(True), csv))
        Dim bytes = IO.File.ReadAllBytes(csv)
        ' The file starts with the UTF-8 byte-order mark, and every line ends with a trailing
        ' comma.
        Assert.Equal(New Byte() {&HEF, &HBB, &HBF}, bytes.Take(3))
        Assert.Equal("序号,抽奖形式,奖期,奖项名,中奖号码,奖品,轮数,图片地址,抽奖时间,状态," & vbNewLine &
                     "3,图片,2026-02,三等奖,7,杯子,1,,2026-01-01,正常," & vbNewLine, Text.Encoding.UTF8.GetString(bytes, 3, bytes.Length - 3))
    End Sub

    <Fact>
    Sub ExportFallsBackToDaoWhenTheCsvCannotBeWritten()
        ' This temp path is a file, so "folder/none/a.csv" cannot be created and the CSV save
        ' fails. The second dialog answer is then the .xls path for the DAO export.
        Dim folder As String = IO.Path.GetTempFileName()
        Dim f = Open(True)
        f.ComboBox1.SelectedIndex = 1
        ' The message names the file from the period's digits. The sheet holds the header and that
        ' period's two rows, and nothing in row 3.
        Assert.Equal({"成功导出【数据202601.xls】"}, ExportWithoutExcel(f, folder & "/none/a.csv", folder & ".xls"))
        Using file As IO.Stream = IO.File.OpenRead(folder & ".xls")
            Dim sheet = New HSSFWorkbook(file).GetSheet("WorkSheet1")
            Assert.Equal({"序号", "抽奖形式", "奖期", "奖项名", "中奖号码", "奖品", "轮数", "图片地址", "抽奖时间", "状态"}, sheet.GetRow(0).Cells.Select(Function(c) c.StringCellValue))
            Assert.Equal({"2", "文字", "2026-01", "二等奖", "9", "书", "1", "", "2026-01-01", "正常"}, sheet.GetRow(2).Cells.Select(Function(c) c.StringCellValue))
            Assert.Null(sheet.GetRow(3))
        End Using
        ' A target name containing brackets gets a message, and no file is written.
        Assert.Equal({"请检查路径中有非法字符[或]"}, ExportWithoutExcel(f, folder & "/none/a.csv", folder & "[1].xls"))
        Assert.False(IO.File.Exists(folder & "[1].xls"))
    End Sub

    <Fact>
    Sub ShowingThePeriodOpensForm8WithItsRows()
        Dim f = Open(True)
        f.ComboBox1.SelectedIndex = 1
        ' Form8 reads the period from Form1's labels, so its title carries the period and its form
        ' label.
        f.Button1.PerformClick()
        Dim results = Application.OpenForms.OfType(Of Form8).Single()
        Assert.Equal({"一等奖", "二等奖"}, Column(results.DataGridView1, "Q2"))
        Assert.Contains("2026-01 文字", results.Text)
    End Sub

    <Fact>
    Sub ShowingWithNoPeriodSaysSo()
        Dim f = Open(False)
        ' With no rows there is no period selected, so only a message appears and no Form8 opens.
        Assert.Equal({"没有选择奖期"}, Click(f.Button1))
        Assert.Empty(Application.OpenForms.OfType(Of Form8))
    End Sub

    <Fact>
    Sub RemovingThePeriodMarksItsEntrantsInTheList()
        Dim f = Open(True)
        f.ComboBox1.SelectedIndex = 1
        ' The entrants whose q0 matches the period's q9 values (1 and 3) get q5 = '2', and the
        ' other four keep a null q5.
        Assert.Equal({"删除成功，抽奖名单中共删除2条数据"}, Click(f.Button2))
        Assert.Equal("1,3", Query("select group_concat(q0) from mingdan where q5 = '2'"))
        Assert.Equal(4L, Query("select count(*) from mingdan where q5 is null"))
        ' With q9 set to 'x', no entrant matches the newer period, so nothing is deleted and the
        ' failure message ends the reply.
        Query("update shuju set q9 = 'x' where q11 = '2026-02'")
        f.ComboBox1.SelectedIndex = 0
        Assert.EndsWith("删除失败，抽奖名单中已删除0条数据", Click(f.Button2).Single())
    End Sub
End Class
