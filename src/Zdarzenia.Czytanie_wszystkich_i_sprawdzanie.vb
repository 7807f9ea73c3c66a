' Reads and checks the event-recording devices listed in the gate table, and shows each device's
' status, clock, event count and memory use in the Parametr grid. Czytaj_wszystkie walks the
' devices by Num from 0 upwards. For each one it tests the device, reads and clears its RAM and
' flash event stores, passes the events to Analiza_odczytanych_zdarzen, sets the device clock and
' tests again to refresh the row. Sprawdz_wybrana and Sprawdz_wszystkie only run the test, for one
' device or for all devices in Lp order. All routines share form-level state: the device
' parameters PortBR, AdresBR, TypBR and StatusBR, the Od* reply values read after X_Test_linii,
' and the Blad_Odczytu_Danych flag, which is reset before device calls and checked after them.
Imports ADODB

Namespace RCP
Partial Public Class Zdarzenia
    Inherits System.Windows.Forms.Form

    Private Sub Czytaj_wszystkie()

        ' With On Error Resume Next a failing statement is skipped and execution continues. Work
        ' on a device therefore stops only through the explicit Blad_Odczytu_Danych checks below.
        On Error Resume Next
        Blad_Odczytu_Danych = "nie"
        Kill(FolderPlikow & "\tmp.txt")
        Sleep(500.0#)

        ' The whole pass is abandoned if the temporary file is still present after the delete, so
        ' no device is read while it exists.
        If My.Computer.FileSystem.FileExists("\" & FolderPlikow & "\" & "tmp.txt") Then
            MsgBox("Nie został usunięty plik tymczasowy", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If

        ' Ktora serves both as the Num looked up in the gate table and as the grid row index. Grid
        ' rows must therefore be in Num order starting at 0.
        Ktora = 0
        Dim Koniec_bazy = "NIE"
        Dim dbnaz As ADODB.Connection
        Dim rs As ADODB.Recordset
        Dim SQL As String

        'STEROWANIE
RESTART:
        ' This is the top of the per-device loop. PO_WSZYSTKIM increments Ktora and jumps back
        ' here.
        Blad_Odczytu_Danych = "nie"

        Sleep(500.0#)

        ' Removes the yellow highlight from the previous device's row before highlighting the
        ' current one.
        If Ktora > 0 Then
            Parametr.Rows(Ktora - 1).Selected = True
            Parametr.Rows(Ktora - 1).DefaultCellStyle.BackColor = Color.White
            Parametr.Rows(Ktora - 1).Selected = False
            Parametr.Refresh()
        End If

        Parametr.Rows(Ktora).Selected = True
        Parametr.Rows(Ktora).DefaultCellStyle.BackColor = Color.Yellow
        Parametr.Rows(Ktora).Selected = False
        Parametr.Refresh()

        ' Placeholder values, so a failed lookup does not leave the previous device's port and
        ' address in place.
        PortBR = "1007"
        AdresBR = "XX"

        DoOdczytania.Text = ""
        DoOdczytania.Refresh()
        Odczytanych.Text = ""
        Odczytanych.Refresh()
        txtRekord.Text = ""
        txtRekord.Refresh()

        ' LIKE with no wildcards acts as an exact match on Num. For example, Ktora = 3 builds the
        ' condition [Num] LIKE '3'.
        SQL = "SELECT * FROM gate WHERE [Num] LIKE '" & Ktora & "' "

        dbnaz = New ADODB.Connection
        dbnaz.Open(string_bazy)
        rs = New ADODB.Recordset
        rs.ActiveConnection = dbnaz
        rs.Open(SQL, dbnaz, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        ' State 1 is adStateOpen. If the query did not open, the pass ends at once and the row
        ' colours are not reset.
        If rs.State <> 1 Then
            dbnaz.Close()
            Exit Sub
        End If

        ' The first Num that matches zero records, or more than one, ends the pass through
        ' Koniec_bazy. Num values must therefore run without gaps from 0.
        If rs.RecordCount = 1 Then
            PortBR = rs.Fields("Port").Value
            AdresBR = rs.Fields("Adres").Value
            TypBR = rs.Fields("Typ").Value
            ' The "A" prefix turns StatusBR into a plain string, and only a stored status of B
            ' produces "AB".
            StatusBR = "A" & rs.Fields("Status").Value
            ' Each name is set to "x" first. If reading the field fails, for example on a null
            ' column, the skipped assignment leaves "x" rather than the previous device's value.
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
            NazwaKontrolera = rs.Fields("Nazwa").Value
            NazwaGS0 = rs.Fields("Ln0").Value
            NazwaGS1 = rs.Fields("Ln1").Value
            NazwaGS2 = rs.Fields("Ln2").Value
            NazwaGS3 = rs.Fields("Ln3").Value
            NazwaGS4 = rs.Fields("Ln4").Value
            NazwaGS5 = rs.Fields("Ln5").Value
            NazwaGS6 = rs.Fields("Ln6").Value
            NazwaGS7 = rs.Fields("Ln7").Value
            RodzajGS = rs.Fields("HI").Value
        Else
            Koniec_bazy = "TAK"
        End If

        rs.Close()
        dbnaz.Close()

        If Koniec_bazy = "TAK" Then
            GoTo SPRAWDZENIE_ZAKONCZONE
        End If

        Sleep(500.0#)

        ' The temporary file is deleted again before each device is contacted.
        Kill(FolderPlikow & "\tmp.txt")

        Blad_Odczytu_Danych = "nie"

        ' A device with status B is shown as B with its other cells blank, and it is not
        ' contacted.
        If StatusBR = "AB" Then
            Parametr.Rows(Ktora).Cells("Status").Value = "B"
            Parametr.Rows(Ktora).Cells("Data").Value = ""
            Parametr.Rows(Ktora).Cells("Godzina").Value = ""
            Parametr.Rows(Ktora).Cells("Zdarzen").Value = ""
            Parametr.Rows(Ktora).Cells("Zajeta").Value = ""
            GoTo PO_WSZYSTKIM
        End If

        txtRekord.Text = "test urządzenia"
        Me.Refresh()

        ' Only types E1 to E4 are contacted. Any other type goes straight to PO_WSZYSTKIM, and its
        ' row is left unchanged apart from the highlight.
        If TypBR = "E1" Or TypBR = "E2" Or TypBR = "E3" Or TypBR = "E4" Then

            X_Test_linii()

            ' A reply with Od1A equal to "EB" and no error flag counts as a valid test. Anything
            ' else marks the row ERR.
            If Od1A = "EB" And Blad_Odczytu_Danych = "nie" Then
                Dim Odcz1 As Integer
                Dim Odcz2 As Integer
                Parametr.Rows(Ktora).Cells("Status").Value = "OK"
                ' Builds the date text from Od8A, Od7A and the two-digit Od6A. For example, "05",
                ' "03" and "24" give "05-03-2024".
                Parametr.Rows(Ktora).Cells("Data").Value = Od8A & "-" & Od7A & "-20" & Od6A

                Parametr.Rows(Ktora).Cells("Godzina").Value = Od9A & ":" & Od10A
                Odcz2 = 0
                ' Three reply bytes form a 24-bit value, which is divided by 16. For example,
                ' Od12=0, Od13=1 and Od14=0 give 256 / 16 = 16. The / result is rounded when
                ' stored in the Integer.
                Odcz2 = (Od12 * 256 * 256 + Od13 * 256 + Od14) / 16
                Odcz1 = 0
                Odcz1 = (Od21 * 256 * 256 + Od22 * 256 + Od23) / 16

                ' Both branches below overwrite this value.
                Parametr.Rows(Ktora).Cells("Zdarzen").Value = Odcz2 + Odcz1

                ' If Od3A is "00", only the RAM count is shown, as a share of 8192: Odcz2 = 4096
                ' gives 409600 \ 8192 = 50 %. Otherwise the RAM plus flash total is shown against
                ' 500000: a total of 125000 gives 25 %.
                If Od3A = "00" Then
                    Parametr.Rows(Ktora).Cells("Zdarzen").Value = CStr(Odcz2)
                    Parametr.Rows(Ktora).Cells("Zajeta").Value = CStr(Odcz2 * 100 \ 8192) & " %"
                Else
                    Parametr.Rows(Ktora).Cells("Zdarzen").Value = CStr(Odcz2 + Odcz1)
                    Parametr.Rows(Ktora).Cells("Zajeta").Value = CStr((Odcz2 + Odcz1) * 100 \ 500000) & " %"
                End If
            Else
                Parametr.Rows(Ktora).Cells("Status").Value = "ERR"
                Parametr.Rows(Ktora).Cells("Data").Value = ""
                Parametr.Rows(Ktora).Cells("Godzina").Value = ""
                Parametr.Rows(Ktora).Cells("Zdarzen").Value = ""
                Parametr.Rows(Ktora).Cells("Zajeta").Value = ""
            End If

            ' Only the error flag stops the device here. A reply other than "EB" with the flag
            ' still "nie" continues into the read steps.
            If Blad_Odczytu_Danych = "tak" Then
                GoTo PO_WSZYSTKIM
            End If

            ' DoOdczytania holds the RAM event count as text, and the checks below compare that
            ' text with "0" and "".
            DoOdczytania.Text = (Od12 * 256 * 256 + Od13 * 256 + Od14) / 16
            DoOdczytania.Refresh()

            ' When Od5A is "00" the flash count is left empty, which the later checks treat the
            ' same as zero.
            If Od5A = "00" Then
                DoOdczytaniaFlash.Text = ""
                DoOdczytaniaFlash.Refresh()
                GoTo Przeskocz_odczyt_flasha
            End If

            DoOdczytaniaFlash.Text = (Od21 * 256 * 256 + Od22 * 256 + Od23) / 16
            DoOdczytaniaFlash.Refresh()

Przeskocz_odczyt_flasha:

            ' No RAM and no flash events skips everything after this point, including analysis
            ' and clock setting.
            If DoOdczytania.Text = "0" And (DoOdczytaniaFlash.Text = "" Or DoOdczytaniaFlash.Text = "0") Then
                GoTo PO_WSZYSTKIM
            End If

            txtRekord.Text = "czytanie zdarzeń"
            Me.Refresh()

            ' RAM is read only when its count is non-zero. It is cleared only after a read that
            ' did not set the error flag, so events are not erased unread.
            If DoOdczytania.Text = "" Or DoOdczytania.Text = "0" Then
            Else

                X_Czytanie_linii_RAM()

                If Blad_Odczytu_Danych = "tak" Then
                    GoTo PO_WSZYSTKIM
                End If

                X_Kasowanie_Zdarzen_RAM()

            End If

            Odczytanych.Text = ""
            Odczytanych.Refresh()
            DoOdczytania.Text = ""
            DoOdczytania.Refresh()

            If DoOdczytaniaFlash.Text = "" Or DoOdczytaniaFlash.Text = "0" Then
            Else

                ' Flash follows the same rule: it is read only when its count is non-zero and
                ' cleared only after a read without the error flag.
                X_Czytanie_linii_FLASH()

                If Blad_Odczytu_Danych = "tak" Then
                    GoTo PO_WSZYSTKIM
                End If

                X_Kasowanie_Zdarzen_FLASH()

                OdczytanychFlash.Text = ""
                OdczytanychFlash.Refresh()
                DoOdczytaniaFlash.Text = ""
                DoOdczytaniaFlash.Refresh()

                ' After flash is cleared the device is tested again, and RAM is read and cleared a
                ' second time using the fresh count.
                X_Test_linii()

                If Blad_Odczytu_Danych = "tak" Then
                    GoTo PO_WSZYSTKIM
                End If

                DoOdczytania.Text = (Od12 * 256 * 256 + Od13 * 256 + Od14) / 16
                DoOdczytania.Refresh()

                If DoOdczytania.Text = "" Or DoOdczytania.Text = "0" Then
                Else

                    X_Czytanie_linii_RAM()

                    If Blad_Odczytu_Danych = "tak" Then
                        GoTo PO_WSZYSTKIM
                    End If

                    X_Kasowanie_Zdarzen_RAM()

                End If

                Odczytanych.Text = ""
                Odczytanych.Refresh()
                DoOdczytania.Text = ""
                DoOdczytania.Refresh()

            End If

            ' The analysis runs once per device, after all of that device's RAM and flash reads.
            Analiza_odczytanych_zdarzen()

            txtRekord.Text = "kasowanie zdarzeń"
            Me.Refresh()

            ' RAM is cleared once more after the analysis, and then the device clock is set.
            X_Kasowanie_Zdarzen_RAM()

            txtRekord.Text = "synchronizacja zegara"
            Me.Refresh()

            X_Ustaw_Czas()

            txtRekord.Text = "test urządzenia"
            Me.Refresh()

            ' A final test refreshes the row with the counts left after clearing and with the
            ' newly set clock.
            X_Test_linii()

            If Od1A = "EB" And Blad_Odczytu_Danych = "nie" Then
                Dim Odcz1 As Integer
                Dim Odcz2 As Integer
                Parametr.Rows(Ktora).Cells("Status").Value = "OK"
                Parametr.Rows(Ktora).Cells("Data").Value = Od8A & "-" & Od7A & "-20" & Od6A

                Parametr.Rows(Ktora).Cells("Godzina").Value = Od9A & ":" & Od10A
                Odcz2 = 0
                Odcz2 = (Od12 * 256 * 256 + Od13 * 256 + Od14) / 16
                Odcz1 = 0
                Odcz1 = (Od21 * 256 * 256 + Od22 * 256 + Od23) / 16

                Parametr.Rows(Ktora).Cells("Zdarzen").Value = Odcz2 + Odcz1

                If Od3A = "00" Then
                    Parametr.Rows(Ktora).Cells("Zdarzen").Value = CStr(Odcz2)
                    Parametr.Rows(Ktora).Cells("Zajeta").Value = CStr(Odcz2 * 100 \ 8192) & " %"
                Else
                    Parametr.Rows(Ktora).Cells("Zdarzen").Value = CStr(Odcz2 + Odcz1)
                    Parametr.Rows(Ktora).Cells("Zajeta").Value = CStr((Odcz2 + Odcz1) * 100 \ 500000) & " %"
                End If
            Else
                Parametr.Rows(Ktora).Cells("Status").Value = "ERR"
                Parametr.Rows(Ktora).Cells("Data").Value = ""
                Parametr.Rows(Ktora).Cells("Godzina").Value = ""
                Parametr.Rows(Ktora).Cells("Zdarzen").Value = ""
                Parametr.Rows(Ktora).Cells("Zajeta").Value = ""
            End If

        End If

' Every device path ends here. The counts are cleared, Ktora moves to the next Num and control
' returns to RESTART. The loop ends only through Koniec_bazy or the failed-open exit.
PO_WSZYSTKIM:

        Parametr.Refresh()

        DoOdczytania.Text = ""
        DoOdczytania.Refresh()

        DoOdczytaniaFlash.Text = ""
        DoOdczytaniaFlash.Refresh()

        Ktora = Ktora + 1

        GoTo RESTART
SPRAWDZENIE_ZAKONCZONE:

        ' The pass has ended, so every row's highlight is reset to white.
        For Zmienna As Integer = 0 To Parametr.RowCount - 1
            Parametr.Rows(Zmienna).DefaultCellStyle.BackColor = Color.White
        Next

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

        Exit Sub

    End Sub

    ''' <summary>
    ''' Ktora = "999" means all devices; any other value is the Num of a single device to check.
    ''' Either way, the handler afterwards returns the form to all-devices mode: button captions,
    ''' Ktora = "999" and Tasma at 0.
    ''' </summary>
    Private Sub Klawisz_Sprawdz_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Klawisz_Sprawdz.Click

        On Error Resume Next

        If Ktora = "999" Then
            ' Wpisz_nazwy_bramek runs before the check of all devices.
            Wpisz_nazwy_bramek()
            Sprawdz_wszystkie()
        Else
            Sprawdz_wybrana()
            Parametr.Rows(Ktora).Selected = True
            Parametr.Rows(Ktora).DefaultCellStyle.BackColor = Color.White
            Parametr.Rows(Ktora).Selected = False
        End If


        For Zmienna As Integer = 0 To Parametr.RowCount - 1
            Parametr.Rows(Zmienna).DefaultCellStyle.BackColor = Color.White
        Next

        Parametr.Refresh()
        Klawisz_Sprawdz.Text = "Sprawdź wszystkie"
        Klawisz_Czytaj.Text = "Czytaj wszystkie"
        Klawisz_Ustaw_czas.Text = "Ustaw czas - wszystkie"
        Ktora = "999"
        Tasma.Value = "0"

    End Sub

    ''' <summary>
    ''' Tests one device, chosen by Ktora, and writes the result into grid row Ktora. It does no
    ''' reading, clearing or clock setting. There is no State or RecordCount check, so with Resume
    ''' Next a failed field read leaves the earlier value in place.
    ''' </summary>
    Private Sub Sprawdz_wybrana()

        On Error Resume Next
        Blad_Odczytu_Danych = "nie"

        Dim SQL As String
        Dim dbnaz As ADODB.Connection
        Dim rs As ADODB.Recordset

        SQL = "SELECT * FROM gate WHERE [Num] LIKE '" & Ktora & "' "

        dbnaz = New ADODB.Connection
        dbnaz.Open(string_bazy)
        rs = New ADODB.Recordset
        rs.ActiveConnection = dbnaz
        rs.Open(SQL, dbnaz, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

        PortBR = rs.Fields("Port").Value
        AdresBR = rs.Fields("Adres").Value
        NazwaBR = rs.Fields("Nazwa").Value
        StatusBR = rs.Fields("Status").Value
        TypBR = rs.Fields("Typ").Value

        ' Od1 to Od16 and Od1A to Od16A are reset before the test, so the checks below do not see
        ' the previous device's reply for these values.
        Od1 = 0
        Od2 = 0
        Od3 = 0
        Od4 = 0
        Od5 = 0
        Od6 = 0
        Od7 = 0
        Od8 = 0
        Od9 = 0
        Od10 = 0
        Od11 = 0
        Od12 = 0
        Od13 = 0
        Od14 = 0
        Od15 = 0
        Od16 = 0

        Od1A = ""
        Od2A = ""
        Od3A = ""
        Od4A = ""
        Od5A = ""
        Od6A = ""
        Od7A = ""
        Od8A = ""
        Od9A = ""
        Od10A = ""
        Od11A = ""
        Od12A = ""
        Od13A = ""
        Od14A = ""
        Od15A = ""
        Od16A = ""

        ' StatusBR holds the raw field here, so the "A" prefix is applied inline for the B check.
        If "A" & rs.Fields("Status").Value = "AB" Then
            Parametr.Rows(Ktora).Cells("Status").Value = "B"
            Parametr.Rows(Ktora).Cells("Data").Value = ""
            Parametr.Rows(Ktora).Cells("Godzina").Value = ""
            Parametr.Rows(Ktora).Cells("Zdarzen").Value = ""
            Parametr.Rows(Ktora).Cells("Zajeta").Value = ""
            GoTo PO_WSZYSTKIM
        End If

        If TypBR = "E1" Or TypBR = "E2" Or TypBR = "E3" Or TypBR = "E4" Then

            X_Test_linii()

            If Od1A = "EB" And Blad_Odczytu_Danych = "nie" Then
                Dim Odcz2 As Integer
                Dim Odcz1 As Integer
                Parametr.Rows(Ktora).Cells("Status").Value = "OK"
                Parametr.Rows(Ktora).Cells("Data").Value = Od8A & "-" & Od7A & "-20" & Od6A
                Parametr.Rows(Ktora).Cells("Godzina").Value = Od9A & ":" & Od10A
                Odcz2 = 0
                Odcz2 = (Od12 * 256 * 256 + Od13 * 256 + Od14) / 16
                Odcz1 = 0
                Odcz1 = (Od21 * 256 * 256 + Od22 * 256 + Od23) / 16
                Parametr.Rows(Ktora).Cells("Zdarzen").Value = Odcz2 + Odcz1
                If Od3A = "00" Then
                    Parametr.Rows(Ktora).Cells("Zdarzen").Value = CStr(Odcz2)
                    Parametr.Rows(Ktora).Cells("Zajeta").Value = CStr(Odcz2 * 100 \ 8192) & " %"
                Else
                    Parametr.Rows(Ktora).Cells("Zdarzen").Value = CStr(Odcz2 + Odcz1)
                    Parametr.Rows(Ktora).Cells("Zajeta").Value = CStr((Odcz2 + Odcz1) * 100 \ 500000) & " %"

                End If
            Else
                Parametr.Rows(Ktora).Cells("Status").Value = "ERR"
                Parametr.Rows(Ktora).Cells("Data").Value = ""
                Parametr.Rows(Ktora).Cells("Godzina").Value = ""
                Parametr.Rows(Ktora).Cells("Zdarzen").Value = ""
                Parametr.Rows(Ktora).Cells("Zajeta").Value = ""
                GoTo PO_WSZYSTKIM
            End If

        End If

PO_WSZYSTKIM:

        rs.Close()
        dbnaz.Close()

    End Sub

    ''' <summary>
    ''' Tests every device in Lp order. The grid row is PoleC, the record's position in that order,
    ''' so the grid must be listed in Lp order. Each row is yellow while its device is tested and
    ''' white afterwards.
    ''' </summary>
    Private Sub Sprawdz_wszystkie()

        On Error Resume Next
        Blad_Odczytu_Danych = "nie"

        Dim PoleC As Integer

        Dim SQL As String
        Dim dbnaz As ADODB.Connection
        Dim rs As ADODB.Recordset


        SQL = "SELECT * FROM gate ORDER By Lp"


        dbnaz = New ADODB.Connection
        dbnaz.Open(string_bazy)
        rs = New ADODB.Recordset
        rs.ActiveConnection = dbnaz
        rs.Open(SQL, dbnaz, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        If rs.State <> 1 Then
            dbnaz.Close()
            Exit Sub
        End If


        PoleC = 0

        Do While Not rs.EOF


            Parametr.Rows(PoleC).Selected = True
            Parametr.Rows(PoleC).DefaultCellStyle.BackColor = Color.Yellow
            Parametr.Rows(PoleC).Selected = False
            Parametr.Refresh()

            ' Ktora takes each device's Num here. Klawisz_Sprawdz_Click resets it to "999" once
            ' this method returns.
            Ktora = rs.Fields("Num").Value
            PortBR = rs.Fields("Port").Value
            AdresBR = rs.Fields("Adres").Value
            NazwaBR = rs.Fields("Nazwa").Value
            StatusBR = rs.Fields("Status").Value
            TypBR = rs.Fields("Typ").Value

            Od1 = 0
            Od2 = 0
            Od3 = 0
            Od4 = 0
            Od5 = 0
            Od6 = 0
            Od7 = 0
            Od8 = 0
            Od9 = 0
            Od10 = 0
            Od11 = 0
            Od12 = 0
            Od13 = 0
            Od14 = 0
            Od15 = 0
            Od16 = 0

            Od1A = ""
            Od2A = ""
            Od3A = ""
            Od4A = ""
            Od5A = ""
            Od6A = ""
            Od7A = ""
            Od8A = ""
            Od9A = ""
            Od10A = ""
            Od11A = ""
            Od12A = ""
            Od13A = ""
            Od14A = ""
            Od15A = ""
            Od16A = ""


            If "A" & rs.Fields("Status").Value = "AB" Then
                Parametr.Rows(PoleC).Cells("Status").Value = "B"
                Parametr.Rows(PoleC).Cells("Data").Value = ""
                Parametr.Rows(PoleC).Cells("Godzina").Value = ""
                Parametr.Rows(PoleC).Cells("Zdarzen").Value = ""
                Parametr.Rows(PoleC).Cells("Zajeta").Value = ""
                GoTo PO_WSZYSTKIM
            End If


            If TypBR = "E1" Or TypBR = "E2" Or TypBR = "E3" Or TypBR = "E4" Then

                X_Test_linii()

                If Od1A = "EB" And Blad_Odczytu_Danych = "nie" Then
                    Dim Odcz2 As Integer
                    Dim Odcz1 As Integer
                    Parametr.Rows(PoleC).Cells("Status").Value = "OK"
                    Parametr.Rows(PoleC).Cells("Data").Value = Od8A & "-" & Od7A & "-20" & Od6A
                    Parametr.Rows(PoleC).Cells("Godzina").Value = Od9A & ":" & Od10A
                    Odcz2 = 0
                    Odcz2 = (Od12 * 256 * 256 + Od13 * 256 + Od14) / 16
                    Odcz1 = 0
                    Odcz1 = (Od21 * 256 * 256 + Od22 * 256 + Od23) / 16

                    Parametr.Rows(PoleC).Cells("Zdarzen").Value = Odcz2 + Odcz1

                    If Od3A = "00" Then
                        Parametr.Rows(PoleC).Cells("Zdarzen").Value = CStr(Odcz2)
                        Parametr.Rows(PoleC).Cells("Zajeta").Value = CStr(Odcz2 * 100 \ 8192) & " %"
                    Else
                        Parametr.Rows(PoleC).Cells("Zdarzen").Value = CStr(Odcz2 + Odcz1)
                        Parametr.Rows(PoleC).Cells("Zajeta").Value = CStr((Odcz2 + Odcz1) * 100 \ 500000) & " %"

                    End If
                Else
                    Parametr.Rows(PoleC).Cells("Status").Value = "ERR"
                    Parametr.Rows(PoleC).Cells("Data").Value = ""
                    Parametr.Rows(PoleC).Cells("Godzina").Value = ""
                    Parametr.Rows(PoleC).Cells("Zdarzen").Value = ""
                    Parametr.Rows(PoleC).Cells("Zajeta").Value = ""
                    GoTo PO_WSZYSTKIM
                End If

            End If

PO_WSZYSTKIM:
            Parametr.Rows(PoleC).DefaultCellStyle.BackColor = Color.White
            Parametr.Refresh()

            PoleC = PoleC + 1

            rs.MoveNext()

        Loop

        rs.Close()
        dbnaz.Close()

    End Sub


End Class
End Namespace
