' Stand-in for the OLE DB Jet/ACE providers, which Mono lacks: reads a comma-delimited Shift_JIS
' text file as the Jet text driver does.
Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO
Imports System.Text

Namespace Global.System.Data.OleDb

    Friend NotInheritable Class DelimitedText

        ''' <summary>
        ''' The fields of each non-blank line. A field may be double-quoted, with "" for a quote
        ''' and with commas or line breaks inside. An empty field is Nothing, a whole number an
        ''' Int32, another number a Double, anything else the String.
        ''' </summary>
        Public Shared Function ReadRows(path As String) As List(Of Object())
            Dim text = File.ReadAllText(path, Encoding.GetEncoding("shift_jis"))
            Dim rows As New List(Of Object())
            Dim row As New List(Of Object)
            Dim field As New StringBuilder()
            Dim quoted = False
            For i = 0 To text.Length
                Dim c = If(i < text.Length, text(i), ControlChars.Lf)
                If quoted Then
                    If c <> """"c Then
                        field.Append(c)
                    ElseIf i + 1 < text.Length AndAlso text(i + 1) = """"c Then
                        field.Append(c)
                        i += 1
                    Else
                        quoted = False
                    End If
                ElseIf c = """"c Then
                    quoted = True
                ElseIf c = ","c OrElse c = ControlChars.Cr OrElse c = ControlChars.Lf Then
                    row.Add(Typed(field.ToString()))
                    field.Clear()
                    If c <> ","c Then
                        If c = ControlChars.Cr AndAlso i + 1 < text.Length AndAlso text(i + 1) = ControlChars.Lf Then i += 1
                        If row.Count > 1 OrElse row(0) IsNot Nothing Then rows.Add(row.ToArray())
                        row.Clear()
                    End If
                Else
                    field.Append(c)
                End If
            Next
            Return rows
        End Function

        Private Shared Function Typed(field As String) As Object
            Dim whole As Integer, number As Double
            If field = "" Then Return Nothing
            If Integer.TryParse(field, NumberStyles.Integer, CultureInfo.InvariantCulture, whole) Then Return whole
            If Double.TryParse(field, NumberStyles.Float, CultureInfo.InvariantCulture, number) Then Return number
            Return field
        End Function

    End Class

End Namespace
