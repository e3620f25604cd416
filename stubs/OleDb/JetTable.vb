' Stand-in for the OLE DB Jet/ACE providers, which Mono lacks: turns the raw rows of a sheet or a
' text file into the DataTable the providers would return.
Imports System.Collections.Generic
Imports System.Linq

Namespace Global.System.Data.OleDb

    Friend NotInheritable Class JetTable

        ''' <summary>
        ''' With header, the first row names the columns (a blank or repeated name becomes Fn);
        ''' otherwise the columns are F1, F2, ... A value of Nothing becomes DBNull. Each column
        ''' takes the type most of its values have (Int32 mixed with Double gives Double); values of
        ''' another type become DBNull, or, with mixedAsText (IMEX=1), the column is text.
        ''' </summary>
        Public Shared Function Build(rows As List(Of Object()), header As Boolean, mixedAsText As Boolean) As DataTable
            Dim table As New DataTable()
            Dim width = If(rows.Count = 0, 0, rows.Max(Function(r) r.Length))
            Dim names = If(header AndAlso rows.Count > 0, rows(0), New Object() {})
            Dim data = rows.Skip(If(header, 1, 0)).ToList()
            For c = 0 To width - 1
                Dim column = c
                Dim name = If(c < names.Length AndAlso names(c) IsNot Nothing, names(c).ToString(), "")
                If name = "" OrElse table.Columns.Contains(name) Then name = "F" & (c + 1)
                table.Columns.Add(name, ColumnType(data.Select(Function(r) Cell(r, column)).Where(Function(v) v IsNot Nothing), mixedAsText))
            Next
            For Each r In data
                table.Rows.Add(table.Columns.Cast(Of DataColumn)().Select(Function(col) Typed(Cell(r, col.Ordinal), col.DataType, mixedAsText)).ToArray())
            Next
            Return table
        End Function

        Private Shared Function Cell(row As Object(), column As Integer) As Object
            Return If(column < row.Length, row(column), Nothing)
        End Function

        Private Shared Function ColumnType(values As IEnumerable(Of Object), mixedAsText As Boolean) As Type
            Dim types = values.GroupBy(Function(v) v.GetType()).OrderByDescending(Function(g) g.Count()).Select(Function(g) g.Key).ToList()
            If types.Count = 0 Then Return GetType(String)
            If types.All(Function(t) t Is GetType(Integer) OrElse t Is GetType(Double)) Then Return If(types.Contains(GetType(Double)), GetType(Double), GetType(Integer))
            If types.Count > 1 AndAlso mixedAsText Then Return GetType(String)
            Return types(0)
        End Function

        Private Shared Function Typed(value As Object, type As Type, mixedAsText As Boolean) As Object
            If value Is Nothing Then Return DBNull.Value
            If value.GetType() Is type Then Return value
            If type Is GetType(Double) AndAlso TypeOf value Is Integer Then Return CDbl(value)
            If type Is GetType(String) AndAlso mixedAsText Then Return value.ToString()
            Return DBNull.Value
        End Function

    End Class

End Namespace
