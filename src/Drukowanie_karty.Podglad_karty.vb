' A card-printing form that saves the photo's on/off state and X/Y position to a database row,
' lets the user pick a font for text entries, and draws a live preview of the card. The save
' handler writes the settings and then calls Wczytywanie_parametrow_drukowania to reload them.
' Pokaz_jak_wyglada_karta places the photo and sixteen text labels from shared variables such as
' X1, Y1, Font1, Size1 and Styl1. It sets fonts through Ustaw_czcionke. Timer1 calls the preview
' on every tick, so changes to checkboxes and text boxes appear without any other event.
Namespace RCP
Partial Public Class Drukowanie_karty
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on a click of Klawisz_Zdjecie_Zapisz. It writes ch0, ZdjecieX and ZdjecieY into the
    ''' foto row whose Num matches 0, using a short-lived connection.
    ''' </summary>
    Private Sub Klawisz_Zd_Koniec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Zdjecie_Zapisz.Click
        ' With On Error GoTo, a failed open, a missing row 0 or a rejected value stops the sub,
        ' shows the error and skips the reload at the end.
        On Error GoTo Blad_zapisu
        ' The panel is hidden before the database work, so it stays hidden even when the save
        ' fails.
        frmZdjecie.Visible = False
        Dim CN_TEMP As New ADODB.Connection
        CN_TEMP.Open(string_bazy)
        Dim RS_zdjecie As New ADODB.Recordset

        RS_zdjecie.ActiveConnection = CN_TEMP
        ' LIKE with no wildcard characters matches only the literal text "0", so it acts as an
        ' equality test on Num.
        Dim Sql As String = "SELECT * FROM foto WHERE [Num] LIKE '" & 0 & "'"
        ' In ADO, 3, 3 means a static cursor with optimistic locking, which makes the recordset
        ' updatable. The field writes below change the first matching row.
        RS_zdjecie.Open(Sql, CN_TEMP, 3, 3)
        ' Stan is stored as the string "1" when the photo is enabled and "0" otherwise.
        If ch0.Checked = True Then RS_zdjecie.Fields("Stan").Value = "1" Else RS_zdjecie.Fields("Stan").Value = "0"
        ' The text box contents go straight into the fields, and any conversion to the column type
        ' happens in the provider.
        RS_zdjecie.Fields("X").Value = ZdjecieX.Text
        RS_zdjecie.Fields("Y").Value = ZdjecieY.Text
        RS_zdjecie.Update()
        RS_zdjecie.Close()
        CN_TEMP.Close()
        ' This reload only runs after Update and both Close calls succeed.
        Wczytywanie_parametrow_drukowania()
        Exit Sub
