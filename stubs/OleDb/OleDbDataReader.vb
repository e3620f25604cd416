' Stand-in for the OLE DB Jet/ACE providers, which Mono lacks: System.Data.OleDb.OleDbDataReader.
' It walks the rows of a query result held in memory.
Namespace Global.System.Data.OleDb

    Public Class OleDbDataReader
        Implements IDisposable

        Private ReadOnly rows As DataTableReader

        Friend Sub New(table As DataTable)
            rows = table.CreateDataReader()
        End Sub

        Public Function Read() As Boolean
            Return rows.Read()
        End Function

        Default Public ReadOnly Property Item(name As String) As Object
            Get
                Return rows(name)
            End Get
        End Property

        Default Public ReadOnly Property Item(ordinal As Integer) As Object
            Get
                Return rows(ordinal)
            End Get
        End Property

        Public ReadOnly Property FieldCount As Integer
            Get
                Return rows.FieldCount
            End Get
        End Property

        Public Function GetName(ordinal As Integer) As String
            Return rows.GetName(ordinal)
        End Function

        Public Function GetFieldType(ordinal As Integer) As Type
            Return rows.GetFieldType(ordinal)
        End Function

        ''' <summary>The OLE DB type name ("DBTYPE_I4", "DBTYPE_WVARCHAR", ...) of a column.</summary>
        Public Function GetDataTypeName(ordinal As Integer) As String
            Select Case Type.GetTypeCode(GetFieldType(ordinal))
                Case TypeCode.Int32 : Return "DBTYPE_I4"
                Case TypeCode.Double : Return "DBTYPE_R8"
                Case TypeCode.DateTime : Return "DBTYPE_DATE"
                Case TypeCode.Boolean : Return "DBTYPE_BOOL"
                Case Else : Return "DBTYPE_WVARCHAR"
            End Select
        End Function

        Public Sub Close()
            rows.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub

    End Class

End Namespace
