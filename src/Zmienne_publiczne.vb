Imports ADODB

Namespace RCP
''' <summary>
''' Holds settings and state shared across the program, plus the template fill, the yearly
''' time-sheet calculation and small text conversion helpers. The calculation routines talk to each
''' other through this module's fields rather than through parameters, so callers set Autonumer,
''' RokDoPoliczenia or the Szablon_ fields before calling them.
''' </summary>
Module Zmienne_publiczne
    ''' <summary>
    ''' Shadows Date.Now inside this module, so Dzisiaj and Dzis_DEC read the local clock at the
    ''' moment they are used.
    ''' </summary>
    Private ReadOnly Property Now As Date
        Get
            Return Date.Now
        End Get
    End Property
    ''' <summary>
    ''' Gives today as yyyy-MM-dd text. Adding 100 to month and day and keeping the last two
    ''' characters pads them, so month 3 becomes 103 and then "03". The result is compared as text
    ''' with the Data column of Fil2010, which only orders correctly because both use the same
    ''' zero-padded layout.
    ''' </summary>
    Private ReadOnly Property Dzisiaj As String
        Get
            Dim n As Date = Now
            Return n.Year & "-" & Mid(n.Month + 100, 2, 2) & "-" & Mid(n.Day + 100, 2, 2)
        End Get
    End Property
    ''' <summary>
    ''' Uses the same padding as Dzisiaj but without separators, giving eight digits: year, month,
    ''' day.
    ''' </summary>
    Private ReadOnly Property Dzis_DEC As String
        Get
            Dim n As Date = Now
            Return (n.Year & Mid(n.Month + 100, 2, 2) & Mid(n.Day + 100, 2, 2))
        End Get
    End Property
    ''' <summary>
    ''' Built in the module's initializer, so local UDP port 1007 is bound the first time any member
    ''' of this module is touched. It stays bound for the life of the process.
    ''' </summary>
    Public Client As New System.Net.Sockets.UdpClient(1007)

    Public Blokada_Excel As String = "nie"

    Public Nazwa_serwera As String = ""
    Public Nazwa_SQL As String = ""
    Public Lokalizacja_bazy As String = ""

    Public Data_raportu As String
    ''' <summary>
    ''' Connection string that every routine here passes to Connection.Open. It has to be set before
    ''' Wpisywanie_szablonu_pracownikowi or either yearly calculation is called.
    ''' </summary>
    Public string_bazy As String

    Public FolderPlikow As String = ""

    Public Sub Sleep(ByVal dwMilliseconds As Integer)
        System.Threading.Thread.Sleep(dwMilliseconds)
    End Sub
    ' Seconds since Start, a Timer value rounded to an Integer, also when midnight lies between;
    ' the rounding can make it as low as -0.5.
    Public Function Sekundy_od(ByVal Start As Integer) As Double
        ' Worked example: with Start = 86390 and Timer at 10 just after midnight, (10 - 86390 +
        ' 86401) Mod 86400 - 1 = 21 - 1 = 20 seconds. The +86401 keeps the left operand positive
        ' before Mod, and the final -1 takes back the extra second.
        Return (DateAndTime.Timer - Start + 86401) Mod 86400 - 1
    End Function
    ''' <summary>
    ''' Declared without a type, so it holds an Object. Setting it to "tak" makes
    ''' Liczenie_roku_jednej_osobie show a message box with each processed day's columns. It keeps
    ''' doing so until it reaches today's row, where it switches itself back to "nie".
    ''' </summary>
    Public Pokazuj_obliczenia_do_testowania = "nie"

    Public Druk_karty_Nazwisko
    Public Druk_karty_Imie
    Public Druk_karty_Dzial
    Public Druk_karty_Stanowisko
    Public Druk_karty_Karta
    Public Druk_karty_Wazna
    Public Druk_karty_Kod
    Public Druk_karty_Uwagi

    Public AdresBR As String

    Public Osoba_zalogowana_nazwisko As String = ""
    Public Osoba_zalogowana_kod As String = ""
    Public Osoba_zalogowana_dzial As String = ""
    Public StatusPin As String

    Public NazwaZdjecia As String

    'rodzaje zabezpieczeń hasłami
    Public Szyfr_Bazy As String
    Public Szyfr_Wersja As String
    Public Szyfr_Stanowisk As String
    Public Szyfr_Osob As String
    Public Szyfr_Przejsc As String
    Public Szyfr_Jezyk As String

    Public RodzajBaz As String
    Public RodzajWersja As String
    Public RodzajStanowisk As String
    Public RodzajOsob As String
    Public RodzajPrzejsc As String

    Public Jaki_Rodzaj_programu As String = ""

    'obliczenia
    Public RokDoPoliczenia As String = Mid(Dzisiaj, 1, 4)
    ''' <summary>
    ''' Key of the person whose Fil2010 rows Liczenie_roku_jednej_osobie reads and, when none exist,
    ''' creates. Callers must set it first.
    ''' </summary>
    Public Autonumer As String = "99999"

    'szablony
    Public Szablon_KodPracownika = "99999"
    Public Szablon_Nazwa = ""
    ''' <summary>
    ''' Captured once from Dzisiaj at module initialization and not re-evaluated, so it keeps that
    ''' day until something assigns it.
    ''' </summary>
    Public Szablon_OdJakiejDatyWpisywac As String = Dzisiaj
    'harmonogram
    Public Harmonogram_KodPracownika As String = "99999"
    Public Harmonogram_Nazwa As String = ""
    Public Harmonogram_WybranyMiesiac As String = ""

    Public Nazwa_programu As String = ""

    ''' <summary>
    ''' Running month totals for Liczenie_roku_jednej_osobie. Time columns are kept in minutes, the
    ''' Uw to D fields count days whose flag is "1", and the two Rezerwa fields hold decimal text.
    ''' All are zeroed at the start of each person and again after each month summary row is
    ''' written. The "0" initializers are string literals converted to Integer on assignment.
    ''' </summary>
    Private MiesiecznyNominalny As Integer = "0"
    Private MiesiecznyNomDni As Integer = "0"
    Private MiesiecznyFaktyczny As Integer = "0"
    Private MiesiecznyFaktDni As Integer = "0"
    Private MiesiecznyNiedziele As Integer = "0"
    Private MiesiecznyDodatkowe As Integer = "0"
    Private MiesiecznyNocne As Integer = "0"
    Private MiesiecznyNadliczbowe As Integer = "0"
    Private MiesiecznyDyzur As Integer = "0"
    Private MiesiecznyUw As Integer = "0"
    Private MiesiecznyUm As Integer = "0"
    Private MiesiecznyUy As Integer = "0"
    Private MiesiecznyUb As Integer = "0"
    Private MiesiecznyZp As Integer = "0"
    Private MiesiecznyZn As Integer = "0"
    Private MiesiecznyCh As Integer = "0"
    Private MiesiecznyOp As Integer = "0"
    Private MiesiecznyNU As Integer = "0"
    Private MiesiecznyNN As Integer = "0"
    Private MiesiecznyD As Integer = "0"
    Private MiesiecznyNadl50 As Integer = "0"
    Private MiesiecznyNadl100 As Integer = "0"
    Private MiesiecznyMlod As Integer = "0"
    Private MiesiecznyRezerwa1 As String = "0"
    Private MiesiecznyRezerwa2 As String = "0"

    ''' <summary>
    ''' Running year totals, in the same units as the month totals. They are built by summing the
    ''' month summary rows as written back, and zeroed at the start of each person.
    ''' </summary>
    Private RocznyNominalny As Integer = "0"
    Private RocznyNomDni As Integer = "0"
    Private RocznyFaktyczny As Integer = "0"
    Private RocznyFaktDni As Integer = "0"
    Private RocznyNiedziele As Integer = "0"
    Private RocznyDodatkowe As Integer = "0"
    Private RocznyNocne As Integer = "0"
    Private RocznyNadliczbowe As Integer = "0"
    Private RocznyDyzur As Integer = "0"
    Private RocznyUw As Integer = "0"
    Private RocznyUm As Integer = "0"
    Private RocznyUy As Integer = "0"
    Private RocznyUb As Integer = "0"
    Private RocznyZp As Integer = "0"
    Private RocznyZn As Integer = "0"
    Private RocznyCh As Integer = "0"
    Private RocznyOp As Integer = "0"
    Private RocznyNU As Integer = "0"
    Private RocznyNN As Integer = "0"
    Private RocznyD As Integer = "0"
    Private RocznyNadl50 As Integer = "0"
    Private RocznyNadl100 As Integer = "0"
    Private RocznyMlod As Integer = "0"
    Private RocznyRezerwa1 As String = "0"
    Private RocznyRezerwa2 As String = "0"
    ''' <summary>
    ''' Copies a repeating day template onto an employee's Fil2010 rows, from
    ''' Szablon_OdJakiejDatyWpisywac to the end of the year. The szablony rows of the named
    ''' template, in Lp order, form a cycle. The template's start date decides which cycle row lands
    ''' on the starting day; the template cursor then walks the cycle in step with each calendar
    ''' day, wrapping at its end.
    ''' </summary>
    Public Sub Wpisywanie_szablonu_pracownikowi()
        Dim Wiersz As Integer
        Dim Ile_wierszy_max As String
        Dim NastepnyWiersz As Integer
        Dim Ktora_data_szablonu As Date
        Dim Aut As String

        ' Every step runs under On Error Resume Next. A failed query, move or update is skipped
        ' and execution goes on with the next statement, so a missing template or missing date
        ' leaves rows partly written rather than stopping the routine.
        On Error Resume Next
        Dim conn1 As New Connection
        conn1.Open(string_bazy)
        Dim rs As Recordset
        Dim rsza As Recordset
        ' Template rows are ordered by Lp. Each row stands for one consecutive day of the cycle,
        ' and the number of rows is the cycle length.
        Dim sql As String = "SELECT * FROM szablony WHERE [Sz_Nazwa] = '" & Replace(Szablon_Nazwa, "'", "''") & "'" & _
                            "ORDER BY Lp"
        rs = New Recordset
        rs.ActiveConnection = conn1
        rs.Open(sql, conn1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

        Dim Sz As String

        Ile_wierszy_max = 0
        ' With a static cursor, RecordCount is the row count. It serves as the cycle length for
        ' the Mod and for the wrap-around further down.
        Ile_wierszy_max = rs.RecordCount
        ' The start day is read from the first row only. Prefixing "A" lets an empty field show up
        ' as a one-character string; in that case Ktora_data_szablonu keeps its default Date
        ' value.
        Sz = "A" & rs.Fields("Sz_PierwszyDzienSzablonu").Value
        If Len(Sz) > 1 Then
            Ktora_data_szablonu = rs.Fields("Sz_PierwszyDzienSzablonu").Value
        End If
        NastepnyWiersz = 0
        Wiersz = 0
        ' Counts whole days from the cycle start to the target date by stepping one day at a time
        ' and comparing yyyy-MM-dd text, which sorts the same way as the dates. If the start is
        ' already on or after the target, Wiersz stays 0.
        Do Until Ktora_data_szablonu.Year & "-" & Mid(Ktora_data_szablonu.Month + 100, 2, 2) & "-" & Mid(Ktora_data_szablonu.Day + 100, 2, 2) >= Szablon_OdJakiejDatyWpisywac
            Ktora_data_szablonu = Ktora_data_szablonu.AddDays(1)
            Wiersz = Wiersz + 1
        Loop
        ' Position inside the cycle for the target day. With a 4-day cycle and a target 10 days
        ' after its start, 10 Mod 4 = 2, so the cursor moves to the third template row.
        NastepnyWiersz = Wiersz Mod CInt(Ile_wierszy_max)
        rs.MoveFirst()
        rs.Move(NastepnyWiersz)
        ' Only rows of the current calendar year are fetched, in Lp order; the year comes from
        ' Dzisiaj, not from the target date. A keyset cursor is used so the rows can be updated in
        ' place.
        Aut = "SELECT * FROM Fil2010 WHERE [Autonumer] = '" & Replace(Szablon_KodPracownika, "'", "''") & "'" & _
        " AND [Data] LIKE '" & Mid(Dzisiaj, 1, 4) & "%' ORDER BY Lp"
        rsza = New Recordset()
        rsza.ActiveConnection = conn1
        rsza.Index = "Fil2010AutonumerData"
        rsza.Open(Aut, conn1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        ' Positions rsza on the target day. If no row has exactly that Data text, the cursor ends
        ' at EOF and the filling loop below does nothing.
        Do Until rsza.EOF
            If CStr(rsza.Fields("Data").Value) = Szablon_OdJakiejDatyWpisywac Then Exit Do
            rsza.MoveNext()
        Loop
        ' il tracks the template cursor's index, so the wrap can be detected without asking the
        ' recordset where it is.
        Dim il As Integer = 0
        il = NastepnyWiersz
        Do Until rsza.EOF
            ' Every row from the target day onward is cleared and saved first, so days skipped
            ' below keep no fields from an earlier template. Month and year summary rows are
            ' cleared as well.
            rsza.Fields("Sz_Nazwa").Value = ""
            rsza.Fields("Sz_Ktory").Value = ""
            rsza.Fields("Sz_Rozp").Value = ""
            rsza.Fields("Sz_RozpN").Value = ""
            rsza.Fields("Sz_ZakN").Value = ""
            rsza.Fields("Sz_Zak").Value = ""
            rsza.Fields("Sz_RozpT").Value = ""
            rsza.Fields("Sz_ZakT").Value = ""
            rsza.Fields("Sz_Nomin").Value = ""
            rsza.Fields("Sz_NomDni").Value = ""
            rsza.Fields("Sz_Niedziele").Value = ""
            rsza.Fields("Sz_Dodatkowe").Value = ""
            rsza.Fields("Sz_Nocne").Value = ""
            rsza.Fields("Sz_Dyzur").Value = ""
            rsza.Fields("Sz_KodSzabl").Value = ""
            rsza.Fields("Sz_PracaCiagla").Value = ""
            rsza.Update()

            ' Data ending in "xx" marks a month or year summary row. Those rows get no template
            ' day. Because the counter step sits inside this If, they do not advance the template
            ' cursor either.
            If Mid(rsza.Fields("Data").Value, 9, 2) <> "xx" Then
                ' On a day whose Wolne is "S" or "D", the template day is written only when its
                ' Sz_ZakN is "N" or its Sz_PracaCiagla is "-1". Otherwise the day stays cleared
                ' but still uses up a template row, which keeps the cycle aligned with the
                ' calendar.
                If "A" & rsza.Fields("Wolne").Value = "AS" _
                    Or "A" & rsza.Fields("Wolne").Value = "AD" Then
                    If "A" & rs.Fields("Sz_ZakN").Value = "AN" Then
                    ElseIf "A" & rs.Fields("Sz_PracaCiagla").Value = "A-1" Then
                    Else
                        GoTo Nastepny_rocznie
                    End If
                End If
                'pobieranie dnia z szablonu
                rsza.Fields("Sz_Nazwa").Value = Szablon_Nazwa
                rsza.Fields("Sz_Ktory").Value = rs.Fields("Sz_Ktory").Value
                rsza.Fields("Sz_Rozp").Value = rs.Fields("Sz_Rozp").Value
                rsza.Fields("Sz_RozpN").Value = rs.Fields("Sz_RozpN").Value
                rsza.Fields("Sz_ZakN").Value = rs.Fields("Sz_ZakN").Value
                rsza.Fields("Sz_Zak").Value = rs.Fields("Sz_Zak").Value
                rsza.Fields("Sz_RozpT").Value = rs.Fields("Sz_RozpT").Value
                rsza.Fields("Sz_ZakT").Value = rs.Fields("Sz_ZakT").Value
                rsza.Fields("Sz_Nomin").Value = rs.Fields("Sz_Nomin").Value
                Dim Czas As String
                Czas = "A" & rs.Fields("Sz_Nomin").Value
                ' A template day with no nominal time gets an empty Sz_NomDni; any nominal text
                ' marks it as one nominal day.
                If Czas = "A" Then
                    rsza.Fields("Sz_NomDni").Value = ""
                Else
                    rsza.Fields("Sz_NomDni").Value = "1"
                End If
                rsza.Fields("Sz_Niedziele").Value = rs.Fields("Sz_Niedziele").Value
                rsza.Fields("Sz_Dodatkowe").Value = rs.Fields("Sz_Dodatkowe").Value
                rsza.Fields("Sz_Nocne").Value = rs.Fields("Sz_Nocne").Value
                rsza.Fields("Sz_Dyzur").Value = rs.Fields("Sz_Dyzur").Value
                rsza.Fields("Sz_KodSzabl").Value = rs.Fields("Sz_KodSzabl").Value
                rsza.Fields("Sz_PracaCiagla").Value = rs.Fields("Sz_PracaCiagla").Value
                rsza.Update()
Nastepny_rocznie:
                ' Advances the cycle. With a 3-row template and il at 2, il becomes 3, equals the
                ' row count, and is reset to 0 with the cursor moved back to the first row.
                il = il + 1
                If CInt(Ile_wierszy_max) = il Then
                    il = 0
                    rs.MoveFirst()
                Else
                    rs.MoveNext()
                End If
            End If
            rsza.MoveNext()
        Loop
        rsza.Close()
        rsza = Nothing

        rs.Close()
        conn1.Close()

    End Sub


    ''' <summary>
    ''' Recalculates the current year for every zaloga row whose RCP is "tak", one person at a time
    ''' in Lp order. For each person it sets the shared RokDoPoliczenia and Autonumer fields and
    ''' calls Liczenie_roku_jednej_osobie, which reads them. If the zaloga query does not open
    ''' (State other than 1, adStateOpen), it closes the connection and returns without a message.
    ''' </summary>
    Public Sub Liczenie_roku_wszystkim()

        On Error Resume Next
        Dim sql As String = "SELECT * FROM zaloga WHERE [RCP] = 'tak' ORDER BY Lp"

        Dim conn1 As New Connection
        conn1.Open(string_bazy)
        Dim rs As New Recordset
        rs.ActiveConnection = conn1

        rs.Open(sql, conn1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        If rs.State <> 1 Then
            conn1.Close()
            Exit Sub
        End If

        Do Until rs.EOF()
            ' Reset for each person because Liczenie_roku_jednej_osobie reads this shared field
            ' rather than taking a parameter.
            RokDoPoliczenia = Mid(Dzisiaj, 1, 4)
            ' The zaloga Lp becomes the value matched against Fil2010's Autonumer column.
            Autonumer = rs.Fields("Lp").Value
            Liczenie_roku_jednej_osobie()
            rs.MoveNext()
        Loop

        rs.Close()
        conn1.Close()

        rs = Nothing
        conn1 = Nothing

    End Sub
    ''' <summary>
    ''' Recomputes one person's year in Fil2010, selected by Autonumer and RokDoPoliczenia. Day rows
    ''' get their events sorted and their worked, late, overtime and balance columns recomputed from
    ''' the template fields. Each month summary row ("yyyy-MM-xx") receives the sum of the day rows
    ''' before it, and the year row ("yyyy-xx-xx") receives the sum of the month rows. This adds up
    ''' correctly only when Lp puts each month's days before its month row and all month rows before
    ''' the year row.
    ''' </summary>
    Public Sub Liczenie_roku_jednej_osobie()

        On Error Resume Next

        ' Both sets of accumulators are module fields, so they are zeroed here. Without this,
        ' totals from the previous person would carry over.
        RocznyNominalny = "0"
        RocznyNomDni = "0"
        RocznyFaktyczny = "0"
        RocznyFaktDni = "0"
        RocznyNiedziele = "0"
        RocznyDodatkowe = "0"
        RocznyNocne = "0"
        RocznyNadliczbowe = "0"
        RocznyDyzur = "0"
        RocznyUw = "0"
        RocznyUm = "0"
        RocznyUy = "0"
        RocznyUb = "0"
        RocznyZp = "0"
        RocznyZn = "0"
        RocznyCh = "0"
        RocznyOp = "0"
        RocznyNU = "0"
        RocznyNN = "0"
        RocznyD = "0"
        RocznyNadl50 = "0"
        RocznyNadl100 = "0"
        RocznyMlod = "0"
        RocznyRezerwa1 = "0"
        RocznyRezerwa2 = "0"

        MiesiecznyNominalny = "0"
        MiesiecznyNomDni = "0"
        MiesiecznyFaktyczny = "0"
        MiesiecznyFaktDni = "0"
        MiesiecznyNiedziele = "0"
        MiesiecznyDodatkowe = "0"
        MiesiecznyNocne = "0"
        MiesiecznyNadliczbowe = "0"
        MiesiecznyDyzur = "0"
        MiesiecznyUw = "0"
        MiesiecznyUm = "0"
        MiesiecznyUy = "0"
        MiesiecznyUb = "0"
        MiesiecznyZp = "0"
        MiesiecznyZn = "0"
        MiesiecznyCh = "0"
        MiesiecznyOp = "0"
        MiesiecznyNU = "0"
        MiesiecznyNN = "0"
        MiesiecznyD = "0"
        MiesiecznyNadl50 = "0"
        MiesiecznyNadl100 = "0"
        MiesiecznyMlod = "0"
        MiesiecznyRezerwa1 = "0"
        MiesiecznyRezerwa2 = "0"

        Dim conn1 As New Connection
        conn1.Open(string_bazy)
        Dim rs As Recordset
        Dim rs2, rs3 As Recordset
        Dim sql, sql2, sql3 As String

        Dim Wykonano_petle As Integer
        Dim stanowisko_cd As Object
        Dim warunek_nomin As String
        Dim slCD13, slCD11, slCD21 As Integer
        Wykonano_petle = 0
        ' The condition is never true, so this loop ends only through Exit Do (rows found) or Exit
        ' Sub.
        Do Until 100000000 = 999999999
            sql = "SELECT * FROM Fil2010 WHERE [Autonumer] = '" & Replace(Autonumer, "'", "''") & "'" & _
                " AND [Data] LIKE '" & Replace(RokDoPoliczenia, "'", "''") & "%' ORDER BY Lp"
            rs = New Recordset
            rs.ActiveConnection = conn1
            rs.Index = "Fil2010AutonumerData"
            rs.Open(sql, conn1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            ' State 1 is adStateOpen. Any other state means the query did not open, so the user
            ' gets a message and the method returns.
            If rs.State <> 1 Then
                MsgBox("Nie można odczytać bazy danych", MsgBoxStyle.Critical, "Zalvanix")
                conn1.Close()
                Exit Sub
            End If
            ' When there are no rows for this person and year, the query is tried three times in
            ' all, with a 500 ms pause after each of the first two. On the third empty result the
            ' person's year is created by copying the year's Fil rows, and the method returns
            ' without calculating. Totals therefore appear only on a later call.
            If rs.EOF Then
                If Wykonano_petle = 2 Then
                    ' Fil is read without a person filter. Every Fil row whose Data starts with
                    ' the year is copied, in Lp order, into a new Fil2010 row carrying this
                    ' Autonumer.
                    sql2 = "SELECT * FROM Fil WHERE [Data] LIKE '" & Replace(RokDoPoliczenia, "'", "''") & "%' ORDER BY Lp"
                    rs2 = New Recordset
                    rs2.ActiveConnection = conn1
                    rs2.Open(sql2, conn1, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockOptimistic)
                    sql3 = "SELECT * FROM Fil2010 ORDER BY Lp"
                    rs3 = New Recordset
                    rs3.ActiveConnection = conn1
                    rs3.Open(sql3, conn1, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockOptimistic)

                    Do Until rs2.EOF()
                        rs3.AddNew()
                        rs3.Fields("Autonumer").Value = Autonumer
                        rs3.Fields("Data").Value = rs2.Fields("Data").Value
                        ' Dz_tyg and Wolne are copied only when they are non-empty; otherwise the
                        ' new row keeps its defaults.
                        If "A" & rs2.Fields("Dz_tyg").Value <> "A" Then
                            rs3.Fields("Dz_tyg").Value = rs2.Fields("Dz_tyg").Value
                        End If
                        If "A" & rs2.Fields("Wolne").Value <> "A" Then
                            rs3.Fields("Wolne").Value = rs2.Fields("Wolne").Value
                        End If
                        rs3.Update()
                        rs2.MoveNext()
                    Loop
                    rs3.Close()
                    rs2.Close()
                    rs.Close()
                    conn1.Close()
                    Exit Sub
                End If
                Wykonano_petle = Wykonano_petle + 1
                rs.Close()
                Sleep(500)
            Else
                Exit Do
            End If

        Loop
        rs.MoveFirst()
        ' Errors are still skipped row by row, and one is reported when the year is done.
        Err.Clear()

        ' Walks the person's rows in Lp order. Every branch below ends by jumping to Nastepny_rok,
        ' so each row is visited once.
        Do Until rs.EOF()

            Dim Data As String

            ' Data decides the row type: "yyyy-xx-xx" is the year summary, "yyyy-MM-xx" a month
            ' summary, and anything else a single day. The year test has to come first, because
            ' the year row also has "xx" at positions 9 and 10.
            Data = rs.Fields("Data").Value
            If Mid(Data, 5, 6) = "-xx-xx" Then GoTo Zapis_roku
            If Mid(Data, 9, 2) = "xx" Then GoTo Zapis_miesiaca
            ' A day whose Faktyczny is exactly "0:00" has all its computed and absence columns
            ' emptied before anything else happens.
            If "A" & rs.Fields("Faktyczny").Value = "A0:00" Then
                rs.Fields("Faktyczny").Value = ""
                rs.Fields("FaktDni").Value = ""
                rs.Fields("Wniedziele").Value = ""
                rs.Fields("Wdodatkowe").Value = ""
                rs.Fields("Wnocy").Value = ""
                rs.Fields("Nadliczbowe").Value = ""
                rs.Fields("Dyzur").Value = ""
                rs.Fields("Nb_Uw").Value = ""
                rs.Fields("Nb_Um").Value = ""
                rs.Fields("Nb_Uy").Value = ""
                rs.Fields("Nb_Ub").Value = ""
                rs.Fields("Nb_Zp").Value = ""
                rs.Fields("Nb_Zn").Value = ""
                rs.Fields("Nb_Ch").Value = ""
                rs.Fields("Nb_Op").Value = ""
                rs.Fields("Nb_NU").Value = ""
                rs.Fields("Nb_NN").Value = ""
                rs.Fields("Nb_D").Value = ""
                rs.Fields("Nadl50").Value = ""
                rs.Fields("Nadl100").Value = ""
                rs.Fields("Mlodoc").Value = ""
                rs.Update()
            End If
            ' The length of the "A"-prefixed text is above 4 when Faktyczny has at least four
            ' characters, such as "8:00". Such a day is then marked as one worked day, unless
            ' FaktDni already holds "1".
            If Len("A" & rs.Fields("Faktyczny").Value) > "4" _
            And "A" & rs.Fields("FaktDni").Value <> "A1" Then
                rs.Fields("FaktDni").Value = "1"
                rs.Update()
            End If
            ' BlokadaRec "E" keeps the day as stored: it is not recalculated, but it is still
            ' added to the month totals.
            If "A" & rs.Fields("BlokadaRec").Value = "AE" Then GoTo Dzien_po_zakoczeniu
            Dim z1, z2, z3, z4, z5, z6, z7, z8, w As String

            Dim Ile_zdarzen As Integer
            ' Each event is a six-character code: HHMM plus two digits. The fifth digit is "1" for
            ' an entry and "2" for an exit, and the last two digits form the kind code that
            ' Zdarzenie prints; for example, "073010" is an entry at 07:30. Empty events become 0,
            ' which is later padded to "000000".
            z1 = "A" & rs.Fields("Zdarz1").Value
            z2 = "A" & rs.Fields("Zdarz2").Value
            z3 = "A" & rs.Fields("Zdarz3").Value
            z4 = "A" & rs.Fields("Zdarz4").Value
            z5 = "A" & rs.Fields("Zdarz5").Value
            z6 = "A" & rs.Fields("Zdarz6").Value
            z7 = "A" & rs.Fields("Zdarz7").Value
            z8 = "A" & rs.Fields("Zdarz8").Value
            w = ""
            Ile_zdarzen = "0"

            If z1 = "A" Then
                z1 = 0
            Else
                z1 = Mid(z1, 2, 6)
            End If
            If z2 = "A" Then
                z2 = 0
            Else
                z2 = Mid(z2, 2, 6)
            End If
            If z3 = "A" Then
                z3 = 0
            Else
                z3 = Mid(z3, 2, 6)
            End If
            If z4 = "A" Then
                z4 = 0
            Else
                z4 = Mid(z4, 2, 6)
            End If
            If z5 = "A" Then
                z5 = 0
            Else
                z5 = Mid(z5, 2, 6)
            End If
            If z6 = "A" Then
                z6 = 0
            Else
                z6 = Mid(z6, 2, 6)
            End If
            If z7 = "A" Then
                z7 = 0
            Else
                z7 = Mid(z7, 2, 6)
            End If
            If z8 = "A" Then
                z8 = 0
            Else
                z8 = Mid(z8, 2, 6)
            End If


Nastepne_zdarz:
            ' Ile_zdarzen is the highest slot holding exactly six characters, and the comparisons
            ' start at that slot. The chain of labels below is a bubble sort: each comparison of
            ' neighbours swaps an out-of-order pair and jumps back here, restarting until no pair
            ' moves. CInt compares all six digits, so the time decides the order first and the
            ' kind code second.
            If Len(z8) = "6" Then
                Ile_zdarzen = "8"
            ElseIf Len(z7) = "6" Then
                Ile_zdarzen = "7"
                GoTo Porownanie_z7
            ElseIf Len(z6) = "6" Then
                Ile_zdarzen = "6"
                GoTo Porownanie_z6
            ElseIf Len(z5) = 6 Then
                Ile_zdarzen = "5"
                GoTo Porownanie_z5
            ElseIf Len(z4) = 6 Then
                Ile_zdarzen = "4"
                GoTo Porownanie_z4
            ElseIf Len(z3) = 6 Then
                Ile_zdarzen = "3"
                GoTo Porownanie_z3
            ElseIf Len(z2) = 6 Then
                Ile_zdarzen = "2"
                GoTo Porownanie_z2
            ElseIf Len(z1) = 6 Then
                Ile_zdarzen = "1"
                GoTo Postawiono_zera
            End If
            ' When nothing needs swapping, the comparisons fall through from the top slot down to
            ' Postawiono_zera. For example, "160020" after "073010" stays in place because 160020
            ' > 73010.
            If CInt(z8) < CInt(z7) Then
                w = ""
                w = z8
                z8 = z7
                z7 = w
                GoTo Nastepne_zdarz
            End If
Porownanie_z7:
            If CInt(z7) < CInt(z6) Then
                w = ""
                w = z7
                z7 = z6
                z6 = w
                GoTo Nastepne_zdarz
            End If
Porownanie_z6:
            If CInt(z6) < CInt(z5) Then
                w = ""
                w = z6
                z6 = z5
                z5 = w
                GoTo Nastepne_zdarz
            End If
Porownanie_z5:
            If CInt(z5) < CInt(z4) Then
                w = ""
                w = z5
                z5 = z4
                z4 = w
                GoTo Nastepne_zdarz
            End If
Porownanie_z4:
            If CInt(z4) < CInt(z3) Then
                w = ""
                w = z4
                z4 = z3
                z3 = w
                GoTo Nastepne_zdarz
            End If
Porownanie_z3:
            If CInt(z3) < CInt(z2) Then
                w = ""
                w = z3
                z3 = z2
                z2 = w
                GoTo Nastepne_zdarz
            End If
Porownanie_z2:
            If CInt(z2) < CInt(z1) Then
                w = ""
                w = z2
                z2 = z1
                z1 = w
                GoTo Nastepne_zdarz
            End If
Postawiono_zera:
            ' Only non-empty slots are written back, in their sorted order. Empty ones become
            ' "000000" so the minute arithmetic below reads them as 00:00.
            If z1 <> 0 Then
                rs.Fields("Zdarz1").Value = z1
                rs.Update()
            Else
                z1 = "000000"
            End If
            If z2 <> 0 Then
                rs.Fields("Zdarz2").Value = z2
                rs.Update()
            Else
                z2 = "000000"
            End If
            If z3 <> 0 Then
                rs.Fields("Zdarz3").Value = z3
                rs.Update()
            Else
                z3 = "000000"
            End If
            If z4 <> 0 Then
                rs.Fields("Zdarz4").Value = z4
                rs.Update()
            Else
                z4 = "000000"
            End If
            If z5 <> 0 Then
                rs.Fields("Zdarz5").Value = z5
                rs.Update()
            Else
                z5 = "000000"
            End If
            If z6 <> 0 Then
                rs.Fields("Zdarz6").Value = z6
                rs.Update()
            Else
                z6 = "000000"
            End If
            If z7 <> 0 Then
                rs.Fields("Zdarz7").Value = z7
                rs.Update()
            Else
                z7 = "000000"
            End If
            If z8 <> 0 Then
                rs.Fields("Zdarz8").Value = z8
                rs.Update()
            Else
                z8 = "000000"
            End If

            rs.Update()

            ' Template values for the day, all converted to minutes by Na_minuty: slCD13 is
            ' Sz_nomin, slCD11 Sz_Rozp, slCD21 Sz_Zak, Niedziela Sz_RozpT and slCD22 Sz_ZakT. An
            ' empty field gives 0, which switches off the checks that rely on it.
            stanowisko_cd = "A" & rs.Fields("Sz_KodSzabl").Value
            slCD13 = Na_minuty("A" & rs.Fields("Sz_nomin").Value)
            slCD11 = Na_minuty("A" & rs.Fields("Sz_Rozp").Value)
            slCD21 = Na_minuty("A" & rs.Fields("Sz_Zak").Value)
            Dim Niedziela As Integer = Na_minuty("A" & rs.Fields("Sz_RozpT").Value)
            Dim slCD22 As Integer = Na_minuty("A" & rs.Fields("Sz_ZakT").Value)

            ' Converts HHMM to minutes; "073010" gives 7 * 60 + 30 = 450, and empty slots give 0.
            Dim xWRmin As Integer = CInt(Mid(z1, 1, 2)) * 60 + CInt(Mid(z1, 3, 2)) 'wejscie 1
            Dim xWR2min As Integer = CInt(Mid(z2, 1, 2)) * 60 + CInt(Mid(z2, 3, 2)) 'wyjscie 1
            Dim xWR3min As Integer = CInt(Mid(z3, 1, 2)) * 60 + CInt(Mid(z3, 3, 2)) 'wejscie 2
            Dim xWR4min As Integer = CInt(Mid(z4, 1, 2)) * 60 + CInt(Mid(z4, 3, 2)) 'wyjscie 2
            Dim xWR5min As Integer = CInt(Mid(z5, 1, 2)) * 60 + CInt(Mid(z5, 3, 2)) 'wejscie 3
            Dim xWR6min As Integer = CInt(Mid(z6, 1, 2)) * 60 + CInt(Mid(z6, 3, 2)) 'wyjscie 3
            Dim xWR7min As Integer = CInt(Mid(z7, 1, 2)) * 60 + CInt(Mid(z7, 3, 2)) 'wejscie 4
            Dim xWR8min As Integer = CInt(Mid(z8, 1, 2)) * 60 + CInt(Mid(z8, 3, 2)) 'wyjscie 4

            'oblicznie czasu nominalnego
            If slCD13 > 0 Then
                rs.Fields("Sz_NomDni").Value = "1"
            Else
                rs.Fields("Sz_NomDni").Value = ""
            End If
            ' A day with no events keeps its stored values and only goes on to the month totals.
            If Ile_zdarzen = "0" Then GoTo Dzien_po_zakoczeniu

            Dim Zmienne_Bilans As Integer = 0
            Dim Zmienne_godzinowe As Integer = 0
            Dim Zmienne_spoznienie As Integer = 0
            Dim Zmienne_nadliczbowe_przed As Integer = 0
            Dim Zmienne_nadliczbowe_po As Integer = 0
            ' If either Sz_RozpN or Sz_ZakN is "N", the day is handled by the Kolejny_dzien
            ' branch, which pairs events across midnight.
            If "A" & rs.Fields("Sz_RozpN").Value = "AN" Or "A" & rs.Fields("Sz_ZakN").Value = "AN" Then GoTo Kolejny_dzien
            rs.Fields("Error").Value = ""

            'niepoprawne zdazenia
            If Ile_zdarzen = 2 Then '2 zdarzenia
                If Mid(z1, 5, 1) = "1" And Mid(z2, 5, 1) = "2" Then GoTo Dzien_ponad_minimum
                rs.Fields("Error").Value = "kolejność wejść - wyjść"
                rs.Fields("Faktyczny").Value = ""
                rs.Fields("FaktDni").Value = ""
                rs.Fields("Wniedziele").Value = ""
                rs.Fields("Wdodatkowe").Value = ""
                rs.Fields("Wnocy").Value = ""
                rs.Fields("Nadliczbowe").Value = ""
                rs.Fields("Dyzur").Value = ""
                If "A" & rs.Fields("Sz_nomin").Value <> "A" Then
                    MiesiecznyNominalny = MiesiecznyNominalny + Na_minuty("A" & rs.Fields("Sz_nomin").Value)
                    MiesiecznyNomDni = MiesiecznyNomDni + "1"
                End If
                GoTo Nastepny_rok

            ElseIf Ile_zdarzen = 4 Then '4 zdarzenia
                If Mid(z1, 5, 1) = "1" And Mid(z3, 5, 1) = "1" And Mid(z2, 5, 1) = "2" And Mid(z4, 5, 1) = "2" Then GoTo Dzien_ponad_minimum
                rs.Fields("Error").Value = "kolejność wejść - wyjść"
                rs.Fields("Faktyczny").Value = ""
                rs.Fields("FaktDni").Value = ""
                rs.Fields("Wniedziele").Value = ""
                rs.Fields("Wdodatkowe").Value = ""
                rs.Fields("Wnocy").Value = ""
                rs.Fields("Nadliczbowe").Value = ""
                rs.Fields("Dyzur").Value = ""
                If "A" & rs.Fields("Sz_nomin").Value <> "A" Then
                    MiesiecznyNominalny = MiesiecznyNominalny + Na_minuty("A" & rs.Fields("Sz_nomin").Value)
                    MiesiecznyNomDni = MiesiecznyNomDni + "1"
                End If
                GoTo Nastepny_rok

            ElseIf Ile_zdarzen = 6 Then '6 zdarzenia
                If Mid(z1, 5, 1) = "1" And Mid(z3, 5, 1) = "1" And Mid(z5, 5, 1) = "1" And Mid(z2, 5, 1) = "2" And Mid(z4, 5, 1) = "2" And Mid(z6, 5, 1) = "2" Then GoTo Dzien_ponad_minimum
                rs.Fields("Error").Value = "kolejność wejść - wyjść"
                rs.Fields("Faktyczny").Value = ""
                rs.Fields("FaktDni").Value = ""
                rs.Fields("Wniedziele").Value = ""
                rs.Fields("Wdodatkowe").Value = ""
                rs.Fields("Wnocy").Value = ""
                rs.Fields("Nadliczbowe").Value = ""
                rs.Fields("Dyzur").Value = ""
                If "A" & rs.Fields("Sz_nomin").Value <> "A" Then
                    MiesiecznyNominalny = MiesiecznyNominalny + Na_minuty("A" & rs.Fields("Sz_nomin").Value)
                    MiesiecznyNomDni = MiesiecznyNomDni + "1"
                End If
                GoTo Nastepny_rok

            ElseIf Ile_zdarzen = 8 Then '8 zdarzenia
                If Mid(z1, 5, 1) = "1" And Mid(z3, 5, 1) = "1" And Mid(z5, 5, 1) = "1" And Mid(z7, 5, 1) = "1" And _
                Mid(z2, 5, 1) = "2" And Mid(z4, 5, 1) = "2" And Mid(z6, 5, 1) = "2" And Mid(z8, 5, 1) = "2" Then GoTo Dzien_ponad_minimum
                rs.Fields("Error").Value = "kolejność wejść - wyjść"
                rs.Fields("Faktyczny").Value = ""
                rs.Fields("FaktDni").Value = ""
                rs.Fields("Wniedziele").Value = ""
                rs.Fields("Wdodatkowe").Value = ""
                rs.Fields("Wnocy").Value = ""
                rs.Fields("Nadliczbowe").Value = ""
                rs.Fields("Dyzur").Value = ""
                If "A" & rs.Fields("Sz_nomin").Value <> "A" Then
                    MiesiecznyNominalny = MiesiecznyNominalny + Na_minuty("A" & rs.Fields("Sz_nomin").Value)
                    MiesiecznyNomDni = MiesiecznyNomDni + "1"
                End If
                GoTo Nastepny_rok

            Else 'za dużo lub za mało zdarzeń
                rs.Fields("Error").Value = "ilość zdarzeń"
                rs.Fields("Faktyczny").Value = ""
                rs.Fields("FaktDni").Value = ""
                rs.Fields("Wniedziele").Value = ""
                rs.Fields("Wdodatkowe").Value = ""
                rs.Fields("Wnocy").Value = ""
                rs.Fields("Nadliczbowe").Value = ""
                rs.Fields("Dyzur").Value = ""
                If "A" & rs.Fields("Sz_nomin").Value <> "A" Then
                    MiesiecznyNominalny = MiesiecznyNominalny + Na_minuty("A" & rs.Fields("Sz_nomin").Value)
                    MiesiecznyNomDni = MiesiecznyNomDni + "1"
                End If
                GoTo Nastepny_rok
            End If
Dzien_ponad_minimum:
            ' Worked minutes are the sum of exit minus entry for each pair; unused pairs
            ' contribute 0 - 0. Example: in at 07:30 and out at 15:30 gives 930 - 450 = 480.
            Zmienne_godzinowe = xWR2min - xWRmin + (xWR4min - xWR3min) + (xWR6min - xWR5min) + (xWR8min - xWR7min)

            ' Zmienne_Bilans credits time outside the pairs when an event is not of the plain kind
            ' (10 for entries, 20 for exits). A late first entry credits the minutes after
            ' Sz_Rozp, a non-20 exit credits the gap until the next entry, and a non-20 last exit
            ' before Sz_Zak credits the time up to Sz_Zak. Example with Sz_Rozp 07:00 and Sz_Zak
            ' 15:00: "070010", "110021", "120010", "150020" give 240 + 180 worked, plus 60 for the
            ' gap after the "21" exit, 480 in total.
            If slCD11 > 0 And slCD21 > 0 Then
                If Ile_zdarzen = "2" Then '2 zdarzenia ;1 rozpoczecie 1 przerwa 2 zakonczenie
                    If Mid(z1, 5, 2) <> 10 And xWRmin > slCD11 Then
                        Zmienne_Bilans = Zmienne_Bilans + (xWRmin - slCD11)
                    End If
                    If Mid(z2, 5, 2) <> 20 And slCD21 > xWR2min Then
                        Zmienne_Bilans = Zmienne_Bilans + (slCD21 - xWR2min)
                    End If
                End If
                If Ile_zdarzen = "4" Then '4 zdarzenia ;1 rozpoczecie 2 przerwy 2 zakonczenie
                    If Mid(z1, 5, 2) <> 10 And xWRmin > slCD11 Then
                        Zmienne_Bilans = Zmienne_Bilans + (xWRmin - slCD11)
                    End If
                    If Mid(z2, 5, 2) <> 20 Then
                        Zmienne_Bilans = Zmienne_Bilans + (xWR3min - xWR2min)
                    End If
                    If Mid(z4, 5, 2) <> 20 And slCD21 > xWR4min Then
                        Zmienne_Bilans = Zmienne_Bilans + (slCD21 - xWR4min)
                    End If
                End If
                If Ile_zdarzen = "6" Then '6 zdarzenia ;1 rozpoczecie 3 przerwy 2 zakonczenie
                    If Mid(z1, 5, 2) <> 10 And xWRmin > slCD11 Then
                        Zmienne_Bilans = Zmienne_Bilans + (xWRmin - slCD11)
                    End If
                    If Mid(z2, 5, 2) <> 20 Then
                        Zmienne_Bilans = Zmienne_Bilans + (xWR3min - xWR2min)
                    End If
                    If Mid(z4, 5, 2) <> 20 Then
                        Zmienne_Bilans = Zmienne_Bilans + (xWR5min - xWR4min)
                    End If
                    If Mid(z6, 5, 2) <> 20 And slCD21 > xWR6min Then
                        Zmienne_Bilans = Zmienne_Bilans + (slCD21 - xWR6min)
                    End If
                End If
                If Ile_zdarzen = "8" Then '8 zdarzenia ;1 rozpoczecie 4 przerwy 2 zakonczenie
                    If Mid(z1, 5, 2) <> 10 And xWRmin > slCD11 Then
                        Zmienne_Bilans = Zmienne_Bilans + (xWRmin - slCD11)
                    End If
                    If Mid(z2, 5, 2) <> 20 Then
                        Zmienne_Bilans = Zmienne_Bilans + (xWR3min - xWR2min)
                    End If
                    If Mid(z4, 5, 2) <> 20 Then
                        Zmienne_Bilans = Zmienne_Bilans + (xWR5min - xWR4min)
                    End If
                    If Mid(z6, 5, 2) <> 20 Then
                        Zmienne_Bilans = Zmienne_Bilans + (xWR7min - xWR6min)
                    End If
                    If Mid(z8, 5, 2) <> 20 And slCD21 > xWR8min Then
                        Zmienne_Bilans = Zmienne_Bilans + (slCD21 - xWR8min)
                    End If
                End If
            Else

                ' When either schedule time is missing, only the gaps after non-20 exits are
                ' credited, so a two-event day gets no credit.
                If Ile_zdarzen = "4" Then '4 zdarzenia ;1 rozpoczecie 2 przerwy 2 zakonczenie
                    If Mid(z2, 5, 2) <> 20 Then
                        Zmienne_Bilans = Zmienne_Bilans + (xWR3min - xWR2min)
                    End If
                End If

                If Ile_zdarzen = "6" Then '6 zdarzenia ;1 rozpoczecie 3 przerwy 2 zakonczenie
                    If Mid(z2, 5, 2) <> 20 Then
                        Zmienne_Bilans = Zmienne_Bilans + (xWR3min - xWR2min)
                    End If
                    If Mid(z4, 5, 2) <> 20 Then
                        Zmienne_Bilans = Zmienne_Bilans + (xWR5min - xWR4min)
                    End If
                End If

                If Ile_zdarzen = "8" Then '8 zdarzenia ;1 rozpoczecie 4 przerwy 2 zakonczenie
                    If Mid(z2, 5, 2) <> 20 Then
                        Zmienne_Bilans = Zmienne_Bilans + (xWR3min - xWR2min)
                    End If
                    If Mid(z4, 5, 2) <> 20 Then
                        Zmienne_Bilans = Zmienne_Bilans + (xWR5min - xWR4min)
                    End If
                    If Mid(z6, 5, 2) <> 20 Then
                        Zmienne_Bilans = Zmienne_Bilans + (xWR7min - xWR6min)
                    End If
                End If
            End If

            Zmienne_godzinowe = Zmienne_godzinowe + Zmienne_Bilans

            ' Lateness counts only when both schedule times exist and the first entry's sixth
            ' digit is "0", which makes it kind 10. Entering at 07:20 against Sz_Rozp 07:00 gives
            ' 20 minutes.
            If slCD11 > 0 And slCD21 > 0 Then
                If xWRmin > slCD11 And Mid(z1, 6, 1) = "0" Then
                    Zmienne_spoznienie = xWRmin - slCD11
                End If
            End If
            ' Overtime needs a positive Sz_RozpT. Before the shift, the entry must come earlier
            ' than Sz_Rozp by more than Sz_RozpT, and then the whole gap counts. With Sz_Rozp
            ' 07:00 and Sz_RozpT 0:30, an entry at 06:00 gives 60 minutes, while 06:45 gives none.
            If Niedziela > 0 Then
                If xWRmin < slCD11 - Niedziela Then
                    Zmienne_nadliczbowe_przed = slCD11 - xWRmin
                End If
            End If
            ' After the shift, exits are tested from the last slot down to the first, and each
            ' match overwrites the value. The figure therefore comes from the earliest exit that
            ' ends more than Sz_ZakT after Sz_Zak. Empty slots are 0 and do not pass the first
            ' test while Sz_Zak is set.
            If Niedziela > 0 Then
                If xWR8min > slCD21 Then
                    If xWR8min - slCD21 > slCD22 Then
                        Zmienne_nadliczbowe_po = xWR8min - slCD21
                    End If
                End If
                If xWR6min > slCD21 Then
                    If xWR6min - slCD21 > slCD22 Then
                        Zmienne_nadliczbowe_po = xWR6min - slCD21
                    End If
                End If
                If xWR4min > slCD21 Then
                    If xWR4min - slCD21 > slCD22 Then
                        Zmienne_nadliczbowe_po = xWR4min - slCD21
                    End If
                End If
                If xWR2min > slCD21 Then
                    If xWR2min - slCD21 > slCD22 Then
                        Zmienne_nadliczbowe_po = xWR2min - slCD21
                    End If
                End If
            End If

            ' Wolne "S" copies Sz_Niedziele into Wniedziele and "D" copies Sz_Dodatkowe into
            ' Wdodatkowe; any other value empties both.
            If "A" & rs.Fields("Wolne").Value = "AS" Then
                rs.Fields("Wniedziele").Value = rs.Fields("Sz_Niedziele").Value
            Else
                rs.Fields("Wniedziele").Value = ""
            End If
            If "A" & rs.Fields("Wolne").Value = "AD" Then
                rs.Fields("Wdodatkowe").Value = rs.Fields("Sz_Dodatkowe").Value
            Else
                rs.Fields("Wdodatkowe").Value = ""
            End If
            rs.Fields("Dyzur").Value = rs.Fields("Sz_Dyzur").Value
            ' Sz_KodSzabl picks how Faktyczny is derived, and the "A" prefix makes an empty code
            ' read as "A". In this mode Faktyczny is the worked time capped at the nominal, and
            ' the lateness, balance and overtime columns are emptied.
            If stanowisko_cd = "A" Then 'tryb 13
                rs.Fields("Bilans").Value = Na_godziny(Zmienne_godzinowe)
                ' slCD13 = "0" compares an Integer with text numerically. With no nominal, or less
                ' time worked than the nominal, the worked time is used; otherwise the nominal
                ' text is copied unchanged.
                If slCD13 = "0" Or slCD13 > Zmienne_godzinowe Then
                    rs.Fields("Faktyczny").Value = Na_godziny(Zmienne_godzinowe)
                Else
                    rs.Fields("Faktyczny").Value = rs.Fields("Sz_Nomin").Value
                End If
                rs.Fields("Spoznienia").Value = ""
                rs.Fields("Sluzbowe").Value = ""
                rs.Fields("Nadliczbowe").Value = ""

            ElseIf stanowisko_cd = "A10" Then 'tryb 11
                rs.Fields("Bilans").Value = Na_godziny(Zmienne_godzinowe)
                If slCD13 = "0" Or slCD13 > Zmienne_godzinowe Then
                    rs.Fields("Faktyczny").Value = Na_godziny(Zmienne_godzinowe - (Zmienne_spoznienie))
                Else
                    If Zmienne_nadliczbowe_przed = "0" And Zmienne_nadliczbowe_po = "0" Then
                        rs.Fields("Faktyczny").Value = Na_godziny(slCD13 - (Zmienne_spoznienie))
                    Else
                        rs.Fields("Faktyczny").Value = Na_godziny(slCD13 + Zmienne_nadliczbowe_przed + Zmienne_nadliczbowe_po - (Zmienne_spoznienie))
                    End If
                End If

                ' Spoznienia and Sluzbowe are written only when non-zero; otherwise they keep
                ' whatever the row already held.
                If Zmienne_spoznienie <> "0" Then
                    rs.Fields("Spoznienia").Value = Na_godziny(Zmienne_spoznienie)
                End If

                If Zmienne_Bilans <> "0" Then
                    rs.Fields("Sluzbowe").Value = Na_godziny(Zmienne_Bilans)
                End If

                If Zmienne_nadliczbowe_przed <> "0" Or Zmienne_nadliczbowe_po <> "0" Then
                    rs.Fields("Nadliczbowe").Value = Na_godziny(Zmienne_nadliczbowe_przed + Zmienne_nadliczbowe_po)
                Else
                    rs.Fields("Nadliczbowe").Value = ""
                End If

            ElseIf stanowisko_cd = "A20" Then 'tryb 12
                rs.Fields("Bilans").Value = Na_godziny(Zmienne_godzinowe)
                If slCD13 = "0" Or slCD13 > Zmienne_godzinowe Then
                    rs.Fields("Faktyczny").Value = Na_godziny(Zmienne_godzinowe)
                Else
                    If Zmienne_nadliczbowe_przed = "0" And Zmienne_nadliczbowe_po = "0" Then
                        rs.Fields("Faktyczny").Value = rs.Fields("Sz_Nomin").Value
                    Else
                        rs.Fields("Faktyczny").Value = Na_godziny(slCD13 + Zmienne_nadliczbowe_przed + Zmienne_nadliczbowe_po)
                    End If
                End If

                If Zmienne_spoznienie <> "0" Then
                    rs.Fields("Spoznienia").Value = Na_godziny(Zmienne_spoznienie)
                End If

                If Zmienne_Bilans <> "0" Then
                    rs.Fields("Sluzbowe").Value = Na_godziny(Zmienne_Bilans)
                End If

                If Zmienne_nadliczbowe_przed <> "0" Or Zmienne_nadliczbowe_po <> "0" Then
                    rs.Fields("Nadliczbowe").Value = Na_godziny(Zmienne_nadliczbowe_przed + Zmienne_nadliczbowe_po)
                Else
                    rs.Fields("Nadliczbowe").Value = ""
                End If

            ElseIf stanowisko_cd = "A30" Then 'tryb 13
                rs.Fields("Bilans").Value = Na_godziny(Zmienne_godzinowe)
                If slCD13 = "0" Or slCD13 > Zmienne_godzinowe Then
                    rs.Fields("Faktyczny").Value = Na_godziny(Zmienne_godzinowe)
                Else
                    If Zmienne_nadliczbowe_przed = "0" And Zmienne_nadliczbowe_po = "0" Then
                        rs.Fields("Faktyczny").Value = rs.Fields("Sz_Nomin").Value
                    Else
                        rs.Fields("Faktyczny").Value = Na_godziny(slCD13 + Zmienne_nadliczbowe_przed + Zmienne_nadliczbowe_po)
                    End If
                End If

                If Zmienne_spoznienie <> "0" Then
                    rs.Fields("Spoznienia").Value = Na_godziny(Zmienne_spoznienie)
                End If

                If Zmienne_Bilans <> "0" Then
                    rs.Fields("Sluzbowe").Value = Na_godziny(Zmienne_Bilans)
                End If

                If Zmienne_nadliczbowe_przed <> "0" Or Zmienne_nadliczbowe_po <> "0" Then
                    rs.Fields("Nadliczbowe").Value = Na_godziny(Zmienne_nadliczbowe_przed + Zmienne_nadliczbowe_po)
                Else
                    rs.Fields("Nadliczbowe").Value = ""
                End If

            ElseIf stanowisko_cd = "A60" Then
                rs.Fields("Bilans").Value = Na_godziny(Zmienne_godzinowe)
                rs.Fields("Faktyczny").Value = Na_godziny(Zmienne_godzinowe)
                If Zmienne_spoznienie <> "0" Then
                    rs.Fields("Spoznienia").Value = Na_godziny(Zmienne_spoznienie)
                End If

                If Zmienne_Bilans <> "0" Then
                    rs.Fields("Sluzbowe").Value = Na_godziny(Zmienne_Bilans)
                End If
                rs.Fields("Nadliczbowe").Value = ""


            ElseIf stanowisko_cd = "A70" Then
                rs.Fields("Bilans").Value = Na_godziny(Zmienne_godzinowe)
                If slCD13 = "0" Or slCD13 > Zmienne_godzinowe Then
                    rs.Fields("Faktyczny").Value = Na_godziny(Zmienne_godzinowe)
                Else
                    If Zmienne_nadliczbowe_przed = "0" And Zmienne_nadliczbowe_po = "0" Then
                        rs.Fields("Faktyczny").Value = rs.Fields("Sz_Nomin").Value
                    Else
                        rs.Fields("Faktyczny").Value = Na_godziny(slCD13 + Zmienne_nadliczbowe_przed + Zmienne_nadliczbowe_po)
                    End If
                End If
                If Zmienne_spoznienie <> "0" Then
                    rs.Fields("Spoznienia").Value = Na_godziny(Zmienne_spoznienie)
                End If

                If Zmienne_Bilans <> "0" Then
                    rs.Fields("Sluzbowe").Value = Na_godziny(Zmienne_Bilans)
                End If

                If Zmienne_nadliczbowe_przed <> "0" Or Zmienne_nadliczbowe_po <> "0" Then
                    rs.Fields("Nadliczbowe").Value = Na_godziny(Zmienne_nadliczbowe_przed + Zmienne_nadliczbowe_po)
                Else
                    rs.Fields("Nadliczbowe").Value = ""
                End If

            End If

            rs.Update()

            GoTo Dzien_po_zakoczeniu
' Day handling when Sz_RozpN or Sz_ZakN is "N"; Bilans is measured against midnight. One event
' with Sz_ZakN "N" counts from 0:00 up to the event. One event with Sz_RozpN "N" counts from the
' event to 24:00, so 22:00 gives 1440 - 1320 = 120, written as "2:00"; if both flags are set, this
' second assignment wins. Two events with both flags count from the later event to midnight plus
' from midnight to the earlier one, so 06:00 and 22:00 give 1440 - 1320 + 360 = 480.
Kolejny_dzien:

            ' warunek_nomin starts as "nic" and becomes "nominalny" only in the cases below that
            ' earn the nominal time.
            warunek_nomin = "nic"

            If "A" & rs.Fields("Wolne").Value = "AS" Then
                rs.Fields("Wniedziele").Value = rs.Fields("Sz_Niedziele").Value
            Else
                rs.Fields("Wniedziele").Value = ""
            End If
            If "A" & rs.Fields("Wolne").Value = "AD" Then
                rs.Fields("Wdodatkowe").Value = rs.Fields("Sz_Dodatkowe").Value
            Else
                rs.Fields("Wdodatkowe").Value = ""
            End If
            rs.Fields("Dyzur").Value = rs.Fields("Sz_Dyzur").Value
            rs.Fields("Wnocy").Value = rs.Fields("Sz_Nocne").Value

            If Ile_zdarzen = "1" Then
                If "A" & rs.Fields("Sz_ZakN").Value = "AN" Then
                    rs.Fields("Bilans").Value = Na_godziny(xWRmin)
                End If
                If "A" & rs.Fields("Sz_RozpN").Value = "AN" Then
                    rs.Fields("Bilans").Value = Na_godziny(1440 - xWRmin)
                End If
            Else
                If Ile_zdarzen = "2" And "A" & rs.Fields("Sz_ZakN").Value = "AN" And "A" & rs.Fields("Sz_RozpN").Value = "AN" Then
                    rs.Fields("Bilans").Value = Na_godziny(1440 - xWR2min + xWRmin)
                End If
            End If

            ' Faktyczny gets the template nominal text only in three shapes. Two events with both
            ' flags set, the earlier after Sz_Zak and the later before Sz_Rozp. A single event
            ' after Sz_Zak with only Sz_ZakN set. A single event before Sz_Rozp with only Sz_RozpN
            ' set. In every other case Faktyczny is emptied.
            If "A" & rs.Fields("Sz_ZakN").Value = "AN" And "A" & rs.Fields("Sz_RozpN").Value = "AN" Then
                If Ile_zdarzen = "2" Then

                    If xWRmin > slCD21 And slCD11 > xWR2min Then
                        warunek_nomin = "nominalny"
                        Zmienne_godzinowe = slCD13
                    End If
                End If

            Else
                If "A" & rs.Fields("Sz_ZakN").Value = "AN" Then
                    If Ile_zdarzen = "1" Then
                        If Ile_zdarzen = "1" Then
                            If xWRmin > slCD21 Then
                                warunek_nomin = "nominalny"
                                Zmienne_godzinowe = slCD13
                            End If
                        End If
                    End If
                Else
                    If "A" & rs.Fields("Sz_RozpN").Value = "AN" Then
                        If Ile_zdarzen = "1" Then
                            If slCD11 > xWRmin Then
                                warunek_nomin = "nominalny"
                                Zmienne_godzinowe = slCD13
                            End If
                        End If
                    End If

                End If
            End If
            If warunek_nomin = "nominalny" Then
                rs.Fields("Faktyczny").Value = rs.Fields("Sz_Nomin").Value
            Else
                rs.Fields("Faktyczny").Value = ""
            End If
            rs.Update()

Dzien_po_zakoczeniu:

            If Pokazuj_obliczenia_do_testowania = "tak" Then
                MsgBox(rs.Fields("Data").Value & vbNewLine & _
                "Sz_nomin - " & rs.Fields("Sz_nomin").Value & vbNewLine & _
                "Sz_NomDni - " & rs.Fields("Sz_NomDni").Value & vbNewLine & _
                "Faktyczny - " & rs.Fields("Faktyczny").Value & vbNewLine & _
                "FaktDni - " & rs.Fields("FaktDni").Value & vbNewLine & _
                "Wniedziele - " & rs.Fields("Wniedziele").Value & vbNewLine & _
                "Wdodatkowe - " & rs.Fields("Wdodatkowe").Value & vbNewLine & _
                "Wnocy - " & rs.Fields("Wnocy").Value & vbNewLine & _
                "Nadliczbowe - " & rs.Fields("Nadliczbowe").Value & vbNewLine & _
                "Dyzur - " & rs.Fields("Dyzur").Value & vbNewLine & _
                "Nb_Uw - " & rs.Fields("Nb_Uw").Value & vbNewLine & _
                "Nb_Um - " & rs.Fields("Nb_Um").Value & vbNewLine & _
                "Nb_Uy - " & rs.Fields("Nb_Uy").Value & vbNewLine & _
                "Nb_Ub - " & rs.Fields("Nb_Ub").Value & vbNewLine & _
                "Nb_Zp - " & rs.Fields("Nb_Zp").Value & vbNewLine & _
                "Nb_Zn - " & rs.Fields("Nb_Zn").Value & vbNewLine & _
                "Nb_Ch - " & rs.Fields("Nb_Ch").Value & vbNewLine & _
                "Nb_Op - " & rs.Fields("Nb_Op").Value & vbNewLine & _
                "Nb_NU - " & rs.Fields("Nb_NU").Value & vbNewLine & _
                "Nb_NN - " & rs.Fields("Nb_NN").Value & vbNewLine & _
                "Nb_D - " & rs.Fields("Nb_D").Value & vbNewLine & _
                "Nadl50 - " & rs.Fields("Nadl50").Value & vbNewLine & _
                "Nadl100 - " & rs.Fields("Nadl100").Value & vbNewLine & _
                "Mlodoc - " & rs.Fields("Mlodoc").Value)

                ' The debug display turns itself off after the row dated today, so the remaining
                ' rows of the year are processed silently.
                If rs.Fields("Data").Value = Dzisiaj Then Pokazuj_obliczenia_do_testowania = "nie"

            End If

            ' Every day row that reaches this point feeds the month totals. Time columns are added
            ' in minutes via Na_minuty. Day columns go through CInt("0" & value), so an empty
            ' field counts 0 and "1" counts 1. Each Nb_ column counts only when it is exactly "1".
            MiesiecznyNominalny = MiesiecznyNominalny + Na_minuty("A" & rs.Fields("Sz_nomin").Value)
            MiesiecznyNomDni = MiesiecznyNomDni + CInt("0" & rs.Fields("Sz_NomDni").Value)
            MiesiecznyFaktyczny = MiesiecznyFaktyczny + Na_minuty("A" & rs.Fields("Faktyczny").Value)
            MiesiecznyFaktDni = MiesiecznyFaktDni + CInt("0" & rs.Fields("FaktDni").Value)
            MiesiecznyNiedziele = MiesiecznyNiedziele + Na_minuty("A" & rs.Fields("Wniedziele").Value)
            MiesiecznyDodatkowe = MiesiecznyDodatkowe + Na_minuty("A" & rs.Fields("Wdodatkowe").Value)
            MiesiecznyNocne = MiesiecznyNocne + Na_minuty("A" & rs.Fields("Wnocy").Value)
            MiesiecznyNadliczbowe = MiesiecznyNadliczbowe + Na_minuty("A" & rs.Fields("Nadliczbowe").Value)
            MiesiecznyDyzur = MiesiecznyDyzur + Na_minuty("A" & rs.Fields("Dyzur").Value)
            If "A" & rs.Fields("Nb_Uw").Value = "A1" Then MiesiecznyUw = MiesiecznyUw + 1
            If "A" & rs.Fields("Nb_Um").Value = "A1" Then MiesiecznyUm = MiesiecznyUm + 1
            If "A" & rs.Fields("Nb_Uy").Value = "A1" Then MiesiecznyUy = MiesiecznyUy + 1
            If "A" & rs.Fields("Nb_Ub").Value = "A1" Then MiesiecznyUb = MiesiecznyUb + 1
            If "A" & rs.Fields("Nb_Zp").Value = "A1" Then MiesiecznyZp = MiesiecznyZp + 1
            If "A" & rs.Fields("Nb_Zn").Value = "A1" Then MiesiecznyZn = MiesiecznyZn + 1
            If "A" & rs.Fields("Nb_Ch").Value = "A1" Then MiesiecznyCh = MiesiecznyCh + 1
            If "A" & rs.Fields("Nb_Op").Value = "A1" Then MiesiecznyOp = MiesiecznyOp + 1
            If "A" & rs.Fields("Nb_NU").Value = "A1" Then MiesiecznyNU = MiesiecznyNU + 1
            If "A" & rs.Fields("Nb_NN").Value = "A1" Then MiesiecznyNN = MiesiecznyNN + 1
            If "A" & rs.Fields("Nb_D").Value = "A1" Then MiesiecznyD = MiesiecznyD + 1
            MiesiecznyNadl50 = MiesiecznyNadl50 + Na_minuty("A" & rs.Fields("Nadl50").Value)
            MiesiecznyNadl100 = MiesiecznyNadl100 + Na_minuty("A" & rs.Fields("Nadl100").Value)
            MiesiecznyMlod = MiesiecznyMlod + Na_minuty("A" & rs.Fields("Mlodoc").Value)

            ' Rezerwa values are summed as decimals only when Czy_to_liczba accepts them. A
            ' leading "+" or "-" is stripped and applied as the sign. CDec parses with the current
            ' culture, where "," may be the decimal separator.
            If "A" & rs.Fields("Rezerwa1").Value <> "A" Then
                If Czy_to_liczba(rs.Fields("Rezerwa1").Value) = "0" Then
                ElseIf Mid(rs.Fields("Rezerwa1").Value, 1, 1) = "+" Then
                    MiesiecznyRezerwa1 = CDec(MiesiecznyRezerwa1) + CDec(Mid(rs.Fields("Rezerwa1").Value, 2))
                ElseIf Mid(rs.Fields("Rezerwa1").Value, 1, 1) = "-" Then
                    MiesiecznyRezerwa1 = CDec(MiesiecznyRezerwa1) - CDec(Mid(rs.Fields("Rezerwa1").Value, 2))
                Else : MiesiecznyRezerwa1 = CDec(MiesiecznyRezerwa1) + CDec(rs.Fields("Rezerwa1").Value)
                End If
            End If

            If "A" & rs.Fields("Rezerwa2").Value <> "A" Then
                If Czy_to_liczba(rs.Fields("Rezerwa2").Value) = "0" Then
                ElseIf Mid(rs.Fields("Rezerwa2").Value, 1, 1) = "+" Then
                    MiesiecznyRezerwa2 = CDec(MiesiecznyRezerwa2) + CDec(Mid(rs.Fields("Rezerwa2").Value, 2))
                ElseIf Mid(rs.Fields("Rezerwa2").Value, 1, 1) = "-" Then
                    MiesiecznyRezerwa2 = CDec(MiesiecznyRezerwa2) - CDec(Mid(rs.Fields("Rezerwa2").Value, 2))
                Else : MiesiecznyRezerwa2 = CDec(MiesiecznyRezerwa2) + CDec(rs.Fields("Rezerwa2").Value)
                End If
            End If

            GoTo Nastepny_rok

Zapis_miesiaca:

            ' Writes the month totals into the month row. A zero total becomes an empty field;
            ' minutes become H:MM, so 545 gives 545 \ 60 = 9 and Mid(100 + 5, 2) = "05", written
            ' as "9:05". Hours are not capped, so 12000 minutes gives "200:00".
            If MiesiecznyFaktyczny = "0" Then
                rs.Fields("Faktyczny").Value = ""
            Else
                rs.Fields("Faktyczny").Value = MiesiecznyFaktyczny \ 60 & ":" & Mid(100 + (MiesiecznyFaktyczny Mod 60), 2)
            End If

            ' Day counts are written as plain numbers rather than H:MM.
            If MiesiecznyFaktDni = "0" Then
                rs.Fields("FaktDni").Value = ""
            Else
                rs.Fields("FaktDni").Value = MiesiecznyFaktDni
            End If

            If MiesiecznyNominalny = "0" Then
                rs.Fields("Sz_Nomin").Value = ""
            Else
                rs.Fields("Sz_Nomin").Value = MiesiecznyNominalny \ 60 & ":" & Mid(100 + (MiesiecznyNominalny Mod 60), 2)
            End If

            If MiesiecznyNomDni = "0" Then
                rs.Fields("Sz_NomDni").Value = ""
            Else
                rs.Fields("Sz_NomDni").Value = MiesiecznyNomDni
            End If

            If MiesiecznyNiedziele = "0" Then
                rs.Fields("Wniedziele").Value = ""
            Else
                rs.Fields("Wniedziele").Value = MiesiecznyNiedziele \ 60 & ":" & Mid(100 + (MiesiecznyNiedziele Mod 60), 2)
            End If

            If MiesiecznyDodatkowe = "0" Then
                rs.Fields("Wdodatkowe").Value = ""
            Else
                rs.Fields("Wdodatkowe").Value = MiesiecznyDodatkowe \ 60 & ":" & Mid(100 + (MiesiecznyDodatkowe Mod 60), 2)
            End If

            If MiesiecznyNocne = "0" Then
                rs.Fields("Wnocy").Value = ""
            Else
                rs.Fields("Wnocy").Value = MiesiecznyNocne \ 60 & ":" & Mid(100 + (MiesiecznyNocne Mod 60), 2)
            End If

            If MiesiecznyNadliczbowe = "0" Then
                rs.Fields("Nadliczbowe").Value = ""
            Else
                rs.Fields("Nadliczbowe").Value = MiesiecznyNadliczbowe \ 60 & ":" & Mid(100 + (MiesiecznyNadliczbowe Mod 60), 2)
            End If

            If MiesiecznyDyzur = "0" Then
                rs.Fields("Dyzur").Value = ""
            Else
                rs.Fields("Dyzur").Value = MiesiecznyDyzur \ 60 & ":" & Mid(100 + (MiesiecznyDyzur Mod 60), 2)
            End If

            If MiesiecznyUw = "0" Then
                rs.Fields("Nb_Uw").Value = ""
            Else
                rs.Fields("Nb_Uw").Value = MiesiecznyUw
            End If
            If MiesiecznyUm = "0" Then
                rs.Fields("Nb_Um").Value = ""
            Else
                rs.Fields("Nb_Um").Value = MiesiecznyUm
            End If
            If MiesiecznyUy = "0" Then
                rs.Fields("Nb_Uy").Value = ""
            Else
                rs.Fields("Nb_Uy").Value = MiesiecznyUy
            End If
            If MiesiecznyUb = "0" Then
                rs.Fields("Nb_Ub").Value = ""
            Else
                rs.Fields("Nb_Ub").Value = MiesiecznyUb
            End If
            If MiesiecznyZp = "0" Then
                rs.Fields("Nb_Zp").Value = ""
            Else
                rs.Fields("Nb_Zp").Value = MiesiecznyZp
            End If
            If MiesiecznyZn = "0" Then
                rs.Fields("Nb_Zn").Value = ""
            Else
                rs.Fields("Nb_Zn").Value = MiesiecznyZn
            End If
            If MiesiecznyCh = "0" Then
                rs.Fields("Nb_Ch").Value = ""
            Else
                rs.Fields("Nb_Ch").Value = MiesiecznyCh
            End If
            If MiesiecznyOp = "0" Then
                rs.Fields("Nb_Op").Value = ""
            Else
                rs.Fields("Nb_Op").Value = MiesiecznyOp
            End If
            If MiesiecznyNU = "0" Then
                rs.Fields("Nb_NU").Value = ""
            Else
                rs.Fields("Nb_NU").Value = MiesiecznyNU
            End If
            If MiesiecznyNN = "0" Then
                rs.Fields("Nb_NN").Value = ""
            Else
                rs.Fields("Nb_NN").Value = MiesiecznyNN
            End If
            If MiesiecznyD = "0" Then
                rs.Fields("Nb_D").Value = ""
            Else
                rs.Fields("Nb_D").Value = MiesiecznyD
            End If

            If MiesiecznyNadl50 = "0" Then
                rs.Fields("Nadl50").Value = ""
            Else
                rs.Fields("Nadl50").Value = MiesiecznyNadl50 \ 60 & ":" & Mid(100 + (MiesiecznyNadl50 Mod 60), 2)
            End If

            If MiesiecznyNadl100 = "0" Then
                rs.Fields("Nadl100").Value = ""
            Else
                rs.Fields("Nadl100").Value = MiesiecznyNadl100 \ 60 & ":" & Mid(100 + (MiesiecznyNadl100 Mod 60), 2)
            End If

            If MiesiecznyMlod = "0" Then
                rs.Fields("Mlodoc").Value = ""
            Else
                rs.Fields("Mlodoc").Value = MiesiecznyMlod \ 60 & ":" & Mid(100 + (MiesiecznyMlod Mod 60), 2)
            End If

            ' The Rezerwa totals are decimal text compared numerically with 0; a zero total leaves
            ' the field empty.
            If MiesiecznyRezerwa1 = 0 Then
                rs.Fields("Rezerwa1").Value = ""
            Else
                rs.Fields("Rezerwa1").Value = MiesiecznyRezerwa1
            End If

            If MiesiecznyRezerwa2 = 0 Then
                rs.Fields("Rezerwa2").Value = ""
            Else
                rs.Fields("Rezerwa2").Value = MiesiecznyRezerwa2
            End If

            rs.Update()

            ' The year totals are built from the month row as just stored, reading the H:MM text
            ' back through Na_minuty. The year row therefore matches the sum of the month rows as
            ' written, e.g. "200:00" reads back as 12000.
            RocznyFaktyczny = RocznyFaktyczny + Na_minuty("A" & rs.Fields("Faktyczny").Value)
            RocznyFaktDni = RocznyFaktDni + CInt("0" & rs.Fields("FaktDni").Value)
            RocznyNominalny = RocznyNominalny + Na_minuty("A" & rs.Fields("Sz_Nomin").Value)
            RocznyNomDni = RocznyNomDni + CInt("0" & rs.Fields("Sz_NomDni").Value)
            RocznyNiedziele = RocznyNiedziele + Na_minuty("A" & rs.Fields("Wniedziele").Value)
            RocznyDodatkowe = RocznyDodatkowe + Na_minuty("A" & rs.Fields("Wdodatkowe").Value)
            RocznyNocne = RocznyNocne + Na_minuty("A" & rs.Fields("Wnocy").Value)
            RocznyNadliczbowe = RocznyNadliczbowe + Na_minuty("A" & rs.Fields("Nadliczbowe").Value)
            RocznyDyzur = RocznyDyzur + Na_minuty("A" & rs.Fields("Dyzur").Value)
            RocznyUw = RocznyUw + CInt("0" & rs.Fields("Nb_Uw").Value)
            RocznyUm = RocznyUm + CInt("0" & rs.Fields("Nb_Um").Value)
            RocznyUy = RocznyUy + CInt("0" & rs.Fields("Nb_Uy").Value)
            RocznyUb = RocznyUb + CInt("0" & rs.Fields("Nb_Ub").Value)
            RocznyZp = RocznyZp + CInt("0" & rs.Fields("Nb_Zp").Value)
            RocznyZn = RocznyZn + CInt("0" & rs.Fields("Nb_Zn").Value)
            RocznyCh = RocznyCh + CInt("0" & rs.Fields("Nb_Ch").Value)
            RocznyOp = RocznyOp + CInt("0" & rs.Fields("Nb_Op").Value)
            RocznyNU = RocznyNU + CInt("0" & rs.Fields("Nb_NU").Value)
            RocznyNN = RocznyNN + CInt("0" & rs.Fields("Nb_NN").Value)
            RocznyD = RocznyD + CInt("0" & rs.Fields("Nb_D").Value)
            RocznyNadl50 = RocznyNadl50 + Na_minuty("A" & rs.Fields("Nadl50").Value)
            RocznyNadl100 = RocznyNadl100 + Na_minuty("A" & rs.Fields("Nadl100").Value)
            RocznyMlod = RocznyMlod + Na_minuty("A" & rs.Fields("Mlodoc").Value)
            ' The month row's Rezerwa text is converted with CDec as it stands, with no separate
            ' sign handling.
            If "A" & rs.Fields("Rezerwa1").Value <> "A" Then RocznyRezerwa1 = CDec(RocznyRezerwa1) + CDec(rs.Fields("Rezerwa1").Value)
            If "A" & rs.Fields("Rezerwa2").Value <> "A" Then RocznyRezerwa2 = CDec(RocznyRezerwa2) + CDec(rs.Fields("Rezerwa2").Value)

            ' Zeroed so the next month starts from nothing, while the year totals carry on.
            MiesiecznyNominalny = "0"
            MiesiecznyNomDni = "0"
            MiesiecznyFaktyczny = "0"
            MiesiecznyFaktDni = "0"
            MiesiecznyNiedziele = "0"
            MiesiecznyDodatkowe = "0"
            MiesiecznyNocne = "0"
            MiesiecznyNadliczbowe = "0"
            MiesiecznyDyzur = "0"
            MiesiecznyUw = "0"
            MiesiecznyUm = "0"
            MiesiecznyUy = "0"
            MiesiecznyUb = "0"
            MiesiecznyZp = "0"
            MiesiecznyZn = "0"
            MiesiecznyCh = "0"
            MiesiecznyOp = "0"
            MiesiecznyNU = "0"
            MiesiecznyNN = "0"
            MiesiecznyD = "0"
            MiesiecznyNadl50 = "0"
            MiesiecznyNadl100 = "0"
            MiesiecznyMlod = "0"
            MiesiecznyRezerwa1 = "0"
            MiesiecznyRezerwa2 = "0"
            GoTo Nastepny_rok

' Writes the year totals in the same form as the month row: empty for zero, H:MM for times, plain
' numbers for counts.
Zapis_roku:
            If RocznyFaktyczny = "0" Then
                rs.Fields("Faktyczny").Value = ""
            Else
                rs.Fields("Faktyczny").Value = RocznyFaktyczny \ 60 & ":" & Mid(100 + (RocznyFaktyczny Mod 60), 2)
            End If
            If RocznyFaktDni = "0" Then
                rs.Fields("FaktDni").Value = ""
            Else
                rs.Fields("FaktDni").Value = RocznyFaktDni
            End If


            If RocznyNominalny = "0" Then
                rs.Fields("Sz_Nomin").Value = ""
            Else
                rs.Fields("Sz_Nomin").Value = RocznyNominalny \ 60 & ":" & Mid(100 + (RocznyNominalny Mod 60), 2)
            End If
            If RocznyNomDni = "0" Then
                rs.Fields("Sz_NomDni").Value = ""
            Else
                rs.Fields("Sz_NomDni").Value = RocznyNomDni
            End If

            If RocznyNiedziele = "0" Then
                rs.Fields("Wniedziele").Value = ""
            Else
                rs.Fields("Wniedziele").Value = RocznyNiedziele \ 60 & ":" & Mid(100 + (RocznyNiedziele Mod 60), 2)
            End If

            If RocznyDodatkowe = "0" Then
                rs.Fields("Wdodatkowe").Value = ""
            Else
                rs.Fields("Wdodatkowe").Value = RocznyDodatkowe \ 60 & ":" & Mid(100 + (RocznyDodatkowe Mod 60), 2)
            End If

            If RocznyNocne = "0" Then
                rs.Fields("Wnocy").Value = ""
            Else
                rs.Fields("Wnocy").Value = RocznyNocne \ 60 & ":" & Mid(100 + (RocznyNocne Mod 60), 2)
            End If

            If RocznyNadliczbowe = "0" Then
                rs.Fields("Nadliczbowe").Value = ""
            Else
                rs.Fields("Nadliczbowe").Value = RocznyNadliczbowe \ 60 & ":" & Mid(100 + (RocznyNadliczbowe Mod 60), 2)
            End If

            If RocznyDyzur = "0" Then
                rs.Fields("Dyzur").Value = ""
            Else
                rs.Fields("Dyzur").Value = RocznyDyzur \ 60 & ":" & Mid(100 + (RocznyDyzur Mod 60), 2)
            End If

            If RocznyUw = "0" Then
                rs.Fields("Nb_Uw").Value = ""
            Else
                rs.Fields("Nb_Uw").Value = RocznyUw
            End If
            If RocznyUm = "0" Then
                rs.Fields("Nb_Um").Value = ""
            Else
                rs.Fields("Nb_Um").Value = RocznyUm
            End If
            If RocznyUy = "0" Then
                rs.Fields("Nb_Uy").Value = ""
            Else
                rs.Fields("Nb_Uy").Value = RocznyUy
            End If
            If RocznyUb = "0" Then
                rs.Fields("Nb_Ub").Value = ""
            Else
                rs.Fields("Nb_Ub").Value = RocznyUb
            End If
            If RocznyZp = "0" Then
                rs.Fields("Nb_Zp").Value = ""
            Else
                rs.Fields("Nb_Zp").Value = RocznyZp
            End If
            If RocznyZn = "0" Then
                rs.Fields("Nb_Zn").Value = ""
            Else
                rs.Fields("Nb_Zn").Value = RocznyZn
            End If
            If RocznyCh = "0" Then
                rs.Fields("Nb_Ch").Value = ""
            Else
                rs.Fields("Nb_Ch").Value = RocznyCh
            End If
            If RocznyOp = "0" Then
                rs.Fields("Nb_Op").Value = ""
            Else
                rs.Fields("Nb_Op").Value = RocznyOp
            End If
            If RocznyNU = "0" Then
                rs.Fields("Nb_NU").Value = ""
            Else
                rs.Fields("Nb_NU").Value = RocznyNU
            End If
            If RocznyNN = "0" Then
                rs.Fields("Nb_NN").Value = ""
            Else
                rs.Fields("Nb_NN").Value = RocznyNN
            End If
            If RocznyD = "0" Then
                rs.Fields("Nb_D").Value = ""
            Else
                rs.Fields("Nb_D").Value = RocznyD
            End If
            If RocznyNadl50 = "0" Then
                rs.Fields("Nadl50").Value = ""
            Else
                rs.Fields("Nadl50").Value = RocznyNadl50 \ 60 & ":" & Mid(100 + (RocznyNadl50 Mod 60), 2)
            End If
            If RocznyNadl100 = "0" Then
                rs.Fields("Nadl100").Value = ""
            Else
                rs.Fields("Nadl100").Value = RocznyNadl100 \ 60 & ":" & Mid(100 + (RocznyNadl100 Mod 60), 2)
            End If
            If RocznyMlod = "0" Then
                rs.Fields("Mlodoc").Value = ""
            Else
                rs.Fields("Mlodoc").Value = RocznyMlod \ 60 & ":" & Mid(100 + (RocznyMlod Mod 60), 2)
            End If
            If RocznyRezerwa1 = 0 Then
                rs.Fields("Rezerwa1").Value = ""
            Else
                rs.Fields("Rezerwa1").Value = RocznyRezerwa1
            End If
            If RocznyRezerwa2 = 0 Then
                rs.Fields("Rezerwa2").Value = ""
            Else
                rs.Fields("Rezerwa2").Value = RocznyRezerwa2
            End If

            rs.Update()

' Every branch ends here, including days with invalid events, so the cursor advances exactly once
' per row.
Nastepny_rok:
            rs.MoveNext()
        Loop

        rs.Close()
        conn1.Close()
        If Err.Number <> 0 Then MsgBox("Błąd przeliczania roku: " & Err.Description, MsgBoxStyle.Critical, "Zalvanix")

    End Sub

    ''' <summary>
    ''' Turns "A"-prefixed H:MM text into minutes. The prefix makes an empty field read as "A",
    ''' which gives 0, and the colon's position decides how many hour digits (1 to 4) come before
    ''' it. "A7:45" gives 7 * 60 + 45 = 465, and "A200:00" gives 12000. Callers must add the prefix
    ''' themselves: an unprefixed "12:30" passes the length-5 test and gives 2 * 60 + 30 = 150. Text
    ''' of any other length or colon position matches no branch, and no value is assigned.
    ''' </summary>
    Public Function Na_minuty(ByVal Znak)
        On Error Resume Next
        If (Len(Znak) = 1) And Znak = "A" Then
            Na_minuty = "0"
        ElseIf Len(Znak) = 5 And Mid(Znak, 3, 1) = ":" Then
            Na_minuty = CDec(Mid(Znak, 2, 1)) * 60 + CDec(Mid(Znak, 4))
        ElseIf Len(Znak) = 6 And Mid(Znak, 4, 1) = ":" Then
            Na_minuty = CDec(Mid(Znak, 2, 2)) * 60 + CDec(Mid(Znak, 5))
        ElseIf Len(Znak) = 7 And Mid(Znak, 5, 1) = ":" Then
            Na_minuty = CDec(Mid(Znak, 2, 3)) * 60 + CDec(Mid(Znak, 6))
        ElseIf Len(Znak) = 8 And Mid(Znak, 6, 1) = ":" Then
            Na_minuty = CDec(Mid(Znak, 2, 4)) * 60 + CDec(Mid(Znak, 7))
        End If
    End Function

    ' Funkcja przelicza liczbę minut (np. 545) na zapis godzinowy (np. 9:05)
    Public Function Na_godziny(ByVal Znak)
        On Error Resume Next
        ' Takes minutes, possibly as text; CInt rounds fractions. Minutes below 10 get a leading
        ' zero, while hours are neither padded nor capped, so 60 gives "1:00" and 1500 gives
        ' "25:00". Empty input gives an empty string.
        If Len(Znak) > 0 Then
            Dim sl, sl2 As String
            sl = ""
            sl2 = ""
            sl = CInt(Znak) \ 60
            sl2 = CInt(Znak) Mod 60
            If Len(sl2) = 0 Then
                sl2 = "00"
            ElseIf Len(sl2) = 1 Then
                sl2 = "0" & sl2
            End If
            Na_godziny = sl & ":" & sl2
        Else
            Na_godziny = ""
        End If
    End Function

    ''' <summary>
    ''' Renders a stored event for display: "073010" becomes "07:30we". Kind 11 appends "weS", kind
    ''' 20 "wy" and kind 21 "wyS". An empty or null value gives "", and an unknown kind assigns
    ''' nothing.
    ''' </summary>
    Public Function Zdarzenie(ByVal Znak)
        On Error Resume Next
        If "A" & Znak = "A" Then
            Zdarzenie = ""
        Else

            If Mid(Znak, 5, 2) = "10" Then
                Zdarzenie = Mid(Znak, 1, 2) & ":" & Mid(Znak, 3, 2) & "we"
            ElseIf Mid(Znak, 5, 2) = "11" Then
                Zdarzenie = Mid(Znak, 1, 2) & ":" & Mid(Znak, 3, 2) & "weS"
            ElseIf Mid(Znak, 5, 2) = "20" Then
                Zdarzenie = Mid(Znak, 1, 2) & ":" & Mid(Znak, 3, 2) & "wy"
            ElseIf Mid(Znak, 5, 2) = "21" Then
                Zdarzenie = Mid(Znak, 1, 2) & ":" & Mid(Znak, 3, 2) & "wyS"
            End If
        End If
    End Function

    ''' <summary>
    ''' Converts each character to its character code as two hex digits, joins them, and reverses
    ''' the whole string; "12" gives "3132" and then "2313". RozszyfrowaniePin reads fixed two-digit
    ''' pairs, so the round trip holds only for codes up to FF.
    ''' </summary>
    Public Function SzyfrowaniePin(ByVal Liczba As String)
        On Error Resume Next
        Dim i, iSLen As Integer
        Dim sx As String
        Dim sl, sl2 As String

        sx = ""
        For i = 1 To Len(Liczba)
            sl = Hex(Asc(Mid(Liczba, i, 1)))
            If Len(sl) < 2 Then sl = "0" & sl
            sx = sx & sl
        Next

        sl2 = "" ' Zawartość odwrócona
        iSLen = 0
        iSLen = Len(sx) ' Pobierz długość tekstu
        Do While iSLen > 0
            sl2 = sl2 & Mid(sx, iSLen, 1) ' Weź od końca po 1 znaku
            iSLen = iSLen - 1
        Loop

        SzyfrowaniePin = sl2
    End Function


    ''' <summary>
    ''' Undoes SzyfrowaniePin. It reverses the text back, then walks it two characters at a time,
    ''' because the extra j = j + 1 together with Next steps by 2. Each hex pair becomes a character
    ''' through Hex_Dec and Chr, so "2313" reverses to "3132", is read as 31 and 32, and gives "12".
    ''' With an odd-length input, the last single digit is read by Hex_Dec as one hex digit.
    ''' </summary>
    Public Function RozszyfrowaniePin(ByVal Liczba As String)
        On Error Resume Next
        Dim sl2, sHex2 As String
        Dim iSLen, j As Integer

        sHex2 = ""
        j = 0
        j = Len(Liczba) ' Pobierz długość tekstu
        Do While j > 0
            sHex2 = sHex2 & Mid(Liczba, j, 1) ' Weź od końca po 1 znaku
            j = j - 1
        Loop

        sl2 = "" ' Zawartość odwrócona
        iSLen = Len(sHex2) ' Pobierz długość tekstu
        ' Zrób pętlę po odwróconym tekście
        For j = 1 To iSLen
            sl2 = sl2 & Chr(Hex_Dec(Mid(sHex2, j, 2)))
            j = j + 1
        Next j
        RozszyfrowaniePin = sl2
    End Function

    'konwersja Decimal do Hex
    Public Function Dec_Hex(ByVal Znak)
        On Error Resume Next
        Dim sl As String
        ' Gives the hex form of a number, padded to at least two digits: 10 gives "0A" and 300
        ' gives "12C".
        sl = Hex(Znak)
        If Len(sl) < 2 Then sl = "0" & sl
        Dec_Hex = sl
    End Function

    'konwersja Hex do Decimal
    Public Function Hex_Dec(ByVal Znak)
        ' Reads one or two uppercase hex digits. A to F are replaced by 10 to 15, and digits 0 to
        ' 9 stay as text that the arithmetic converts, so "3F" gives 3 * 16 + 15 = 63. Only the
        ' first two characters are used, lowercase letters are not mapped, and empty text gives 0.
        On Error Resume Next
        Dim sP1, sP2 As String
        Dim i As Short
        i = 0
        If Len(Znak) > 1 Then
            sP1 = Mid(Znak, 1, 1)
            Select Case sP1
                Case "A"
                    sP1 = 10
                Case "B"
                    sP1 = 11
                Case "C"
                    sP1 = 12
                Case "D"
                    sP1 = 13
                Case "E"
                    sP1 = 14
                Case "F"
                    sP1 = 15
            End Select
            sP2 = Mid(Znak, 2, 1)
            Select Case sP2
                Case "A"
                    sP2 = 10
                Case "B"
                    sP2 = 11
                Case "C"
                    sP2 = 12
                Case "D"
                    sP2 = 13
                Case "E"
                    sP2 = 14
                Case "F"
                    sP2 = 15
            End Select
            i = (sP1 * 16 + sP2)
        ElseIf Len(Znak) = 1 Then
            sP2 = Znak
            Select Case sP2
                Case "A"
                    sP2 = 10
                Case "B"
                    sP2 = 11
                Case "C"
                    sP2 = 12
                Case "D"
                    sP2 = 13
                Case "E"
                    sP2 = 14
                Case "F"
                    sP2 = 15
            End Select
            i = sP2
        ElseIf Len(Znak) = 0 Then
            i = 0
        End If
        Hex_Dec = i
    End Function

    ''' <summary>
    ''' Returns the input unchanged when it has 1 to 10 characters and every character is a digit,
    ''' "+", "-" or ","; otherwise it returns "0". Callers treat "0" as not a number, which also
    ''' covers a genuine 0, since that would add nothing. The position of the sign and comma
    ''' characters is not checked.
    ''' </summary>
    Public Function Czy_to_liczba(ByVal Wyrazenie)
        On Error Resume Next
        Dim Liczba As String
        Dim Znak As String
        Dim Dlugosc As Short
        Dim i As Integer
        Liczba = Wyrazenie
        Dlugosc = Len(Wyrazenie)
        If Dlugosc > 10 Or Dlugosc = 0 Then
            Czy_to_liczba = "0" 'zła ilość cyfr
        Else
            For i = 1 To Dlugosc
                Znak = Mid(Wyrazenie, i, 1)
                If Znak = "0" Or Znak = "1" Or Znak = "2" Or Znak = "3" Or Znak = "4" Or Znak = "5" Or Znak = "6" Or Znak = "7" Or Znak = "8" Or Znak = "9" Or Znak = "+" Or Znak = "-" Or Znak = "," Then
                Else
                    Czy_to_liczba = "0" 'brak liczby w wyrazeniu
                    Exit Function
                End If
            Next i
            Czy_to_liczba = Liczba
        End If
    End Function

End Module
End Namespace
