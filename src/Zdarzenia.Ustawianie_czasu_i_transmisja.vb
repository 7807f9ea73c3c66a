' Sets the clock on the gate devices listed in the database table "gate" and writes the result for
' each gate into the Parametr grid. It handles either the single gate whose number is held in
' Ktora or, when Ktora is "999", every gate, after the grid rows have been rebuilt. For each gate,
' its record fields are copied into shared fields and the Od reply fields are cleared before
' X_Ustaw_Czas and X_Test_linii are called. Od1A, Blad_Odczytu_Danych and the Od bytes then decide
' the status, date, time and fill level shown in the row. Helper routines convert between hex text
' and numbers and build a two-byte checksum in CRC_H and CRC_L.
Namespace RCP
Partial Public Class Zdarzenia
    Inherits System.Windows.Forms.Form

    Private Sub Klawisz_Ustaw_czas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Ustaw_czas.Click
        On Error Resume Next
        ' "999" means that no single gate is selected. The grid is rebuilt first so that its row
        ' indexes follow the same ORDER BY Lp sequence that Ustaw_czas_wszystkie walks through.
        If Ktora = "999" Then
            Call Wpisz_nazwy_bramek()
            Call Ustaw_czas_wszystkie()
        Else : Call Ustaw_czas_wybrana()
            ' Ktora is a string and is used here as a row index through implicit conversion, so
            ' the gate number has to match the row position.
            Parametr.Rows(Ktora).Selected = True
            Parametr.Rows(Ktora).DefaultCellStyle.BackColor = Color.White
            Parametr.Rows(Ktora).Selected = False
        End If
        For W As Integer = 0 To Parametr.RowCount - 1
            Parametr.Rows(W).DefaultCellStyle.BackColor = Color.White
        Next
        Parametr.Refresh()
        Klawisz_Sprawdz.Text = "Sprawdź wszystkie"
        Klawisz_Czytaj.Text = "Czytaj wszystkie"
        Klawisz_Ustaw_czas.Text = "Ustaw czas - wszystkie"
        ' Resetting Ktora and the three captions puts the form back into all-gates mode after
        ' every run.
        Ktora = "999"
        Tasma.Value = "0"
    End Sub

    Private Sub Ustaw_czas_wybrana()
        On Error Resume Next
        Dim SQL_Q_GATES As String
        ' LIKE without wildcards matches the Num text exactly, and only the first record found is
        ' read.
        SQL_Q_GATES = "SELECT * FROM gate WHERE [Num] LIKE '" & Ktora & "' "
        Blad_Odczytu_Danych = "nie"
        Dim MyConn As New ADODB.Connection
        MyConn.Open(string_bazy)
        Dim RsGATES As New ADODB.Recordset
        RsGATES.ActiveConnection = MyConn
        ' In ADO, 3, 3 are adOpenStatic and adLockOptimistic.
        RsGATES.Open(SQL_Q_GATES, MyConn, 3, 3)
        PortBR = RsGATES.Fields("Port").Value
        AdresBR = RsGATES.Fields("Adres").Value
        NazwaBR = RsGATES.Fields("Nazwa").Value
        StatusBR = RsGATES.Fields("Status").Value
        TypBR = RsGATES.Fields("Typ").Value
        Nazwa0 = RsGATES.Fields("Ln0").Value
        Nazwa1 = RsGATES.Fields("Ln1").Value
        Nazwa2 = RsGATES.Fields("Ln2").Value
        Nazwa3 = RsGATES.Fields("Ln3").Value
        Nazwa4 = RsGATES.Fields("Ln4").Value
        Nazwa5 = RsGATES.Fields("Ln5").Value
        Nazwa6 = RsGATES.Fields("Ln6").Value
        Nazwa7 = RsGATES.Fields("Ln7").Value
        ' The reply fields are cleared before the device calls so that values left from an earlier
        ' gate cannot pass the "EB" check.
        Od1 = 0 : Od2 = 0 : Od3 = 0 : Od4 = 0 : Od5 = 0 : Od6 = 0 : Od7 = 0 : Od8 = 0 : Od9 = 0 : Od10 = 0 : Od11 = 0 : Od12 = 0 : Od13 = 0 : Od14 = 0 : Od15 = 0 : Od16 = 0
        Od1A = "" : Od2A = "" : Od3A = "" : Od4A = "" : Od5A = "" : Od6A = "" : Od7A = "" : Od8A = "" : Od9A = "" : Od10A = "" : Od11A = "" : Od12A = "" : Od13A = "" : Od14A = "" : Od15A = "" : Od16A = ""
        ' Prefixing "A" makes a Null Status compare as "A" rather than as Null. Gates with status
        ' "B" get "B" and blank cells, and no device exchange takes place.
        If ("A" & RsGATES.Fields("Status").Value = "AB") Then Parametr.Rows(Ktora).Cells("Status").Value = "B" : Parametr.Rows(Ktora).Cells("Data").Value = "" : Parametr.Rows(Ktora).Cells("Godzina").Value = "" : Parametr.Rows(Ktora).Cells("Zdarzen").Value = "" : Parametr.Rows(Ktora).Cells("Zajeta").Value = "" : GoTo Koniec_Ustaw
        ' Only types E1 to E4 are contacted. For any other type the row cells are left as they
        ' were.
        If TypBR = "E1" Or TypBR = "E2" Or TypBR = "E3" Or TypBR = "E4" Then
            Call X_Ustaw_Czas()
            Call X_Test_linii()
            If Od1A = "EB" And Blad_Odczytu_Danych = "nie" Then
                Parametr.Rows(Ktora).Cells("Status").Value = "OK"
                ' Od8A, Od7A and "20" followed by Od6A are joined with dashes, and Od9A and Od10A
                ' are joined with a colon.
                Parametr.Rows(Ktora).Cells("Data").Value = Od8A & "-" & Od7A & "-20" & Od6A : Parametr.Rows(Ktora).Cells("Godzina").Value = Od9A & ":" & Od10A
                Dim LiczbaW1, LiczbaW2 As Integer
                LiczbaW1 = 0 : LiczbaW2 = 0
                ' Three reply bytes form a big-endian number that is divided by 16. For example,
                ' Od12=0, Od13=1, Od14=0 gives 256/16 = 16. Because "/" is floating division, the
                ' result is rounded when it is stored in the Integer.
                LiczbaW1 = ((Od12 * 256 * 256) + (Od13 * 256) + (Od14)) / 16
                LiczbaW2 = ((Od21 * 256 * 256) + (Od22 * 256) + (Od23)) / 16
                Parametr.Rows(Ktora).Cells("Zdarzen").Value = LiczbaW1 + LiczbaW2
                ' When Od3A is "00", only the first counter is shown and the fill level is taken
                ' against 8192, so 4096 gives "50 %". Otherwise the two counters are summed and
                ' measured against 500000, so 250000 gives "50 %". The \ operator truncates.
                If Od3A = "00" Then Parametr.Rows(Ktora).Cells("Zdarzen").Value = CStr(LiczbaW1) : Parametr.Rows(Ktora).Cells("Zajeta").Value = (LiczbaW1 * 100) \ (8192) & " %"
                If Od3A <> "00" Then Parametr.Rows(Ktora).Cells("Zdarzen").Value = CStr(LiczbaW1 + LiczbaW2) : Parametr.Rows(Ktora).Cells("Zajeta").Value = ((LiczbaW1 + LiczbaW2) * 100) \ (500000) & " %"
            Else : Parametr.Rows(Ktora).Cells("Status").Value = "ERR" : Parametr.Rows(Ktora).Cells("Data").Value = "" : Parametr.Rows(Ktora).Cells("Godzina").Value = "" : Parametr.Rows(Ktora).Cells("Zdarzen").Value = "" : Parametr.Rows(Ktora).Cells("Zajeta").Value = ""
            End If
        End If
