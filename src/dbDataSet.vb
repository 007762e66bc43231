Imports System.Data
Imports System.Data.OleDb

''' <summary>
''' The typed dataset Form5 binds to: the table shuju, columns q0 to q12.
''' </summary>
Public Class dbDataSet
    Inherits DataSet

    Public ReadOnly Property shuju As New DataTable("shuju")

    Public Sub New()
        For i As Integer = 0 To 12
            shuju.Columns.Add("q" & i)
        Next
        Tables.Add(shuju)
    End Sub
End Class

Namespace dbDataSetTableAdapters

    ''' <summary>
    ''' Fills dbDataSet.shuju with every row of shuju in the program's database.
    ''' </summary>
    Public Class shujuTableAdapter
        Inherits System.ComponentModel.Component

        Public ClearBeforeFill As Boolean

        Public Function Fill(ByVal dataTable As DataTable) As Integer
            If ClearBeforeFill Then dataTable.Clear()
            Dim conn As OleDbConnection = New OleDbConnection
            conn.ConnectionString = Form5.DB_CnStr()
            conn.Open()
            Fill = New OleDbDataAdapter(New OleDbCommand("Select * From shuju", conn)).Fill(dataTable)
            conn.Close()
        End Function
    End Class

End Namespace
