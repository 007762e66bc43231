' Replacement for DAO (the Jet engine's object library, which can't be had here): what B1_Click
' calls. Execute runs a SELECT ... INTO [Excel 4.0;DATABASE=file].[sheet] on the SQLite file through
' the OleDb replacement and writes the rows, column names first, to that workbook with NPOI.
Imports System.Data
Imports System.Data.OleDb
Imports System.Text.RegularExpressions
Imports NPOI.HSSF.UserModel

Namespace Global.DAO

    Public Class DBEngine
        Public ReadOnly Workspaces As Workspace() = {New Workspace}
    End Class

    Public Class Workspace
        ''' <summary>The connect string's password means nothing to the SQLite file.</summary>
        Public Function OpenDatabase(ByVal name As String, ByVal exclusive As Object, ByVal [readOnly] As Object, ByVal connect As Object) As Database
            Return New Database(name)
        End Function
    End Class

    Public Class Database
        Private ReadOnly Connection As New OleDbConnection

        Friend Sub New(ByVal name As String)
            Connection.ConnectionString = "Data Source=" & name
            Connection.Open()
        End Sub

        Public Sub Execute(ByVal query As String, ByVal options As Object)
            Dim into As Match = Regex.Match(query, "\s+INTO\s+\[Excel[^;\]]*;DATABASE=([^\]]*)\]\.\[([^\]]*)\]", RegexOptions.IgnoreCase)
            Dim rows As New DataTable
            Call New OleDbDataAdapter(New OleDbCommand(query.Remove(into.Index, into.Length), Connection)).Fill(rows)
            Dim book As New HSSFWorkbook
            Dim sheet = book.CreateSheet(into.Groups(2).Value)
            Dim line = sheet.CreateRow(0)
            For j As Integer = 0 To rows.Columns.Count - 1
                line.CreateCell(j).SetCellValue(rows.Columns(j).ColumnName)
            Next
            For i As Integer = 0 To rows.Rows.Count - 1
                line = sheet.CreateRow(i + 1)
                For j As Integer = 0 To rows.Columns.Count - 1
                    line.CreateCell(j).SetCellValue(rows.Rows(i)(j).ToString())
                Next
            Next
            Using file As New IO.FileStream(into.Groups(1).Value, IO.FileMode.Create)
                book.Write(file)
            End Using
        End Sub

        Public Sub Close()
            Connection.Close()
        End Sub
    End Class

End Namespace
