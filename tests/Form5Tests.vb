Imports System.Linq
Imports NPOI.HSSF.UserModel
Imports 全能抽奖软件

''' <summary>The jobs of the results report, each through Form5 as the program opens it.</summary>
Public Class Form5Tests
    Implements IDisposable
    Private Report As Form5

    Private Function Open(ByVal withRows As Boolean) As Form5
        Seed(withRows)
        Report = New Form5
        Report.Show()
        Return Report
    End Function

    Private Shared Function Column(ByVal grid As DataGridView, ByVal name As String) As String()
        Return grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(name).Value.ToString()).ToArray()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each window As Form In Application.OpenForms.Cast(Of Form).ToList()
            window.Close()
        Next
    End Sub

    <Fact>
    Sub OpenListsPeriodsNewestFirstAndTheNewestPeriodsRows()
        Dim f = Open(True)
        Assert.Equal({"2026-02", "2026-01"}, f.ComboBox1.Items.Cast(Of Data.DataRowView).Select(Function(r) r("Q11").ToString()))
        Assert.Equal({"3"}, Column(f.DataGridView1, "Q0DataGridViewTextBoxColumn"))
        Assert.Equal({"正常"}, Column(f.DataGridView1, "Column1"))
        Assert.Equal(3, f.DbDataSet.shuju.Rows.Count)
    End Sub

    <Fact>
    Sub ChoosingAPeriodListsOnlyItsRowsWithTheirState()
        Dim f = Open(True)
        f.ComboBox1.SelectedIndex = 1
        Assert.Equal({"1", "2"}, Column(f.DataGridView1, "Q0DataGridViewTextBoxColumn"))
        Assert.Equal({"弃奖", "正常"}, Column(f.DataGridView1, "Column1"))
    End Sub

    <Fact>
    Sub ClearingDeletesEveryRowAndRestartsTheNumbering()
        Dim f = Open(True)
        Using answers As New Dialogs
            f.B2.PerformClick()
            Assert.Equal({"数据已清空"}, answers.Messages)
        End Using
        Assert.Equal(0L, Query("select count(*) from shuju"))
        Assert.Equal(0, f.DbDataSet.shuju.Rows.Count)
        Assert.Equal(0, f.DataGridView1.Rows.Count)
        Query("insert into shuju (q11) values ('2026-03')")
        Assert.Equal(1L, Query("select q0 from shuju"))
    End Sub

    <Fact>
    Sub ShowingThePeriodOpensForm8WithItsRows()
        Dim f = Open(True)
        f.ComboBox1.SelectedIndex = 1
        f.Button1.PerformClick()
        Dim results = Application.OpenForms.OfType(Of Form8).Single()
        Assert.Equal({"一等奖", "二等奖"}, Column(results.DataGridView1, "Q2"))
        Assert.Contains("2026-01 文字", results.Text)
    End Sub

    <Fact>
    Sub ShowingWithNoPeriodSaysSo()
        Dim f = Open(False)
        Using answers As New Dialogs
            f.Button1.PerformClick()
            Assert.Equal({"没有选择奖期"}, answers.Messages)
        End Using
        Assert.Empty(Application.OpenForms.OfType(Of Form8))
    End Sub

    <Fact>
    Sub RemovingThePeriodMarksItsEntrantsInTheList()
        Dim f = Open(True)
        f.ComboBox1.SelectedIndex = 1
        Using answers As New Dialogs
            f.Button2.PerformClick()
            Assert.Equal({"删除成功，抽奖名单中共删除2条数据"}, answers.Messages)
        End Using
        Assert.Equal("1,3", Query("select group_concat(q0) from mingdan where q5 = '2'"))
        Assert.Equal(4L, Query("select count(*) from mingdan where q5 is null"))
    End Sub
End Class
