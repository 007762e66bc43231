' Stand-in for Excel's automation object (Excel is a host program that can't be had here).
' It holds the cells daochu writes and, when made visible, prints the sheet's rows to standard
' output, tab-separated, as the workbook Excel would show.
Imports System.Collections.Generic

<System.Runtime.InteropServices.ProgId("Excel.Application")>
Public Class Application
    Public ReadOnly Property Workbooks As New Workbooks

    Public WriteOnly Property Visible As Boolean
        Set(ByVal value As Boolean)
            If Not value Then Return
            For Each book As Workbook In Workbooks.Items
                For Each row As SortedDictionary(Of Integer, Object) In book.Sheet.Rows.Values
                    System.Console.WriteLine(String.Join(vbTab, row.Values))
                Next
            Next
        End Set
    End Property
End Class

Public Class Workbooks
    Public ReadOnly Items As New List(Of Workbook)

    Public Function Add() As Workbook
        Add = New Workbook
        Items.Add(Add)
    End Function
End Class

Public Class Workbook
    Public ReadOnly Sheet As New Worksheet

    Public Function Worksheets(ByVal index As Integer) As Worksheet
        Return Sheet
    End Function
End Class

Public Class Worksheet
    ''' <summary>Rows by number, each holding its cells by column number.</summary>
    Public ReadOnly Rows As New SortedDictionary(Of Integer, SortedDictionary(Of Integer, Object))

    ''' <summary>With no row and column, all cells.</summary>
    Public Property Cells(Optional ByVal row As Integer = 1, Optional ByVal column As Integer = 1) As Object
        Get
            Return New Range(Me, row, column)
        End Get
        Set(ByVal value As Object)
            If Not Rows.ContainsKey(row) Then Rows(row) = New SortedDictionary(Of Integer, Object)
            Rows(row)(column) = value
        End Set
    End Property

    ''' <summary>A cell named as column letters and row number, such as A2.</summary>
    Public Function Range(ByVal address As String) As Range
        Dim letters As String = address.TrimEnd("0123456789".ToCharArray())
        Dim column As Integer = 0
        For Each c As Char In letters.ToUpper()
            column = column * 26 + AscW(c) - AscW("A"c) + 1
        Next
        Return New Range(Me, CInt(address.Substring(letters.Length)), column)
    End Function
End Class

Public Class Range
    Private ReadOnly Sheet As Worksheet
    Private ReadOnly Row, Column As Integer

    Public Sub New(ByVal sheet As Worksheet, ByVal row As Integer, ByVal column As Integer)
        Me.Sheet = sheet
        Me.Row = row
        Me.Column = column
    End Sub

    Public Function Resize(ByVal rows As Integer, ByVal columns As Integer) As Range
        Return Me
    End Function

    ''' <summary>Takes a two-dimensional array, rows by columns, from this range's first cell.</summary>
    Public WriteOnly Property Value As Object
        Set(ByVal value As Object)
            For i As Integer = 0 To value.GetUpperBound(0)
                For j As Integer = 0 To value.GetUpperBound(1)
                    Sheet.Cells(Row + i, Column + j) = value(i, j)
                Next
            Next
        End Set
    End Property

    Public ReadOnly Property EntireColumn As Range
        Get
            Return Me
        End Get
    End Property

    Public Sub AutoFit()
    End Sub
End Class
