' Maintains PIN settings for the staff listed in the zaloga table, using ADODB. The form lists
' employees whose Przepustki field is 'nie' and lets the operator pick one. The operator can then
' switch into an edit mode and write a PIN and access status back to the record. Autonumer carries
' the selected Lp between the grid click, the temporary-PIN, edit and save handlers, with 99999
' meaning no selection. Edit mode starts in Klawisz_Zmiany_Click, which locks the grid and enables
' frmPin, and ends on save, cancel or close, which undo both and reset Autonumer. The login-mode
' radio pair is read from the info table when the form opens and written back on close, and each
' database handler opens and closes its own connection.
Imports ADODB
Namespace RCP
Public Class PinKod

    ''' <summary>
    ''' Shadows Date.Now inside the class, so Now in the next two initialisers reads this one
    ''' snapshot taken when the form instance is created.
    ''' </summary>
    Dim Now As Date = Date.Now
    ''' <summary>
    ''' Month and day are zero-padded by adding 100 and taking two characters from position 2, e.g.
    ''' month 3 gives "103" and then "03", day 5 gives "105" and then "05".
    ''' </summary>
    Dim Dzisiaj As String = Now.Year & "-" & Mid(Now.Month + 100, 2, 2) & "-" & Mid(Now.Day + 100, 2, 2)
    ''' <summary>
    ''' Same padding without separators, giving the year followed by two-digit month and day.
    ''' </summary>
    Dim Dzis_DEC As String = Now.Year & Mid(Now.Month + 100, 2, 2) & Mid(Now.Day + 100, 2, 2)
    Dim PozycjaBazy As Integer = "0"
    ''' <summary>
    ''' Lp of the employee being edited; 99999 is the no-selection value, tested in
    ''' Klawisz_Zmiany_Click and restored after save, cancel and close. The string literal is
    ''' converted implicitly to Integer.
    ''' </summary>
    Dim Autonumer As Integer = "99999"
    Dim RodzajCzytnika As String, CzytnikKart As String
    Dim PortCz As String
    Dim PortUSB As String

    Private Sub PinKod_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' On Error Resume Next

        TabelaZA.Rows.Clear()

        ' Reader settings come from the application settings store under the application title;
        ' PortUSB and, for reader type 3, PortCz both read the same PortCz value.
        RodzajCzytnika = GetSetting(My.Application.Info.Title, "Properties", "RodzajCzytnika", "")
        PortUSB = GetSetting(My.Application.Info.Title, "Properties", "PortCz", "")

        ' Only types "0" and "3" are handled; any other value leaves CzytnikKart and PortCz at
        ' Nothing.
        If RodzajCzytnika = "0" Then
            CzytnikKart = Nothing
            PortCz = ""
        ElseIf RodzajCzytnika = "3" Then
            PortCz = GetSetting(My.Application.Info.Title, "Properties", "PortCz", "")
            CzytnikKart = ""
        End If

        ' Under the RCP program name, status 5 cannot be chosen.
        If Nazwa_programu = "RCP" Then
            StatusPin5.Enabled = False
        End If

        ' The database queries run in this timer's tick, after Load has returned.
        Timer_otwieranie_formy.Enabled = True

    End Sub


    Private Sub Timer_otwieranie_formy_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_otwieranie_formy.Tick
        ' On Error Resume Next

        Timer_otwieranie_formy.Enabled = False
        TabelaZA.RowsDefaultCellStyle.SelectionBackColor = Color.White
        TabelaZA.Rows.Clear()
        TabelaZA.Refresh()

        Dim Polaczenie3 As New Connection

        Polaczenie3.Open(string_bazy)

        Dim strSQL3 As String = "SELECT * FROM info WHERE [Opis] LIKE 'Logowanie' ORDER BY Lp"
        Dim Rekordy3 As New Recordset

        Rekordy3.ActiveConnection = Polaczenie3
        Rekordy3.Open(strSQL3, Polaczenie3, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        ' Only the first Logowanie row by Lp is read; an Opis_A other than the two known values
        ' leaves both radio buttons as they were.
        If (Rekordy3.RecordCount > 0) Then
            If Rekordy3.Fields("Opis_A").Value = "tylkoPIN" Then
                tylkoPIN.Checked = True
                nazwiskoPIN.Checked = False
            ElseIf Rekordy3.Fields("Opis_A").Value = "nazwiskoPIN" Then
                tylkoPIN.Checked = False
                nazwiskoPIN.Checked = True
            End If
        End If
        Rekordy3.Close()
        Me.Refresh()

        Dim strSQL As String = "SELECT * FROM zaloga WHERE [Przepustki] = 'nie' ORDER BY Lp"
        Dim Rekordy As New Recordset

        Rekordy.ActiveConnection = Polaczenie3
        Rekordy.Open(strSQL, Polaczenie3, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

        Do Until Rekordy.EOF
            ' The columns are Lp, surname plus first name, department, PinStatus and Lp again; the
            ' F1 reload and the search put only the surname in the second column.
            TabelaZA.Rows.Add(Rekordy.Fields("Lp").Value, Rekordy.Fields("Nazwisko").Value & " " & Rekordy.Fields("Imie").Value, Rekordy.Fields("Dzial").Value, Rekordy.Fields("PinStatus").Value, Rekordy.Fields("Lp").Value)
            Rekordy.MoveNext()
        Loop
        Rekordy.Close()

        Polaczenie3.Close()

    End Sub

    Private Sub TabelaZA_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabelaZA.Click
        ' Errors are skipped statement by statement, so a failed lookup below does not stop the
        ' form from showing a default status.
        On Error Resume Next

        ' Yellow marks the row chosen for editing; the other handlers reset the selection colour
        ' to white.
        TabelaZA.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
        TabelaZA.RowsDefaultCellStyle.SelectionForeColor = Color.Black
        ' The KodPrac cell becomes the key for the lookup below and for the later save.
        Autonumer = CInt(TabelaZA.CurrentRow.Cells("KodPrac").Value)
        txtNazwisko.Text = CStr(TabelaZA.CurrentRow.Cells("Nazwisko").Value)
        txtPin.Text = ""
        txtPin.Refresh()
        StatusPinBrakDostepu.Checked = True

        Dim Polaczenie2 As New Connection
        ' The number is concatenated as a bare literal, e.g. Lp 37 gives [Lp] LIKE 37.
        Dim strSQL2 As String = "SELECT * FROM zaloga WHERE [Lp] LIKE " & Autonumer & " AND [Przepustki] = 'nie' ORDER BY Lp"
        Dim Rekordy2 As New Recordset

        Polaczenie2.Open(string_bazy)

        Rekordy2.ActiveConnection = Polaczenie2
        Rekordy2.Open(strSQL2, Polaczenie2, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

        ' If no row matches or PinStatus is Null, the CStr assignment fails and is skipped, so
        ' PinStatus keeps "X" and falls through to no access.
        Dim PinStatus As String = "X"
        PinStatus = CStr(Rekordy2.Fields("PinStatus").Value)
        ' Statuses 2 and 3, an empty value and any other value all show as no access.
        If PinStatus = "0" Then
            StatusPin0.Checked = True
        ElseIf PinStatus = "1" Then
            StatusPin1.Checked = True
        ElseIf PinStatus = "4" Then
            StatusPin4.Checked = True
        ElseIf PinStatus = "5" Then
            StatusPin5.Checked = True
        Else
            StatusPinBrakDostepu.Checked = True
        End If
        Rekordy2.Close()

        Polaczenie2.Close()
        Me.Refresh()
    End Sub

    Private Sub Karty_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' On Error Resume Next

        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        ' While a level is being edited the grid is locked, so the list keys are ignored.
        If Not TabelaZA.Enabled And (KeyCode = 112 Or KeyCode = 113 Or KeyCode = 116) Then
            Exit Sub
        End If


        ' Key codes are compared through string-to-number conversion; 112 is F1, which reloads
        ' every employee whose Przepustki is 'nie'.
        If KeyCode = "112" Then 'F1 wszyscy
            TabelaZA.RowsDefaultCellStyle.SelectionBackColor = Color.White
            TabelaZA.Rows.Clear()
            TabelaZA.Refresh()

            Dim strSQL As String = "SELECT * FROM zaloga WHERE [Przepustki] = 'nie' ORDER BY Lp"
            Dim Polaczenie1 As New Connection
            Dim Rekordy As New Recordset

            Polaczenie1.Open(string_bazy)

            Rekordy.ActiveConnection = Polaczenie1
            Rekordy.Open(strSQL, Polaczenie1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

            Do Until Rekordy.EOF
                TabelaZA.Rows.Add(Rekordy.Fields("Lp").Value, Rekordy.Fields("Nazwisko").Value, Rekordy.Fields("Dzial").Value, Rekordy.Fields("PinStatus").Value, Rekordy.Fields("Lp").Value)
                Rekordy.MoveNext()
            Loop
            Rekordy.Close()

            Polaczenie1.Close()

        ElseIf KeyCode = "113" Then ' F2 uprawnieni
            TabelaZA.RowsDefaultCellStyle.SelectionBackColor = Color.White
            TabelaZA.Rows.Clear()
            TabelaZA.Refresh()

            ' F2 (113) keeps only rows whose PinStatus is one of 0 to 5, so employees with an
            ' empty status drop out. Each digit is concatenated as a bare literal, e.g.
            ' [PinStatus] LIKE 0.
            Dim strSQL2 As String = "SELECT * FROM zaloga WHERE ([PinStatus] LIKE " & 0 & _
                                    "  or [PinStatus] LIKE " & 1 & _
                                    "  or [PinStatus] LIKE " & 2 & _
                                    " or [PinStatus] LIKE " & 3 & _
                                    " or [PinStatus] LIKE " & 4 & _
                                    " or [PinStatus] LIKE " & 5 & _
                                    ") AND [Przepustki] = 'nie' ORDER BY Lp"

            Dim Polaczenie2 As New Connection
            Dim Rekordy2 As New Recordset
            Polaczenie2.Open(string_bazy)

            Rekordy2.ActiveConnection = Polaczenie2
            Rekordy2.Open(strSQL2, Polaczenie2, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

            If (Rekordy2.RecordCount > 0) Then

                Do Until Rekordy2.EOF
                    TabelaZA.Rows.Add(Rekordy2.Fields("Lp").Value, Rekordy2.Fields("Nazwisko").Value, Rekordy2.Fields("Dzial").Value, Rekordy2.Fields("PinStatus").Value, Rekordy2.Fields("Lp").Value)
                    Rekordy2.MoveNext()
                Loop
            End If
            Rekordy2.Close()

            Polaczenie2.Close()
            Polaczenie2 = Nothing
            Rekordy2 = Nothing

        ElseIf KeyCode = "116" Then ' F5 odswiez liste
            ' F5 only clears and repaints the grid; it runs no query.
            TabelaZA.RowsDefaultCellStyle.SelectionBackColor = Color.White
            TabelaZA.Rows.Clear()
            TabelaZA.Refresh()

        ElseIf KeyCode = "33" Then ' strzalka w gore
            ' Codes 33 and 34 are Page Up and Page Down: focus moves to the grid and the yellow
            ' highlight is dropped. Codes 40 and 38 (Down and Up) only drop the highlight.
            TabelaZA.Focus()
            TabelaZA.RowsDefaultCellStyle.SelectionBackColor = Color.White
        ElseIf KeyCode = "34" Then ' strzalka w dol
            TabelaZA.Focus()
            TabelaZA.RowsDefaultCellStyle.SelectionBackColor = Color.White
        ElseIf KeyCode = "40" Then ' strzalka w prawo
            TabelaZA.RowsDefaultCellStyle.SelectionBackColor = Color.White
        ElseIf KeyCode = "38" Then ' strzalka w lewo
            TabelaZA.RowsDefaultCellStyle.SelectionBackColor = Color.White
        End If

    End Sub

    Private Sub Klawisz_Wyczysc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Wyczysc.Click
        ' On Error Resume Next

        SzukajNazwisko.Text = ""
        SzukajNazwisko.Refresh()
    End Sub

    Private Sub Klawisz_Szukaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Szukaj.Click
        ' On Error Resume Next

        TabelaZA.Rows.Clear()
        TabelaZA.RowsDefaultCellStyle.SelectionBackColor = Color.White

        ' This is a prefix match on surname. Apostrophes are doubled so the text stays one SQL
        ' literal, e.g. O'N becomes LIKE 'O''N%'. An empty box gives LIKE '%', which matches every
        ' surname that is not Null.
        Dim strSQL As String = "SELECT * FROM zaloga WHERE [Nazwisko] LIKE '" & Replace(SzukajNazwisko.Text, "'", "''") & "%'" & _
                                "  AND [Przepustki] = 'nie' ORDER BY Lp"
        Dim Polaczenie1 As New Connection
        Dim Rekordy As New Recordset
        Polaczenie1.Open(string_bazy)

        Rekordy.ActiveConnection = Polaczenie1
        Rekordy.Open(strSQL, Polaczenie1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

        If (Rekordy.RecordCount > 0) Then

            Do Until Rekordy.EOF
                TabelaZA.Rows.Add(Rekordy.Fields("Lp").Value, Rekordy.Fields("Nazwisko").Value, Rekordy.Fields("Dzial").Value, Rekordy.Fields("PinStatus").Value, Rekordy.Fields("Lp").Value)
                Rekordy.MoveNext()
            Loop
        End If

        Rekordy.Close()

        Polaczenie1.Close()

    End Sub

    Private Sub Klawisz_Zmiany_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Zmiany.Click
        ' On Error Resume Next

        If Autonumer = "99999" Then
            MsgBox("Proszę wskazać osobę", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If

        ' Locking the grid keeps CurrentRow on the chosen employee until save or cancel, and
        ' Klawisz_Zapisz_Click writes to that row. The KeyDown guard also uses this flag to ignore
        ' F1, F2 and F5.
        TabelaZA.Enabled = False
        frmPin.Enabled = True
        frmPin.BackColor = Color.LightGreen
    End Sub

    Private Sub Klawisz_Zapisz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Zapisz.Click
        ' On Error Resume Next

        ' On Error Resume Next

        If Len(txtPin.Text) = "0" And (Not StatusPinBrakDostepu.Checked) Then
            MsgBox("Proszę nacisnąć klawisz >>Tymczasowy pin<<", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If

        TabelaZA.RowsDefaultCellStyle.SelectionBackColor = Color.White

        ' Unlike the list queries, this lookup matches by Lp alone, with no Przepustki filter.
        Dim strSQL As String = "SELECT * FROM zaloga WHERE [Lp] LIKE " & Autonumer & " ORDER BY Lp"
        Dim Polaczenie1 As New Connection
        Dim Rekordy As New Recordset
        Polaczenie1.Open(string_bazy)

        Rekordy.ActiveConnection = Polaczenie1
        Rekordy.Open(strSQL, Polaczenie1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        If (Rekordy.RecordCount > 0) Then

            ' A PIN of four or more characters is stored as SzyfrowaniePin's result; a shorter or
            ' empty one clears PinKod.
            If Len(txtPin.Text) > 3 Then
                Rekordy.Fields("PinKod").Value = SzyfrowaniePin(txtPin.Text)
            Else
                Rekordy.Fields("PinKod").Value = ""
            End If

            ' The status goes both to the record and to the current grid row's Status_ZA cell, so
            ' the list matches the database without a reload.
            If StatusPin0.Checked Then
                Rekordy.Fields("PinStatus").Value = "0"
                TabelaZA.CurrentRow.Cells("Status_ZA").Value = "0"
            ElseIf StatusPin1.Checked Then
                Rekordy.Fields("PinStatus").Value = "1"
                TabelaZA.CurrentRow.Cells("Status_ZA").Value = "1"
            ElseIf StatusPin4.Checked Then
                Rekordy.Fields("PinStatus").Value = "4"
                TabelaZA.CurrentRow.Cells("Status_ZA").Value = "4"
            ElseIf StatusPin5.Checked Then
                Rekordy.Fields("PinStatus").Value = "5"
                TabelaZA.CurrentRow.Cells("Status_ZA").Value = "5"
            Else
                ' No access wipes the status, the PIN and PinKarta together.
                Rekordy.Fields("PinStatus").Value = ""
                Rekordy.Fields("PinKod").Value = ""
                Rekordy.Fields("PinKarta").Value = ""
                TabelaZA.CurrentRow.Cells("Status_ZA").Value = ""
            End If

        End If
        Rekordy.Update()
        Rekordy.Close()

        TabelaZA.RowsDefaultCellStyle.SelectionBackColor = Color.White
        TabelaZA.RowsDefaultCellStyle.SelectionForeColor = Color.Black

        Polaczenie1.Close()
        Polaczenie1 = Nothing

        ' Leaving edit mode here matches Klawisz_Anuluj_Click, but happens only after the write.
        TabelaZA.Enabled = True
        frmPin.Enabled = False
        frmPin.BackColor = System.Drawing.SystemColors.Control
        Autonumer = "99999"
        txtPin.Text = ""
        Me.Refresh()
    End Sub

    Private Sub Klawisz_Anuluj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Anuluj.Click
        ' On Error Resume Next

        TabelaZA.Enabled = True
        frmPin.Enabled = False
        frmPin.BackColor = System.Drawing.SystemColors.Control
        txtNazwisko.Text = ""
        txtNazwisko.Refresh()
        txtPin.Text = ""
        txtPin.Refresh()
        StatusPinBrakDostepu.Checked = True
        StatusPinBrakDostepu.Refresh()
        Autonumer = "99999"
        txtPin.Text = ""
        Me.Refresh()
        TabelaZA.RowsDefaultCellStyle.SelectionBackColor = Color.White
        TabelaZA.RowsDefaultCellStyle.SelectionForeColor = Color.Black
    End Sub

    Private Sub Klawisz_Koniec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Koniec.Click
        ' On Error Resume Next

        Dim Polaczenie As New Connection

        Polaczenie.Open(string_bazy)

        Dim strSQL As String = "SELECT * FROM info WHERE [Opis] LIKE 'Logowanie' ORDER BY Lp"
        Dim Rekordy As New Recordset

        Rekordy.ActiveConnection = Polaczenie
        Rekordy.Open(strSQL, Polaczenie, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        ' An existing Logowanie row is updated, otherwise one is created. If neither radio is
        ' checked, Opis_A stays unchanged, or unset on a new row.
        If (Rekordy.RecordCount > 0) Then
            If tylkoPIN.Checked Then
                Rekordy.Fields("Opis_A").Value = "tylkoPIN"
            ElseIf nazwiskoPIN.Checked Then
                Rekordy.Fields("Opis_A").Value = "nazwiskoPIN"
            End If

            Rekordy.Update()

        Else
            Rekordy.AddNew()
            Rekordy.Fields("Opis").Value = "Logowanie"
            If tylkoPIN.Checked Then
                Rekordy.Fields("Opis_A").Value = "tylkoPIN"
            ElseIf nazwiskoPIN.Checked Then
                Rekordy.Fields("Opis_A").Value = "nazwiskoPIN"
            End If
            Rekordy.Update()

        End If
        Rekordy.Close()

        Polaczenie.Close()

        ' The edit state is reset before the form closes, so the form is in its default state if
        ' it is shown again.
        TabelaZA.Enabled = True
        frmPin.Enabled = False
        frmPin.BackColor = System.Drawing.SystemColors.Control
        txtNazwisko.Text = ""
        txtNazwisko.Refresh()
        txtPin.Text = ""
        txtPin.Refresh()
        StatusPinBrakDostepu.Checked = True
        StatusPinBrakDostepu.Refresh()
        TabelaZA.Rows.Clear()
        Autonumer = "99999"
        Me.Close()
    End Sub

    Private Sub Klawisz_Tymczasowy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Tymczasowy.Click
        ' On Error Resume Next

        txtPin.Text = CStr(1000 + Autonumer)
        txtPin.Refresh()
    End Sub

    Private Function LosowyPin() As String
        ' Every stored PinKod is collected, so a candidate whose SzyfrowaniePin value is already
        ' present can be rejected.
        Dim Zajete As New System.Collections.Generic.HashSet(Of String)
        Dim Polaczenie As New Connection
        Dim Rekordy As New Recordset
        Polaczenie.Open(string_bazy)
        Rekordy.ActiveConnection = Polaczenie
        Rekordy.Open("SELECT [PinKod] FROM zaloga", Polaczenie, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)
        Do Until Rekordy.EOF
            Zajete.Add(Convert.ToString(Rekordy.Fields("PinKod").Value))
            Rekordy.MoveNext()
        Loop
        Rekordy.Close()
        Polaczenie.Close()

        ' The upper bound 3 gives four bytes, exactly what ToUInt32 reads.
        Dim bajty(3) As Byte
        Dim liczba As UInteger
        Dim pin As String
        Using rng As New System.Security.Cryptography.RNGCryptoServiceProvider()
            ' The outer loop repeats until the candidate's SzyfrowaniePin value is not among the
            ' stored ones.
            Do
                ' This is rejection sampling. UInteger.MaxValue is 4294967295 and leaves a
                ' remainder of 77295 when divided by 90000, so the limit is 4294890000, exactly
                ' 47721 × 90000. Discarding draws at or above it makes every remainder from 0 to
                ' 89999 equally likely.
                Do
                    rng.GetBytes(bajty)
                    liczba = BitConverter.ToUInt32(bajty, 0)
                Loop While liczba >= UInteger.MaxValue - (UInteger.MaxValue Mod 90000UI)
                ' The remainder is mapped into 10000..99999, so the PIN always has five digits,
                ' e.g. 123456 mod 90000 = 33456 gives "43456".
                pin = CStr(10000UI + (liczba Mod 90000UI))
            Loop While Zajete.Contains(Convert.ToString(SzyfrowaniePin(pin)))
        End Using
        Return pin
    End Function


End Class
End Namespace
