' Validates and totals a monthly work-schedule grid, loads the days of a chosen month from the Fil
' table into that grid, and deletes a saved schedule from the Szablony table. The add handler
' fills TabelaHarmonogram with one row per date. The check handler then runs
' Sprawdzanie_zapisow_tabeli over the grid, which sets the shared Blad flag and eight minute
' totals. The handler converts those totals with Na_godziny for display. Because the flag and
' totals are form-level fields, the check must run before they are read. The delete handler
' removes every template row with the entered name and resets the form.
Namespace RCP
Partial Public Class Szablony
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Scans columns 2 to 15 of every grid row and stops at the first bad cell. It names that
    ''' cell's date and column header in a message. Along the way it sums columns 8 to 15 into
    ''' separate totals.
    ''' </summary>
    Private Sub Sprawdzanie_zapisow_tabeli()
        ' A runtime error in a cell read or conversion skips to the next statement instead of
        ' aborting the scan.
        On Error Resume Next

        ' Blad is reset on each run, so it stays "nie" only when every checked cell passes.
        Blad = "nie"


        ' All eight totals restart at zero because they accumulate the Na_minuty results of this
        ' scan only.
        Nominalny = 0
        Niedziele = 0
        Dodatkowe = 0
        Nocne = 0
        Dyzur = 0
        Nadl = 0
        Nadl50 = 0
        Nadl100 = 0

        Dim a, b As Integer
        Dim Tekst As String
        Dim Pozycja As Integer
        Dim Znak As String

        a = 0
        b = 0

        ' The progress bar is set to each finished column index (2 to 15) and is reset to 0 at the
        ' end.
        Tasma.Maximum = 16
        Tasma.Value = 1
        ' Columns 0 and 1 hold the date and weekday written by the loader and are not checked.
        For a = 2 To 15
            For b = 0 To TabelaHarmonogram.Rows.Count - 1
                ' Columns 4 and 5 accept only a blank cell or the letter N; anything else fails.
                If a = 4 Or a = 5 Then
                    If TabelaHarmonogram.Rows(b).Cells(a).Value = "" Or _
                       TabelaHarmonogram.Rows(b).Cells(a).Value = "N" Then
                    Else
                        Blad = "tak"
                        MsgBox("Nieprawidłowy znak" & vbCrLf & vbCrLf &
                               "Wiersz      Data " & TabelaHarmonogram.Rows(b).Cells(0).Value & vbCrLf &
                               "Kolumna " & TabelaHarmonogram.Columns(a).HeaderText, MsgBoxStyle.Critical, "Zalvanix")
                        ' Leaving here keeps Blad at "tak" and leaves the totals partly summed, so
                        ' the caller must not show them.
                        Exit Sub
                    End If
                Else
                    Tekst = ""
                    ' Prefixing "A" makes an empty or Nothing cell produce exactly "A", so such
                    ' cells are skipped without a type problem.
                    Tekst = "A" & TabelaHarmonogram.Rows(b).Cells(a).Value

                    If Tekst = "A" Then
                    Else
                        ' A length of 4 to 5 fits H:MM or HH:MM, for example "7:30" (length 4) or
                        ' "12:45" (length 5).
                        If Len(TabelaHarmonogram.Rows(b).Cells(a).Value) < 4 Or _
                           Len(TabelaHarmonogram.Rows(b).Cells(a).Value) > 5 Then
                            Blad = "tak"
                            MsgBox("Nieprawidłowa wartość" & vbCrLf & vbCrLf &
                                   "Wiersz      Data " & TabelaHarmonogram.Rows(b).Cells(0).Value & vbCrLf &
                                   "Kolumna " & TabelaHarmonogram.Columns(a).HeaderText, MsgBoxStyle.Critical, "Zalvanix")
                            Exit Sub
                        End If

                        ' The colon must sit third from the end. For "12:45", Mid from position
                        ' 5-2=3 gives ":"; for "7:30", position 2 gives ":".
                        If Mid(CStr(TabelaHarmonogram.Rows(b).Cells(a).Value), Len(TabelaHarmonogram.Rows(b).Cells(a).Value) - 2, 1) <> ":" Then
                            Blad = "tak"
                            MsgBox("Nieprawidłowa wartość" & vbCrLf & vbCrLf &
                                   "Wiersz      Data " & TabelaHarmonogram.Rows(b).Cells(0).Value & vbCrLf &
                                   "Kolumna " & TabelaHarmonogram.Columns(a).HeaderText, MsgBoxStyle.Critical, "Zalvanix")
                            Exit Sub
                        End If

                        ' The tens-of-minutes digit is compared as a one-character string. "7:60"
                        ' has "6" there, which is above "5", so it is rejected.
                        If Mid(CStr(TabelaHarmonogram.Rows(b).Cells(a).Value), Len(TabelaHarmonogram.Rows(b).Cells(a).Value) - 1, 1) > "5" Then
                            Blad = "tak"
                            MsgBox("Nieprawidłowa wartość" & vbCrLf & vbCrLf &
                                   "Wiersz      Data " & TabelaHarmonogram.Rows(b).Cells(0).Value & vbCrLf &
                                   "Kolumna " & TabelaHarmonogram.Columns(a).HeaderText, MsgBoxStyle.Critical, "Zalvanix")
                            Exit Sub
                        End If

                        ' Every character must be a digit or a colon. Letters, spaces and signs
                        ' fail here even when the length and colon position are right.
                        For Pozycja = 1 To Len(TabelaHarmonogram.Rows(b).Cells(a).Value)
                            Znak = ""
                            Znak = Mid(CStr(TabelaHarmonogram.Rows(b).Cells(a).Value), Pozycja, 1)

                            If Znak = "0" Or _
                               Znak = "1" Or _
                               Znak = "2" Or _
                               Znak = "3" Or _
                               Znak = "4" Or _
                               Znak = "5" Or _
                               Znak = "6" Or _
                               Znak = "7" Or _
                               Znak = "8" Or _
                               Znak = "9" Or _
                               Znak = ":" Then
                            Else
                                Blad = "tak"
                                MsgBox("Nieprawidłowy znak" & vbCrLf & vbCrLf &
                                       "Wiersz      Data " & TabelaHarmonogram.Rows(b).Cells(0).Value & vbCrLf &
                                       "Kolumna " & TabelaHarmonogram.Columns(a).HeaderText, MsgBoxStyle.Critical, "Zalvanix")
                                Exit Sub
                            End If
                        Next

                        ' Each of columns 8 to 15 feeds its own total. Columns 2, 3, 6 and 7 are
                        ' only validated. Na_minuty receives Tekst, which still carries the "A"
                        ' prefix.
                        If a = 8 Then
                            Nominalny = Nominalny + Na_minuty(Tekst)

                        ElseIf a = 9 Then
                            Niedziele = Niedziele + Na_minuty(Tekst)

                        ElseIf a = 10 Then
                            Dodatkowe = Dodatkowe + Na_minuty(Tekst)

                        ElseIf a = 11 Then
                            Nocne = Nocne + Na_minuty(Tekst)

                        ElseIf a = 12 Then
                            Dyzur = Dyzur + Na_minuty(Tekst)

                        ElseIf a = 13 Then
                            Nadl = Nadl + Na_minuty(Tekst)

                        ElseIf a = 14 Then
                            Nadl50 = Nadl50 + Na_minuty(Tekst)

                        ElseIf a = 15 Then
                            Nadl100 = Nadl100 + Na_minuty(Tekst)

                        End If
                    End If
                End If
            Next
            ' Progress advances once per column, after all rows of that column are checked.
            Tasma.Value = a
        Next
        Tasma.Value = 0
    End Sub
    ''' <summary>
    ''' Runs the validation and, only if it passed, lists the eight totals converted back with
    ''' Na_godziny.
    ''' </summary>
    Private Sub Klawisz_Sprawdzenie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Sprawdzenie.Click

        On Error Resume Next

        Sprawdzanie_zapisow_tabeli()
        ' On failure the check has already shown its own error message, so nothing more is shown
        ' here.
        If Blad = "nie" Then
            MsgBox("Nominalny czas pracy:  " & Na_godziny(Nominalny) & vbCrLf &
                   "Niedziele i święta:  " & Na_godziny(Niedziele) & vbCrLf &
                   "Dodatkowe dni wolne:  " & Na_godziny(Dodatkowe) & vbCrLf &
                   "W porze nocnej:  " & Na_godziny(Nocne) & vbCrLf &
                   "Na dyżurze:  " & Na_godziny(Dyzur) & vbCrLf &
                   "Nadliczbowe:  " & Na_godziny(Nadl) & vbCrLf &
                   "Nadliczbowe 50%:  " & Na_godziny(Nadl50) & vbCrLf &
                   "Nadliczbowe 100%:  " & Na_godziny(Nadl100), MsgBoxStyle.Information, "Zalvanix")
        End If
    End Sub

    ''' <summary>
    ''' Clears the grid and refills it with one row per date of the selected month, then opens the
    ''' name field so a new schedule can be named.
    ''' </summary>
    Private Sub Klawisz_Dodaj_harmonogram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Dodaj_harmonogram.Click

        On Error Resume Next

        Info.Text = "Proszę wpisać nazwę harmonogramu"

        ' The month name and year combine into a prefix such as the year text followed by "-03-".
        ' An unrecognized month leaves "", so the pattern becomes "%" and matches every Data
        ' value.
        Harmonogram_WybranyMiesiac = ""

        If cboMiesiac.Text = "styczeń" Then Harmonogram_WybranyMiesiac = cboRok.Text + "-01-"
        If cboMiesiac.Text = "luty" Then Harmonogram_WybranyMiesiac = cboRok.Text + "-02-"
        If cboMiesiac.Text = "marzec" Then Harmonogram_WybranyMiesiac = cboRok.Text + "-03-"
        If cboMiesiac.Text = "kwiecień" Then Harmonogram_WybranyMiesiac = cboRok.Text + "-04-"
        If cboMiesiac.Text = "maj" Then Harmonogram_WybranyMiesiac = cboRok.Text + "-05-"
        If cboMiesiac.Text = "czerwiec" Then Harmonogram_WybranyMiesiac = cboRok.Text + "-06-"
        If cboMiesiac.Text = "lipiec" Then Harmonogram_WybranyMiesiac = cboRok.Text + "-07-"
        If cboMiesiac.Text = "sierpień" Then Harmonogram_WybranyMiesiac = cboRok.Text + "-08-"
        If cboMiesiac.Text = "wrzesień" Then Harmonogram_WybranyMiesiac = cboRok.Text + "-09-"
        If cboMiesiac.Text = "październik" Then Harmonogram_WybranyMiesiac = cboRok.Text + "-10-"
        If cboMiesiac.Text = "listopad" Then Harmonogram_WybranyMiesiac = cboRok.Text + "-11-"
        If cboMiesiac.Text = "grudzień" Then Harmonogram_WybranyMiesiac = cboRok.Text + "-12-"

        ' The grid is emptied first so rows from a previously shown month do not stay.
        TabelaHarmonogram.Rows.Clear()

        Dim Połączenie_FIL As New ADODB.Connection
        Dim Recordset_FIL As ADODB.Recordset
        Dim Pobierz_z_FIL As String
        Dim Polecenie_FIL As ADODB.Command

        Połączenie_FIL.Open(string_bazy)

        ' Wiersz counts the records read, skipped ones included, from the first row of the grid.
        Wiersz = 0
        If Wiersz = 0 Then

            Pobierz_z_FIL = "SELECT * FROM Fil WHERE [Data] like ? ORDER BY Data"
            Polecenie_FIL = New ADODB.Command
            Polecenie_FIL.ActiveConnection = Połączenie_FIL
            Polecenie_FIL.CommandText = Pobierz_z_FIL
            ' The appended "%" turns LIKE into a prefix match on Data, so only dates of the chosen
            ' year and month are returned.
            Polecenie_FIL.Parameters.Append(Polecenie_FIL.CreateParameter("Data", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, Harmonogram_WybranyMiesiac + "%"))
            Recordset_FIL = New ADODB.Recordset
            With Recordset_FIL
                .Open(Polecenie_FIL, , ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                Do While .EOF = False
                    ' Characters 9 and 10 follow the "YYYY-MM-" prefix. Records whose day part is
                    ' "xx" get no grid row but are still counted in Wiersz.
                    If Mid(.Fields("Data").Value, 9, 2) <> "xx" Then
                        Dim Nowy_wiersz As Integer = TabelaHarmonogram.Rows.Add(.Fields("Data").Value, .Fields("Dz_tyg").Value)
                        ' The "A" prefix makes a null Wolne compare as "A". S colors the row light
                        ' green, D colors it light gray, and any other value keeps the default
                        ' style.
                        If "A" & .Fields("Wolne").Value = "AS" Then
                            TabelaHarmonogram.Rows.Item(Nowy_wiersz).DefaultCellStyle.BackColor = Color.LightGreen
                        ElseIf "A" & .Fields("Wolne").Value = "AD" Then
                            TabelaHarmonogram.Rows.Item(Nowy_wiersz).DefaultCellStyle.BackColor = Color.LightGray
                        End If
                    End If

                    Wiersz = Wiersz + 1
                    .MoveNext()
                Loop
                .Close()
            End With

        End If

        Połączenie_FIL.Close()

        ' Enabling and clearing the name field lets the user type the name of the schedule just
        ' laid out.
        frmNazwaHarmonogramu.Enabled = True
        txtNazwaHarmonogramu.Enabled = True

        txtNazwaHarmonogramu.Text = ""

        TabelaNazwyHarmonogramow.RowsDefaultCellStyle.SelectionBackColor = Color.White

        Refresh()
    End Sub
    ''' <summary>
    ''' Deletes, after confirmation, every Szablony record whose Sz_Nazwa equals the entered name
    ''' and whose Sz_Progr is 'Harm'. It then resets the form and reloads the name list.
    ''' </summary>
    Private Sub Klawisz_Usun_harmonogram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Usun_harmonogram.Click
        On Error Resume Next

        ' With no name entered there is nothing to match, so the user is asked to pick a schedule
        ' first.
        If Len(txtNazwaHarmonogramu.Text) = 0 Then
            MsgBox("Proszę wskazać Harmonogram", MsgBoxStyle.Information, "Zalvanix")
            Exit Sub
        End If

        Dim Tekst_pytanie As String

        Tekst_pytanie = CStr(MsgBox("Czy na pewno chcesz usunąć Harmonogram " + txtNazwaHarmonogramu.Text, MsgBoxStyle.YesNo, "Zalvanix"))

        ' Any answer other than Yes leaves the database and the form untouched.
        If Tekst_pytanie = vbYes Then
            Dim Połączenie_Szablony As New ADODB.Connection
            Dim Tekst_sql_instrukcja As String
            Dim Recordset_Szablony As ADODB.Recordset
            Dim Polecenie_Szablony As ADODB.Command

            ' The name goes in as a parameter, and the fixed 'Harm' restricts deletion to schedule
            ' templates.
            Tekst_sql_instrukcja = "SELECT * FROM Szablony WHERE [Sz_Nazwa] = ? AND  [Sz_Progr] = 'Harm' ORDER BY Lp"

            Połączenie_Szablony.Open(string_bazy)
            Polecenie_Szablony = New ADODB.Command
            Polecenie_Szablony.ActiveConnection = Połączenie_Szablony
            Polecenie_Szablony.CommandText = Tekst_sql_instrukcja
            Polecenie_Szablony.Parameters.Append(Polecenie_Szablony.CreateParameter("Sz_Nazwa", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, txtNazwaHarmonogramu.Text))
            Recordset_Szablony = New ADODB.Recordset
            With Recordset_Szablony
                .Open(Polecenie_Szablony, , _
                      ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                ' Records are removed one at a time through the optimistic dynamic cursor. Update
                ' commits each delete before moving to the next record.
                Do While .EOF = False

                    .Delete(ADODB.AffectEnum.adAffectCurrent)
                    .Update()

                    .MoveNext()
                Loop
                .Close()
            End With
            Połączenie_Szablony.Close()

            ' Both grids are emptied and the editing controls disabled, so no part of the deleted
            ' schedule stays on screen.
            TabelaHarmonogram.Rows.Clear()
            TabelaNazwyHarmonogramow.Rows.Clear()

            frmNazwaHarmonogramu.Enabled = False
            frmPrzyklad.Visible = False

            Klawisz_Dodaj_harmonogram.Enabled = True
            Klawisz_Usun_harmonogram.Enabled = True
            TabelaNazwyHarmonogramow.Enabled = True

            TabelaHarmonogram.RowsDefaultCellStyle.SelectionBackColor = Color.White

            ' KodSzablonu is cleared so no later action refers to the removed template.
            KodSzablonu = ""

            TabelaHarmonogram.Rows.Clear()

            txtNazwaHarmonogramu.Text = ""
            txtNazwaHarmonogramu.Refresh()
            ' The name list is rebuilt from the database so the deleted schedule no longer
            ' appears.
            Wpisanie_nazwy_harmonogramow()

        Else : Exit Sub
        End If
    End Sub

End Class
End Namespace