Blad_zapisu:
        ' State 0 means closed in ADO, so this closes the connection only if the Open call above
        ' got that far.
        If CN_TEMP.State <> 0 Then CN_TEMP.Close()
        MsgBox(Err.Description, MsgBoxStyle.Exclamation)
    End Sub

    ''' <summary>
    ''' The timer repeats the preview constantly, and this check keeps it from building a new Font
    ''' object on every pass. The name comparison ignores case, but size and style must match
    ''' exactly.
    ''' </summary>
    Private Sub Ustaw_czcionke(ByVal element As System.Windows.Forms.Control, ByVal nazwa As String, ByVal rozmiar As Single, ByVal styl As System.Drawing.FontStyle)
        ' A new Font is made only when the wanted one differs from the current one.
        If String.Equals(element.Font.Name, nazwa, System.StringComparison.OrdinalIgnoreCase) AndAlso element.Font.Size = rozmiar AndAlso element.Font.Style = styl Then Exit Sub
        element.Font = New System.Drawing.Font(nazwa, rozmiar, styl)
    End Sub

    ''' <summary>
    ''' With On Error Resume Next, any failing statement is skipped and the rest still run.
    ''' </summary>
    Private Sub Klawisz_Tekst_Czcionka_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Tekst_Czcionka.Click
        On Error Resume Next
        If Czcionka.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' On OK the chosen font is copied into TextFont, TextSize and TextStyl as text.
            ' TextSize receives the Single size through implicit string conversion.
            TextFont.Text = Czcionka.Font.Name
            TextSize.Text = Czcionka.Font.Size
            ' Only bold is recorded. Italic, underline and other styles are dropped, so a bold
            ' italic choice is stored as "Bold" and an italic one as "Regular".
            If Czcionka.Font.Bold = True Then TextStyl.Text = "Bold" Else TextStyl.Text = "Regular"
        Else
            ' On cancel, the backgrounds of T1 to T8 go back to the system control colour and the
            ' text panel is hidden. No font values change in this case.
            T1.BackColor = Drawing.SystemColors.Control
            T2.BackColor = Drawing.SystemColors.Control
            T3.BackColor = Drawing.SystemColors.Control
            T4.BackColor = Drawing.SystemColors.Control
            T5.BackColor = Drawing.SystemColors.Control
            T6.BackColor = Drawing.SystemColors.Control
            T7.BackColor = Drawing.SystemColors.Control
            T8.BackColor = Drawing.SystemColors.Control
            frmTekst.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Karta_Wszystko switches the whole preview on or off. When it is on, each element follows its
    ''' own checkbox. Each label's position comes from its coordinate variables times 5, its font
    ''' from Font, Size and Styl, and its text from the matching text box T1 to T16.
    ''' </summary>
    Private Sub Pokaz_jak_wyglada_karta()
        ' A statement that fails here is skipped, such as a bad coordinate or font value. The
        ' other elements are still laid out and the form is still refreshed.
        On Error Resume Next
        If Karta_Wszystko.Checked = True Then
            If ch0.Checked = True Then
                Karta_foto.Visible = True
                ' Coordinates are scaled by 5 into pixels. For example, X0 = 12 and Y0 = 20 put
                ' the photo at (60, 100).
                Karta_foto.Location = New System.Drawing.Point(X0 * 5, Y0 * 5)
                ' The photo preview always has a fixed size of 105 by 140 pixels, whatever the
                ' stored settings are.
                Karta_foto.Size = New System.Drawing.Size(105, 140)
            Else
                Karta_foto.Visible = False
            End If
            If ch_T1_staly.Checked = True Then
                T1_tekst_staly.Visible = True
                T1_tekst_staly.Location = New System.Drawing.Point(X1 * 5, Y1 * 5)
                ' Any Styl value other than "Bold", including an empty one, gives Regular.
                If Styl1 = "Bold" Then Ustaw_czcionke(T1_tekst_staly, Font1, Size1, System.Drawing.FontStyle.Bold) Else Ustaw_czcionke(T1_tekst_staly, Font1, Size1, System.Drawing.FontStyle.Regular)
                ' The preview text is copied from T1 on every pass, so edits show up on the next
                ' timer tick.
                T1_tekst_staly.Text = T1.Text
            Else
                T1_tekst_staly.Visible = False
            End If
            If ch_T2_staly.Checked = True Then
                T2_tekst_staly.Visible = True
                T2_tekst_staly.Location = New System.Drawing.Point(X2 * 5, Y2 * 5)
                If Styl2 = "Bold" Then Ustaw_czcionke(T2_tekst_staly, Font2, Size2, System.Drawing.FontStyle.Bold) Else Ustaw_czcionke(T2_tekst_staly, Font2, Size2, System.Drawing.FontStyle.Regular)
                T2_tekst_staly.Text = T2.Text
            Else
                T2_tekst_staly.Visible = False
            End If
            If ch_T3_staly.Checked = True Then
                T3_tekst_staly.Visible = True
                T3_tekst_staly.Location = New System.Drawing.Point(X3 * 5, Y3 * 5)
                If Styl3 = "Bold" Then Ustaw_czcionke(T3_tekst_staly, Font3, Size3, System.Drawing.FontStyle.Bold) Else Ustaw_czcionke(T3_tekst_staly, Font3, Size3, System.Drawing.FontStyle.Regular)
                T3_tekst_staly.Text = T3.Text
            Else
                T3_tekst_staly.Visible = False
            End If
            If ch_T4_staly.Checked = True Then
                T4_tekst_staly.Visible = True
                T4_tekst_staly.Location = New System.Drawing.Point(X4 * 5, Y4 * 5)
                If Styl4 = "Bold" Then Ustaw_czcionke(T4_tekst_staly, Font4, Size4, System.Drawing.FontStyle.Bold) Else Ustaw_czcionke(T4_tekst_staly, Font4, Size4, System.Drawing.FontStyle.Regular)
                T4_tekst_staly.Text = T4.Text
            Else
                T4_tekst_staly.Visible = False
            End If
            If ch_T5_staly.Checked = True Then
                T5_tekst_staly.Visible = True
                T5_tekst_staly.Location = New System.Drawing.Point(X5 * 5, Y5 * 5)
                If Styl5 = "Bold" Then Ustaw_czcionke(T5_tekst_staly, Font5, Size5, System.Drawing.FontStyle.Bold) Else Ustaw_czcionke(T5_tekst_staly, Font5, Size5, System.Drawing.FontStyle.Regular)
                T5_tekst_staly.Text = T5.Text
            Else
                T5_tekst_staly.Visible = False
            End If
            If ch_T6_staly.Checked = True Then
                T6_tekst_staly.Visible = True
                T6_tekst_staly.Location = New System.Drawing.Point(X6 * 5, Y6 * 5)
                If Styl6 = "Bold" Then Ustaw_czcionke(T6_tekst_staly, Font6, Size6, System.Drawing.FontStyle.Bold) Else Ustaw_czcionke(T6_tekst_staly, Font6, Size6, System.Drawing.FontStyle.Regular)
                T6_tekst_staly.Text = T6.Text
            Else
                T6_tekst_staly.Visible = False
            End If
            If ch_T7_staly.Checked = True Then
                T7_tekst_staly.Visible = True
                T7_tekst_staly.Location = New System.Drawing.Point(X7 * 5, Y7 * 5)
                If Styl7 = "Bold" Then Ustaw_czcionke(T7_tekst_staly, Font7, Size7, System.Drawing.FontStyle.Bold) Else Ustaw_czcionke(T7_tekst_staly, Font7, Size7, System.Drawing.FontStyle.Regular)
                T7_tekst_staly.Text = T7.Text
            Else
                T7_tekst_staly.Visible = False
            End If
            If ch_T8_staly.Checked = True Then
                T8_tekst_staly.Visible = True
                T8_tekst_staly.Location = New System.Drawing.Point(X8 * 5, Y8 * 5)
                If Styl8 = "Bold" Then Ustaw_czcionke(T8_tekst_staly, Font8, Size8, System.Drawing.FontStyle.Bold) Else Ustaw_czcionke(T8_tekst_staly, Font8, Size8, System.Drawing.FontStyle.Regular)
                T8_tekst_staly.Text = T8.Text
            Else
                T8_tekst_staly.Visible = False
            End If

            ' Labels 9 to 16 follow the same steps as 1 to 8, but each is switched on by its own
            ' ch_T9_baza to ch_T16_baza checkbox.
            If ch_T9_baza.Checked = True Then
                T9_tekst_z_bazy.Visible = True
                ' For example, X9 = 30 and Y9 = 7 place this label at (150, 35).
                T9_tekst_z_bazy.Location = New System.Drawing.Point(X9 * 5, Y9 * 5)
                If Styl9 = "Bold" Then Ustaw_czcionke(T9_tekst_z_bazy, Font9, Size9, System.Drawing.FontStyle.Bold) Else Ustaw_czcionke(T9_tekst_z_bazy, Font9, Size9, System.Drawing.FontStyle.Regular)
                T9_tekst_z_bazy.Text = T9.Text
            Else
                T9_tekst_z_bazy.Visible = False
            End If
            If ch_T10_baza.Checked = True Then
                T10_tekst_z_bazy.Visible = True
                T10_tekst_z_bazy.Location = New System.Drawing.Point(X10 * 5, Y10 * 5)
                If Styl10 = "Bold" Then Ustaw_czcionke(T10_tekst_z_bazy, Font10, Size10, System.Drawing.FontStyle.Bold) Else Ustaw_czcionke(T10_tekst_z_bazy, Font10, Size10, System.Drawing.FontStyle.Regular)
                T10_tekst_z_bazy.Text = T10.Text
            Else
                T10_tekst_z_bazy.Visible = False
            End If
            If ch_T11_baza.Checked = True Then
                T11_tekst_z_bazy.Visible = True
                T11_tekst_z_bazy.Location = New System.Drawing.Point(X11 * 5, Y11 * 5)
                If Styl11 = "Bold" Then Ustaw_czcionke(T11_tekst_z_bazy, Font11, Size11, System.Drawing.FontStyle.Bold) Else Ustaw_czcionke(T11_tekst_z_bazy, Font11, Size11, System.Drawing.FontStyle.Regular)
                T11_tekst_z_bazy.Text = T11.Text
            Else
                T11_tekst_z_bazy.Visible = False
            End If
            If ch_T12_baza.Checked = True Then
                T12_tekst_z_bazy.Visible = True
                T12_tekst_z_bazy.Location = New System.Drawing.Point(X12 * 5, Y12 * 5)
                If Styl12 = "Bold" Then Ustaw_czcionke(T12_tekst_z_bazy, Font12, Size12, System.Drawing.FontStyle.Bold) Else Ustaw_czcionke(T12_tekst_z_bazy, Font12, Size12, System.Drawing.FontStyle.Regular)
                T12_tekst_z_bazy.Text = T12.Text
            Else
                T12_tekst_z_bazy.Visible = False
            End If
            If ch_T13_baza.Checked = True Then
                T13_tekst_z_bazy.Visible = True
                T13_tekst_z_bazy.Location = New System.Drawing.Point(X13 * 5, Y13 * 5)
                If Styl13 = "Bold" Then Ustaw_czcionke(T13_tekst_z_bazy, Font13, Size13, System.Drawing.FontStyle.Bold) Else Ustaw_czcionke(T13_tekst_z_bazy, Font13, Size13, System.Drawing.FontStyle.Regular)
                T13_tekst_z_bazy.Text = T13.Text
            Else
                T13_tekst_z_bazy.Visible = False
            End If
            If ch_T14_baza.Checked = True Then
                T14_tekst_z_bazy.Visible = True
                T14_tekst_z_bazy.Location = New System.Drawing.Point(X14 * 5, Y14 * 5)
                If Styl14 = "Bold" Then Ustaw_czcionke(T14_tekst_z_bazy, Font14, Size14, System.Drawing.FontStyle.Bold) Else Ustaw_czcionke(T14_tekst_z_bazy, Font14, Size14, System.Drawing.FontStyle.Regular)
                T14_tekst_z_bazy.Text = T14.Text
            Else
                T14_tekst_z_bazy.Visible = False
            End If
            If ch_T15_baza.Checked = True Then
                T15_tekst_z_bazy.Visible = True
                T15_tekst_z_bazy.Location = New System.Drawing.Point(X15 * 5, Y15 * 5)
                If Styl15 = "Bold" Then Ustaw_czcionke(T15_tekst_z_bazy, Font15, Size15, System.Drawing.FontStyle.Bold) Else Ustaw_czcionke(T15_tekst_z_bazy, Font15, Size15, System.Drawing.FontStyle.Regular)
                T15_tekst_z_bazy.Text = T15.Text
            Else
                T15_tekst_z_bazy.Visible = False
            End If
            If ch_T16_baza.Checked = True Then
                T16_tekst_z_bazy.Visible = True
                T16_tekst_z_bazy.Location = New System.Drawing.Point(X16 * 5, Y16 * 5)
                If Styl16 = "Bold" Then Ustaw_czcionke(T16_tekst_z_bazy, Font16, Size16, System.Drawing.FontStyle.Bold) Else Ustaw_czcionke(T16_tekst_z_bazy, Font16, Size16, System.Drawing.FontStyle.Regular)
                T16_tekst_z_bazy.Text = T16.Text
            Else
                T16_tekst_z_bazy.Visible = False
            End If
        Else
            ' With Karta_Wszystko unchecked, all seventeen preview elements are hidden, whatever
            ' their own checkboxes say.
            Karta_foto.Visible = False
            T1_tekst_staly.Visible = False
            T2_tekst_staly.Visible = False
            T3_tekst_staly.Visible = False
            T4_tekst_staly.Visible = False
            T5_tekst_staly.Visible = False
            T6_tekst_staly.Visible = False
            T7_tekst_staly.Visible = False
            T8_tekst_staly.Visible = False
            T9_tekst_z_bazy.Visible = False
            T10_tekst_z_bazy.Visible = False
            T11_tekst_z_bazy.Visible = False
            T12_tekst_z_bazy.Visible = False
            T13_tekst_z_bazy.Visible = False
            T14_tekst_z_bazy.Visible = False
            T15_tekst_z_bazy.Visible = False
            T16_tekst_z_bazy.Visible = False
        End If
        ' Refresh repaints the form immediately instead of waiting for the next paint message.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Each tick rebuilds the preview from the current checkboxes, text boxes and shared variables.
    ''' Because of this, values changed elsewhere, such as after a reload, appear without an
    ''' explicit call.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        On Error Resume Next
        Pokaz_jak_wyglada_karta()
        Me.Refresh()
    End Sub

End Class
End Namespace
