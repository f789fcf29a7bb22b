' Stand-ins for ADO, built off Windows only: no registry serves ADODB, a Windows COM library,
' and Mono's OleDbDataAdapter.Fill(DataTable, Object) throws NotImplementedException.

Namespace Global.ADODB
    ' The recordset that a client hands in.
    Public Class Recordset
        Inherits DataTable
    End Class
End Namespace

Namespace Global.System.Data.OleDb
    Public Class OleDbDataAdapter
        Inherits System.Data.Common.DataAdapter

        ' Copies the recordset's columns and rows, and its key under AddWithKey.
        Public Overloads Function Fill(ByVal dataTable As DataTable, ByVal ADODBRecordSet As Object) As Integer
            Dim source As DataTable = CType(ADODBRecordSet, DataTable)
            dataTable.Merge(source, False, MissingSchemaAction)
            ' Merge takes the key under Add too; only AddWithKey should.
            If MissingSchemaAction <> MissingSchemaAction.AddWithKey Then dataTable.PrimaryKey = Nothing
            Return source.Rows.Count
        End Function
    End Class
End Namespace
