' Lets the user pick one of sixteen printed elements on the card, edit its position and font
' values, and write them to the matching row of the foto table. Each K button clears its group,
' then enables and highlights one box. It also copies that element's stored values into a shared
' editing panel. The Zapisz handler of the group finds the one enabled box, opens the row whose
' Num equals the box's number, writes the panel values, resets the group and calls
' Wczytywanie_parametrow_drukowania. T1 to T8 use frmTekst and the Text boxes and also save their
' own text, T9 to T16 use frmDane and the Dane boxes, and K0 only shows frmZdjecie.
Namespace RCP
Partial Public Class Drukowanie_karty
    Inherits System.Windows.Forms.Form

    'Dla tekstu T7
    Private Sub K7_Click(ByVal sender As Object, _
ByVal e As System.EventArgs) Handles K7.Click
        ' On Error Resume Next skips any failing statement and runs the next one, so if one stored
        ' value cannot be shown, the other boxes are still filled and T7 still ends up selected.
        On Error Resume Next
        ' Clearing all eight text boxes first leaves T7 as the only enabled one. The save handler
        ' reads that state to pick row 7.
        Odznacz_teksty()
        ' Yellow marks the chosen element. The save handler puts SystemColors.Control back on all
        ' eight boxes.
        T7.BackColor = Color.Yellow
        ' The same TextX, TextY, TextFont, TextSize and TextStyl boxes serve every element from T1
        ' to T8, so their contents belong to whichever box was selected last.
        frmTekst.Visible = True
        ' Unlocks the box so its own text can be changed. On save that text goes to the Tekst
        ' column.
        T7.ReadOnly = False
        T7.Enabled = True
        ' The values held in X7, Y7, Font7, Size7 and Styl7 are shown as text. If the user saves
        ' without editing, these same values are written back to row 7.
        TextX.Text = X7
        TextY.Text = Y7
        TextFont.Text = Font7
        TextSize.Text = Size7
        TextStyl.Text = Styl7

    End Sub
    'Dla tekstu T8
    Private Sub K8_Click(ByVal sender As Object, _
ByVal e As System.EventArgs) Handles K8.Click
        ' Same steps as K7_Click but for T8. T8 is tested last in the save handler and is reached
        ' only when T1 to T7 are disabled, which Odznacz_teksty ensures.
        On Error Resume Next
        Odznacz_teksty()
        T8.BackColor = Color.Yellow
        frmTekst.Visible = True
        T8.ReadOnly = False
        T8.Enabled = True
        TextX.Text = X8
        TextY.Text = Y8
        TextFont.Text = Font8
        TextSize.Text = Size8
        TextStyl.Text = Styl8
    End Sub
    'Klawisz zapisz dla tekstów
    Private Sub Klawisz_Te_Koniec_Click(ByVal sender As Object, _
ByVal e As System.EventArgs) Handles Klawisz_Teksty_Zapisz.Click
        ' A failing statement jumps to Blad_zapisu_tekstu, so a failed Open or field write is
        ' reported and the reset and reload below do not run.
        On Error GoTo Blad_zapisu_tekstu
        ' A new connection is opened on each save and closed before the form is reset. If Open
        ' fails, control goes straight to the error label and no box is changed.
        Dim cnn As New ADODB.Connection
        cnn.Open(string_bazy)
        Dim rs_baza1 As New ADODB.Recordset
        rs_baza1.ActiveConnection = cnn
        Dim sel_temp As String
        ' Only the first enabled box in the order T1 to T8 is saved, and only one row is updated
        ' per click. Choosing an element with its K button disables the others, so the element
        ' chosen last is saved.
        If T1.Enabled = True Then
            ' The number is joined into the string, so for T1 the query reads SELECT * FROM foto
            ' WHERE [Num] LIKE '1'. With no wildcard in the pattern, LIKE matches only a Num equal
            ' to that text, so each box is tied to one row.
            sel_temp = "SELECT * FROM foto WHERE [Num] LIKE '" & 1 & "'"
            ' Cursor type 3 and lock type 3 are the ADO values for a static cursor with optimistic
            ' locking, so the opened row can be changed and written back with Update. The writes
            ' below go to the first matching row. If no row has this Num, there is no current
            ' record, and the first assignment raises an error that jumps to Blad_zapisu_tekstu.
            rs_baza1.Open(sel_temp, cnn, 3, 3)
            ' The checkbox is stored in the Stan column as the string "1" when ticked and "0"
            ' otherwise.
            If ch_T1_staly.Checked = True Then
                rs_baza1.Fields("Stan").Value = "1"
            Else
                rs_baza1.Fields("Stan").Value = "0"
            End If
            ' Position and font values are written as the raw text of the editing boxes, and the
            ' column types of foto decide how it is stored. A value the provider cannot convert
            ' raises an error, which reaches the error label before Update runs.
            rs_baza1.Fields("X").Value = TextX.Text
            rs_baza1.Fields("Y").Value = TextY.Text
            rs_baza1.Fields("Czcionka").Value = TextFont.Text
            rs_baza1.Fields("Wielkosc").Value = TextSize.Text
            rs_baza1.Fields("Styl").Value = TextStyl.Text
            ' Only the text elements store their own contents, in Tekst. The data save below
            ' writes no Tekst value.
            rs_baza1.Fields("Tekst").Value = T1.Text
        Else : If T2.Enabled = True Then
                ' Each following branch repeats the T1 steps with its own box, its own ch_Tn_staly
                ' checkbox and its own Num. For example, with T5 selected, T1 to T4 are disabled,
                ' so the tests fall through to the T5 branch and the row with Num '5' is written.
                sel_temp = "SELECT * FROM foto WHERE [Num] LIKE '" & 2 & "'"
                rs_baza1.Open(sel_temp, cnn, 3, 3)
                If ch_T2_staly.Checked = True Then
                    rs_baza1.Fields("Stan").Value = "1"
                Else
                    rs_baza1.Fields("Stan").Value = "0"
                End If
                rs_baza1.Fields("X").Value = TextX.Text
                rs_baza1.Fields("Y").Value = TextY.Text
                rs_baza1.Fields("Czcionka").Value = TextFont.Text
                rs_baza1.Fields("Wielkosc").Value = TextSize.Text
                rs_baza1.Fields("Styl").Value = TextStyl.Text
                rs_baza1.Fields("Tekst").Value = T2.Text
            Else : If T3.Enabled = True Then
                    sel_temp = "SELECT * FROM foto WHERE [Num] LIKE '" & 3 & "'"
                    rs_baza1.Open(sel_temp, cnn, 3, 3)
                    If ch_T3_staly.Checked = True Then
                        rs_baza1.Fields("Stan").Value = "1"
                    Else
                        rs_baza1.Fields("Stan").Value = "0"
                    End If
                    rs_baza1.Fields("X").Value = TextX.Text
                    rs_baza1.Fields("Y").Value = TextY.Text
                    rs_baza1.Fields("Czcionka").Value = TextFont.Text
                    rs_baza1.Fields("Wielkosc").Value = TextSize.Text
                    rs_baza1.Fields("Styl").Value = TextStyl.Text
                    rs_baza1.Fields("Tekst").Value = T3.Text
                Else : If T4.Enabled = True Then
                        sel_temp = "SELECT * FROM foto WHERE [Num] LIKE '" & 4 & "'"
                        rs_baza1.Open(sel_temp, cnn, 3, 3)
                        If ch_T4_staly.Checked = True Then
                            rs_baza1.Fields("Stan").Value = "1"
                        Else
                            rs_baza1.Fields("Stan").Value = "0"
                        End If
                        rs_baza1.Fields("X").Value = TextX.Text
                        rs_baza1.Fields("Y").Value = TextY.Text
                        rs_baza1.Fields("Czcionka").Value = TextFont.Text
                        rs_baza1.Fields("Wielkosc").Value = TextSize.Text
                        rs_baza1.Fields("Styl").Value = TextStyl.Text
                        rs_baza1.Fields("Tekst").Value = T4.Text
                    Else : If T5.Enabled = True Then
                            sel_temp = "SELECT * FROM foto WHERE [Num] LIKE '" & 5 & "'"
                            rs_baza1.Open(sel_temp, cnn, 3, 3)
                            If ch_T5_staly.Checked = True Then
                                rs_baza1.Fields("Stan").Value = "1"
                            Else
                                rs_baza1.Fields("Stan").Value = "0"
                            End If
                            rs_baza1.Fields("X").Value = TextX.Text
                            rs_baza1.Fields("Y").Value = TextY.Text
                            rs_baza1.Fields("Czcionka").Value = TextFont.Text
                            rs_baza1.Fields("Wielkosc").Value = TextSize.Text
                            rs_baza1.Fields("Styl").Value = TextStyl.Text
                            rs_baza1.Fields("Tekst").Value = T5.Text
                        Else : If T6.Enabled = True Then
                                sel_temp = "SELECT * FROM foto WHERE [Num] LIKE '" & 6 & "'"
                                rs_baza1.Open(sel_temp, cnn, 3, 3)
                                If ch_T6_staly.Checked = True Then
                                    rs_baza1.Fields("Stan").Value = "1"
                                Else
                                    rs_baza1.Fields("Stan").Value = "0"
                                End If
                                rs_baza1.Fields("X").Value = TextX.Text
                                rs_baza1.Fields("Y").Value = TextY.Text
                                rs_baza1.Fields("Czcionka").Value = TextFont.Text
                                rs_baza1.Fields("Wielkosc").Value = TextSize.Text
                                rs_baza1.Fields("Styl").Value = TextStyl.Text
                                rs_baza1.Fields("Tekst").Value = T6.Text
                            Else : If T7.Enabled = True Then
                                    sel_temp = "SELECT * FROM foto WHERE [Num] LIKE '" & 7 & "'"
                                    rs_baza1.Open(sel_temp, cnn, 3, 3)
                                    If ch_T7_staly.Checked = True Then
                                        rs_baza1.Fields("Stan").Value = "1"
                                    Else
                                        rs_baza1.Fields("Stan").Value = "0"
                                    End If
                                    rs_baza1.Fields("X").Value = TextX.Text
                                    rs_baza1.Fields("Y").Value = TextY.Text
                                    rs_baza1.Fields("Czcionka").Value = TextFont.Text
                                    rs_baza1.Fields("Wielkosc").Value = TextSize.Text
                                    rs_baza1.Fields("Styl").Value = TextStyl.Text
                                    rs_baza1.Fields("Tekst").Value = T7.Text
                                Else : If T8.Enabled = True Then
                                        sel_temp = "SELECT * FROM foto WHERE [Num] LIKE '" & 8 & "'"
                                        rs_baza1.Open(sel_temp, cnn, 3, 3)
                                        If ch_T8_staly.Checked = True Then
                                            rs_baza1.Fields("Stan").Value = "1"
                                        Else
                                            rs_baza1.Fields("Stan").Value = "0"
                                        End If
                                        rs_baza1.Fields("X").Value = TextX.Text
                                        rs_baza1.Fields("Y").Value = TextY.Text
                                        rs_baza1.Fields("Czcionka").Value = TextFont.Text
                                        rs_baza1.Fields("Wielkosc").Value = TextSize.Text
                                        rs_baza1.Fields("Styl").Value = TextStyl.Text
                                        rs_baza1.Fields("Tekst").Value = T8.Text
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' If no box was enabled, no recordset was opened, so Update and Close are skipped. The
        ' form is still reset and the preview reloaded, and nothing is written.
        If rs_baza1.State = 1 Then
            ' State 1 is the ADO open state. Update commits the changed fields of the current row,
            ' and the recordset is closed before the connection.
            rs_baza1.Update()
            rs_baza1.Close()
        End If
        ' The connection is closed before Wczytywanie_parametrow_drukowania is called, so the
        ' reload begins after this save is committed.
        cnn.Close()
        ' The reset below leaves all eight boxes as Odznacz_teksty does: default colour, disabled
        ' and read-only. A second click on save without a new choice then finds no enabled box and
        ' writes nothing.
        T1.BackColor = SystemColors.Control
        T2.BackColor = SystemColors.Control
        T3.BackColor = SystemColors.Control
        T4.BackColor = SystemColors.Control
        T5.BackColor = SystemColors.Control
        T6.BackColor = SystemColors.Control
        T7.BackColor = SystemColors.Control
        T8.BackColor = SystemColors.Control
        T1.Enabled = False
        T1.ReadOnly = True
        T2.Enabled = False
        T2.ReadOnly = True
        T3.Enabled = False
        T3.ReadOnly = True
        T4.Enabled = False
        T4.ReadOnly = True
        T5.Enabled = False
        T5.ReadOnly = True
        T6.Enabled = False
        T6.ReadOnly = True
        T7.Enabled = False
        T7.ReadOnly = True
        T8.Enabled = False
        T8.ReadOnly = True
        ' Hiding the panel ends the edit. The editing boxes keep their text until the next K
        ' button overwrites it.
        frmTekst.Visible = False
        ' Runs only on the success path. After an error the selection and panel stay as they were,
        ' so the values can be corrected and saved again.
        Wczytywanie_parametrow_drukowania()
        Exit Sub
