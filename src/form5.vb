' Shows the draw results kept in the shuju table of an Access database, grouped by the period
' value in Q11. The user picks a period, then views it, exports it, clears all results, or marks
' that period's winners in mingdan. On load, ComboBox1 is filled with the periods first and QSBool
' is set, then the grid is loaded. After that, each selection change reloads the grid. Every
' database step opens its own OleDb connection from DB_CnStr. Export tries Excel automation, then
' a UTF-8 CSV, then a DAO SELECT INTO an Excel 4.0 sheet, moving on only when the previous one
' throws.
Imports System.Data
Imports System.Data.OleDb
Imports System.IO

Public Class Form5
    Dim ChouJiangMingDanArr() As Object
    ''' <summary>
    ''' Stays False while QiShu sets DataSource, so the SelectedIndexChanged events raised by that
    ''' binding skip LieBiao. Load then calls LieBiao once itself.
    ''' </summary>
    Dim QSBool As Boolean = False
    Private Sub Form5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.ShujuTableAdapter.Fill(Me.DbDataSet.shuju)
        ' QiShu must run before LieBiao, because LieBiao filters on ComboBox1.Text.
        QiShu()
        LieBiao()
    End Sub

    Sub QiShu()
        Dim conn As OleDbConnection = New OleDbConnection
        Dim da As OleDbDataAdapter
        Dim ds As New DataSet
        Dim cmd As OleDbCommand
        conn.ConnectionString = DB_CnStr()
        conn.Open()
        cmd = New OleDbCommand
        cmd.Connection = conn
        ' DISTINCT applies to the pair, so a period stored with two different Q6 values appears
        ' twice in the list.
        cmd.CommandText = "Select distinct Q11,Q6 From shuju order by Q11 desc"
        da = New OleDbDataAdapter(cmd)
        da.Fill(ds, "shuju")
        Me.ComboBox1.DataSource = ds.Tables(0)
        Me.ComboBox1.DisplayMember = "Q11"
        ' SelectedValue is the row's Q6, which Button1_Click copies to Form1.
        Me.ComboBox1.ValueMember = "Q6"
        conn.Close()
        conn = Nothing
        QSBool = True
    End Sub
    Sub LieBiao()
        Dim conn As OleDbConnection = New OleDbConnection
        Dim da As OleDbDataAdapter
        Dim ds As New DataSet
        Dim cmd As OleDbCommand
        conn.ConnectionString = DB_CnStr()
        conn.Open()
        cmd = New OleDbCommand
        cmd.Connection = conn
        ' A q12 of '1' shows as 弃奖. Any other value shows as 正常, and so does Null, since IIf
        ' treats the Null comparison as false.
        cmd.CommandText = "Select q0,q1,q2,q3,q4,q5,q6,q7,q8,q9,q10,q11,(iif((q12='1'),'弃奖','正常')) as q12 From shuju where q11=? order by Q11 desc"
        ' The positional parameter takes the combo text, so only rows whose q11 equals it exactly
        ' come back, and empty text gives an empty grid.
        cmd.Parameters.AddWithValue("?", Me.ComboBox1.Text)
        da = New OleDbDataAdapter(cmd)
        da.Fill(ds, "shuju")
        Me.DataGridView1.DataSource = ds.Tables(0)
        conn.Close()
        conn = Nothing
    End Sub

    Private Sub B2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B2.Click
        Dim conn As OleDbConnection = New OleDbConnection
        conn.ConnectionString = DB_CnStr()
        conn.Open()
        ' Removes the rows of every period, not just the selected one.
        Dim n As String = "delete * from shuju"
        Dim cmd As OleDbCommand = New OleDbCommand(n, conn)
        cmd.ExecuteNonQuery()
        ' Reseeds the q0 autonumber to start at 1 with step 1, so the next results are numbered
        ' from 1 again.
        n = "Alter TABLE shuju Alter COLUMN q0 COUNTER (1, 1)"
        cmd = New OleDbCommand(n, conn)
        cmd.ExecuteNonQuery()
        conn.Close()
        conn = Nothing
        Me.ShujuTableAdapter.Fill(Me.DbDataSet.shuju)
        Me.DataGridView1.DataSource = Nothing
        MsgBox("数据已清空")
    End Sub

    Shared Function DB_CnStr() As String
        ' Opens db.mdb through Jet 4.0 from the shuju folder beside the executable.
        Return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "/shuju/db.mdb;Jet OLEDB:Database Password=YOUR_DB_PASSWORD"
    End Function

    Public Function daochu(ByVal x As DataGridView) As Boolean
        '将DataGridv中的数据导出到Excel中
        '参数：DataGridView名称
        '返回值：如果导出成功返回True，反之返回False
        If x.Rows.Count <= 0 Then
            MessageBox.Show("没有记录可以导出", "没有可以导出的项目", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        ' Late binding through Object needs no Excel reference. CreateObject throws when Excel is
        ' not registered, which sends B1_Click to the CSV export.
        Dim xlApp, xlBook, xlSheet As Object
        xlApp = CreateObject("Excel.Application")
        xlBook = xlApp.workbooks.add
        Dim i, j As Integer
        Dim ilc As Integer
        For ilc = 1 To x.Columns.Count
            ' Excel cells are 1-based, so header ilc takes grid column ilc-1 and fills row 1.
            xlBook.worksheets(1).cells(1, ilc) = x.Columns(ilc - 1).HeaderCell.Value
        Next
        ' Sized rows by columns so the whole body goes to the sheet in one Range assignment. For
        ' example, 3 rows of 13 columns fill A2:M4.
        Dim TextMatrix1(x.Rows.Count - 1, x.Columns.Count - 1) As Object
        For i = 1 To x.Rows.Count '写入值
            For j = 1 To x.Columns.Count
                ' A cell whose Value is Nothing throws at GetType, which ends this export and
                ' moves B1_Click to the next method. Guid values are written as text.
                If Not x(j - 1, i - 1).Value.GetType.ToString = "System.Guid" Then
                    TextMatrix1(i - 1, j - 1) = x(j - 1, i - 1).Value '将所有值存入数组，然后用一句命令直接赋值到工作表中，此方法可提高写入效率
                Else
                    TextMatrix1(i - 1, j - 1) = x(j - 1, i - 1).Value.ToString
                End If
            Next
        Next
        xlBook.worksheets(1).range("A2").Resize(x.Rows.Count, x.Columns.Count).Value = TextMatrix1
        xlBook.worksheets(1).Cells.EntireColumn.AutoFit()
        ' Excel is left open and visible for the user to save. The references are only dropped
        ' here.
        xlApp.visible = True
        xlSheet = Nothing
        xlBook = Nothing
        xlApp = Nothing
        Return True
    End Function
    Public Function daochu2007(ByVal x As DataGridView) As Boolean
        Me.SaveFileDialog1.Filter = " 电子表格Excel files(*.csv)|*.csv"
        Me.SaveFileDialog1.FilterIndex = 2
        Me.SaveFileDialog1.RestoreDirectory = True
        ' Strips /, \, :, - and spaces from the period text, so "A/B 1" gives 抽奖数据AB1.csv.
        Me.SaveFileDialog1.FileName = "抽奖数据" & Replace(Replace(Replace(Replace(Replace(Me.ComboBox1.Text, "/", ""), "\", ""), ":", ""), "-", ""), " ", "") & ".csv"
        If Me.SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            '将DataGridView中的数据导出到CSV中
            '参数：DataGridView名称
            '返回值：如果导出成功返回True，反之返回False
            If x.Rows.Count <= 0 Then
                MessageBox.Show("没有记录可以导出", "没有可以导出的项目", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            Dim str As String = ""
            Dim i, j As Integer
            For j = 1 To x.Columns.Count
                ' Every field, the last included, is followed by a comma. Values are written
                ' as-is, without quoting.
                str = str & x.Columns(j - 1).HeaderCell.Value & ","
            Next
            str = str & vbNewLine
            For i = 1 To x.Rows.Count
                For j = 1 To x.Columns.Count
                    str = str & x(j - 1, i - 1).Value.ToString & ","
                Next
                str = str & vbNewLine
            Next

            ' Encoding.UTF8 writes a byte order mark, which lets Excel read the Chinese headers
            ' and values.
            Dim stream As New System.IO.StreamWriter(SaveFileDialog1.FileName, False, System.Text.Encoding.UTF8)
            stream.Write(str)
            stream.Close()
            stream.Dispose()
            MsgBox("恭喜，成功导出！")
        End If
        ' Also returns True when the dialog is cancelled. Only an empty grid returns False.
        Return True
    End Function
    Private Sub B1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B1.Click
        ' Return values are ignored, so only an exception moves the export on to the next method.
        Try
            daochu(Me.DataGridView1)
        Catch ex As Exception
            Try
                '再尝试第二种方式导出csv
                daochu2007(Me.DataGridView1)
            Catch ex2 As Exception
                ' This last fallback reads straight from the database file rather than from the
                ' grid.
                Dim ws As DAO.Workspace
                Dim db As DAO.Database
                Dim db_name As String
                Dim table_name As String
                Dim file_name As String
                Dim sheet_name As String
                Try
                    Me.SaveFileDialog1.Filter = " txt files(*.txt)|*.txt|All files(*.*)|*.*"
                    Me.SaveFileDialog1.FilterIndex = 2
                    Me.SaveFileDialog1.RestoreDirectory = True
                    Me.SaveFileDialog1.FileName = "数据" & Replace(Replace(Replace(Replace(Replace(Me.ComboBox1.Text, "/", ""), "\", ""), ":", ""), "-", ""), " ", "") & ".xls"
                    If Me.SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                        ' The replaced text differs from the path only if it contains [ or ],
                        ' which would end the bracketed [Excel 4.0;DATABASE=...] name in the SQL.
                        If Not Replace(Replace(SaveFileDialog1.FileName, "[", "Chr(91)"), "]", "Chr(93)") = SaveFileDialog1.FileName Then
                            MsgBox("请检查路径中有非法字符[或]")
                        Else
                            file_name = SaveFileDialog1.FileName
                            sheet_name = "WorkSheet1"
                            db_name = Application.StartupPath & "/shuju/db.mdb" '数据源名称
                            table_name = "shuju" '表名
                            Dim dbe As DAO.DBEngine
                            dbe = New DAO.DBEngine
                            ws = dbe.Workspaces(0)
                            db = ws.OpenDatabase(db_name, False, False, ";pwd=YOUR_DB_PASSWORD")
                            ' SELECT INTO creates the sheet, so an existing file of that name is
                            ' deleted first.
                            If Dir(file_name) <> "" Then Kill(file_name)
                            ' Single quotes in the period are doubled so the text stays one SQL
                            ' literal.
                            db.Execute("SELECT Q0 as 序号,Q6 as 抽奖形式,Q11 as 奖期,Q2 as 奖项名,Q4 as 中奖号码,Q10 as 奖品,Q7 as 轮数,Q5 as 图片地址,Q3 as 抽奖时间,(iif((q12='1'),'弃奖','正常')) as 状态 INTO [Excel 4.0;DATABASE=" & file_name & "].[" & sheet_name & "] FROM [" & table_name & "]  where q11='" & Replace(Me.ComboBox1.Text, "'", "''") & "'", System.Reflection.Missing.Value)
                            db.Close()
                            db = Nothing
                            ' The message is built from the period text, not from the path the
                            ' user chose.
                            MsgBox("成功导出【数据" & Replace(Replace(Replace(Replace(Replace(Me.ComboBox1.Text, "/", ""), "\", ""), ":", ""), "-", ""), " ", "") & ".xls】")
                        End If
                    End If
                Catch ex3 As Exception
                    MsgBox(ex3.Message & vbCrLf & "您电脑安装的Excel电子表格版本不支持导出，请更换电脑，或联系我们处理。 ")
                End Try
            End Try
        End Try
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If QSBool Then LieBiao()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' An empty period would match no rows, so nothing is passed to Form1 or Form8.
        If Me.ComboBox1.Text = "" Then
            MsgBox("没有选择奖期")
        Else
            Form1.LChouJiangQiShu.Text = Me.ComboBox1.Text
            Form1.LWenOrImgStr.Text = Me.ComboBox1.SelectedValue
            ' Resets Form1's count to 0 before Form8 opens.
            Form1.LYiChouWanJiang.Text = 0
            Form8.Show()
        End If

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        MingDanBenQiDel()
    End Sub

    ''' <summary>
    ''' Each result row of the period marks its q9 entrant in mingdan with q5=2. sc counts result
    ''' rows read, not rows changed. A failure is shown with the count marked so far, and entrants
    ''' already marked stay marked.
    ''' </summary>
    Sub MingDanBenQiDel()
        Dim conn As OleDbConnection = New OleDbConnection
        Dim dataDR As OleDbDataReader = Nothing
        Dim sc As Integer = 0
        Try
            Dim cmd As OleDbCommand
            conn.ConnectionString = DB_CnStr()
            conn.Open()
            cmd = New OleDbCommand("Select * From shuju where q11=? order by Q11 desc", conn)
            cmd.Parameters.AddWithValue("?", Me.ComboBox1.Text)
            dataDR = cmd.ExecuteReader
            While dataDR.Read
                ' The q9 value of each result row is the mingdan q0 that EditSJ marks.
                EditSJ(dataDR.Item("q9"), 0)
                sc += 1
            End While
            dataDR.Close()
            conn.Close()
            conn = Nothing
            MsgBox("删除成功，抽奖名单中共删除" & sc & "条数据")
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & "删除失败，抽奖名单中已删除" & sc & "条数据")
        Finally
            ' After a success the reader is closed and conn is Nothing, so these lines only act
            ' once an exception has left them open.
            If dataDR IsNot Nothing Then dataDR.Close()
            If conn IsNot Nothing Then conn.Close()
        End Try
    End Sub


    ''' <summary>
    ''' sStr must convert with CInt. A non-numeric value throws, after the connection is closed.
    ''' Each call opens its own connection while the caller's reader is still open.
    ''' </summary>
    Sub EditSJ(ByVal sStr As String, ByVal sId As Integer)

        Dim conn As OleDbConnection = New OleDbConnection
        conn.ConnectionString = DB_CnStr()
        conn.Open()
        Dim cmd As OleDbCommand
        Dim sqlstr As String
        Try
            '将抽中的删除
            sqlstr = "update mingdan set q5=2 where q0=" & CInt(sStr)
            cmd = New OleDbCommand(sqlstr, conn)
            cmd.ExecuteNonQuery()
        Finally
            ' Closes the connection whether or not the update throws. The exception still reaches
            ' MingDanBenQiDel, which stops the loop there.
            conn.Close()
        End Try
        conn = Nothing
    End Sub

End Class