' Both the "B" jump and the normal path end here, so the row colour is reset and the recordset and
' connection are closed in either case.
Koniec_Ustaw:
        Parametr.Rows(Ktora).DefaultCellStyle.BackColor = Color.White
        Parametr.Refresh()
        RsGATES.Close()
        MyConn.Close()
        MyConn = Nothing
        RsGATES = Nothing
    End Sub

    Private Sub Ustaw_czas_wszystkie()
        On Error Resume Next
        Dim SQL_Q_GATES As String
        Dim Liczba As Integer
        SQL_Q_GATES = "SELECT * FROM gate ORDER By Lp"
        Dim MyConn As New ADODB.Connection
        MyConn.Open(string_bazy)
        Dim RsGATES As New ADODB.Recordset
        RsGATES.ActiveConnection = MyConn
        RsGATES.Open(SQL_Q_GATES, MyConn, 3, 3)
        ' A State other than 1 (adStateOpen) means the query failed. The method then returns
        ' without changing any row.
        If RsGATES.State <> 1 Then
            MyConn.Close()
            Exit Sub
        End If
        Liczba = 0
        ' Liczba is the grid row index. It relies on the rows having been added in the same Lp
        ' order by Wpisz_nazwy_bramek.
        Do While RsGATES.EOF <> True
            Parametr.Rows(Liczba).Selected = True
            ' The yellow colour marks the gate in progress. Refresh repaints the grid because the
            ' loop holds the UI thread until it finishes.
            Parametr.Rows(Liczba).DefaultCellStyle.BackColor = Color.Yellow
            Parametr.Rows(Liczba).Selected = False
            Parametr.Refresh()
            ' Ktora is overwritten with each gate's Num, so after the loop it holds the last
            ' gate's number until the click handler resets it.
            Ktora = RsGATES.Fields("Num").Value
            PortBR = RsGATES.Fields("Port").Value
            AdresBR = RsGATES.Fields("Adres").Value
            NazwaBR = RsGATES.Fields("Nazwa").Value
            StatusBR = RsGATES.Fields("Status").Value
            TypBR = RsGATES.Fields("Typ").Value
            Blad_Odczytu_Danych = "nie"
            Od1 = 0 : Od2 = 0 : Od3 = 0 : Od4 = 0 : Od5 = 0 : Od6 = 0 : Od7 = 0 : Od8 = 0 : Od9 = 0 : Od10 = 0 : Od11 = 0 : Od12 = 0 : Od13 = 0 : Od14 = 0 : Od15 = 0 : Od16 = 0
            Od1A = "" : Od2A = "" : Od3A = "" : Od4A = "" : Od5A = "" : Od6A = "" : Od7A = "" : Od8A = "" : Od9A = "" : Od10A = "" : Od11A = "" : Od12A = "" : Od13A = "" : Od14A = "" : Od15A = "" : Od16A = ""
            If ("A" & RsGATES.Fields("Status").Value = "AB") Then Parametr.Rows(Liczba).Cells("Status").Value = "B" : Parametr.Rows(Liczba).Cells("Data").Value = "" : Parametr.Rows(Liczba).Cells("Godzina").Value = "" : Parametr.Rows(Liczba).Cells("Zdarzen").Value = "" : Parametr.Rows(Liczba).Cells("Zajeta").Value = "" : GoTo Koniec_Ustaw
            If TypBR = "E1" Or TypBR = "E2" Or TypBR = "E3" Or TypBR = "E4" Then
                Call X_Ustaw_Czas()
                Call X_Test_linii()
                If Od1A = "EB" And Blad_Odczytu_Danych = "nie" Then
                    Parametr.Rows(Liczba).Cells("Status").Value = "OK"
                    Parametr.Rows(Liczba).Cells("Data").Value = Od8A & "-" & Od7A & "-20" & Od6A : Parametr.Rows(Liczba).Cells("Godzina").Value = Od9A & ":" & Od10A

                    Dim LiczbaW1, LiczbaW2 As Integer
                    LiczbaW1 = 0 : LiczbaW2 = 0
                    LiczbaW1 = ((Od12 * 256 * 256) + (Od13 * 256) + (Od14)) / 16
                    LiczbaW2 = ((Od21 * 256 * 256) + (Od22 * 256) + (Od23)) / 16
                    Parametr.Rows(Liczba).Cells("Zdarzen").Value = LiczbaW1 + LiczbaW2
                    If Od3A = "00" Then Parametr.Rows(Liczba).Cells("Zdarzen").Value = CStr(LiczbaW1) : Parametr.Rows(Liczba).Cells("Zajeta").Value = (LiczbaW1 * 100) \ (8192) & " %"
                    If Od3A <> "00" Then Parametr.Rows(Liczba).Cells("Zdarzen").Value = CStr(LiczbaW1 + LiczbaW2) : Parametr.Rows(Liczba).Cells("Zajeta").Value = ((LiczbaW1 + LiczbaW2) * 100) \ (500000) & " %"
                Else : Parametr.Rows(Liczba).Cells("Status").Value = "ERR" : Parametr.Rows(Liczba).Cells("Data").Value = "" : Parametr.Rows(Liczba).Cells("Godzina").Value = "" : Parametr.Rows(Liczba).Cells("Zdarzen").Value = "" : Parametr.Rows(Liczba).Cells("Zajeta").Value = ""
                End If
            End If
