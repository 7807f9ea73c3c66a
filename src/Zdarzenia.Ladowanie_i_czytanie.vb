' Reads event records from access controllers and shows each line's state in the Parametr grid. On
' load, the form locks the reading buttons in the demo edition, or in the SQL edition when the
' info table names another reading program. Clicking a grid row stores its line number in Ktora
' and switches the buttons to single-line mode; Klawisz_Czytaj then reads either every line or
' only that one. For one line, Czytaj_wybrana loads the gate row and calls the X_ routines, which
' fill the shared Od values and set Blad_Odczytu_Danych. The grid row is then filled from those
' values.
Imports System.IO               'potrzebne do zapisu na dysk
Imports System.Drawing.Printing

Namespace RCP
Partial Public Class Zdarzenia
    Inherits System.Windows.Forms.Form




    Private Sub Zdarzenia_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Any failing statement is skipped and execution goes on, so a missing info row or a
        ' failed connection leaves the buttons enabled and the load still completes.
        On Error Resume Next


        If Jaki_Rodzaj_programu = "RCP_DEMO" Then
            Klawisz_Sprawdz.Enabled = False
            Klawisz_Czytaj.Enabled = False
            Klawisz_Ustaw_czas.Enabled = False
            Klawisz_Import.Visible = False
            Parametr.Enabled = False
        Else
            If Jaki_Rodzaj_programu = "SQL" Then
                Dim Fld_czytaj As String = ""
                Dim sql As String

                sql = "SELECT * FROM info ORDER By Lp"

                Dim conn As New ADODB.Connection
                Dim recordSet As ADODB.Recordset

                conn.Open(string_bazy)
                recordSet = New ADODB.Recordset
                recordSet.ActiveConnection = conn
                recordSet.Open(sql, conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

                ' The field is compared with an "A" prefix, so a stored value of "TRX" matches
                ' "ATRX" here. The value "RCP" falls into an empty branch and keeps the buttons
                ' usable.
                If "A" & recordSet.Fields("CzytaProgram").Value = "ATRX" Then
                    Klawisz_Sprawdz.Enabled = False
                    Klawisz_Czytaj.Enabled = False
                    Klawisz_Ustaw_czas.Enabled = False
                    Parametr.Enabled = False
                    MsgBox("Zdarzenia odczytuje program RCP_TRX", MsgBoxStyle.Critical, "Zalvanix")
                ElseIf "A" & recordSet.Fields("CzytaProgram").Value = "ADS" Then
                    Klawisz_Sprawdz.Enabled = False
                    Klawisz_Czytaj.Enabled = False
                    Klawisz_Ustaw_czas.Enabled = False
                    Parametr.Enabled = False
                    MsgBox("Zdarzenia odczytuje program DS3300", MsgBoxStyle.Critical, "Zalvanix")
                ElseIf "A" & recordSet.Fields("CzytaProgram").Value = "ARCP" Then
                End If

                ' Only the current record of the opened recordset is examined, which is the first
                ' row in Lp order.
                recordSet.Close()
                conn.Close()

            Else
            End If
        End If


        Me.Location = New System.Drawing.Point(0, 0)
        Me.Refresh()

        Dzis = Date.Now
        ' Adding 100 and taking two characters pads the month and day to two digits, for example
        ' month 3 gives "103" and then "03", so the result has the form yyyymmdd.
        DataDzisiejsza = Year(Now) & Mid(CStr(Now.Month + 100), 2, 2) & Mid(CStr(Now.Day + 100), 2, 2)


        Parametr.Rows.Clear()
        Wpisz_nazwy_bramek()

        Me.Refresh()

    End Sub
    Private Sub Parametr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Parametr.Click
        On Error Resume Next
        Parametr.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
        Parametr.Refresh()
        ' Ktora becomes the chosen row's line number. Later code uses it both as a line number and
        ' as a grid row index.
        Ktora = Parametr.CurrentRow.Cells("Linia").Value
        Klawisz_Sprawdz.Text = "Sprawdź wybraną"
        Klawisz_Czytaj.Text = "Czytaj wybraną"
        Klawisz_Ustaw_czas.Text = "Ustaw czas"
    End Sub
    Private Sub Klawisz_Czytaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Czytaj.Click
        On Error Resume Next

        ' The value "999" means no row has been picked, so every line is read.
        If Ktora = "999" Then
            Wpisz_nazwy_bramek()
            Czytaj_wszystkie()
        Else
            Czytaj_wybrana()
            Parametr.Rows(Ktora).Selected = True
            Parametr.Rows(Ktora).DefaultCellStyle.BackColor = Color.White
            Parametr.Rows(Ktora).Selected = False
        End If

        ' The highlight is cleared on all rows, because a single read can leave earlier rows
        ' coloured.
        For i As Integer = 0 To Parametr.RowCount - 1 Step 1
            Parametr.Rows.Item(i).DefaultCellStyle.BackColor = Color.White
        Next i
        Parametr.Refresh()



        Klawisz_Sprawdz.Text = "Sprawdź wszystkie"
        Klawisz_Czytaj.Text = "Czytaj wszystkie"
        Klawisz_Ustaw_czas.Text = "Ustaw czas - wszystkie"

        ' This returns the form to all-lines mode, so the next click reads everything unless a row
        ' is picked again.
        Ktora = "999"
        Tasma.Value = "0"
    End Sub
    Private Sub Czytaj_wybrana()
        'czytamy zdarzenia w GS wybranej linii

        On Error Resume Next

        Blad_Odczytu_Danych = "nie"
        ' Only line numbers from 0 to 250 are accepted. Anything else shows a message and reads
        ' nothing.
        If Ktora >= 0 And Ktora <= 250 Then
        Else
            MsgBox("Proszę wskazać linie", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If

        'sprawdzamy czy zostal skasowany plik tmp.txt
        Kill(FolderPlikow & "\tmp.txt")
        ' After a one-second pause, the form closes if tmp.txt still exists.
        Call Sleep(1000)
        If My.Computer.FileSystem.FileExists("\" & FolderPlikow & "\" & "tmp.txt") Then
            MsgBox("Nie został usunięty plik tymczasowy", MsgBoxStyle.Critical, "Zalvanix")
            Me.Close()
        End If

        'ustalamy właściwości dla jednej linii
        PortBR = 1007
        AdresBR = "XX"
        Dim sql As String
        Dim recordSet As ADODB.Recordset
        sql = "SELECT * FROM gate WHERE [Num] LIKE '" & Ktora & "' "
        Dim conn As New ADODB.Connection
        conn.Open(string_bazy)
        recordSet = New ADODB.Recordset
        recordSet.ActiveConnection = conn
        recordSet.Open(sql, conn, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        PortBR = recordSet.Fields("Port").Value
        AdresBR = recordSet.Fields("Adres").Value
        TypBR = recordSet.Fields("Typ").Value
        StatusBR = "A" & recordSet.Fields("Status").Value
        ' The "x" defaults stay in place when a field read fails, because On Error Resume Next
        ' skips the failing assignment.
        NazwaKontrolera = "x"
        NazwaGS0 = "x"
        NazwaGS1 = "x"
        NazwaGS2 = "x"
        NazwaGS3 = "x"
        NazwaGS4 = "x"
        NazwaGS5 = "x"
        NazwaGS6 = "x"
        NazwaGS7 = "x"
        RodzajGS = "x"
        NazwaKontrolera = recordSet.Fields("Nazwa").Value
        NazwaGS0 = recordSet.Fields("Ln0").Value
        NazwaGS1 = recordSet.Fields("Ln1").Value
        NazwaGS2 = recordSet.Fields("Ln2").Value
        NazwaGS3 = recordSet.Fields("Ln3").Value
        NazwaGS4 = recordSet.Fields("Ln4").Value
        NazwaGS5 = recordSet.Fields("Ln5").Value
        NazwaGS6 = recordSet.Fields("Ln6").Value
        NazwaGS7 = recordSet.Fields("Ln7").Value
        RodzajGS = recordSet.Fields("HI").Value
        recordSet.Close()
        conn.Close()

        ' A gate with status B is not queried. Its row shows "B" with blank data, and the jump
        ' lands on the label below.
        If StatusBR = "AB" Then
            Parametr.Rows(Ktora).Cells("Status").Value = "B"
            Parametr.Rows(Ktora).Cells("Data").Value = ""
            Parametr.Rows(Ktora).Cells("Godzina").Value = ""
            Parametr.Rows(Ktora).Cells("Zdarzen").Value = ""
            Parametr.Rows(Ktora).Cells("Zajeta").Value = ""
            GoTo Instrukcja_Goto
        End If

        txtRekord.Text = "test urządzenia"
        Me.Refresh()

        ' Only types E1 to E4 are queried. For other types nothing is sent, and the row is filled
        ' from whatever Od values the last test left.
        If TypBR = "E1" Or TypBR = "E2" Or TypBR = "E3" Or TypBR = "E4" Then

            Call X_Test_linii()
            If Blad_Odczytu_Danych = "tak" Then
                GoTo Instrukcja_Goto
            End If

            ' Three bytes form one number, which is divided by 16. For example, Od12=0, Od13=1,
            ' Od14=0 gives 256/16 = 16. Because "/" is floating division, the text can hold a
            ' fraction.
            DoOdczytania.Text = ((((Od12 * 256 * 256) + (Od13 * 256) + Od14) / 16))
            DoOdczytania.Refresh()

            ' When Od5A is "00" there is no flash count, and a blank flash box later counts as
            ' nothing to read.
            If Od5A = "00" Then
                DoOdczytaniaFlash.Text = ""
                DoOdczytaniaFlash.Refresh()
            Else
                DoOdczytaniaFlash.Text = (((Od21 * 256 * 256) + (Od22 * 256) + Od23) / 16)
                DoOdczytaniaFlash.Refresh()
            End If

            ' Zero RAM and flash counts skip analysis and clock setting.
            If DoOdczytania.Text = "0" And (DoOdczytaniaFlash.Text = "" Or DoOdczytaniaFlash.Text = "0") Then
                GoTo Instrukcja_Goto
            End If

            txtRekord.Text = "czytanie zdarzeń"
            Me.Refresh()

            ' RAM events are read only when the count is non-zero. They are cleared only after a
            ' read that did not set the error flag.
            If DoOdczytania.Text = "" Or DoOdczytania.Text = "0" Then
            Else


                Call X_Czytanie_linii_RAM()
                If Blad_Odczytu_Danych = "tak" Then
                    GoTo Instrukcja_Goto
                End If

                Call X_Kasowanie_Zdarzen_RAM()
            End If

            Odczytanych.Text = ""
            Odczytanych.Refresh()
            DoOdczytania.Text = ""
            DoOdczytania.Refresh()

            If DoOdczytaniaFlash.Text = "" Or DoOdczytaniaFlash.Text = "0" Then
            Else

                Call X_Czytanie_linii_FLASH()
                If Blad_Odczytu_Danych = "tak" Then
                    GoTo Instrukcja_Goto
                End If

                Call X_Kasowanie_Zdarzen_FLASH()

                OdczytanychFlash.Text = ""
                OdczytanychFlash.Refresh()

                DoOdczytaniaFlash.Text = ""
                DoOdczytaniaFlash.Refresh()

                ' After the flash read and clear, a fresh test gives a new RAM count, and any RAM
                ' events are read and cleared again before analysis.
                Call X_Test_linii()
                If Blad_Odczytu_Danych = "tak" Then
                    GoTo Instrukcja_Goto
                End If
                DoOdczytania.Text = ((((Od12 * 256 * 256) + (Od13 * 256) + Od14) / 16))
                DoOdczytania.Refresh()

                If DoOdczytania.Text = "" Or DoOdczytania.Text = "0" Then
                Else
                    Call X_Czytanie_linii_RAM()
                    If Blad_Odczytu_Danych = "tak" Then
                        GoTo Instrukcja_Goto
                    End If
                    Call X_Kasowanie_Zdarzen_RAM()
                End If
                Odczytanych.Text = ""
                Odczytanych.Refresh()
                DoOdczytania.Text = ""
                DoOdczytania.Refresh()
            End If
            ' Analysis, a further RAM clear, the clock update and a final test run once, after
            ' both memories have been handled.
            Analiza_odczytanych_zdarzen()

            txtRekord.Text = "kasowanie zdarzeń"
            Me.Refresh()
            Call X_Kasowanie_Zdarzen_RAM()


            txtRekord.Text = "synchronizacja zegara"
            Me.Refresh()
            Call X_Ustaw_Czas()


            txtRekord.Text = "test urządzenia"
            Me.Refresh()
            Call X_Test_linii()

        End If


Instrukcja_Goto:

        ' Od1A of "EB" together with no read error produces an OK row. Any other Od1A marks the
        ' row "ERR".
        If Od1A = "EB" Then
            If Od1A = "EB" And Blad_Odczytu_Danych = "nie" Then
                Parametr.Rows(Ktora).Cells("Status").Value = "OK"
                ' The date is built day-month-year from Od8A, Od7A and Od6A, with "20" placed
                ' before the two-digit year.
                Parametr.Rows(Ktora).Cells("Data").Value = Od8A & "-" & Od7A & "-" & "20" & Od6A
                Parametr.Rows(Ktora).Cells("Godzina").Value = Od9A & ":" & Od10A

                Dim ZWK As Integer = 0
                ' Assigning the division to an Integer rounds it. For example, Od12=0, Od13=0,
                ' Od14=24 gives 24/16 = 1.5, which is stored as 2.
                ZWK = ((Od12 * 256 * 256) + (Od13 * 256) + Od14) / 16
                Dim do_odczytania_do_BR As Integer = 0
                do_odczytania_do_BR = ((Od21 * 256 * 256) + (Od22 * 256) + Od23) / 16
                Parametr.Rows(Ktora).Cells("Zdarzen").Value = ZWK + do_odczytania_do_BR
                ' When Od3A is "00", only the RAM count is shown, as a percentage of 8192 using
                ' integer division: 4096 events gives 50 %.
                If Od3A = "00" Then
                    Parametr.Rows(Ktora).Cells("Zdarzen").Value = CStr(ZWK)
                    Parametr.Rows(Ktora).Cells("Zajeta").Value = CStr((ZWK * 100) \ 8192) & " %"
                Else
                    Parametr.Rows(Ktora).Cells("Zdarzen").Value = CStr(ZWK + do_odczytania_do_BR)
                    ' Otherwise the RAM and flash counts are summed and measured against 500000.
                    ' For example, 250000 events gives 50 %.
                    Parametr.Rows(Ktora).Cells("Zajeta").Value = CStr(((ZWK + do_odczytania_do_BR) * 100) \ 500000) & " %"
                End If

            Else

                Parametr.Rows(Ktora).Cells("Status").Value = "ERR"
                Parametr.Rows(Ktora).Cells("Data").Value = ""
                Parametr.Rows(Ktora).Cells("Godzina").Value = ""
                Parametr.Rows(Ktora).Cells("Zdarzen").Value = ""
                Parametr.Rows(Ktora).Cells("Zajeta").Value = ""
            End If
        Else
            Parametr.Rows(Ktora).Cells("Status").Value = "ERR"
        End If


        Parametr.Refresh()
        ' The progress boxes are cleared on every exit path, including each jump to the label.
        DoOdczytania.Text = ""
        DoOdczytania.Refresh()
        Odczytanych.Text = ""
        Odczytanych.Refresh()
        DoOdczytaniaFlash.Text = ""
        DoOdczytaniaFlash.Refresh()
        OdczytanychFlash.Text = ""
        OdczytanychFlash.Refresh()
        txtRekord.Text = ""
        txtRekord.Refresh()
    End Sub


End Class
End Namespace
