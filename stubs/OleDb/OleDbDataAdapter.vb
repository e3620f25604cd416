' Stand-in for the OLE DB Jet/ACE providers, which Mono lacks: System.Data.OleDb.OleDbDataAdapter.
' Fill loads the SelectCommand's rows into a DataTable; there is no Update.
Namespace Global.System.Data.OleDb

    Public Class OleDbDataAdapter
        Inherits ComponentModel.Component

        Public Property SelectCommand As OleDbCommand

        Public Sub New(selectCommandText As String, selectConnection As OleDbConnection)
            SelectCommand = New OleDbCommand(selectCommandText, selectConnection)
        End Sub

        Public Sub New(Optional selectCommand As OleDbCommand = Nothing)
            Me.SelectCommand = selectCommand
        End Sub

        ''' <summary>Adds the rows, and any missing columns, to dataTable; returns the number of rows added.</summary>
        Public Function Fill(dataTable As DataTable) As Integer
            Dim result = SelectCommand.Query()
            dataTable.Load(result.CreateDataReader())
            Return result.Rows.Count
        End Function

        ''' <summary>Fills the table named srcTable in dataSet, adding it first if it is not there.</summary>
        Public Function Fill(dataSet As DataSet, srcTable As String) As Integer
            Return Fill(If(dataSet.Tables.Contains(srcTable), dataSet.Tables(srcTable), dataSet.Tables.Add(srcTable)))
        End Function

    End Class

End Namespace
