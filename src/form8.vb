Imports System.Data
Imports System.Data.OleDb

''' <summary>
''' The results of the period that Form5 wrote to Form1.LChouJiangQiShu.
''' </summary>
Public Class Form8
    ''' <summary>
    ''' The title pairs the period with the text-or-image label, both read from Form1's labels, so
    ''' Form1 must hold them before this form loads.
    ''' </summary>
    Private Sub Form8_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "本期结果 " & Form1.LChouJiangQiShu.Text & " " & Form1.LWenOrImgStr.Text
        Dim conn As OleDbConnection = New OleDbConnection
        Dim ds As New DataSet
        conn.ConnectionString = Form5.DB_CnStr()
        conn.Open()
        ' The ? is bound by position to the period text and matched against q11, so only that
        ' period's rows are listed, ordered by q0.
        Dim cmd As OleDbCommand = New OleDbCommand("Select q2,q4,q10 From shuju where q11=? order by q0", conn)
        cmd.Parameters.AddWithValue("?", Form1.LChouJiangQiShu.Text)
        Dim da As New OleDbDataAdapter(cmd)
        da.Fill(ds, "shuju")
        Me.DataGridView1.DataSource = ds.Tables(0)
        conn.Close()
        conn = Nothing
    End Sub
End Class
