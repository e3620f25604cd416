' Stand-in for the OLE DB Jet/ACE providers, which Mono lacks: System.Data.OleDb.OleDbConnection.
' It reads Excel sheets (through ExcelDataReader) and delimited text files, as the program's
' connection strings ask. Access databases (.mdb/.accdb) are not supported.
Imports System.Collections.Generic
Imports System.Data.Common
Imports System.IO
Imports System.Text.RegularExpressions

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Inherits ComponentModel.Component

        Public Property ConnectionString As String

        Public Sub New(Optional connectionString As String = Nothing)
            Me.ConnectionString = connectionString
        End Sub

        Public Function CreateCommand() As OleDbCommand
            Return New OleDbCommand(Nothing, Me)
        End Function

        ''' <summary>Checks the connection string and that its file or folder exists.</summary>
        Public Sub Open()
            Dim source = SourcePath(Settings())
            If Not File.Exists(source) AndAlso Not Directory.Exists(source) Then
                Throw New FileNotFoundException("Data source not found: " & source, source)
            End If
        End Sub

        Public Sub Close()
        End Sub

        ''' <summary>
        ''' Runs "SELECT * FROM [table]" or "SELECT * FROM table", the only statement the program
        ''' sends to a sheet or a text file. The table is a sheet name ending in $ for Excel, or a
        ''' file in the Data Source folder for the text driver.
        ''' </summary>
        Friend Function Query(sql As String) As DataTable
            Dim s = Settings()
            Dim m = Regex.Match(If(sql, ""), "^\s*select\s+\*\s+from\s+(?:\[(?<t>[^\]]+)\]|(?<t>[^\s;]+))\s*;?\s*$", RegexOptions.IgnoreCase)
            If Not m.Success Then Throw New NotSupportedException("This OLE DB stand-in runs only SELECT * FROM table: " & sql)
            Dim table = m.Groups("t").Value
            Dim header = Not String.Equals(If(s.ContainsKey("HDR"), s("HDR"), "Yes"), "No", StringComparison.OrdinalIgnoreCase)
            If s("isam").StartsWith("Excel", StringComparison.OrdinalIgnoreCase) Then
                Dim imex = s.ContainsKey("IMEX") AndAlso s("IMEX") = "1"
                Return JetTable.Build(ExcelSheet.ReadRows(SourcePath(s), table.TrimEnd("$"c)), header, imex)
            End If
            If s.ContainsKey("FMT") AndAlso Not s("FMT").Equals("Delimited", StringComparison.OrdinalIgnoreCase) Then
                Throw New NotSupportedException("This OLE DB stand-in reads only comma-delimited text: FMT=" & s("FMT"))
            End If
            Return JetTable.Build(DelimitedText.ReadRows(Path.Combine(SourcePath(s), table)), header, False)
        End Function

        ''' <summary>
        ''' The connection string's keys (Provider, Data Source, ...) plus those of its Extended
        ''' Properties: "Excel 12.0;HDR=NO" gives isam = "Excel 12.0" and HDR = "NO". A source
        ''' that is neither Excel nor text (an Access database) is refused here.
        ''' </summary>
        Private Function Settings() As Dictionary(Of String, String)
            If String.IsNullOrEmpty(ConnectionString) Then Throw New InvalidOperationException("The ConnectionString property has not been initialized.")
            Dim result As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {{"isam", ""}}
            Dim builder As New DbConnectionStringBuilder() With {.ConnectionString = ConnectionString}
            For Each key As String In builder.Keys
                result(key) = CStr(builder(key))
            Next
            For Each part In If(result.ContainsKey("Extended Properties"), result("Extended Properties"), "").Split(";"c)
                Dim pair = part.Split("="c)
                If pair.Length = 2 Then
                    result(pair(0).Trim()) = pair(1).Trim()
                ElseIf part.Trim() <> "" Then
                    result("isam") = part.Trim()
                End If
            Next
            If Not result("isam").StartsWith("Excel", StringComparison.OrdinalIgnoreCase) AndAlso Not result("isam").Equals("text", StringComparison.OrdinalIgnoreCase) Then
                Throw New NotSupportedException("This OLE DB stand-in reads only Excel workbooks and text files, not Access databases: " & ConnectionString)
            End If
            Return result
        End Function

        ''' <summary>Data Source, with the program's Windows backslashes turned into this system's separator.</summary>
        Private Shared Function SourcePath(settings As Dictionary(Of String, String)) As String
            If Not settings.ContainsKey("Data Source") Then Throw New ArgumentException("The connection string has no Data Source.")
            Return settings("Data Source").Replace("\"c, Path.DirectorySeparatorChar)
        End Function

    End Class

End Namespace
