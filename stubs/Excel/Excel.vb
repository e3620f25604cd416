' Stand-in for Microsoft Excel and its interop assembly, which this machine lacks. It holds only
' the members the program calls: the cells are really held, Range.Value sets and reads them,
' SaveAs writes them to the named file as Shift_JIS CSV, and Visible = True prints them.
Imports System.Collections.Generic

Public Class Application
    Public ReadOnly Workbooks As New Workbooks
    Public DisplayAlerts As Boolean = True

    Public Property Visible As Boolean
        Get
            Return shown
        End Get
        Set(ByVal value As Boolean)
            shown = value
            If Not value Then Return
            For Each book As Workbook In Workbooks.books
                For Each sheet As Worksheet In book.Worksheets.sheets
                    Console.Write(sheet.ToCsv(vbTab))
                Next
            Next
        End Set
    End Property
    Private shown As Boolean

    Public Sub Quit()
    End Sub
End Class

Public Class ApplicationClass
    Inherits Application
End Class

Public Class Workbooks
    Friend ReadOnly books As New List(Of Workbook)

    Public Function Add() As Workbook
        Dim book As New Workbook
        books.Add(book)
        Return book
    End Function
End Class

Public Class Workbook
    Public ReadOnly Worksheets As New Sheets

    Public Sub Close(Optional ByVal SaveChanges As Object = Nothing)
    End Sub
End Class

Public Class Sheets
    Friend ReadOnly sheets As New List(Of Worksheet) From {New Worksheet}

    ''' <summary>Counted from 1, as Excel counts.</summary>
    Default Public ReadOnly Property Item(ByVal index As Object) As Object
        Get
            Return sheets(CInt(index) - 1)
        End Get
    End Property
End Class

Public Class Worksheet
    Friend ReadOnly held As New Dictionary(Of Tuple(Of Integer, Integer), Object)

    Public ReadOnly Property Cells() As Range
        Get
            Return New Range(Me, 1, 1, 1048576, 16384)
        End Get
    End Property

    Public ReadOnly Property Range(ByVal Cell1 As Object, ByVal Cell2 As Object) As Range
        Get
            Return New Range(Me, CType(Cell1, Range).row, CType(Cell1, Range).column, CType(Cell2, Range).row2, CType(Cell2, Range).column2)
        End Get
    End Property

    ''' <summary>Writes the held cells, from A1 to the last used one, as CSV.</summary>
    Public Sub SaveAs(ByVal Filename As Object)
        System.IO.File.WriteAllText(Filename, ToCsv(","), System.Text.Encoding.GetEncoding("shift_jis"))
    End Sub

    Friend Function ToCsv(ByVal separator As String) As String
        Dim lastRow, lastColumn As Integer
        For Each key As Tuple(Of Integer, Integer) In held.Keys
            lastRow = Math.Max(lastRow, key.Item1)
            lastColumn = Math.Max(lastColumn, key.Item2)
        Next
        Dim text As New System.Text.StringBuilder
        For row As Integer = 1 To lastRow
            For column As Integer = 1 To lastColumn
                Dim value As Object = Nothing
                held.TryGetValue(Tuple.Create(row, column), value)
                Dim cell As String = If(value Is Nothing, "", value.ToString)
                If cell.Contains(separator) Or cell.Contains("""") Or cell.Contains(vbLf) Then
                    cell = """" & cell.Replace("""", """""") & """"
                End If
                text.Append(If(column > 1, separator, "")).Append(cell)
            Next
            text.Append(vbCrLf)
        Next
        Return text.ToString
    End Function
End Class

Public Class Range
    Private ReadOnly sheet As Worksheet
    Friend ReadOnly row, column, row2, column2 As Integer

    Friend Sub New(ByVal sheet As Worksheet, ByVal row As Integer, ByVal column As Integer, ByVal row2 As Integer, ByVal column2 As Integer)
        Me.sheet = sheet
        Me.row = row
        Me.column = column
        Me.row2 = row2
        Me.column2 = column2
    End Sub

    ''' <summary>The cell at row and column, counted from 1 inside this range.</summary>
    Default Public ReadOnly Property Item(ByVal RowIndex As Object, Optional ByVal ColumnIndex As Object = 1) As Object
        Get
            Dim r As Integer = row + CInt(RowIndex) - 1
            Dim c As Integer = column + CInt(ColumnIndex) - 1
            Return New Range(sheet, r, c, r, c)
        End Get
    End Property

    ''' <summary>
    ''' One cell reads as its value; more read as a 2-D array counted from 1. A 2-D array sets the
    ''' cells from the range's top left corner, anything else sets every cell of the range.
    ''' </summary>
    Public Property Value() As Object
        Get
            If row = row2 And column = column2 Then Return CellValue(row, column)
            Dim values(,) As Object = Array.CreateInstance(GetType(Object), New Integer() {row2 - row + 1, column2 - column + 1}, New Integer() {1, 1})
            For r As Integer = row To row2
                For c As Integer = column To column2
                    values(r - row + 1, c - column + 1) = CellValue(r, c)
                Next
            Next
            Return values
        End Get
        Set(ByVal value As Object)
            Dim values As Array = TryCast(value, Array)
            If values IsNot Nothing AndAlso values.Rank = 2 Then
                For r As Integer = 0 To Math.Min(values.GetLength(0), row2 - row + 1) - 1
                    For c As Integer = 0 To Math.Min(values.GetLength(1), column2 - column + 1) - 1
                        sheet.held(Tuple.Create(row + r, column + c)) = values.GetValue(values.GetLowerBound(0) + r, values.GetLowerBound(1) + c)
                    Next
                Next
            Else
                For r As Integer = row To row2
                    For c As Integer = column To column2
                        sheet.held(Tuple.Create(r, c)) = value
                    Next
                Next
            End If
        End Set
    End Property

    Private Function CellValue(ByVal r As Integer, ByVal c As Integer) As Object
        Dim value As Object = Nothing
        sheet.held.TryGetValue(Tuple.Create(r, c), value)
        Return value
    End Function
End Class
