Namespace RCP
Partial Module Zmiana_dane_demo

    Public Sub Wypelnianie_tabeli_dzial()
        On Error Resume Next

        Dim lokalizacja As String
        lokalizacja = 1

        Dim BazaDzialy As New ADODB.Connection
        BazaDzialy.Open(string_bazy)

        Dim RecordSetDzialy As New ADODB.Recordset
        Dim StringSql0 As String = "SELECT * FROM dzial ORDER BY Lp"
        With RecordSetDzialy
            .ActiveConnection = BazaDzialy
            .Open(StringSql0, BazaDzialy, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
            ' Rows are added only when the table is empty, so existing departments are never
            ' duplicated.
            If .RecordCount = 0 Then

                .AddNew()
                ' Employee rows refer to these names in their Dzial field, so renaming one here
                ' means changing it there too.
                .Fields("Nazwa").Value = "Kadry"
                .Update()

                .AddNew()
                .Fields("Nazwa").Value = "Księgowość"
                .Update()

                .AddNew()
                .Fields("Nazwa").Value = "Zaopatrzenie"
                .Update()

                .AddNew()
                .Fields("Nazwa").Value = "Produkcja"
                .Update()

                .AddNew()
                .Fields("Nazwa").Value = "Transport"
                .Update()

            End If

            .Close()
        End With
        BazaDzialy.Close()

    End Sub

    ''' <summary>
    ''' Seeds the zaloga table with eight employees and one pass card. Flags are stored as the text
    ''' "tak" or "nie".
    ''' </summary>
    Public Sub Wypelnianie_tabeli_zaloga()
        On Error Resume Next

        Dim BazaZaloga As New ADODB.Connection
        BazaZaloga.Open(string_bazy)

        Dim RecordSetZaloga As New ADODB.Recordset
        Dim StringSql0 As String = "SELECT * FROM zaloga ORDER BY Lp"
        With RecordSetZaloga
            .ActiveConnection = BazaZaloga
            .Open(StringSql0, BazaZaloga, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
            ' Rows are added only when the table is empty, so a second call leaves existing data
            ' untouched and never duplicates the sample staff. The static cursor is what gives a
            ' real RecordCount here.
            If .RecordCount = 0 Then

                .AddNew()
                .Fields("Nazwisko").Value = "Zielińska"
                .Fields("Imie").Value = "Monika"
                ' The department is stored by name as text, so it must match one of the names
                ' seeded in Wypelnianie_tabeli_dzial character for character, Polish letters
                ' included.
                .Fields("Dzial").Value = "Kadry"
                .Fields("Szablon").Value = "1 tydzień"
                .Fields("Czas").Value = "1"
                .Fields("Progr").Value = "Szab"
                .Fields("KD").Value = "tak"
                .Fields("RCP").Value = "tak"
                .Fields("Przepustki").Value = "nie"
                ' Export codes run in sequence from AZC2345 to AZC2352, one per employee. The pass
                ' card gets none.
                .Fields("KodExportu").Value = "AZC2345"
                .Fields("NumKarty").Value = "009C697D"
                .Update()

                .AddNew()
                .Fields("Nazwisko").Value = "Lis"
                .Fields("Imie").Value = "Agata"
                .Fields("Dzial").Value = "Księgowość"
                .Fields("Szablon").Value = "1 tydzień - ruchomy"
                .Fields("Czas").Value = "1"
                .Fields("Progr").Value = "Szab"
                .Fields("KD").Value = "tak"
                .Fields("RCP").Value = "tak"
                .Fields("Przepustki").Value = "nie"
                .Fields("KodExportu").Value = "AZC2346"
                .Fields("NumKarty").Value = "009C6116"
                .Update()

                .AddNew()
                .Fields("Nazwisko").Value = "Wróbel"
                .Fields("Imie").Value = "Ewa"
                .Fields("Dzial").Value = "Księgowość"
                .Fields("Szablon").Value = "1 tydzień + nadl"
                .Fields("Czas").Value = "1"
                .Fields("Progr").Value = "Szab"
                .Fields("KD").Value = "tak"
                .Fields("RCP").Value = "tak"
                .Fields("Przepustki").Value = "nie"
                .Fields("KodExportu").Value = "AZC2347"
                .Fields("NumKarty").Value = "009BF6E0"
                .Update()

                .AddNew()
                .Fields("Nazwisko").Value = "Mazur"
                .Fields("Imie").Value = "Joanna"
                .Fields("Dzial").Value = "Zaopatrzenie"
                ' This employee has no schedule template, while all other fields follow the usual
                ' pattern.
                .Fields("Szablon").Value = ""
                .Fields("Czas").Value = "1"
                .Fields("Progr").Value = "Szab"
                .Fields("KD").Value = "tak"
                .Fields("RCP").Value = "tak"
                .Fields("Przepustki").Value = "nie"
                .Fields("KodExportu").Value = "AZC2348"
                .Fields("NumKarty").Value = "009BFDC6"
                .Update()

                .AddNew()
                .Fields("Nazwisko").Value = "Kaczmarek"
                .Fields("Imie").Value = "Piotr"
                .Fields("Dzial").Value = "Produkcja"
                .Fields("Szablon").Value = "1 tydzień"
                .Fields("Czas").Value = "1"
                .Fields("Progr").Value = "Szab"
                .Fields("KD").Value = "tak"
                .Fields("RCP").Value = "tak"
                .Fields("Przepustki").Value = "nie"
                .Fields("KodExportu").Value = "AZC2349"
                .Fields("NumKarty").Value = "009C3248"
                .Update()

                .AddNew()
                .Fields("Nazwisko").Value = "Dąbrowska"
                .Fields("Imie").Value = "Teresa"
                .Fields("Dzial").Value = "Produkcja"
                .Fields("Szablon").Value = "2 tygodnie"
                .Fields("Czas").Value = "1"
                .Fields("Progr").Value = "Szab"
                .Fields("KD").Value = "tak"
                .Fields("RCP").Value = "tak"
                .Fields("Przepustki").Value = "nie"
                .Fields("KodExportu").Value = "AZC2350"
                .Fields("NumKarty").Value = "009C34AF"
                .Update()

                .AddNew()
                .Fields("Nazwisko").Value = "Wójcik"
                .Fields("Imie").Value = "Adam"
                .Fields("Dzial").Value = "Produkcja"
                .Fields("Szablon").Value = "3 tygodnie"
                .Fields("Czas").Value = "1"
                .Fields("Progr").Value = "Szab"
                .Fields("KD").Value = "tak"
                .Fields("RCP").Value = "tak"
                .Fields("Przepustki").Value = "nie"
                .Fields("KodExportu").Value = "AZC2351"
                .Fields("NumKarty").Value = "009BF0B1"
                .Update()

                .AddNew()
                .Fields("Nazwisko").Value = "Lewandowski"
                .Fields("Imie").Value = "Jan"
                .Fields("Dzial").Value = "Transport"
                .Fields("Szablon").Value = "równoważny"
                .Fields("Czas").Value = "1"
                ' This employee has the only empty Progr value among staff with a schedule
                ' template.
                .Fields("Progr").Value = ""
                .Fields("KD").Value = "tak"
                .Fields("RCP").Value = "tak"
                .Fields("Przepustki").Value = "nie"
                .Fields("KodExportu").Value = "AZC2352"
                .Fields("NumKarty").Value = "009C4CDD"
                .Update()

                ' This row is the visitor pass card rather than a person: it has access control
                ' on, time recording off, the pass flag on, and no name, department, schedule or
                ' export code.
                .AddNew()
                .Fields("Nazwisko").Value = "Przepustka"
                .Fields("Imie").Value = ""
                .Fields("Dzial").Value = ""
                .Fields("Szablon").Value = ""
                .Fields("Czas").Value = ""
                .Fields("Progr").Value = ""
                .Fields("KD").Value = "tak"
                .Fields("RCP").Value = "nie"
                .Fields("Przepustki").Value = "tak"
                ' Card numbers are eight hex digits, and each seeded row uses a different one.
                .Fields("NumKarty").Value = "009BE85D"
                .Update()

            End If
            ' The recordset is closed before its connection.
            .Close()
        End With
        BazaZaloga.Close()

    End Sub

End Module
End Namespace
