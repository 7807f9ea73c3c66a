' Builds current-year schedule data for each employee. One routine fills the Fil2010 table with a
' row per calendar day for each employee in zaloga. The other routine passes each employee who has
' a template to Wpisywanie_szablonu_pracownikowi. Both open their own ADO connection from
' string_bazy, walk zaloga in Lp order and close what they opened before returning. The year comes
' from the module's Now field, so every call in one run targets the same year.
Imports ADODB
Namespace RCP
Partial Module Zmiana_dane_demo
    ''' <summary>
    ''' Every Now.Year in this module reads this field, set to the date the module is first used.
    ''' </summary>
    Dim Now As Date = Date.Now

    ''' <summary>
    ''' For each employee, writes day rows from 1 January to 31 December of Now.Year, plus marker
    ''' rows whose Data ends in "xx": one after each month's last day and one for the year. That is
    ''' 365 or 366 day rows, 12 month markers and one year marker per employee, e.g. 379 rows in a
    ''' leap year.
    ''' </summary>
    Public Sub Wpisywanie_tabeli_Fil_wszystkim_pracownikom()
        ' Any failing step raises an error to the caller, so a failed Open or Update stops the
        ' loops.
        On Error GoTo 0
        Dim rs1, rs2 As Recordset
        Dim ADOpolaczenie As Connection
        Dim RCsql As String
        Dim Pole_Skrot As String = "0"

        '---dane do logowania

        ADOpolaczenie = New Connection
        ADOpolaczenie.Open(string_bazy)

        'otwieranie tabeli z miesiacami

        RCsql = "SELECT * FROM Fil2010"
        rs2 = New Recordset
        rs2.ActiveConnection = ADOpolaczenie
        ' rs2 stays open for the whole pass and takes every insert through AddNew and Update; it
        ' is closed at the end whether or not rows were written.
        rs2.Open(RCsql, ADOpolaczenie, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        '---stwierdzenie czy istnieja jakies rekordy

        If rs2.RecordCount = 0 Then

            'Wpisywanie tabeli Fil dla wszystkich pracownikow 
            RCsql = "SELECT * FROM zaloga ORDER BY Lp"
            rs1 = New Recordset
            rs1.ActiveConnection = ADOpolaczenie
            rs1.Open(RCsql, ADOpolaczenie, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

            Do While Not rs1.EOF

                ' Autonumer is not declared in this routine; the value set here is stamped on
                ' every row written for this employee.
                Autonumer = rs1.Fields("Lp").Value
                ' Prefixing "" turns the field's value into a string before it goes into Sz_Nazwa.
                Dim RC_szablon As String = "" & rs1.Fields("Szablon").Value
                Dim Szablon_godziny(), Skrot_szab_robocz As String

                Dim Dzien, Dzien2 As Date
                ' Each later day is derived by adding Ile_dni to this 1 January date.
                Dzien = CDate(Now.Year & "-01-01")
                Dim DzienKoniec As Date = CDate(Now.Year & "-12-31")

                Dim Ile_dni, nr_zmT As Integer

                '@@@@@@@@@@@@@@@@@@@@@@@

                For Ile_dni = 0 To 390

                    'datowanie przesuniecia
                    Dzien2 = Dzien.AddDays(Ile_dni)
                    ' Builds a yyyy-MM-dd text key by adding 100 and keeping two digits: March
                    ' gives 103, so Mid yields "03", and day 7 gives "07". Every comparison below
                    ' matches against this text.
                    Dim Dzien3 As String = CStr(Dzien2.Year) & "-" & Mid(Dzien2.Month + 100, 2, 2) & "-" & Mid(Dzien2.Day + 100, 2, 2)

                    'zabezpiecznie FILTROM
                    If Dzien3 = CStr(Now.Year) & "-02-01" Then
                        ' On the first of each month from February to December, the previous
                        ' month's marker is inserted before that day's row. It therefore follows
                        ' the previous month's last day; for example, on 2024-03-01 "2024-02-xx"
                        ' is added first.
                        rs2.AddNew()
                        rs2.Fields("Autonumer").Value = Autonumer
                        rs2.Fields("Data").Value = Now.Year & "-" & "01-xx"
                        rs2.Update()
                    ElseIf Dzien3 = CStr(Now.Year) & "-03-01" Then
                        rs2.AddNew()
                        rs2.Fields("Autonumer").Value = Autonumer
                        rs2.Fields("Data").Value = Now.Year & "-" & "02-xx"
                        rs2.Update()
                    ElseIf Dzien3 = CStr(Now.Year) & "-04-01" Then
                        rs2.AddNew()
                        rs2.Fields("Autonumer").Value = Autonumer
                        rs2.Fields("Data").Value = Now.Year & "-" & "03-xx"
                        rs2.Update()
                    ElseIf Dzien3 = CStr(Now.Year) & "-05-01" Then
                        rs2.AddNew()
                        rs2.Fields("Autonumer").Value = Autonumer
                        rs2.Fields("Data").Value = Now.Year & "-" & "04-xx"
                        rs2.Update()
                    ElseIf Dzien3 = CStr(Now.Year) & "-06-01" Then
                        rs2.AddNew()
                        rs2.Fields("Autonumer").Value = Autonumer
                        rs2.Fields("Data").Value = Now.Year & "-" & "05-xx"
                        rs2.Update()
                    ElseIf Dzien3 = CStr(Now.Year) & "-07-01" Then
                        rs2.AddNew()
                        rs2.Fields("Autonumer").Value = Autonumer
                        rs2.Fields("Data").Value = Now.Year & "-" & "06-xx"
                        rs2.Update()
                    ElseIf Dzien3 = CStr(Now.Year) & "-08-01" Then
                        rs2.AddNew()
                        rs2.Fields("Autonumer").Value = Autonumer
                        rs2.Fields("Data").Value = Now.Year & "-" & "07-xx"
                        rs2.Update()
                    ElseIf Dzien3 = CStr(Now.Year) & "-09-01" Then
                        rs2.AddNew()
                        rs2.Fields("Autonumer").Value = Autonumer
                        rs2.Fields("Data").Value = Now.Year & "-" & "08-xx"
                        rs2.Update()
                    ElseIf Dzien3 = CStr(Now.Year) & "-10-01" Then
                        rs2.AddNew()
                        rs2.Fields("Autonumer").Value = Autonumer
                        rs2.Fields("Data").Value = Now.Year & "-" & "09-xx"
                        rs2.Update()
                    ElseIf Dzien3 = CStr(Now.Year) & "-11-01" Then
                        rs2.AddNew()
                        rs2.Fields("Autonumer").Value = Autonumer
                        rs2.Fields("Data").Value = Now.Year & "-" & "10-xx"
                        rs2.Update()
                    ElseIf Dzien3 = CStr(Now.Year) & "-12-01" Then
                        rs2.AddNew()
                        rs2.Fields("Autonumer").Value = Autonumer
                        rs2.Fields("Data").Value = Now.Year & "-" & "11-xx"
                        rs2.Update()

                    End If

                    '/zabezpiecznie FILTROM

                    rs2.AddNew()
                    rs2.Fields("Autonumer").Value = Autonumer
                    rs2.Fields("Data").Value = Dzien3
                    'dzien tygodnia
                    If Dzien2.DayOfWeek = "0" Then
                        rs2.Fields("Dz_tyg").Value = "nd"
                    ElseIf Dzien2.DayOfWeek = "1" Then
                        rs2.Fields("Dz_tyg").Value = "pn"
                    ElseIf Dzien2.DayOfWeek = "2" Then
                        rs2.Fields("Dz_tyg").Value = "wt"
                    ElseIf Dzien2.DayOfWeek = "3" Then
                        rs2.Fields("Dz_tyg").Value = "sr"
                    ElseIf Dzien2.DayOfWeek = "4" Then
                        rs2.Fields("Dz_tyg").Value = "cz"
                    ElseIf Dzien2.DayOfWeek = "5" Then
                        rs2.Fields("Dz_tyg").Value = "pt"
                    ElseIf Dzien2.DayOfWeek = "6" Then
                        rs2.Fields("Dz_tyg").Value = "sb"
                    End If
                    rs2.Fields("Sz_Nazwa").Value = RC_szablon


                    'wolne i SOBOTY niedziele ustawienia domyslne
                    If Dzien2.DayOfWeek = "0" Then
                        rs2.Fields("Wolne").Value = "S"
                    ElseIf Dzien2.DayOfWeek = "6" Then
                        rs2.Fields("Wolne").Value = "D"
                    Else
                        rs2.Fields("Wolne").Value = ""
                    End If

                    rs2.Update()

                    '#############################

                    If Dzien3 = CStr(Now.Year) & "-12-31" Then
                        rs2.AddNew()
                        rs2.Fields("Autonumer").Value = Autonumer
                        rs2.Fields("Data").Value = Now.Year & "-" & "12-xx"
                        rs2.Update()

                        rs2.AddNew()
                        rs2.Fields("Autonumer").Value = Autonumer
                        rs2.Fields("Data").Value = "" & Now.Year & "-" & "xx-xx" & ""
                        rs2.Update()
                        Exit For
                    End If

                    '#############################

                Next
                ' Advancing only after the full year keeps each employee's rows together in
                ' insertion order.
                rs1.MoveNext()

            Loop
            ' rs1 is closed inside the branch because it is only opened there.
            rs1.Close()

        End If
        rs2.Close()
        ADOpolaczenie.Close()

    End Sub


    ''' <summary>
    ''' Calls Wpisywanie_szablonu_pracownikowi once for each employee whose Szablon value is
    ''' non-empty, with a start date of 1 January of Now.Year.
    ''' </summary>
    Public Sub Wpisywanie_szablonow_wszystkim_pracownikom()
        On Error GoTo 0
        Dim rs1, rs2, rs3, rs4, rs5 As Recordset
        Dim ADOpolaczenie As Connection
        Dim RCsql As String
        Dim Szablon As String

        '---dane do logowania

        ADOpolaczenie = New Connection
        ADOpolaczenie.Open(string_bazy)

        'Wpisywanie szablonu dla wszystkich pracownikow 
        RCsql = "SELECT * FROM zaloga ORDER BY Lp"
        rs1 = New Recordset
        rs1.ActiveConnection = ADOpolaczenie
        rs1.Open(RCsql, ADOpolaczenie, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        Do While Not rs1.EOF

            ' The "A" prefix lets an empty template show up as the bare string "A". Mid then
            ' strips the prefix, so "B" becomes "AB" and then "B" again.
            Szablon_Nazwa = "A" & rs1.Fields("Szablon").Value

            If Szablon_Nazwa = "A" Then
                ' Jumping to dalej skips the call but still reaches MoveNext, so the loop does not
                ' stall on an employee without a template.
                GoTo dalej
            End If
            Szablon_Nazwa = Mid(Szablon_Nazwa, 2)

            ' The called routine takes no arguments, so these three module-level values are
            ' assigned just before it and each call sees this employee's code, template and start
            ' date.
            Szablon_KodPracownika = rs1.Fields("Lp").Value
            Szablon_OdJakiejDatyWpisywac = Now.Year & "-" & "01-01"

            Wpisywanie_szablonu_pracownikowi()

dalej:

            rs1.MoveNext()

        Loop
        rs1.Close()


        ' rs1 is the only recordset opened on this connection here, and it is closed before the
        ' connection.
        ADOpolaczenie.Close()

    End Sub


End Module
End Namespace
