' Stand-in for the OLE DB Jet/ACE providers, which Mono lacks: System.Data.OleDb.OleDbCommand.
' Every Execute method runs the one statement OleDbConnection.Query understands.
Namespace Global.System.Data.OleDb

    Public Class OleDbCommand
        Inherits ComponentModel.Component

        Public Property CommandText As String
        Public Property Connection As OleDbConnection

        Public Sub New(Optional cmdText As String = Nothing, Optional connection As OleDbConnection = Nothing)
            CommandText = cmdText
            Me.Connection = connection
        End Sub

        Friend Function Query() As DataTable
            If Connection Is Nothing Then Throw New InvalidOperationException("The Connection property has not been initialized.")
            Return Connection.Query(CommandText)
        End Function

        ''' <summary>Runs the SELECT (so a missing sheet or file fails here) and, as OLE DB does for a SELECT, returns -1.</summary>
        Public Function ExecuteNonQuery() As Integer
            Query()
            Return -1
        End Function

        Public Function ExecuteScalar() As Object
            Dim table = Query()
            Return If(table.Rows.Count > 0 AndAlso table.Columns.Count > 0, table.Rows(0)(0), Nothing)
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(Query())
        End Function

    End Class

End Namespace
