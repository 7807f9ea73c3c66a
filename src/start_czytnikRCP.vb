Imports ADODB
Namespace RCP
Partial Public Class Start
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter anywhere on the form runs the same PIN check as the read button, so keyboard and mouse
    ''' logins follow one path.
    ''' </summary>
    Private Sub Start_prog_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        On Error Resume Next
        Select Case eventArgs.KeyCode
            Case System.Windows.Forms.Keys.Enter
                Logowanie_PIN_odczytaj_sprawdz()
        End Select
    End Sub

    ''' <summary>
    ''' Finds the crew row whose stored PinKod equals the encrypted typed PIN. On exactly one match
    ''' it either forces a PIN change, when the stored PIN is still the default, or logs the person
    ''' in and disables buttons by PinStatus. It leaves Autonumer and the Osoba_zalogowana_* values
    ''' for Klawisz_Zapisz_Pin_Click and other code to read.
    ''' </summary>
    Private Sub Logowanie_PIN_odczytaj_sprawdz()
        On Error Resume Next

        Dim zapytanie As String
        zapytanie = ""

        ' The PIN needs at least four characters; a shorter entry only gets the message in the
        ' Else branch and never touches the database.
        If Len(TextPin.Text) > 3 Then
            Dim connection As New ADODB.Connection
            Dim recordset As ADODB.Recordset
            connection.Open(string_bazy)
            ' In "tylkoPIN" mode the PIN alone picks the person. Otherwise the surname text is
            ' also required, as a prefix of at least three characters matched with LIKE 'prefix%'.
            If SposobLogowania = "tylkoPIN" Then
                ' Apostrophes are doubled so that an encrypted value containing one stays inside
                ' the SQL string literal.
                zapytanie = "SELECT * FROM zaloga WHERE [PinKod] LIKE '" & Replace(CStr(SzyfrowaniePin(TextPin.Text)), "'", "''") & "'"
            Else
                If Len(Text_Nazwisko.Text) > 2 Then
                    zapytanie = "SELECT * FROM zaloga WHERE [PinKod] LIKE '" & Replace(CStr(SzyfrowaniePin(TextPin.Text)), "'", "''") & "' AND [Nazwisko] LIKE '" & Replace(Text_Nazwisko.Text, "'", "''") & "%' "
                Else
                    MsgBox("Pole nazwisko musi zawierać minimum 3 znaki", MsgBoxStyle.Critical, "Zalvanix")
                    Exit Sub
                End If
            End If

            recordset = New ADODB.Recordset
            recordset.ActiveConnection = connection

            ' A static cursor is opened so that RecordCount below reports the real number of rows.
            ' A forward-only cursor would report -1 and never match 1.
            recordset.Open(zapytanie, connection, (CursorTypeEnum.adOpenStatic), (LockTypeEnum.adLockOptimistic))
            ' Without an open recordset the conditions below fail, and a failing condition would
            ' resume into its Then branch, so nobody is logged in.
            If recordset.State <> 1 Then
                connection.Close()
                Exit Sub
            End If

            ' Zero or several matching rows, for example two people sharing a PIN in surname mode
            ' with a short prefix, log nobody in and just close.
            If (recordset.RecordCount = 1) Then
                ' The default PIN is the encrypted form of 1000 + Lp, so the row with Lp 7 starts
                ' with the code for "1007". The "A" prefix on both sides makes this a plain string
                ' comparison.
                If "A" & recordset.Fields("PinKod").Value = "A" & (SzyfrowaniePin((CStr(1000 + CInt((recordset.Fields("Lp").Value)))))) Then
                    ' A person still on the default PIN is sent to the new-PIN frame instead of
                    ' being logged in. The frame is moved to the top-left corner and focused.
                    TimerPinKod.Enabled = False
                    RamkaPIN.Visible = False
                    RamkaNowyPin.Visible = True
                    RamkaNowyPin.Location = New System.Drawing.Point(0, 0)
                    TextNowyPin.Focus()

                    ' Autonumer records which row the new PIN must be written to when
                    ' Klawisz_Zapisz_Pin_Click runs.
                    Autonumer = recordset.Fields("Lp").Value
                Else
                    Osoba_zalogowana_nazwisko = (recordset.Fields("Nazwisko").Value) & " " & (recordset.Fields("Imie").Value)
                    Osoba_zalogowana_kod = CStr(recordset.Fields("Lp").Value)
                    Osoba_zalogowana_dzial = CStr(recordset.Fields("Dzial").Value)
                    StatusPin = CStr(recordset.Fields("PinStatus").Value)
                    Autonumer = recordset.Fields("Lp").Value
                    ' PinStatus "0" hides the PIN frame and keeps every button. "1" also disables
                    ' configuration, and "4" disables all admin buttons. Any other value leaves
                    ' the PIN frame visible and the timer running.
                    If (StatusPin = "0") Then
                        RamkaPIN.Visible = False
                        TimerPinKod.Enabled = False
                        NapisZalogowany.Text = "zalogowany: " & Osoba_zalogowana_nazwisko
                    ElseIf (StatusPin = "1") Then
                        Klawisz_Konfiguracja.Enabled = False
                        RamkaPIN.Visible = False
                        TimerPinKod.Enabled = False
                        NapisZalogowany.Text = "zalogowany: " & Osoba_zalogowana_nazwisko
                    ElseIf (StatusPin = "4") Then
                        Klawisz_Zaloga.Enabled = False
                        Klawisz_Zdarzenia.Enabled = False
                        Klawisz_Szablony.Enabled = False
                        Klawisz_Ustawienia.Enabled = False
                        Klawisz_PIN.Enabled = False
                        Klawisz_Konfiguracja.Enabled = False
                        RamkaPIN.Visible = False
                        TimerPinKod.Enabled = False
                        NapisZalogowany.Text = "zalogowany: " & Osoba_zalogowana_nazwisko
                    ElseIf (StatusPin = "5") Then

                    End If
                End If
            End If
            recordset.Close()
            connection.Close()
        Else
            MsgBox("Proszę wpisać PIN - minimum 4 znaki")
        End If

    End Sub

    Private Sub Klawisz_Czytaj_Pin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Czytaj_Pin.Click
        On Error Resume Next
        Logowanie_PIN_odczytaj_sprawdz()
    End Sub

    ''' <summary>
    ''' Saves a new PIN for the row named by Autonumer. Both entries must match. In "tylkoPIN" mode
    ''' the new PIN must also differ from every stored PIN, because the PIN alone identifies a
    ''' person there. After that it logs the person in with the same PinStatus rules as the login
    ''' check and stores the encrypted PIN.
    ''' </summary>
    Private Sub Klawisz_Zapisz_Pin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Zapisz_Pin.Click
        On Error Resume Next
        ' The wait label is shown and painted before the blocking database work. The Wyjscie block
        ' hides it again.
        ZapiszPIN_prosze_czekac.Visible = True
        Me.Refresh()

        Dim czyjestpin As String
        czyjestpin = "0"

        If TextNowyPin.Text = TextPowtorzPin.Text Then
        Else
            MsgBox("Kod i powtórzenie są różne", MsgBoxStyle.Critical, "Zalvanix")
            TextNowyPin.Text = ""
            TextNowyPin.Refresh()
            TextPowtorzPin.Text = ""
            TextPowtorzPin.Refresh()
            Exit Sub
        End If


        Dim zapytanie As String
        Dim rekordy As Recordset
        Dim baza_danych As New ADODB.Connection
        baza_danych.Open(string_bazy)
        ' State 1 is adStateOpen. If the connection failed, the code jumps straight to cleanup.
        If baza_danych.State <> 1 Then GoTo Wyjscie

        If SposobLogowania = "tylkoPIN" Then
            zapytanie = "SELECT * FROM zaloga ORDER BY Lp"
            rekordy = New ADODB.Recordset
            rekordy.ActiveConnection = baza_danych

            rekordy.Open(zapytanie, baza_danych, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockOptimistic)

            ' Every stored PinKod is compared with the encrypted new PIN, including the person's
            ' own current value. The "P" prefix keeps the comparison string-based.
            If rekordy.EOF = False Then
                While rekordy.EOF = False
                    If "P" & (rekordy.Fields("PinKod").Value) = "P" & SzyfrowaniePin(TextNowyPin.Text) Then
                        czyjestpin = "powtarza"
                    End If
                    rekordy.MoveNext()
                End While
            End If
            rekordy.Close()

            If (czyjestpin = "powtarza") Then
                TextNowyPin.Text = ""
                TextNowyPin.Refresh()
                TextPowtorzPin.Text = ""
                TextPowtorzPin.Refresh()
                MsgBox("Pin powtarza się, proszę wprowadzić inny", MsgBoxStyle.Critical, "Zalvanix")
                GoTo Wyjscie
            End If
        End If

        ' This LIKE has no wildcard, so it matches only the row whose Lp equals Autonumer, as set
        ' during the login check.
        zapytanie = "SELECT * FROM zaloga WHERE [Lp] LIKE '" & CStr(Autonumer) & "' ORDER BY Lp"
        rekordy = New ADODB.Recordset
        rekordy.ActiveConnection = baza_danych


        ' A static, optimistic-lock cursor is used so the fetched row can be edited and written
        ' back with Update below.
        rekordy.Open(zapytanie, baza_danych, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

        Osoba_zalogowana_nazwisko = (rekordy.Fields("Nazwisko").Value) & " " & (rekordy.Fields("Imie").Value)
        Osoba_zalogowana_kod = CStr(rekordy.Fields("Lp").Value)
        Osoba_zalogowana_dzial = CStr(rekordy.Fields("Dzial").Value)
        StatusPin = CStr(rekordy.Fields("PinStatus").Value)
        Autonumer = rekordy.Fields("Lp").Value

        If (StatusPin = "0") Then
            RamkaPIN.Visible = False
            RamkaNowyPin.Visible = False
            TimerPinKod.Enabled = False
            NapisZalogowany.Text = "zalogowany: " & Osoba_zalogowana_nazwisko
        ElseIf (StatusPin = "1") Then
            Klawisz_Konfiguracja.Enabled = False
            RamkaPIN.Visible = False
            RamkaNowyPin.Visible = False
            TimerPinKod.Enabled = False
            NapisZalogowany.Text = "zalogowany: " & Osoba_zalogowana_nazwisko
        ElseIf (StatusPin = "4") Then
            Klawisz_Zaloga.Enabled = False
            Klawisz_Zdarzenia.Enabled = False
            Klawisz_Szablony.Enabled = False
            Klawisz_Ustawienia.Enabled = False
            Klawisz_PIN.Enabled = False
            Klawisz_Konfiguracja.Enabled = False
            RamkaPIN.Visible = False
            RamkaNowyPin.Visible = False
            TimerPinKod.Enabled = False
            NapisZalogowany.Text = "zalogowany: " & Osoba_zalogowana_nazwisko
        ElseIf (StatusPin = "5") Then
            'operatorzy bez ograniczeń
        End If

        ' The new PIN is stored encrypted, in the same form that the login query compares against.
        rekordy.Fields("PinKod").Value = SzyfrowaniePin(TextNowyPin.Text)
        rekordy.Update()
        rekordy.Close()
        ' Autonumer is moved off the person's Lp so that a later save without a new login does not
        ' target the same row again.
        Autonumer = "999999"
Wyjscie:
        baza_danych.Close()
        ZapiszPIN_prosze_czekac.Visible = False
    End Sub

    ''' <summary>
    ''' Each menu button follows the same pattern. It shows a form modally, then closes it and sets
    ''' the default instance to Nothing, so the next click creates a fresh form with its state
    ''' reset.
    ''' </summary>
    Private Sub Klawisz_Zaloga_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Zaloga.Click
        On Error Resume Next
        Zaloga.ShowDialog()
        Zaloga.Close()
        Zaloga = Nothing
        Me.Refresh()
    End Sub

    Private Sub Klawisz_Lista_obecnosci_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Lista_obecnosci.Click
        On Error Resume Next
        ListaOb.ShowDialog()
        ListaOb.Close()
        ListaOb = Nothing
        Me.Refresh()
    End Sub

    Private Sub Klawisz_Raporty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Raporty.Click
        On Error Resume Next
        Raporty.ShowDialog()
        Raporty.Close()
        Raporty = Nothing
        Me.Refresh()
    End Sub

    Private Sub Klawisz_Zdarzenia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Zdarzenia.Click
        On Error Resume Next
        Zdarzenia.ShowDialog()
        Zdarzenia.Close()
        Zdarzenia = Nothing
        Me.Refresh()
    End Sub

    Private Sub Klawisz_Szablony_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Szablony.Click
        On Error Resume Next
        Szablony.ShowDialog()
        Szablony.Close()
        Szablony = Nothing
        Me.Refresh()
    End Sub

    Private Sub Klawisz_Ustawienia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Ustawienia.Click
        On Error Resume Next
        Ustawienia.ShowDialog()
        Ustawienia.Close()
        Ustawienia = Nothing
        Me.Refresh()
    End Sub

    Private Sub Klawisz_PIN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_PIN.Click
        On Error Resume Next
        PinKod.ShowDialog()
        PinKod.Close()
        PinKod = Nothing
        Me.Refresh()
    End Sub

    Private Sub Klawisz_Konfiguracja_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Konfiguracja.Click
        On Error Resume Next
        Konfiguracja.ShowDialog()
        Konfiguracja.Close()
        Konfiguracja = Nothing
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' End stops the process at once, without raising form closing events.
    ''' </summary>
    Private Sub Klawisz_koniec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_koniec.Click
        End
    End Sub


    ''' <summary>
    ''' Encodes the first six characters of Text_blok one by one through Koduj, which reads Kd and
    ''' leaves its result in Kdd. If the joined result equals Text_rozb, elarminit.txt is rewritten.
    ''' Characters past the sixth are ignored, and a shorter entry passes empty strings to Koduj.
    ''' </summary>
    Private Sub Klawisz_potwierdzenie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_potwierdzenie.Click
        On Error Resume Next
        Dana = Text_blok.Text

        Znak = ""

        Kd = Mid(Dana, 1, 1)
        Koduj()
        Znak = Znak + Kdd

        Kd = Mid(Dana, 2, 1)
        Koduj()
        Znak = Znak + Kdd

        Kd = Mid(Dana, 3, 1)
        Koduj()
        Znak = Znak + Kdd

        Kd = Mid(Dana, 4, 1)
        Koduj()
        Znak = Znak + Kdd

        Kd = Mid(Dana, 5, 1)
        Koduj()
        Znak = Znak + Kdd

        Kd = Mid(Dana, 6, 1)
        Koduj()
        Znak = Znak + Kdd

        If Znak = Text_rozb.Text Then
            ' Input reads only the first delimited field of the file into Kod.
            FileOpen(1, FolderPlikow & "\Rcp\elarminit.txt", OpenMode.Input)
            Dim Kod As String
            Kod = ""
            Input(1, Kod)
            FileClose(1)

            Dim Odczytane As String
            Dim Kod1 As String
            ' Characters 1–14 and 23–32 of the stored value are kept, and positions 15–22 are
            ' replaced with a fixed eight-character string. This gives a 32-character body when
            ' the stored value is long enough.
            Odczytane = Mid(Kod, 1, 14) & "42997169" & Mid(Kod, 23, 10)

            Sleep(100)

            ' The SZYFR_CCITT result of the body is appended, so the saved line carries its own
            ' check value.
            Kod1 = Odczytane & SZYFR_CCITT(Odczytane)

            FileOpen(1, FolderPlikow & "\Rcp\elarminit.txt", OpenMode.Output)
            PrintLine(1, Kod1)
            FileClose(1)

            ' Both branches end the process. A success asks for a restart so that the rewritten
            ' file is read from the beginning.
            MsgBox("Prosze ponownie uruchomić program", MsgBoxStyle.Information, "Zalvanix")
            End
        Else
            MsgBox("ERROR", MsgBoxStyle.Critical, "Zalvanix")
            End
        End If
    End Sub


    ''' <summary>
    ''' Each tick adds one to CzasPin, and after more than 30 ticks the program ends. A successful
    ''' login disables this timer, so only an unattended PIN screen shuts the program down.
    ''' </summary>
    Private Sub TimerPinKod_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerPinKod.Tick
        On Error Resume Next
        CzasPin = CzasPin + 1
        If CzasPin > 30 Then
            TimerPinKod.Enabled = False
            End
        End If
    End Sub

End Class
End Namespace
