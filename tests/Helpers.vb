Imports System.Collections.Generic
Imports System.Linq
Imports Mono.Data.Sqlite

''' <summary>The database beside part.exe, which Form5 opens under Application.StartupPath.</summary>
Module Db
    ''' <summary>
    ''' Each call opens its own connection to the same SQLite file the OleDb replacement reads. The
    ''' values bind to the ? marks by position, and the first column of the first row comes back;
    ''' callers ignore the result of statements that return none.
    ''' </summary>
    Function Query(ByVal sql As String, ParamArray values() As Object) As Object
        Using conn As New SqliteConnection("Data Source=" & Application.StartupPath & "/shuju/db.mdb")
            conn.Open()
            Dim cmd As SqliteCommand = conn.CreateCommand()
            cmd.CommandText = sql
            For Each value As Object In values
                cmd.Parameters.Add(New SqliteParameter With {.Value = value})
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>Empties both tables; with rows, two results of 2026-01 (文字) and one of 2026-02 (图片), and six entrants.</summary>
    Sub Seed(ByVal withRows As Boolean)
        Query("delete from shuju")
        Query("delete from mingdan")
        ' Emptying sqlite_sequence resets autonumbering, so the seeded results get q0 1, 2 and 3
        ' and the entrants 1 to 6, which the tests assert.
        Query("delete from sqlite_sequence")
        If Not withRows Then Return
        For Each row As Object() In {New Object() {"一等奖", "8", "文字", "1", "笔记本", "2026-01", "1"},
                                     New Object() {"二等奖", "9", "文字", "3", "书", "2026-01", "0"},
                                     New Object() {"三等奖", "7", "图片", "5", "杯子", "2026-02", DBNull.Value}}
            ' Each array fills the seven ? marks in order, while q3 and q7 take fixed literals.
            ' DBNull.Value stores a null q12.
            Query("insert into shuju (q2,q3,q4,q6,q7,q9,q10,q11,q12) values (?,'2026-01-01',?,?,'1',?,?,?,?)", row)
        Next
        For i As Integer = 1 To 6
            Query("insert into mingdan (q1) values (?)", "entrant" & i)
        Next
    End Sub
End Module

''' <summary>Answers Form5's message boxes, keeping their text, and its save dialogs, giving each the next file name.</summary>
Class Dialogs
    Implements IDisposable
    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly Files As Queue(Of String)
    ''' <summary>
    ''' The timer ticks on the UI thread every 50 ms, including inside the modal loops of message
    ''' boxes and dialogs, which is how answers reach them while a click blocks.
    ''' </summary>
    Private WithEvents Timer As New Timer With {.Interval = 50, .Enabled = True}

    Sub New(ParamArray files() As String)
        Me.Files = New Queue(Of String)(files)
    End Sub

    Private Sub Answer() Handles Timer.Tick
        For Each window As Form In Application.OpenForms.Cast(Of Form).ToList()
            ' Only visible windows with an AcceptButton are answered; all others are passed over.
            If window.AcceptButton Is Nothing OrElse Not window.Visible Then Continue For
            ' A message box is told apart by its private msgbox_text field, read by reflection.
            ' Any other such window is treated as a save dialog, and Dequeue throws if more
            ' dialogs appear than files were given.
            Dim text = window.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            If text IsNot Nothing Then
                Messages.Add(text.GetValue(window))
            Else
                FileNameBox(window).Text = Files.Dequeue()
            End If
            window.AcceptButton.PerformClick()
        Next
    End Sub

    ''' <summary>
    ''' A depth-first search that returns the first editable (DropDown style) combo box, which is
    ''' the file-name entry, or Nothing if there is none.
    ''' </summary>
    Private Function FileNameBox(ByVal parent As Control) As ComboBox
        For Each child As Control In parent.Controls
            Dim box As ComboBox = TryCast(child, ComboBox)
            If box Is Nothing OrElse box.DropDownStyle <> ComboBoxStyle.DropDown Then box = FileNameBox(child)
            If box IsNot Nothing Then Return box
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Disposing the timer stops any answering after Click returns.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Timer.Dispose()
    End Sub
End Class
