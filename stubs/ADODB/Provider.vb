' Stand-in for the ADO library over SQLite: what a data provider does for a Connection and its Recordsets.
Friend MustInherit Class Provider
    Public MustOverride Sub Wykonaj(sql As String)
    ' Runs a query; nazwy/tekstowe describe the columns; each row carries the key that Zmien/Usun use.
    Public MustOverride Function Czytaj(sql As String, argumenty As Object(), ByRef nazwy As String(), ByRef tekstowe As Boolean()) As List(Of Wiersz)
    ' Inserts a row and returns it as stored (column name -> value), klucz set to its key.
    Public MustOverride Function Wstaw(tabela As String, nazwy As List(Of String), wartosci As List(Of Object), ByRef klucz As Object) As Dictionary(Of String, Object)
    Public MustOverride Sub Zmien(tabela As String, klucz As Object, nazwy As List(Of String), wartosci As List(Of Object))
    Public MustOverride Sub Usun(tabela As String, klucz As Object)
    Public MustOverride Sub Zamknij()
End Class

Friend Class Wiersz
    Public Klucz As Object
    Public Wartosci As Object()
    Public Zmienione As Boolean()
    Public Usuniety As Boolean

    Public Sub New(klucz As Object, wartosci As Object())
        Me.Klucz = klucz
        Me.Wartosci = wartosci
        Zmienione = New Boolean(wartosci.Length - 1) {}
    End Sub
End Class
