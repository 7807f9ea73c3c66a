' Seeds the gate table with two default entries only when it has no rows.
Imports ADODB
Namespace RCP
Partial Module Zmiana_dane_demo
    Sub Wypelnianie_tabeli_gate()
        ' Errors are ignored, so later lines still run if opening or querying fails.
        On Error Resume Next
        Dim blad As Byte = 1
        Dim maszyna As New ADODB.Connection
        maszyna.Open(string_bazy)

        Dim rs As New Recordset
        Dim SQL As String = "SELECT * FROM gate ORDER BY Lp"
        rs.ActiveConnection = maszyna
        ' A static cursor gives RecordCount the real row count; optimistic locking permits AddNew
        ' and Update.
        rs.Open(SQL, maszyna, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        Dim tablica_gate() As String
        If rs.RecordCount = 0 Then
            ' Each AddNew and Update pair writes one row; the rows differ only in Num and Nazwa.
            rs.AddNew()
            rs.Fields("Num").Value = "0"
            rs.Fields("Nazwa").Value = "RCP 1"
            rs.Fields("Adres").Value = "192.168.0.107"
            rs.Fields("Port").Value = "1007"
            rs.Fields("Typ").Value = "E3"
            rs.Update()
            rs.AddNew()
            rs.Fields("Num").Value = "1"
            rs.Fields("Nazwa").Value = "RCP 2"
            rs.Fields("Adres").Value = "192.168.0.107"
            rs.Fields("Port").Value = "1007"
            rs.Fields("Typ").Value = "E3"
            rs.Update()
        End If

        rs.Close()
        maszyna.Close()
    End Sub
End Module
End Namespace