' The label sits inside the loop, so a "B" gate jumps here and processing continues with the next
' record.
Koniec_Ustaw:
            Parametr.Rows(Liczba).DefaultCellStyle.BackColor = Color.White
            Parametr.Refresh()
            Liczba = Liczba + 1
            RsGATES.MoveNext()
        Loop
        RsGATES.Close()
        MyConn.Close()
    End Sub

    Private Sub Klawisz_Koniec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Koniec.Click
        On Error Resume Next
        Wcisniety_Koniec = "tak"
        Me.Refresh()
        Me.Close()
        Me.Refresh()
    End Sub

    Private Sub Wpisz_nazwy_bramek()
        On Error Resume Next
        ' The rows are rebuilt in Lp order with the columns Num, Nazwa and then Status.
        Parametr.Rows.Clear()
        Dim SQL_Q_GATES As String
        SQL_Q_GATES = "SELECT * FROM gate ORDER By Lp"
        Dim MyConn As New ADODB.Connection
        MyConn.Open(string_bazy)
        Dim RsGATES As New ADODB.Recordset
        RsGATES.ActiveConnection = MyConn
        RsGATES.Open(SQL_Q_GATES, MyConn, 3, 3)
        If RsGATES.State <> 1 Then
            MyConn.Close()
            Exit Sub
        End If
        Do While RsGATES.EOF <> True
            ' The Status cell is filled only for "B" gates. All other rows start with an empty
            ' status.
            If ("A" & RsGATES.Fields("Status").Value = "AB") Then Parametr.Rows.Add(RsGATES.Fields("Num").Value, RsGATES.Fields("Nazwa").Value, RsGATES.Fields("Status").Value) Else Parametr.Rows.Add(RsGATES.Fields("Num").Value, RsGATES.Fields("Nazwa").Value)
            RsGATES.MoveNext()
        Loop
        RsGATES.Close()
        MyConn.Close()
    End Sub

    ''' <summary>
    ''' Client.Receive blocks until a datagram arrives and fills RemoteIPEndPoint with the sender.
    ''' The bytes are decoded with the system default code page into Przyszlo_LAN. Any exception is
    ''' swallowed, which leaves Przyszlo_LAN unchanged.
    ''' </summary>
    Private Sub Receivedata()
        Dim bytes() As Byte
        Try
            Dim RemoteIPEndPoint As System.Net.IPEndPoint = Nothing
            bytes = Client.Receive(RemoteIPEndPoint)
            Przyszlo_LAN = System.Text.Encoding.Default.GetString(bytes, 0, bytes.Length)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Walks LiczbaCCITTdoPoliczenia as hex byte pairs and feeds each byte in one bit at a time,
    ''' most significant bit first, into a 16-bit register split across CRC_H and CRC_L. Both halves
    ''' start at 255.
    ''' </summary>
    Private Sub LICZENIE_CCITT_ELARM()
        On Error Resume Next
        Dim i, j As Short
        Dim Dec As String
        Dim Dlugosc_LICZBY As Integer
        CRC_H = 255 : CRC_L = 255
        Dlugosc_LICZBY = Len(LiczbaCCITTdoPoliczenia)
        i = 1