Blad_zapisu_tekstu:
        ' Err.Description holds the message of whichever statement failed, whether Open, a field
        ' assignment or Update. After showing it the method ends without the reset or reload.
        MsgBox(Err.Description, MsgBoxStyle.Critical)
    End Sub


    'Klawisz wyboru daty, czasu przyjscia do pracy
    Private Sub K9_Click(ByVal sender As Object, _
ByVal e As System.EventArgs) Handles K9.Click
        ' Data elements use their own panel, frmDane, and the DaneX to DaneStyl boxes, so a text
        ' element and a data element can be selected at the same time without sharing editing
        ' boxes.
        On Error Resume Next
        frmDane.Visible = True
        Odznacz_dane()
        ' The box is only enabled and highlighted, not unlocked, because the data save writes none
        ' of the box's own text.
        T9.Enabled = True
        T9.BackColor = Color.Yellow
        ' X9 to Styl9 are shown in the data editing boxes, and Klawisz_Da_Zapisz_Click writes
        ' those boxes back to the row with Num '9'.
        DaneX.Text = X9
        DaneY.Text = Y9
        DaneFont.Text = Font9
        DaneSize.Text = Size9
        DaneStyl.Text = Styl9
    End Sub
    'Klawisz wyboru imienia i nazwiska pracownika
    Private Sub K10_Click(ByVal sender As Object, _
ByVal e As System.EventArgs) Handles K10.Click
        ' Same steps as K9_Click. Each button from K10 to K16 enables only its own box and loads
        ' its own numbered values, so the Enabled flag tells the data save which row to write.
        On Error Resume Next
        frmDane.Visible = True
        Odznacz_dane()
        T10.Enabled = True
        T10.BackColor = Color.Yellow
        DaneX.Text = X10
        DaneY.Text = Y10
        DaneFont.Text = Font10
        DaneSize.Text = Size10
        DaneStyl.Text = Styl10
    End Sub
    'Klawisz wyboru nazwy firmy
    Private Sub K11_Click(ByVal sender As Object, _
ByVal e As System.EventArgs) Handles K11.Click
        On Error Resume Next
        frmDane.Visible = True
        Odznacz_dane()
        ' With T11 enabled, the save handler's tests for T9 and T10 fail and the row with Num '11'
        ' is written.
        T11.Enabled = True
        T11.BackColor = Color.Yellow
        DaneX.Text = X11
        DaneY.Text = Y11
        DaneFont.Text = Font11
        DaneSize.Text = Size11
        DaneStyl.Text = Styl11
    End Sub
    'Klawisz wyboru karty
    Private Sub K12_Click(ByVal sender As Object, _
ByVal e As System.EventArgs) Handles K12.Click
        On Error Resume Next
        frmDane.Visible = True
        Odznacz_dane()
        ' Selecting T12 after T11 disables T11 in Odznacz_dane, so only row '12' is written on the
        ' next save.
        T12.Enabled = True
        T12.BackColor = Color.Yellow
        DaneX.Text = X12
        DaneY.Text = Y12
        DaneFont.Text = Font12
        DaneSize.Text = Size12
        DaneStyl.Text = Styl12
    End Sub
    'Klawisz wyboru miejsca
    Private Sub K13_Click(ByVal sender As Object, _
ByVal e As System.EventArgs) Handles K13.Click
        On Error Resume Next
        frmDane.Visible = True
        Odznacz_dane()
        T13.Enabled = True
        T13.BackColor = Color.Yellow
        DaneX.Text = X13
        DaneY.Text = Y13
        DaneFont.Text = Font13
        DaneSize.Text = Size13
        DaneStyl.Text = Styl13
    End Sub
    'Klawisz wyboru godziny poczatkowej zmiany
    Private Sub K14_Click(ByVal sender As Object, _
ByVal e As System.EventArgs) Handles K14.Click
        On Error Resume Next
        frmDane.Visible = True
        Odznacz_dane()
        ' The values loaded here are overwritten if another K button of this group is clicked
        ' before saving, because all eight data elements share the same Dane boxes.
        T14.Enabled = True
        T14.BackColor = Color.Yellow
        DaneX.Text = X14
        DaneY.Text = Y14
        DaneFont.Text = Font14
        DaneSize.Text = Size14
        DaneStyl.Text = Styl14
    End Sub
    'Klawisz wyboru godziny przekazania zmiany
    Private Sub K15_Click(ByVal sender As Object, _
ByVal e As System.EventArgs) Handles K15.Click
        On Error Resume Next
        frmDane.Visible = True
        Odznacz_dane()
        T15.Enabled = True
        T15.BackColor = Color.Yellow
        DaneX.Text = X15
        DaneY.Text = Y15
        DaneFont.Text = Font15
        DaneSize.Text = Size15
        DaneStyl.Text = Styl15
    End Sub
    'Klawisz wyboru godziny przejecia zmiany
    Private Sub K16_Click(ByVal sender As Object, _
ByVal e As System.EventArgs) Handles K16.Click
        On Error Resume Next
        frmDane.Visible = True
        Odznacz_dane()
        ' T16 is the last data box tested on save, so it is written only when T9 to T15 are all
        ' disabled.
        T16.Enabled = True
        T16.BackColor = Color.Yellow
        DaneX.Text = X16
        DaneY.Text = Y16
        DaneFont.Text = Font16
        DaneSize.Text = Size16
        DaneStyl.Text = Styl16
    End Sub
    'Odznacza wszystkie pola tekstow T1 do T8
    Private Sub Odznacz_teksty()
        ' The array fixes both the set of boxes and their order. Each box is disabled, made
        ' read-only and given the default control colour. Until a K button enables one again, the
        ' text save finds no selected element.
        For Each t As TextBox In New TextBox() {T1, T2, T3, T4, T5, T6, T7, T8}
            t.Enabled = False
            t.ReadOnly = True
            t.BackColor = SystemColors.Control
        Next
    End Sub
    'Odznacza wszystkie pola danych T9 do T16
    Private Sub Odznacz_dane()
        ' The array is typed as Control, so only Enabled and BackColor, which every Control has,
        ' are reset here. ReadOnly is left as it is.
        For Each t As Control In New Control() {T9, T10, T11, T12, T13, T14, T15, T16}
            t.Enabled = False
            t.BackColor = SystemColors.Control
        Next
    End Sub
    ''' <summary>
    ''' Saves the data element selected with K9 to K16 to its foto row, following the same steps as
    ''' Klawisz_Te_Koniec_Click with the frmDane boxes, then resets the data boxes and hides
    ''' frmDane.
    ''' </summary>
    Private Sub Klawisz_Da_Zapisz_Click(ByVal sender As Object, _
ByVal e As System.EventArgs) Handles Klawisz_Dane_Zapisz.Click
        ' On failure control jumps to Blad_zapisu_danych, so the reset and reload run only after a
        ' successful Update.
        On Error GoTo Blad_zapisu_danych
        Dim cnn As New ADODB.Connection
        cnn.Open(string_bazy)
        Dim rs_baza9 As New ADODB.Recordset
        rs_baza9.ActiveConnection = cnn
        Dim sel_temp As String
        ' The enabled box from T9 to T16, the element chosen last, decides the row.
        If T9.Enabled = True Then
            ' For T9 the query becomes SELECT * FROM foto WHERE [Num] LIKE '9'. Numbers 9 to 16
            ' keep these rows apart from the text rows 1 to 8 in the same table.
            sel_temp = "SELECT * FROM foto WHERE [Num] LIKE '" & 9 & "'"
            rs_baza9.Open(sel_temp, cnn, 3, 3)
            ' Stan comes from the ch_Tn_baza checkbox of the chosen element and is stored as the
            ' string "1" or "0".
            If ch_T9_baza.Checked = True Then
                rs_baza9.Fields("Stan").Value = "1"
            Else
                rs_baza9.Fields("Stan").Value = "0"
            End If
            ' Only position, font, size and style are written for data elements. The Tekst column
            ' of these rows is left unchanged.
            rs_baza9.Fields("X").Value = DaneX.Text
            rs_baza9.Fields("Y").Value = DaneY.Text
            rs_baza9.Fields("Czcionka").Value = DaneFont.Text
            rs_baza9.Fields("Wielkosc").Value = DaneSize.Text
            rs_baza9.Fields("Styl").Value = DaneStyl.Text
        Else : If T10.Enabled = True Then
                sel_temp = "SELECT * FROM foto WHERE [Num] LIKE '" & 10 & "'"
                rs_baza9.Open(sel_temp, cnn, 3, 3)
                If ch_T10_baza.Checked = True Then
                    rs_baza9.Fields("Stan").Value = "1"
                Else
                    rs_baza9.Fields("Stan").Value = "0"
                End If
                rs_baza9.Fields("X").Value = DaneX.Text
                rs_baza9.Fields("Y").Value = DaneY.Text
                rs_baza9.Fields("Czcionka").Value = DaneFont.Text
                rs_baza9.Fields("Wielkosc").Value = DaneSize.Text
                rs_baza9.Fields("Styl").Value = DaneStyl.Text
            Else : If T11.Enabled = True Then
                    sel_temp = "SELECT * FROM foto WHERE [Num] LIKE '" & 11 & "'"
                    rs_baza9.Open(sel_temp, cnn, 3, 3)
                    If ch_T11_baza.Checked = True Then
                        rs_baza9.Fields("Stan").Value = "1"
                    Else
                        rs_baza9.Fields("Stan").Value = "0"
                    End If
                    rs_baza9.Fields("X").Value = DaneX.Text
                    rs_baza9.Fields("Y").Value = DaneY.Text
                    rs_baza9.Fields("Czcionka").Value = DaneFont.Text
                    rs_baza9.Fields("Wielkosc").Value = DaneSize.Text
                    rs_baza9.Fields("Styl").Value = DaneStyl.Text
                Else : If T12.Enabled = True Then
                        sel_temp = "SELECT * FROM foto WHERE [Num] LIKE '" & 12 & "'"
                        rs_baza9.Open(sel_temp, cnn, 3, 3)
                        If ch_T12_baza.Checked = True Then
                            rs_baza9.Fields("Stan").Value = "1"
                        Else
                            rs_baza9.Fields("Stan").Value = "0"
                        End If
                        rs_baza9.Fields("X").Value = DaneX.Text
                        rs_baza9.Fields("Y").Value = DaneY.Text
                        rs_baza9.Fields("Czcionka").Value = DaneFont.Text
                        rs_baza9.Fields("Wielkosc").Value = DaneSize.Text
                        rs_baza9.Fields("Styl").Value = DaneStyl.Text
                    Else : If T13.Enabled = True Then
                            sel_temp = "SELECT * FROM foto WHERE [Num] LIKE '" & 13 & "'"
                            rs_baza9.Open(sel_temp, cnn, 3, 3)
                            If ch_T13_baza.Checked = True Then
                                rs_baza9.Fields("Stan").Value = "1"
                            Else
                                rs_baza9.Fields("Stan").Value = "0"
                            End If
                            rs_baza9.Fields("X").Value = DaneX.Text
                            rs_baza9.Fields("Y").Value = DaneY.Text
                            rs_baza9.Fields("Czcionka").Value = DaneFont.Text
                            rs_baza9.Fields("Wielkosc").Value = DaneSize.Text
                            rs_baza9.Fields("Styl").Value = DaneStyl.Text
                        Else : If T14.Enabled = True Then
                                sel_temp = "SELECT * FROM foto WHERE [Num] LIKE '" & 14 & "'"
                                rs_baza9.Open(sel_temp, cnn, 3, 3)
                                If ch_T14_baza.Checked = True Then
                                    rs_baza9.Fields("Stan").Value = "1"
                                Else
                                    rs_baza9.Fields("Stan").Value = "0"
                                End If
                                rs_baza9.Fields("X").Value = DaneX.Text
                                rs_baza9.Fields("Y").Value = DaneY.Text
                                rs_baza9.Fields("Czcionka").Value = DaneFont.Text
                                rs_baza9.Fields("Wielkosc").Value = DaneSize.Text
                                rs_baza9.Fields("Styl").Value = DaneStyl.Text
                            Else : If T15.Enabled = True Then
                                    sel_temp = "SELECT * FROM foto WHERE [Num] LIKE '" & 15 & "'"
                                    rs_baza9.Open(sel_temp, cnn, 3, 3)
                                    If ch_T15_baza.Checked = True Then
                                        rs_baza9.Fields("Stan").Value = "1"
                                    Else
                                        rs_baza9.Fields("Stan").Value = "0"
                                    End If
                                    rs_baza9.Fields("X").Value = DaneX.Text
                                    rs_baza9.Fields("Y").Value = DaneY.Text
                                    rs_baza9.Fields("Czcionka").Value = DaneFont.Text
                                    rs_baza9.Fields("Wielkosc").Value = DaneSize.Text
                                    rs_baza9.Fields("Styl").Value = DaneStyl.Text
                                Else : If T16.Enabled = True Then
                                        ' If none of T9 to T16 is enabled, this last test also
                                        ' fails, no recordset is opened, and its State stays
                                        ' closed.
                                        sel_temp = "SELECT * FROM foto WHERE [Num] LIKE '" & 16 & "'"
                                        rs_baza9.Open(sel_temp, cnn, 3, 3)
                                        If ch_T16_baza.Checked = True Then
                                            rs_baza9.Fields("Stan").Value = "1"
                                        Else
                                            rs_baza9.Fields("Stan").Value = "0"
                                        End If
                                        rs_baza9.Fields("X").Value = DaneX.Text
                                        rs_baza9.Fields("Y").Value = DaneY.Text
                                        rs_baza9.Fields("Czcionka").Value = DaneFont.Text
                                        rs_baza9.Fields("Wielkosc").Value = DaneSize.Text
                                        rs_baza9.Fields("Styl").Value = DaneStyl.Text
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' Same check as in the text save: Update and Close run only when a branch opened a row.
        If rs_baza9.State = 1 Then
            rs_baza9.Update()
            rs_baza9.Close()
        End If
        cnn.Close()
        ' Leaves the data boxes as Odznacz_dane does, and also sets ReadOnly to True on each.
        T9.BackColor = SystemColors.Control
        T10.BackColor = SystemColors.Control
        T11.BackColor = SystemColors.Control
        T12.BackColor = SystemColors.Control
        T13.BackColor = SystemColors.Control
        T14.BackColor = SystemColors.Control
        T15.BackColor = SystemColors.Control
        T16.BackColor = SystemColors.Control
        frmDane.Visible = False
        T9.Enabled = False
        T9.ReadOnly = True
        T10.Enabled = False
        T10.ReadOnly = True
        T11.Enabled = False
        T11.ReadOnly = True
        T12.Enabled = False
        T12.ReadOnly = True
        T13.Enabled = False
        T13.ReadOnly = True
        T14.Enabled = False
        T14.ReadOnly = True
        T15.Enabled = False
        T15.ReadOnly = True
        T16.Enabled = False
        T16.ReadOnly = True
        ' Runs only after the connection is closed. An error before this point skips it and keeps
        ' the current selection and panel.
        Wczytywanie_parametrow_drukowania()
        Exit Sub
Blad_zapisu_danych:
        ' Shows the message of the statement that failed and ends the method with frmDane still
        ' visible and the chosen box still enabled.
        MsgBox(Err.Description, MsgBoxStyle.Critical)
    End Sub
    'Edycja obrazka przez klikniecie w lewy gorny rog
    Private Sub K0_Click(ByVal sender As Object, _
ByVal e As System.EventArgs) Handles K0.Click
        On Error Resume Next
        ' Only shows the picture panel. The text and data selections and their panels are left as
        ' they are.
        frmZdjecie.Visible = True
    End Sub
End Class
End Namespace
