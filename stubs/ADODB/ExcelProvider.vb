' Stand-in for the ADO library: the Jet provider for Excel 8.0 files (.xls through NPOI); a sheet [Name$] is a table, its first row the column names.
Imports System.IO
Imports System.Text.RegularExpressions
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel

Friend Class ExcelProvider
    Inherits Provider
    Private ReadOnly Plik As String
    Private ReadOnly Skoroszyt As HSSFWorkbook

    Public Sub New(plik As String)
        Me.Plik = plik
        Using f = File.OpenRead(plik)
            Skoroszyt = New HSSFWorkbook(f)
        End Using
    End Sub

    Private Function Arkusz(tabela As String) As ISheet
        Dim s = Skoroszyt.GetSheet(tabela.TrimEnd("$"c))
        If s Is Nothing Then Throw New InvalidOperationException("The Microsoft Jet database engine could not find the object '" & tabela & "'.")
        Return s
    End Function

    Private Sub Zapisz()
        Using f = File.Create(Plik)
            Skoroszyt.Write(f)
        End Using
    End Sub

    ' CREATE TABLE [Name$] (column type, ...): a new (or empty) sheet whose first row names the columns.
    Public Overrides Sub Wykonaj(sql As String)
        Dim m = Regex.Match(sql, "^\s*CREATE\s+TABLE\s+\[([^\]]+)\]\s*\((.*)\)\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        If Not m.Success Then Throw New NotSupportedException("Statement not supported on an Excel file: " & sql)
        Dim s = If(Skoroszyt.GetSheet(m.Groups(1).Value.TrimEnd("$"c)), Skoroszyt.CreateSheet(m.Groups(1).Value.TrimEnd("$"c)))
        If s.PhysicalNumberOfRows > 0 Then Throw New InvalidOperationException("Table '" & m.Groups(1).Value & "' already exists.")
        Dim Naglowek = s.CreateRow(0), i = 0
        For Each Kolumna In m.Groups(2).Value.Split(","c)
            ' Column types are dropped and only the names go into the header row, so Pisz writes
            ' every value as a text cell, where Jet writes numbers into numeric columns.
            Naglowek.CreateCell(i).SetCellValue(Kolumna.Trim().Split(" "c)(0).Trim("["c, "]"c))
            i += 1
        Next
        Zapisz()
    End Sub

    ' SELECT * FROM [Name$]: every row under the first, cells as text or numbers, empty ones Null; the key is the row number.
    Public Overrides Function Czytaj(sql As String, argumenty As Object(), ByRef nazwy As String(), ByRef tekstowe As Boolean()) As List(Of Wiersz)
        ' Only SELECT * FROM [Name$] is accepted here, where Jet also takes column lists, WHERE
        ' clauses and other SQL on a sheet.
        Dim m = Regex.Match(sql, "^\s*SELECT\s+\*\s+FROM\s+\[([^\]]+)\]\s*$", RegexOptions.IgnoreCase)
        If Not m.Success Then Throw New NotSupportedException("Statement not supported on an Excel file: " & sql)
        Dim s = Arkusz(m.Groups(1).Value)
        Dim Naglowek = s.GetRow(0)
        nazwy = Enumerable.Range(0, If(Naglowek Is Nothing, 0, Math.Max(CInt(Naglowek.LastCellNum), 0))).Select(Function(i) CStr(Wartosc(Naglowek.GetCell(i)))).ToArray()
        tekstowe = Enumerable.Repeat(True, nazwy.Length).ToArray()
        Dim Wiersze As New List(Of Wiersz)
        For r = 1 To s.LastRowNum
            Dim w = s.GetRow(r)
            Wiersze.Add(New Wiersz(r, Enumerable.Range(0, nazwy.Length).Select(Function(i) If(w Is Nothing, DBNull.Value, Wartosc(w.GetCell(i)))).ToArray()))
        Next
        Return Wiersze
    End Function

    Private Shared Function Wartosc(c As ICell) As Object
        If c Is Nothing Then Return DBNull.Value
        Select Case c.CellType
            Case CellType.String : Return c.StringCellValue
            Case CellType.Numeric : Return c.NumericCellValue
            Case CellType.Boolean : Return c.BooleanCellValue
            Case Else : Return DBNull.Value
        End Select
    End Function

    ' Values go as text into the columns the first row names; a Null leaves the cell empty.
    Private Sub Pisz(s As ISheet, w As IRow, nazwy As List(Of String), wartosci As List(Of Object))
        Dim Naglowek = s.GetRow(0)
        For i = 0 To nazwy.Count - 1
            Dim k = Enumerable.Range(0, Naglowek.LastCellNum).First(Function(j) String.Equals(CStr(Wartosc(Naglowek.GetCell(j))), nazwy(i), StringComparison.OrdinalIgnoreCase))
            If TypeOf wartosci(i) Is DBNull Then
                If w.GetCell(k) IsNot Nothing Then w.RemoveCell(w.GetCell(k))
            Else
                w.CreateCell(k).SetCellValue(CStr(wartosci(i)))
            End If
        Next
        Zapisz()
    End Sub

    Public Overrides Function Wstaw(tabela As String, nazwy As List(Of String), wartosci As List(Of Object), ByRef klucz As Object) As Dictionary(Of String, Object)
        Dim s = Arkusz(tabela)
        klucz = s.LastRowNum + 1
        Pisz(s, s.CreateRow(klucz), nazwy, wartosci)
        Return New Dictionary(Of String, Object)
    End Function

    Public Overrides Sub Zmien(tabela As String, klucz As Object, nazwy As List(Of String), wartosci As List(Of Object))
        Dim s = Arkusz(tabela)
        Pisz(s, If(s.GetRow(klucz), s.CreateRow(klucz)), nazwy, wartosci)
    End Sub

    Public Overrides Sub Usun(tabela As String, klucz As Object)
        Throw New NotSupportedException("Deleting data in a linked table is not supported by this ISAM.")
    End Sub

    Public Overrides Sub Zamknij()
    End Sub
End Class
