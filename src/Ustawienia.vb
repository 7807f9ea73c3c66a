' Maintains a yearly calendar in table Fil, per-person copies of it in Fil2010 and a department
' list in dzial, all through ADODB using the connection string string_bazy. Creating a year writes
' one Fil row per day with a weekday code and a free-day mark (S for Sunday, D for Saturday), plus
' marker rows whose Data ends in "xx". Showing a year loads the day rows into TabelaTworz, and
' clicking a row stores its date in JakaData, which the holiday, extra-day and clear buttons read
' and then reset. The check button copies the current year's Fil rows into Fil2010 for each zaloga
' row with RCP = 'tak' that has none yet, then lays that person's template from szablony over the
' copy; other buttons rebuild two Fil2010 indexes and run the per-person yearly count. All
' handlers except the close button use On Error Resume Next, so a failing statement is skipped and
' the next one runs.
Imports ADODB
Namespace RCP
Public Class Ustawienia

    ''' <summary>
    ''' A field named Now hides the Now function inside this class and is read once, when the form
    ''' object is created, so Dzisiaj, Dzis_DEC and every current-year check below keep that day
    ''' even if the form stays open past midnight.
    ''' </summary>
    Dim Now As Date = Date.Now                'pobieram pełna datę bieżącą
    ''' <summary>
    ''' Adding 100 before Mid pads month and day to two digits: month 3 gives 103, and Mid from
    ''' position 2 for 2 characters gives "03". The padding makes these yyyy-MM-dd strings sort in
    ''' date order as plain text, which the string comparisons in the template code depend on.
    ''' </summary>
    Dim Dzisiaj As String = Now.Year & "-" &                   'przekształcam w datę DATETIME
                                Mid(Now.Month + 100, 2, 2) & "-" &
                                Mid(Now.Day + 100, 2, 2)
    ''' <summary>
    ''' The same date without dashes; only its first four characters, the year, are read, in the
    ''' Fil2010 query that applies a template.
    ''' </summary>
    Dim Dzis_DEC As String = Now.Year & Mid(Now.Month + 100, 2, 2) & Mid(Now.Day + 100, 2, 2)
    Dim PozycjaBazy As Integer = 0                                      'zaczynam od wpisywania rekordu
    ''' <summary>
    ''' The string "99999" is converted to Integer at run time. The recount handler writes
    ''' Zmienne_publiczne.Autonumer by its qualified name, and the check handler declares a local of
    ''' the same name, so neither of them touches this field.
    ''' </summary>
    Dim Autonumer As Integer = "99999"
    ''' <summary>
    ''' Set by TabelaTworz_Click to the clicked row's date text and reset to an empty string at the
    ''' end of the holiday, extra-day and clear handlers, so each of those actions needs a fresh row
    ''' click first.
    ''' </summary>
    Dim JakaData As String                                              'jaka wybrana data do oznaczenia jako dzien wolny

    Private Sub Ustawienia_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        TabelaTworz.Rows.Clear()
        ' The combo offers the previous, current and next year; the other handlers read the choice
        ' through cboRok.Text.
        cboRok.Items.Add(Now.Year - 1)
        cboRok.Items.Add(Now.Year)
        cboRok.Items.Add(Now.Year + 1)
        ' The string "1" is converted to index 1, which selects the current year.
        cboRok.SelectedIndex = "1"
        ' Loads the department grid at start-up; the same routine reloads it after a department is
        ' added or removed.
        Wpisanie_nazwy_dzialow()
    End Sub

    Private Sub Klawisz_Pokaz_istniejaca_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Klawisz_Pokaz_istniejaca.Click
        On Error Resume Next
        ' The year combo and the five calendar buttons stay disabled until the loop has finished
        ' and are enabled again at the end, so no second calendar action can be started from them
        ' while the grid is filling.
        cboRok.Enabled = False
        Klawisz_Pokaz_istniejaca.Enabled = False
        Klawisz_Tworzenie_bazy.Enabled = False
        Klawisz_Dodatkowe.Enabled = False
        Klawisz_Swieta.Enabled = False
        Klawisz_Usun.Enabled = False
        TabelaTworz.Rows.Clear()
        TasmaTw.Minimum = 0
        ' The bar steps once per Fil row read, markers included, and a created year holds 378 or
        ' 379 rows, so a maximum of 400 covers a whole year.
        TasmaTw.Maximum = 400
        TasmaTw.Value = 0
        Dim Info As String
        Dim SerwerBaz As New ADODB.Connection
        ' LIKE 'year%' matches the day rows and the marker rows of that year; single quotes in the
        ' combo text are doubled so the text stays inside the SQL literal.
        Dim Sql As String = "SELECT * FROM Fil WHERE [Data] LIKE '" & Replace(cboRok.Text, "'", "''") & "%' ORDER BY Lp"
        ' Each action opens its own connection with string_bazy and closes it before it ends.
        SerwerBaz.Open(string_bazy)
        Dim Rejestracje As New ADODB.Recordset
        Rejestracje.ActiveConnection = SerwerBaz
        Rejestracje.Open(Sql, SerwerBaz, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockOptimistic)
        ' Counts only rows actually added to the grid, so it is always the index of the row just
        ' added and can be used with TabelaTworz.Rows(Lacznie) even though marker rows are
        ' skipped.
        Dim Lacznie As Integer = 0
        TabelaTworz.Visible = False
        Do While Rejestracje.EOF = False
            Info = Rejestracje.Fields("Data").Value
            ' The "A" prefix makes an empty Wolne give just "A", which falls through to the
            ' uncoloured branch; "S" and "s" rows are shown light green, "D" and "d" rows light
            ' gray.
            Dim dni_tygodnia As String = "A" & Rejestracje.Fields("Wolne").Value
            ' Characters 9 and 10 of a yyyy-MM-dd string are the day; month markers "yyyy-MM-xx"
            ' and the year marker "yyyy-xx-xx" have "xx" there and are not shown.
            If Mid(Info, 9, 2) <> "xx" Then
                If dni_tygodnia = "AS" Then
                    TabelaTworz.Rows.Add(Info, "S")
                    TabelaTworz.Rows(Lacznie).DefaultCellStyle.BackColor = Color.LightGreen
                    ' While the first row is being added, the selection colour for all rows is set
                    ' to that row's colour, so a selected row looks like the first row until
                    ' TabelaTworz_Click switches the selection colour to yellow.
                    If Lacznie = 0 Then TabelaTworz.RowsDefaultCellStyle.SelectionBackColor = Color.LightGreen
                ElseIf dni_tygodnia = "As" Then
                    TabelaTworz.Rows.Add(Info, "s")
                    TabelaTworz.Rows(Lacznie).DefaultCellStyle.BackColor = Color.LightGreen
                    If Lacznie = 0 Then TabelaTworz.RowsDefaultCellStyle.SelectionBackColor = Color.LightGreen
                ElseIf dni_tygodnia = "AD" Then
                    TabelaTworz.Rows.Add(Info, "D")
                    TabelaTworz.Rows(Lacznie).DefaultCellStyle.BackColor = Color.LightGray
                    If Lacznie = 0 Then TabelaTworz.RowsDefaultCellStyle.SelectionBackColor = Color.LightGray
                ElseIf dni_tygodnia = "Ad" Then
                    TabelaTworz.Rows.Add(Info, "d")
                    TabelaTworz.Rows(Lacznie).DefaultCellStyle.BackColor = Color.LightGray
                    If Lacznie = 0 Then TabelaTworz.RowsDefaultCellStyle.SelectionBackColor = Color.LightGray
                Else
                    TabelaTworz.Rows.Add(Info, "")
                End If
                Lacznie += 1
            End If
            TabelaTworz.Refresh()
            ' Advances for every row read, shown or skipped, so the bar tracks the recordset
            ' rather than the grid.
            TasmaTw.Value += 1
            Rejestracje.MoveNext()
        Loop
        TabelaTworz.Visible = True
        Rejestracje.Close()
        SerwerBaz.Close()
        SerwerBaz = Nothing
        Rejestracje = Nothing
        ' Progress is reset and the controls re-enabled only after both ADO objects are closed.
        TasmaTw.Value = 0
        cboRok.Enabled = True
        Klawisz_Pokaz_istniejaca.Enabled = True
        Klawisz_Tworzenie_bazy.Enabled = True
        Klawisz_Dodatkowe.Enabled = True
        Klawisz_Swieta.Enabled = True
        Klawisz_Usun.Enabled = True

    End Sub

    ''' <summary>
    ''' Builds the Fil rows for the year in cboRok: one row per day in date order, with a month
    ''' marker after each month and a year marker at the end.
    ''' </summary>
    Private Sub Klawisz_Tworzenie_bazy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Klawisz_Tworzenie_bazy.Click
        Dim SerwerBaz As ADODB.Connection

        On Error Resume Next
        cboRok.Enabled = False
        Klawisz_Pokaz_istniejaca.Enabled = False
        Klawisz_Tworzenie_bazy.Enabled = False
        Klawisz_Dodatkowe.Enabled = False
        Klawisz_Swieta.Enabled = False
        Klawisz_Usun.Enabled = False
        TabelaTworz.Rows.Clear()
        TasmaTw.Minimum = 0
        TasmaTw.Maximum = 3
        TasmaTw.Value = 0
        Dim Response As Integer
        Response = MsgBox("Czy chcesz utworzyć nowe bazy", MsgBoxStyle.YesNo, "Zalvanix")
        ' Answering No skips straight to re-enabling the controls; nothing is opened or written.
        If (Response = vbNo) Then                           ' Jeżeli nie wybrał jest wyjście na końcu procedury i czyszczenie obiektów
        Else
            Refresh()
            SerwerBaz = New ADODB.Connection
            SerwerBaz.Open(string_bazy)
            ' A Jan 1 row for the chosen year means the year already exists. A static cursor is
            ' used because ADO only reports RecordCount for cursors that support it; a
            ' forward-only cursor gives -1.
            Dim Sql As String = "SELECT * FROM Fil WHERE [Data] like '" & Replace(cboRok.Text, "'", "''") & "-01-01' ORDER BY Lp"
            Dim RejestracjeA As New ADODB.Recordset                   'tworzę obiekt
            RejestracjeA.ActiveConnection = SerwerBaz                   'przypisuje bazę
            RejestracjeA.Open(Sql, SerwerBaz, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)  'otwieram bazę
            ' An existing year is refused with a message, so the same year is never written twice
            ' into Fil.
            If RejestracjeA.RecordCount > 0 Then
                MsgBox("Baza roku " & cboRok.Text & " została już utworzona", MsgBoxStyle.Critical, "Zalvanix")
                RejestracjeA.Close()
                SerwerBaz.Close()
            Else
                TasmaTw.Value = 1
                Info.Text = "wpisywanie rekordu"
                Info.Refresh()
                Sleep(500)
                ' Opened on the whole table only to get an updatable recordset for AddNew; the
                ' loop appends rows and never reads the existing ones.
                Dim Sql2 As String = "SELECT * FROM Fil"
                Dim RejestracjeB As New ADODB.Recordset                   'tworzę obiekt
                RejestracjeB.ActiveConnection = SerwerBaz                   'przypisuje bazę
                RejestracjeB.Open(Sql2, SerwerBaz, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)  'otwieram bazę
                ' Text such as year & "-01-01" is converted to a Date, and AddDays(JakDzien) then
                ' walks forward from Jan 1 one day per pass.
                Dim dataStart As Date = cboRok.Text & "-01-01"
                Dim dataEnd As Date = cboRok.Text & "-12-31"
                ' Day offset from Jan 1. The 390 in Loop While is only a cap above 366, because
                ' the loop leaves through Exit Do right after writing Dec 31.
                Dim JakDzien As Integer = 0
                Do                                                      'wpisuję wszystkie dni danego roku
                    Dim Dzien As Date = dataStart.AddDays(JakDzien)            'nowa pozycja datowa
                    Dim Data As String
                    Data = Dzien.Year & "-" &                           'przekształcam na typ DATETIME
                                Mid(Dzien.Month + 100, 2, 2) & "-" &
                                Mid(Dzien.Day + 100, 2, 2)
                    TasmaTw.Value += 1
                    ' On the first day of each month from February to December, a marker row for
                    ' the previous month ("yyyy-MM-xx") is written before that day's row, so each
                    ' month's marker comes right after its last day. The December marker is
                    ' written after Dec 31 below.
                    If Data = cboRok.Text & "-02-01" Then                                   'luty
                        RejestracjeB.AddNew()                                   'nowy wpis
                        RejestracjeB.Fields("Autonumer").Value = "0"            'wpisuję ilość nalezną
                        RejestracjeB.Fields("Data").Value = cboRok.Text & "-01-xx"           'przekształcam na typ DATETIME
                        RejestracjeB.Update()
                    ElseIf Data = cboRok.Text & "-03-01" Then                               'marzec
                        RejestracjeB.AddNew()                                   'nowy wpis
                        RejestracjeB.Fields("Autonumer").Value = "0"            'wpisuję ilość nalezną
                        RejestracjeB.Fields("Data").Value = cboRok.Text & "-02-xx"           'przekształcam na typ DATETIME
                        RejestracjeB.Update()
                    ElseIf Data = cboRok.Text & "-04-01" Then                               'kwiecień
                        RejestracjeB.AddNew()                                   'nowy wpis
                        RejestracjeB.Fields("Autonumer").Value = "0"            'wpisuję ilość nalezną
                        RejestracjeB.Fields("Data").Value = cboRok.Text & "-03-xx"           'przekształcam na typ DATETIME
                        RejestracjeB.Update()
                    ElseIf Data = cboRok.Text & "-05-01" Then                               'maj
                        RejestracjeB.AddNew()                                   'nowy wpis
                        RejestracjeB.Fields("Autonumer").Value = "0"            'wpisuję ilość nalezną
                        RejestracjeB.Fields("Data").Value = cboRok.Text & "-04-xx"           'przekształcam na typ DATETIME
                        RejestracjeB.Update()
                    ElseIf Data = cboRok.Text & "-06-01" Then                               'czerwiec
                        RejestracjeB.AddNew()                                   'nowy wpis
                        RejestracjeB.Fields("Autonumer").Value = "0"            'wpisuję ilość nalezną
                        RejestracjeB.Fields("Data").Value = cboRok.Text & "-05-xx"           'przekształcam na typ DATETIME
                        RejestracjeB.Update()
                    ElseIf Data = cboRok.Text & "-07-01" Then                               'lipiec
                        RejestracjeB.AddNew()                                   'nowy wpis
                        RejestracjeB.Fields("Autonumer").Value = "0"            'wpisuję ilość nalezną
                        RejestracjeB.Fields("Data").Value = cboRok.Text & "-06-xx"           'przekształcam na typ DATETIME
                        RejestracjeB.Update()
                    ElseIf Data = cboRok.Text & "-08-01" Then                               'sierpień
                        RejestracjeB.AddNew()                                   'nowy wpis
                        RejestracjeB.Fields("Autonumer").Value = "0"            'wpisuję ilość nalezną
                        RejestracjeB.Fields("Data").Value = cboRok.Text & "-07-xx"           'przekształcam na typ DATETIME
                        RejestracjeB.Update()
                    ElseIf Data = cboRok.Text & "-09-01" Then                               'wrzesień
                        RejestracjeB.AddNew()                                   'nowy wpis
                        RejestracjeB.Fields("Autonumer").Value = "0"            'wpisuję ilość nalezną
                        RejestracjeB.Fields("Data").Value = cboRok.Text & "-08-xx"           'przekształcam na typ DATETIME
                        RejestracjeB.Update()
                    ElseIf Data = cboRok.Text & "-10-01" Then                               'październik
                        RejestracjeB.AddNew()                                   'nowy wpis
                        RejestracjeB.Fields("Autonumer").Value = "0"            'wpisuję ilość nalezną
                        RejestracjeB.Fields("Data").Value = cboRok.Text & "-09-xx"           'przekształcam na typ DATETIME
                        RejestracjeB.Update()
                    ElseIf Data = cboRok.Text & "-11-01" Then                               'listopad
                        RejestracjeB.AddNew()                                   'nowy wpis
                        RejestracjeB.Fields("Autonumer").Value = "0"            'wpisuję ilość nalezną
                        RejestracjeB.Fields("Data").Value = cboRok.Text & "-10-xx"           'przekształcam na typ DATETIME
                        RejestracjeB.Update()
                    ElseIf Data = cboRok.Text & "-12-01" Then                               'grudzień
                        RejestracjeB.AddNew()                                   'nowy wpis
                        RejestracjeB.Fields("Autonumer").Value = "0"            'wpisuję ilość nalezną
                        RejestracjeB.Fields("Data").Value = cboRok.Text & "-11-xx"           'przekształcam na typ DATETIME
                        RejestracjeB.Update()

                    End If
                    ' Every day gets one row with Autonumer "0"; the copies made by the check
                    ' handler carry the person's zaloga Lp in Autonumer instead.
                    RejestracjeB.AddNew()                                   'nowy wpis
                    RejestracjeB.Fields("Autonumer").Value = "0"            'wpisuję ilość nalezną
                    RejestracjeB.Fields("Data").Value = Data                'przekształcam na typ DATETIME
                    ' DayOfWeek is compared with the strings "0" to "6", converted to numbers: 0
                    ' is Sunday through 6 Saturday. Each is stored as a two-letter Polish day code
                    ' in Dz_tyg.
                    If Dzien.DayOfWeek = "0" Then
                        RejestracjeB.Fields("Dz_tyg").Value = "nd"
                    ElseIf Dzien.DayOfWeek = "1" Then
                        RejestracjeB.Fields("Dz_tyg").Value = "pn"
                    ElseIf Dzien.DayOfWeek = "2" Then
                        RejestracjeB.Fields("Dz_tyg").Value = "wt"
                    ElseIf Dzien.DayOfWeek = "3" Then
                        RejestracjeB.Fields("Dz_tyg").Value = "sr"
                    ElseIf Dzien.DayOfWeek = "4" Then
                        RejestracjeB.Fields("Dz_tyg").Value = "cz"
                    ElseIf Dzien.DayOfWeek = "5" Then
                        RejestracjeB.Fields("Dz_tyg").Value = "pt"
                    ElseIf Dzien.DayOfWeek = "6" Then
                        RejestracjeB.Fields("Dz_tyg").Value = "sb"
                    End If
                    ' Sundays get S and Saturdays D as their free-day marks; weekdays start empty
                    ' and are marked later with the holiday and extra-day buttons.
                    If Dzien.DayOfWeek = "0" Then
                        RejestracjeB.Fields("Wolne").Value = "S"
                    ElseIf Dzien.DayOfWeek = "6" Then
                        RejestracjeB.Fields("Wolne").Value = "D"
                    Else
                        RejestracjeB.Fields("Wolne").Value = ""
                    End If
                    RejestracjeB.Update()
                    ' After Dec 31 the December marker and the year marker close the year. A
                    ' 365-day year thus holds 365 day rows, 12 month markers and 1 year marker,
                    ' 378 rows in all, and a leap year 379.
                    If Data = cboRok.Text & "-12-31" Then
                        RejestracjeB.AddNew()                                   'nowy wpis
                        RejestracjeB.Fields("Autonumer").Value = "0"            'wpisuję ilość nalezną
                        RejestracjeB.Fields("Data").Value = cboRok.Text & "-12-xx"           'przekształcam na typ DATETIME
                        RejestracjeB.Update()
                        RejestracjeB.AddNew()                                   'nowy wpis
                        RejestracjeB.Fields("Autonumer").Value = "0"            'wpisuję ilość nalezną
                        RejestracjeB.Fields("Data").Value = cboRok.Text & "-xx-xx"           'przekształcam na typ DATETIME
                        RejestracjeB.Update()
                        Exit Do
                    End If
                    JakDzien += 1
                Loop While JakDzien <= 390
                RejestracjeB.Close()
                SerwerBaz.Close()
                TasmaTw.Value = 0
                Info.Text = "bazy zostały utworzone"
                Info.Refresh()
                ' Chr(13) and Chr(10) break the message into lines; it reminds the user to mark
                ' holidays and extra free days in the new year.
                MsgBox("Bazy roku " & cboRok.Text & " zostały utworzone" & Chr(13) & Chr(10) & "proszę zaznaczyć w utworzonej bazie" & Chr(13) & Chr(10) & "święta i dodatkowe dni wolne od pracy", vbInformation + vbOKOnly, "Zalvanix")
                Info.Text = ""
                Info.Refresh()
            End If
        End If
        cboRok.Enabled = True
        Klawisz_Pokaz_istniejaca.Enabled = True
        Klawisz_Tworzenie_bazy.Enabled = True
        Klawisz_Dodatkowe.Enabled = True
        Klawisz_Swieta.Enabled = True
        Klawisz_Usun.Enabled = True
    End Sub

    ''' <summary>
    ''' Marks the clicked weekday as a holiday with S in Fil and, for the current year, in every
    ''' Fil2010 row of that date.
    ''' </summary>
    Private Sub Klawisz_Swieta_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Klawisz_Swieta.Click
        On Error Resume Next
        cboRok.Enabled = False
        Klawisz_Pokaz_istniejaca.Enabled = False
        Klawisz_Tworzenie_bazy.Enabled = False
        Klawisz_Dodatkowe.Enabled = False
        Klawisz_Swieta.Enabled = False
        Klawisz_Usun.Enabled = False
        On Error Resume Next                'gdy nie wskazano żadnej daty a kliknięto "dodatkowe dni wolne"
        ' JakaData is empty unless a grid row has been clicked since the last marking action, and
        ' then only a message is shown.
        If Len(JakaData) > 0 Then           'wskazano jakąś datę
            Dim wybrana_data As Date = JakaData
            ' Saturdays and Sundays are refused, so only weekdays can be marked here.
            If wybrana_data.DayOfWeek = DayOfWeek.Sunday Then
                MsgBox("Wskazany dzień jest niedzielą", vbCritical + vbOKOnly, "Zalvanix")
            ElseIf wybrana_data.DayOfWeek = DayOfWeek.Saturday Then
                MsgBox("Wskazany dzień jest sobotą", vbCritical + vbOKOnly, "Zalvanix")
            Else
                ' LIKE with no wildcard matches the exact date string, and marker rows never match
                ' because their Data ends in "xx". The field assignment and Update act on the
                ' first returned row.
                Dim ZmiennaSQL As String = "SELECT * FROM Fil WHERE [Data] LIKE '" & Replace(JakaData, "'", "''") & "' ORDER BY Lp"         'wyszukujemy pod daty gdyż numery "Lp" powtarzają się
                Dim SerwerBaz As New ADODB.Connection
                SerwerBaz.Open(string_bazy)
                Dim Rejestracje As New ADODB.Recordset
                Rejestracje.ActiveConnection = SerwerBaz
                Rejestracje.Open(ZmiennaSQL, SerwerBaz, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)       'dla roku bieżącego
                Rejestracje.Fields("Wolne").Value = "S"
                Rejestracje.Update()
                ' The grid's current row is changed in place instead of reloading the whole year.
                TabelaTworz.CurrentRow.Cells("WolnyT").Value = "S"
                TabelaTworz.CurrentRow.DefaultCellStyle.BackColor = Color.LightGreen
                Rejestracje.Close()
                SerwerBaz.Close()
                ' Only when the chosen year equals the year of Dzisiaj is the mark also copied to
                ' Fil2010, where every row of that date is updated, one for each person who has a
                ' calendar; for other years Fil2010 is left unchanged.
                If cboRok.Text = Mid(Dzisiaj, 1, 4) Then                                'dla roku bieżącego
                    Dim ZmiennaSQL2 As String = "SELECT * FROM Fil2010 WHERE [Data] LIKE '" & Replace(JakaData, "'", "''") & "' ORDER BY Lp"         'wyszukujemy pod daty gdyż numery "Lp" powtarzają się
                    Dim SerwerBaz2 As New ADODB.Connection
                    SerwerBaz2.Open(string_bazy)
                    Dim Rejestracje2 As New ADODB.Recordset
                    Rejestracje2.ActiveConnection = SerwerBaz2
                    Rejestracje2.Open(ZmiennaSQL2, SerwerBaz2, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)            'dla roku bieżącego
                    Do While Rejestracje2.EOF = False
                        Rejestracje2.Fields("Wolne").Value = "S"
                        Rejestracje2.Update()
                        Rejestracje2.MoveNext()
                    Loop
                    Rejestracje2.Close()
                    SerwerBaz2.Close()
                End If
            End If
        Else
            MsgBox("Proszę wskazać datę", vbCritical + vbOKOnly, "Zalvanix")
        End If
        ' Cleared whether or not anything was written, so the next action needs a new row click.
        JakaData = ""
        cboRok.Enabled = True
        Klawisz_Pokaz_istniejaca.Enabled = True
        Klawisz_Tworzenie_bazy.Enabled = True
        Klawisz_Dodatkowe.Enabled = True
        Klawisz_Swieta.Enabled = True
        Klawisz_Usun.Enabled = True
    End Sub

    ''' <summary>
    ''' Same flow as the holiday button but writes D, the mark year creation gives Saturdays, to Fil
    ''' and, for the current year, to every Fil2010 row of that date.
    ''' </summary>
    Private Sub Klawisz_Dodatkowe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Klawisz_Dodatkowe.Click
        On Error Resume Next
        cboRok.Enabled = False
        Klawisz_Pokaz_istniejaca.Enabled = False
        Klawisz_Tworzenie_bazy.Enabled = False
        Klawisz_Dodatkowe.Enabled = False
        Klawisz_Swieta.Enabled = False
        Klawisz_Usun.Enabled = False
        On Error Resume Next                'gdy nie wskazano żadnej daty a kliknięto "dodatkowe dni wolne"
        If Len(JakaData) > 0 Then           'wskazano jakąś datę
            Dim wybrana_data As Date = JakaData
            If wybrana_data.DayOfWeek = DayOfWeek.Sunday Then
                MsgBox("Wskazany dzień jest niedzielą", vbCritical + vbOKOnly, "Zalvanix")
            ElseIf wybrana_data.DayOfWeek = DayOfWeek.Saturday Then
                MsgBox("Wskazany dzień jest sobotą", vbCritical + vbOKOnly, "Zalvanix")
            Else
                Dim ZmiennaSQL As String = "SELECT * FROM Fil WHERE [Data] LIKE '" & Replace(JakaData, "'", "''") & "' ORDER BY Lp"         'wyszukujemy pod daty gdyż numery "Lp" powtarzają się
                Dim SerwerBaz As New ADODB.Connection
                SerwerBaz.Open(string_bazy)
                Dim Rejestracje As New ADODB.Recordset
                Rejestracje.ActiveConnection = SerwerBaz
                Rejestracje.Open(ZmiennaSQL, SerwerBaz, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)       'dla roku bieżącego
                ' Only the Wolne mark changes; the weekday code and every other field of the row
                ' keep their values.
                Rejestracje.Fields("Wolne").Value = "D"
                Rejestracje.Update()
                TabelaTworz.CurrentRow.Cells("WolnyT").Value = "D"
                TabelaTworz.CurrentRow.DefaultCellStyle.BackColor = Color.LightGreen
                Rejestracje.Close()
                SerwerBaz.Close()
                ' As with holidays, other years' Fil2010 rows are not touched.
                If cboRok.Text = Mid(Dzisiaj, 1, 4) Then                                'dla roku bieżącego
                    Dim ZmiennaSQL2 As String = "SELECT * FROM Fil2010 WHERE [Data] LIKE '" & Replace(JakaData, "'", "''") & "' ORDER BY Lp"         'wyszukujemy pod daty gdyż numery "Lp" powtarzają się
                    Dim SerwerBaz2 As New ADODB.Connection
                    SerwerBaz2.Open(string_bazy)
                    Dim Rejestracje2 As New ADODB.Recordset
                    Rejestracje2.ActiveConnection = SerwerBaz2
                    Rejestracje2.Open(ZmiennaSQL2, SerwerBaz2, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)            'dla roku bieżącego
                    Do While Rejestracje2.EOF = False
                        Rejestracje2.Fields("Wolne").Value = "D"
                        Rejestracje2.Update()
                        Rejestracje2.MoveNext()
                    Loop
                    Rejestracje2.Close()
                    SerwerBaz2.Close()
                End If
            End If
        Else
            MsgBox("Proszę wskazać datę", vbCritical + vbOKOnly, "Zalvanix")
        End If
        JakaData = ""
        cboRok.Enabled = True
        Klawisz_Pokaz_istniejaca.Enabled = True
        Klawisz_Tworzenie_bazy.Enabled = True
        Klawisz_Dodatkowe.Enabled = True
        Klawisz_Swieta.Enabled = True
        Klawisz_Usun.Enabled = True
    End Sub

    ''' <summary>
    ''' Same flow again with an empty mark, which turns a marked weekday back into an ordinary day
    ''' in Fil and, for the current year, in every Fil2010 row of that date.
    ''' </summary>
    Private Sub Klawisz_Usun_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Klawisz_Usun.Click
        On Error Resume Next
        cboRok.Enabled = False
        Klawisz_Pokaz_istniejaca.Enabled = False
        Klawisz_Tworzenie_bazy.Enabled = False
        Klawisz_Dodatkowe.Enabled = False
        Klawisz_Swieta.Enabled = False
        Klawisz_Usun.Enabled = False
        On Error Resume Next                'gdy nie wskazano żadnej daty a kliknięto "dodatkowe dni wolne"
        If Len(JakaData) > 0 Then           'wskazano jakąś datę
            Dim wybrana_data As Date = JakaData
            If wybrana_data.DayOfWeek = DayOfWeek.Sunday Then
                MsgBox("Wskazany dzień jest niedzielą", vbCritical + vbOKOnly, "Zalvanix")
            ElseIf wybrana_data.DayOfWeek = DayOfWeek.Saturday Then
                MsgBox("Wskazany dzień jest sobotą", vbCritical + vbOKOnly, "Zalvanix")
            Else
                Dim ZmiennaSQL As String = "SELECT * FROM Fil WHERE [Data] LIKE '" & Replace(JakaData, "'", "''") & "' ORDER BY Lp"         'wyszukujemy pod daty gdyż numery "Lp" powtarzają się
                Dim SerwerBaz As New ADODB.Connection
                SerwerBaz.Open(string_bazy)
                Dim Rejestracje As New ADODB.Recordset
                Rejestracje.ActiveConnection = SerwerBaz
                Rejestracje.Open(ZmiennaSQL, SerwerBaz, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)       'dla roku bieżącego
                ' An empty string is written rather than removing the row, so the day keeps its
                ' place in the calendar.
                Rejestracje.Fields("Wolne").Value = ""
                Rejestracje.Update()
                TabelaTworz.CurrentRow.Cells("WolnyT").Value = ""
                TabelaTworz.CurrentRow.DefaultCellStyle.BackColor = Color.LightGreen
                Rejestracje.Close()
                SerwerBaz.Close()
                If cboRok.Text = Mid(Dzisiaj, 1, 4) Then                                                                'dla roku bieżącego
                    Dim ZmiennaSQL2 As String = "SELECT * FROM Fil2010 WHERE [Data] LIKE '" & Replace(JakaData, "'", "''") & "' ORDER BY Lp"         'wyszukujemy pod daty gdyż numery "Lp" powtarzają się
                    Dim SerwerBaz2 As New ADODB.Connection
                    SerwerBaz2.Open(string_bazy)
                    Dim Rejestracje2 As New ADODB.Recordset
                    Rejestracje2.ActiveConnection = SerwerBaz2
                    Rejestracje2.Open(ZmiennaSQL2, SerwerBaz2, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)             'dla roku bieżącego
                    Do While Rejestracje2.EOF = False
                        Rejestracje2.Fields("Wolne").Value = ""
                        Rejestracje2.Update()
                        Rejestracje2.MoveNext()
                    Loop
                    Rejestracje2.Close()
                    SerwerBaz2.Close()
                End If
            End If
        Else
            MsgBox("Proszę wskazać datę", vbCritical + vbOKOnly, "Zalvanix")
        End If
        JakaData = ""
        cboRok.Enabled = True
        Klawisz_Pokaz_istniejaca.Enabled = True
        Klawisz_Tworzenie_bazy.Enabled = True
        Klawisz_Dodatkowe.Enabled = True
        Klawisz_Swieta.Enabled = True
        Klawisz_Usun.Enabled = True
    End Sub

    Private Sub Klawisz_Koniec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Koniec.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Grid clicks are the only place in this file that set JakaData.
    ''' </summary>
    Private Sub TabelaTworz_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabelaTworz.Click
        On Error Resume Next
        ' Stores the clicked row's DataT cell as text; the three marking buttons convert it back
        ' to a Date for the weekday check and use it unchanged as the exact Data string in their
        ' queries.
        JakaData = TabelaTworz.CurrentRow.Cells("DataT").Value
        ' From the first click on, a selected row shows yellow instead of its free-day colour.
        TabelaTworz.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow   'gdy  zaznaczenie jest żółte tylko
    End Sub

    ''' <summary>
    ''' For each zaloga row with RCP = 'tak', ensures Fil2010 holds that person's calendar for the
    ''' current year and writes one line per person to Logi_sprawdzenie_baz.txt in FolderPlikow. A
    ''' person's template is applied only when the calendar is created in this run.
    ''' </summary>
    Private Sub Klawisz_Sprawdzanie_bazy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Klawisz_Sprawdzanie_bazy.Click
        On Error Resume Next
        ' Deleting the previous log first leaves only this run's lines; if there is no log yet,
        ' the error from Kill is skipped.
        Kill(FolderPlikow & "\Logi_sprawdzenie_baz.txt")    'usuwam log
        ' Holds the person's zaloga Lp and hides the form field of the same name inside this
        ' handler.
        Dim Autonumer As String
        Dim szablon_nazwa As String
        Dim SerwerBaz As New ADODB.Connection
        Ramka_Sprawdzanie_Baz.Visible = True                'włączam ramkę odnoścnie sprawdzanie baz
        ' Shows a running count of persons processed, starting from 1 inside the loop.
        Ramka_sprawdzanie_baz_tekst.Text = "0"
        Refresh()
        SerwerBaz.Open(string_bazy)
        Dim Liczenie As Integer = 1
        Dim ZmiennaSQL As String = "SELECT * FROM zaloga WHERE [RCP] = 'tak' ORDER BY Lp"
        Dim Zaloga As New ADODB.Recordset
        Zaloga.ActiveConnection = SerwerBaz
        Zaloga.Open(ZmiennaSQL, SerwerBaz, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockOptimistic)
        Do While Zaloga.EOF = False
            Autonumer = Zaloga.Fields("Lp").Value
            ' The "A" prefix makes an empty Szablon give exactly "A", which is tested further down
            ' to skip template assignment.
            szablon_nazwa = "A" & Zaloga.Fields("Szablon").Value
            Ramka_sprawdzanie_baz_tekst.Text = Liczenie
            Ramka_sprawdzanie_baz_tekst.Refresh()
            Liczenie += 1

            'sprawdzam, czy ekartoteka pracownika istnieje
            Dim ZmiennaSQL0 As String = "SELECT * FROM Fil2010 WHERE [Autonumer] LIKE '" & Replace(Autonumer, "'", "''") & "' AND [Data] LIKE '" & Mid(Dzisiaj, 1, 4) & "%' ORDER By Lp"
            Dim EK As New ADODB.Recordset
            EK.ActiveConnection = SerwerBaz
            EK.Open(ZmiennaSQL0, SerwerBaz, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockOptimistic)
            'jeżeli tak
            If EK.EOF = False Then
                ' Existing rows are only counted for the log line; they are not compared with Fil
                ' or changed.
                Dim pracownikow_w_siatecEK As Integer = 0
                Do While EK.EOF = False
                    pracownikow_w_siatecEK += 1
                    EK.MoveNext()
                Loop
                EK.Close()
                EK = Nothing
                ' The log file is opened in Append mode and closed again for every line, so lines
                ' from all persons accumulate in one file.
                FileOpen(1, FolderPlikow & "\Logi_sprawdzenie_baz.txt", OpenMode.Append)
                PrintLine(1, Autonumer, "jest kartoteka", "zawiera rekordow", CStr(pracownikow_w_siatecEK))
                FileClose(1)
            Else
                'jeżeli nie
                Dim pracownikow_w_siatecEK As Integer = 0
                ' Copies every current-year Fil row, markers included, in Lp order into the
                ' still-open EK recordset, which returned no rows, giving each copy the person's
                ' Lp as Autonumer.
                Dim ZmiennaSQL1 As String = "SELECT * FROM Fil WHERE [Data] like '" & Mid(Dzisiaj, 1, 4) & "%' ORDER BY Lp"
                Dim Dodawane As New ADODB.Recordset
                Dodawane.ActiveConnection = SerwerBaz
                Dodawane.Open(ZmiennaSQL1, SerwerBaz, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockOptimistic)
                Do While Dodawane.EOF = False
                    pracownikow_w_siatecEK += 1
                    EK.AddNew()
                    EK.Fields("Autonumer").Value = Autonumer
                    EK.Fields("Data").Value = Dodawane.Fields("Data").Value
                    EK.Fields("Dz_tyg").Value = Dodawane.Fields("Dz_tyg").Value
                    EK.Fields("Wolne").Value = Dodawane.Fields("Wolne").Value
                    EK.Update()
                    Dodawane.MoveNext()
                Loop
                EK.Close()
                EK = Nothing
                Dodawane.Close()
                Dodawane = Nothing
                FileOpen(2, FolderPlikow & "\Logi_sprawdzenie_baz.txt", OpenMode.Append)
                PrintLine(2, Autonumer, "tworzenie kartoteki", "dopisanych rekordow", CStr(pracownikow_w_siatecEK))
                FileClose(2)

                ' An empty template name ends the work for this person.
                If szablon_nazwa = "A" Then
                Else
                    ' Removes the "A" prefix again to get the real template name.
                    szablon_nazwa = Mid(szablon_nazwa, 2)
                    Dim szablony_sz_dat As Date
                    Dim szablony_ilosc_wpisow As Integer
                    Dim szablony_SQL As String = "SELECT * FROM szablony WHERE [Sz_Nazwa] = '" & Replace(szablon_nazwa, "'", "''") & "' ORDER BY Lp"
                    Dim szablony As New ADODB.Recordset
                    szablony.ActiveConnection = SerwerBaz
                    szablony.Open(szablony_SQL, SerwerBaz, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
                    ' The start day is read from the first template row; RecordCount, available
                    ' through the static cursor, gives the template length used as the cycle
                    ' length in the Mod below.
                    Dim szablony_sz_dat_string As String = "A" & szablony.Fields("Sz_PierwszyDzienSzablonu").Value
                    If Len(szablony_sz_dat_string) > 1 Then
                        szablony_sz_dat = szablony.Fields("Sz_PierwszyDzienSzablonu").Value
                        szablony_ilosc_wpisow = szablony.RecordCount
                    End If
                    Dim pozycja As Integer = 0, DataStartu As String
                    ' The start day as a padded yyyy-MM-dd string, so it can be compared as text
                    ' with Dzisiaj and with Data values.
                    Dim pozycja_string As String = szablony_sz_dat.Year & "-" &
                                Mid(szablony_sz_dat.Month + 100, 2, 2) & "-" &
                                Mid(szablony_sz_dat.Day + 100, 2, 2)
                    ' A first day after Jan 1 is counted forward to today and filling starts
                    ' today; otherwise it is counted forward to Jan 1. Either way pozycja ends as
                    ' days elapsed modulo the template length: a 4-row template starting 10 days
                    ' before Jan 1 gives 10 Mod 4 = 2, so Jan 1 gets the template's third row.
                    If pozycja_string > Mid(Dzisiaj, 1, 4) & "-01-01" Then
                        ' Counts day by day from the template's first day up to today. A first
                        ' day later than today is itself the start, at the template's first row.
                        Do While pozycja_string < Dzisiaj
                            szablony_sz_dat = szablony_sz_dat.AddDays(1)
                            pozycja_string = szablony_sz_dat.Year & "-" &
                                                            Mid(szablony_sz_dat.Month + 100, 2, 2) & "-" &
                                                            Mid(szablony_sz_dat.Day + 100, 2, 2)
                            pozycja += 1
                        Loop
                        pozycja = pozycja Mod szablony_ilosc_wpisow
                        DataStartu = pozycja_string
                    Else
                        ' This branch runs only for a first day on or before Jan 1; when it is Jan
                        ' 1 itself the loop does not run and pozycja stays 0.
                        Do While pozycja_string <> Mid(Dzisiaj, 1, 4) & "-01-01"
                            szablony_sz_dat = szablony_sz_dat.AddDays(1)
                            pozycja_string = szablony_sz_dat.Year & "-" &
                                                            Mid(szablony_sz_dat.Month + 100, 2, 2) & "-" &
                                                            Mid(szablony_sz_dat.Day + 100, 2, 2)
                            pozycja += 1
                        Loop
                        pozycja = pozycja Mod szablony_ilosc_wpisow
                        DataStartu = Mid(Dzisiaj, 1, 4) & "-01-01"
                    End If
                    ' The first four characters of Dzis_DEC are the same year as those of Dzisiaj,
                    ' so this selects the rows just copied for this person.
                    Dim JakbyKartoteki As String = "SELECT * FROM Fil2010 WHERE [Autonumer] LIKE '" & Replace(Autonumer, "'", "''") & "' AND [Data] LIKE '" & Mid(Dzis_DEC, 1, 4) & "%' ORDER By Lp"
                    Dim EKB As New ADODB.Recordset
                    EKB.ActiveConnection = SerwerBaz
                    EKB.Open(JakbyKartoteki, SerwerBaz, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

                    ' Move from the first template row skips pozycja rows, so the first day filled
                    ' gets the row that day falls on in the cycle.
                    szablony.Move(pozycja)
                    Do While EKB.EOF = False
                        ' Month and year marker rows ("-xx") and days before DataStartu, the day the
                        ' offset was counted to, are skipped and do not advance the template.
                        If Mid(EKB.Fields("Data").Value, 9, 2) <> "xx" And EKB.Fields("Data").Value >= DataStartu Then
                            ' Returning to the first template row after the last one repeats the
                            ' cycle through the rest of the year.
                            If szablony.EOF = True Then szablony.MoveFirst()
                            ' When Sz_PracaCiagla is "0", days already marked S or D get no
                            ' template data here, but the template still advances one row for them
                            ' at MoveNext below, so the cycle stays aligned to calendar days.
                            If "A" & szablony.Fields("Sz_PracaCiagla").Value = "A0" And "A" & EKB.Fields("Wolne").Value = "AS" Then
                            ElseIf "A" & szablony.Fields("Sz_PracaCiagla").Value = "A0" And "A" & EKB.Fields("Wolne").Value = "AD" Then
                            Else
                                EKB.Fields("Sz_Nazwa").Value = szablon_nazwa
                                EKB.Fields("Sz_Ktory").Value = szablony.Fields("Sz_Ktory").Value
                                EKB.Fields("Sz_Rozp").Value = szablony.Fields("Sz_Rozp").Value
                                EKB.Fields("Sz_RozpN").Value = szablony.Fields("Sz_RozpN").Value
                                EKB.Fields("Sz_ZakN").Value = szablony.Fields("Sz_ZakN").Value
                                EKB.Fields("Sz_Zak").Value = szablony.Fields("Sz_Zak").Value
                                EKB.Fields("Sz_RozpT").Value = szablony.Fields("Sz_RozpT").Value
                                EKB.Fields("Sz_ZakT").Value = szablony.Fields("Sz_ZakT").Value
                                EKB.Fields("Sz_Nomin").Value = szablony.Fields("Sz_Nomin").Value
                                ' Sz_NomDni becomes "1" when the template row has any Sz_Nomin
                                ' value and empty otherwise; the "A" prefix turns an empty value
                                ' into exactly "A".
                                Dim nominal_do_godzin As String = "A" & szablony.Fields("Sz_Nomin").Value
                                If nominal_do_godzin = "A" Then
                                    EKB.Fields("Sz_NomDni").Value = ""
                                Else
                                    EKB.Fields("Sz_NomDni").Value = "1"
                                End If
                                EKB.Fields("Sz_Niedziele").Value = szablony.Fields("Sz_Niedziele").Value
                                EKB.Fields("Sz_Dodatkowe").Value = szablony.Fields("Sz_Dodatkowe").Value
                                EKB.Fields("Sz_Nocne").Value = szablony.Fields("Sz_Nocne").Value
                                EKB.Fields("Sz_Dyzur").Value = szablony.Fields("Sz_Dyzur").Value
                                EKB.Fields("Sz_KodSzabl").Value = szablony.Fields("Sz_KodSzabl").Value
                                EKB.Fields("Sz_PracaCiagla").Value = szablony.Fields("Sz_PracaCiagla").Value
                                EKB.Update()
                            End If
                            ' This second block writes the same template fields whenever Sz_RozpN
                            ' is "N" or Sz_ZakN is empty, also on S and D days that the first
                            ' block left alone; on other days it writes again what the first block
                            ' wrote.
                            If "A" & szablony.Fields("Sz_RozpN").Value = "AN" Or "A" & szablony.Fields("Sz_ZakN").Value = "A" Then      'kiedy występuje nominał w przerwie świątecznej
                                EKB.Fields("Sz_Nazwa").Value = szablon_nazwa
                                EKB.Fields("Sz_Ktory").Value = szablony.Fields("Sz_Ktory").Value
                                EKB.Fields("Sz_Rozp").Value = szablony.Fields("Sz_Rozp").Value
                                EKB.Fields("Sz_RozpN").Value = szablony.Fields("Sz_RozpN").Value
                                EKB.Fields("Sz_ZakN").Value = szablony.Fields("Sz_ZakN").Value
                                EKB.Fields("Sz_Zak").Value = szablony.Fields("Sz_Zak").Value
                                EKB.Fields("Sz_RozpT").Value = szablony.Fields("Sz_RozpT").Value
                                EKB.Fields("Sz_ZakT").Value = szablony.Fields("Sz_ZakT").Value
                                EKB.Fields("Sz_Nomin").Value = szablony.Fields("Sz_Nomin").Value
                                Dim nominal_do_godzin As String = "A" & szablony.Fields("Sz_Nomin").Value
                                If nominal_do_godzin = "A" Then
                                    EKB.Fields("Sz_NomDni").Value = ""
                                Else
                                    EKB.Fields("Sz_NomDni").Value = "1"
                                End If
                                EKB.Fields("Sz_Niedziele").Value = szablony.Fields("Sz_Niedziele").Value
                                EKB.Fields("Sz_Dodatkowe").Value = szablony.Fields("Sz_Dodatkowe").Value
                                EKB.Fields("Sz_Nocne").Value = szablony.Fields("Sz_Nocne").Value
                                EKB.Fields("Sz_Dyzur").Value = szablony.Fields("Sz_Dyzur").Value
                                EKB.Fields("Sz_KodSzabl").Value = szablony.Fields("Sz_KodSzabl").Value
                                EKB.Fields("Sz_PracaCiagla").Value = szablony.Fields("Sz_PracaCiagla").Value
                                EKB.Update()
                            End If
                            ' Advances once per day row from DataStartu on, whether or not
                            ' anything was written for it.
                            szablony.MoveNext()
                        End If
                        EKB.MoveNext()
                    Loop
                    EKB.Close()
                    EKB = Nothing
                    szablony.Close()
                    szablony = Nothing
                End If
            End If
            Zaloga.MoveNext()
        Loop
        ' The count and frame are cleared only after every person has been processed.
        Zaloga.Close()
        SerwerBaz.Close()
        Ramka_sprawdzanie_baz_tekst.Text = ""
        Ramka_Sprawdzanie_Baz.Visible = False
        Refresh()

    End Sub

    ''' <summary>
    ''' Drops and recreates two Fil2010 indexes with SQL Server statements: a unique index on
    ''' Autonumer and Data and a plain one on Sz_Nazwa and Data.
    ''' </summary>
    Private Sub Klawisz_Indeksowanie_bazy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Klawisz_Indeksowanie_bazy.Click
        On Error Resume Next
        Ramka_Sprawdzanie_Baz.Visible = True                                                                         'włączam ramkę odnoścnie sprawdzanie baz
        Ramka_sprawdzanie_baz_tekst.Text = "proszę czekać"
        Refresh()
        Dim SerwerBaz As New ADODB.Connection
        SerwerBaz.Open(string_bazy)
        ' sysindexes is searched by name so the DROP runs only when the index exists, letting the
        ' button be pressed any number of times.
        SerwerBaz.Execute("IF EXISTS (SELECT name FROM sysindexes WHERE name = 'Fil2010AutonumerData') DROP INDEX Fil2010.Fil2010AutonumerData")
        ' The unique index needs every person to have at most one row per Data string; month and
        ' year markers differ by month and year, so one copy per person and year meets it. If
        ' duplicates exist the CREATE fails, its error is skipped, and Fil2010 stays without this
        ' index since it was just dropped.
        SerwerBaz.Execute("CREATE UNIQUE INDEX Fil2010AutonumerData ON Fil2010 (Autonumer, Data)")
        SerwerBaz.Execute("IF EXISTS (SELECT name FROM sysindexes WHERE name = 'Fil2010SzablonData') DROP INDEX Fil2010.Fil2010SzablonData")
        SerwerBaz.Execute("CREATE INDEX Fil2010SzablonData ON Fil2010 (Sz_Nazwa, Data)")
        SerwerBaz.Close()
        Ramka_Sprawdzanie_Baz.Visible = False                                                                        'wyłączam ramkę odnoścnie sprawdzanie baz
        Ramka_sprawdzanie_baz_tekst.Text = ""
        Refresh()
    End Sub

    ''' <summary>
    ''' Runs Liczenie_roku_jednej_osobie once for each zaloga row with RCP = 'tak', for the year
    ''' chosen in cboRok, showing a running count in the frame.
    ''' </summary>
    Private Sub Klawisz_Przeliczanie_bazy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Klawisz_Przeliczanie_bazy.Click
        Dim SerwerBaz As New ADODB.Connection
        Dim Liczenie As Integer = "0"
        On Error Resume Next
        Ramka_Sprawdzanie_Baz.Visible = True                'włączam ramkę odnoścnie sprawdzanie baz
        Ramka_sprawdzanie_baz_tekst.Text = Liczenie
        Refresh()
        Dim ZmiennaSQL As String = "SELECT * FROM zaloga WHERE [RCP] = 'tak' ORDER BY Lp"
        SerwerBaz.Open(string_bazy)
        Dim Zaloga As New ADODB.Recordset
        Zaloga.ActiveConnection = SerwerBaz
        Zaloga.Open(ZmiennaSQL, SerwerBaz, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        ' State 1 is adStateOpen. If the query failed, its error having been skipped, the
        ' recordset is not open, so the handler closes the connection, hides the frame and stops
        ' with a message.
        If Zaloga.State <> 1 Then
            MsgBox("Nie można odczytać bazy danych", MsgBoxStyle.Critical, "Zalvanix")
            SerwerBaz.Close()
            Ramka_Sprawdzanie_Baz.Visible = False
            Exit Sub
        End If
        Do While Zaloga.EOF = False
            ' Set from the combo before every call.
            RokDoPoliczenia = cboRok.Text
            ' Liczenie_roku_jednej_osobie reads the module's Autonumer and RokDoPoliczenia, set
            ' before each call.
            Zmienne_publiczne.Autonumer = Zaloga.Fields("Lp").Value
            Liczenie_roku_jednej_osobie()
            Liczenie += 1
            Ramka_sprawdzanie_baz_tekst.Text = Liczenie
            Ramka_sprawdzanie_baz_tekst.Refresh()
            Zaloga.MoveNext()
        Loop
        Zaloga.Close()
        SerwerBaz.Close()
        Zaloga = Nothing
        SerwerBaz = Nothing
        Ramka_Sprawdzanie_Baz.Visible = False                'wyłączam ramkę odnoścnie sprawdzanie baz
        Ramka_sprawdzanie_baz_tekst.Text = ""
        Refresh()

    End Sub

    ''' <summary>
    ''' Selecting a department copies its name into txtNazwaDzialu, which the delete button reads.
    ''' </summary>
    Private Sub Tabela_Dzial_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Tabela_Dzial.Click
        On Error Resume Next
        Tabela_Dzial.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
        Tabela_Dzial.RowsDefaultCellStyle.SelectionForeColor = Color.Black
        txtNazwaDzialu.Text = Tabela_Dzial.CurrentRow.Cells("Dzial_Nazwa").Value
    End Sub

    ''' <summary>
    ''' Refills Tabela_Dzial with every Nazwa from dzial, in the order the database returns them
    ''' since the query has no ORDER BY.
    ''' </summary>
    Private Sub Wpisanie_nazwy_dzialow()
        On Error Resume Next
        Tabela_Dzial.Rows.Clear()
        Dim ZmiennaSQL As String = "SELECT * FROM dzial"
        Dim SerwerBaz As New ADODB.Connection
        SerwerBaz.Open(string_bazy)
        Dim Zaloga As New ADODB.Recordset
        Zaloga.ActiveConnection = SerwerBaz
        Zaloga.Open(ZmiennaSQL, SerwerBaz, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        Do While Zaloga.EOF = False
            Tabela_Dzial.Rows.Add(Zaloga.Fields("Nazwa").Value)
            Zaloga.MoveNext()
        Loop
        Zaloga.Close()
        SerwerBaz.Close()

    End Sub

    Private Sub Klawisz_Dzial_dodaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Dzial_dodaj.Click
        On Error Resume Next
        ' An empty name is refused before any connection is opened.
        If Len(txtNazwaDzialu.Text) = 0 Then                'gdy nie wpisano nazwy
            MsgBox("Proszę wpisać nazwę działu", vbCritical + vbOKOnly, "Zalvanix")
            Exit Sub
        End If
        Dim SerwerBaz As New ADODB.Connection
        SerwerBaz.Open(string_bazy)
        'sprawdzam, czy nazwa działu istnieje
        Dim ZmiennaSQL As String = "SELECT * FROM dzial WHERE [Nazwa] like '" & Replace(txtNazwaDzialu.Text, "'", "''") & "' ORDER BY Lp"
        Dim Zaloga As New ADODB.Recordset
        Zaloga.ActiveConnection = SerwerBaz
        Zaloga.Open(ZmiennaSQL, SerwerBaz, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        If Zaloga.RecordCount > 0 Then
        Else
            Zaloga.AddNew()
            Zaloga.Fields("Nazwa").Value = txtNazwaDzialu.Text
            Zaloga.Update()
        End If
        Zaloga.Close()
        SerwerBaz.Close()
        ' The grid is reloaded and the text box cleared in both cases.
        Wpisanie_nazwy_dzialow()
        txtNazwaDzialu.Text = ""
    End Sub

    Private Sub Klawisz_Dzial_usun_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Klawisz_Dzial_usun.Click
        On Error Resume Next
        If Len(txtNazwaDzialu.Text) = 0 Then                'gdy nie wpisano nazwy
            MsgBox("Proszę wpisać nazwę działu", vbCritical + vbOKOnly, "Zalvanix")
            Exit Sub
        End If
        Dim Response As Integer = 0
        Response = MsgBox("Czy na pewno chcesz usunąć dział " & txtNazwaDzialu.Text, MsgBoxStyle.YesNo, "Zalvanix")
        If (Response = vbNo) Then                           ' Jeżeli nie wybrał jest wyjście na końcu procedury i czyszczenie obiektów
        Else
            Dim SerwerBaz As New ADODB.Connection
            SerwerBaz.Open(string_bazy)
            'sprawdzam, czy nazwa działu jest przypisana do jakiegoś pracownika
            Dim ZmiennaSQL1 As String = "SELECT * FROM zaloga WHERE [Dzial] LIKE '" & Replace(txtNazwaDzialu.Text, "'", "''") & "' "
            Dim Zaloga1 As New ADODB.Recordset
            Zaloga1.ActiveConnection = SerwerBaz
            Zaloga1.Open(ZmiennaSQL1, SerwerBaz, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
            If Zaloga1.RecordCount > 0 Then
                MsgBox("Nie można usunąć nazwy działu " & txtNazwaDzialu.Text & " ponieważ jest przypisany " & Zaloga1.RecordCount & " pracownikom", vbCritical + vbOKOnly, "Zalvanix")
            Else
                Dim ZmiennaSQL As String = "SELECT * FROM dzial WHERE [Nazwa] LIKE '" & Replace(txtNazwaDzialu.Text, "'", "''") & "' "              'sprawdzam, czy nazwa działu istnieje
                Dim Zaloga As New ADODB.Recordset
                Zaloga.ActiveConnection = SerwerBaz
                Zaloga.Open(ZmiennaSQL, SerwerBaz, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
                ' Deletes only the current row, the first match; with no match the Delete error is
                ' skipped and nothing changes.
                Zaloga.Delete(ADODB.AffectEnum.adAffectCurrent)
                Zaloga.Update()
                Zaloga.Close()
            End If
            Zaloga1.Close()
            SerwerBaz.Close()
            ' Reload and clearing run after a Yes answer whether or not the delete happened.
            Wpisanie_nazwy_dzialow()
            txtNazwaDzialu.Text = ""
        End If

    End Sub

End Class
End Namespace
