' Stand-in for the ADO library over SQLite: what a data provider does for a Connection and its Recordsets.
Friend MustInherit Class Provider
    Public MustOverride Sub Execute(sql As String)
    ' Runs a query; names/isText describe the columns; each row carries the key that Update/Delete use.
    Public MustOverride Function Query(sql As String, args As Object(), ByRef names As String(), ByRef isText As Boolean()) As List(Of Row)
    ' Inserts a row and returns it as stored (column name -> value), key set to its key.
    Public MustOverride Function Insert(table As String, names As List(Of String), vals As List(Of Object), ByRef key As Object) As Dictionary(Of String, Object)
    Public MustOverride Sub Update(table As String, key As Object, names As List(Of String), vals As List(Of Object))
    Public MustOverride Sub Delete(table As String, key As Object)
    Public MustOverride Sub Close()
End Class

Friend Class Row
    Public Key As Object
    Public Vals As Object()
    Public Changed As Boolean()
    Public Deleted As Boolean

    Public Sub New(key As Object, vals As Object())
        Me.Key = key
        Me.Vals = vals
        Changed = New Boolean(vals.Length - 1) {}
    End Sub
End Class