' i advances by 2 while it is below the text length. A length of 4 therefore processes the pairs
' at positions 1 and 3, and a trailing odd character is never read.
Licz:   Dec = Mid(LiczbaCCITTdoPoliczenia, i, 2)
        Dec = Hex_Dec(Dec)
        j = 8
        Do While j > 0
            ' When the top bit of the register is set, 136 is XORed into CRC_H and 16 into CRC_L.
            ' The whole register then shifts left by one, with the top bit of CRC_L carried into
            ' CRC_H. The bit shifted into CRC_L is the data bit inverted in this branch and taken
            ' unchanged in the other branch.
            If CRC_H > 127 Then
                CRC_H = CRC_H Xor 136 : CRC_L = CRC_L Xor 16
                If CRC_L > 127 Then
                    CRC_H = (CRC_H * 2) Mod 256 : CRC_H = CRC_H + 1
                Else
                    CRC_H = (CRC_H * 2) Mod 256
                End If
                If Dec > 127 Then
                    CRC_L = (CRC_L * 2) Mod 256
                Else
                    CRC_L = (CRC_L * 2) Mod 256 : CRC_L = CRC_L + 1
                End If
            Else
                ' XOR with 0 leaves both bytes unchanged and only keeps the two branches parallel.
                CRC_H = CRC_H Xor 0 : CRC_L = CRC_L Xor 0
                If CRC_L > 127 Then
                    CRC_H = (CRC_H * 2) Mod 256 : CRC_H = CRC_H + 1
                Else
                    CRC_H = (CRC_H * 2) Mod 256
                End If
                If Dec > 127 Then
                    CRC_L = (CRC_L * 2) Mod 256 : CRC_L = CRC_L + 1
                Else
                    CRC_L = (CRC_L * 2) Mod 256
                End If
            End If
            ' Shifting the data byte left brings its next bit into the >127 test.
            Dec = (Dec * 2) Mod 256
            j -= 1
        Loop
        i = i + 2
        If i < Dlugosc_LICZBY Then GoTo Licz
    End Sub

    ''' <summary>
    ''' Hex output is padded to at least two characters, so 10 gives "0A". Values above 255 give
    ''' more than two characters.
    ''' </summary>
    Function Dec_Hex(ByVal Znak)
        On Error Resume Next
        Dec_Hex = Hex(Znak)
        If Len(Dec_Hex) < 2 Then Dec_Hex = "0" & Dec_Hex
    End Function

    ''' <summary>
    ''' Expects upper-case A to F, while the digits 0 to 9 convert implicitly. For example, "1F"
    ''' gives 1*16+15 = 31. An empty string gives 0, and text longer than two characters uses only
    ''' the first two.
    ''' </summary>
    Function Hex_Dec(ByVal Znak)
        On Error Resume Next
        Dim Wynik As Short = 0, Wys, Nis As String
        If Len(Znak) > 1 Then
            Wys = Mid(Znak, 1, 1)
            If Wys = "A" Then Wys = 10 Else If Wys = "B" Then Wys = 11 Else If Wys = "C" Then Wys = 12 Else If Wys = "D" Then Wys = 13 Else If Wys = "E" Then Wys = 14 Else If Wys = "F" Then Wys = 15
            Nis = Mid(Znak, 2, 1)
            If Nis = "A" Then Nis = 10 Else If Nis = "B" Then Nis = 11 Else If Nis = "C" Then Nis = 12 Else If Nis = "D" Then Nis = 13 Else If Nis = "E" Then Nis = 14 Else If Nis = "F" Then Nis = 15
            Wynik = (Wys * 16) + Nis
        ElseIf Len(Znak) = 1 Then
            Nis = Znak
            If Nis = "A" Then Nis = 10 Else If Nis = "B" Then Nis = 11 Else If Nis = "C" Then Nis = 12 Else If Nis = "D" Then Nis = 13 Else If Nis = "E" Then Nis = 14 Else If Nis = "F" Then Nis = 15
            Wynik = Nis
        ElseIf Len(Znak) = 0 Then
            Wynik = 0
        End If
        Return Wynik
    End Function
End Class
End Namespace
