' Stand-in for the OLE DB Jet/ACE providers, which Mono lacks: System.Data.OleDb.OleDbCommandBuilder.
' The program only creates and disposes one; it never asks it for update commands.
Namespace Global.System.Data.OleDb

    Public Class OleDbCommandBuilder
        Inherits ComponentModel.Component

        Public Sub New(adapter As OleDbDataAdapter)
        End Sub

    End Class

End Namespace
