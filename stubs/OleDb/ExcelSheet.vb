' Stand-in for the OLE DB Jet/ACE providers, which Mono lacks: reads one sheet of an .xls or
' .xlsx workbook through the ExcelDataReader package.
Imports System.Collections.Generic
Imports System.IO
Imports ExcelDataReader

Namespace Global.System.Data.OleDb

    Friend NotInheritable Class ExcelSheet

        ''' <summary>The cells of the named sheet, row by row from row 1: Double, String, DateTime, Boolean or Nothing.</summary>
        Public Shared Function ReadRows(path As String, sheet As String) As List(Of Object())
            Using stream = File.Open(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite), reader = ExcelReaderFactory.CreateReader(stream)
                Do
                    If String.Equals(reader.Name, sheet, StringComparison.OrdinalIgnoreCase) Then
                        Dim rows As New List(Of Object())
                        While reader.Read()
                            Dim row(reader.FieldCount - 1) As Object
                            For c = 0 To row.Length - 1
                                row(c) = reader.GetValue(c)
                            Next
                            rows.Add(row)
                        End While
                        Return rows
                    End If
                Loop While reader.NextResult()
            End Using
            Throw New ArgumentException("The workbook " & path & " has no sheet named '" & sheet & "'.")
        End Function

    End Class

End Namespace
