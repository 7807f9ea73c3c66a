' Stand-in for the ADO library over SQLite: Connection, mapping the program's connection strings to SQLite files.
Imports System.Data.Common
Imports System.IO

Public Class Connection
    Friend Dostawca As Provider

    Public ReadOnly Property State As Integer
        Get
            Return If(Dostawca Is Nothing, 0, 1)
        End Get
    End Property

    ' SQLOLEDB: one file per server and catalog in folder RCP_DATA (default: current folder), made when missing; only this
    ' computer's server answers (its name, localhost or ".", with or without an instance), any other is unreachable.
    ' Jet .mdb and Excel 8.0 .xls: the Data Source itself, as the program names it (the same literal path its own file calls use); it must exist.
    Public Sub Open(Optional ConnectionString As String = "", Optional UserID As String = "", Optional Password As String = "", Optional Options As Integer = -1)
        If Dostawca IsNot Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is open.")
        Dim b As New DbConnectionStringBuilder With {.ConnectionString = ConnectionString}
        Dim Wartosc = Function(k As String) If(b.ContainsKey(k), CStr(b(k)), "")
        Dim Zrodlo = Wartosc("Data Source")
        If Wartosc("Provider").StartsWith("SQLOLEDB", StringComparison.OrdinalIgnoreCase) Then
            If Not {Environment.MachineName, "localhost", "."}.Contains(Zrodlo.Split("\"c)(0), StringComparer.OrdinalIgnoreCase) Then
                Throw New InvalidOperationException("[DBNETLIB][ConnectionOpen (Connect()).]SQL Server does not exist or access denied.")
            End If
            Dim Folder = Environment.GetEnvironmentVariable("RCP_DATA")
            If String.IsNullOrEmpty(Folder) Then Folder = "."
            Directory.CreateDirectory(Folder)
            Dostawca = New SqliteProvider(Path.Combine(Folder, Zrodlo.Replace("\", "_").Replace("/", "_") & "_" & Wartosc("Initial Catalog") & ".sqlite"), False)
        ElseIf Wartosc("Provider").StartsWith("Microsoft.Jet.OLEDB", StringComparison.OrdinalIgnoreCase) Then
            If Wartosc("Extended Properties").IndexOf("Excel", StringComparison.OrdinalIgnoreCase) >= 0 Then
                Dostawca = New ExcelProvider(Zrodlo)
            Else
                Dostawca = New SqliteProvider(Zrodlo, True)
            End If
        Else
            Throw New ArgumentException("Provider cannot be found: " & Wartosc("Provider"))
        End If
    End Sub

    Public Sub Execute(CommandText As String)
        If Dostawca Is Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
        Dostawca.Wykonaj(CommandText)
    End Sub

    Public Sub Close()
        If Dostawca Is Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
        Dostawca.Zamknij()
        Dostawca = Nothing
    End Sub
End Class

Public Class ConnectionClass
    Inherits Connection
End Class
