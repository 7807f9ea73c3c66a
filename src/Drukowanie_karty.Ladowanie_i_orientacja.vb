' Builds an on-screen preview of an ID card before printing. On load it resets the card's images
' and text boxes and fills the data boxes from the Druk_karty_ values. It then lists the
' background files, reads the print settings, loads the photo and background, and shows the card.
' Drukowanie_poziome and Drukowanie_pionowe set the preview size, background and position strings
' for landscape or portrait, and the orientation checkboxes call them again.
Namespace RCP
Partial Public Class Drukowanie_karty
    Inherits System.Windows.Forms.Form

    Private Sub Drukowanie_karty_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' With this, a failing step such as a missing photo or background file is skipped, and
        ' loading goes on to the next line.
        On Error Resume Next
        ' The landscape layout is applied before the print settings are read, so landscape is the
        ' starting point for every load.
        Drukowanie_poziome()

        Karta_foto.Image = Nothing
        ' The old background is held, detached and then disposed, so its image object is released
        ' before a new one is loaded.
        Dim staryTlo As Drawing.Image = Karta_tlo.Image
        Karta_tlo.Image = Nothing
        If staryTlo IsNot Nothing Then staryTlo.Dispose()

        T1_tekst_staly.Text = ""
        T2_tekst_staly.Text = ""
        T3_tekst_staly.Text = ""
        T4_tekst_staly.Text = ""
        T5_tekst_staly.Text = ""
        T6_tekst_staly.Text = ""
        T7_tekst_staly.Text = ""
        T8_tekst_staly.Text = ""
        T9_tekst_z_bazy.Text = ""
        T10_tekst_z_bazy.Text = ""
        T11_tekst_z_bazy.Text = ""
        T12_tekst_z_bazy.Text = ""
        T13_tekst_z_bazy.Text = ""
        T14_tekst_z_bazy.Text = ""
        T15_tekst_z_bazy.Text = ""
        T16_tekst_z_bazy.Text = ""
        T1.Text = ""
        T2.Text = ""
        T3.Text = ""
        T4.Text = ""
        T5.Text = ""
        T6.Text = ""
        T7.Text = ""
        T8.Text = ""
        T9.Text = ""
        T10.Text = ""
        T11.Text = ""
        T12.Text = ""
        T13.Text = ""
        T14.Text = ""
        T15.Text = ""
        T16.Text = ""

        T9.Text = Druk_karty_Nazwisko
        T10.Text = Druk_karty_Imie
        T11.Text = Druk_karty_Dzial
        T12.Text = Druk_karty_Stanowisko
        T13.Text = Druk_karty_Karta
        T14.Text = Druk_karty_Wazna
        T15.Text = Druk_karty_Kod
        T16.Text = Druk_karty_Uwagi

        ' The + is evaluated before &, so a code of 25 gives 10000 + 25 = 10025 and the name
        ' "Z10025.jpg".
        NazwaZdjecia = "Z" & 10000 + Druk_karty_Kod & ".jpg"

        Dim DogWyst0 As String = Dir(FolderPlikow & "\TLO\*.*")
        ' The rows are cleared first, so loading the form again does not duplicate the list of
        ' background files.
        TabTlo.Rows.Clear()
        Do While DogWyst0 <> ""
            ' Dir gives bare file names; under Mono the whole literal name, so only the part
            ' after the last "\" is listed.
            TabTlo.Rows.Add(Mid(DogWyst0, InStrRev(DogWyst0, "\") + 1))
            DogWyst0 = Dir()
        Loop

        Wczytywanie_parametrow_drukowania()

        ' If this file is missing, the error is skipped and the photo box stays empty.
        Karta_foto.Image = Drawing.Image.FromFile(FolderPlikow & "\Foto\" & NazwaZdjecia)
        Karta_foto.Refresh()
        Me.Refresh()
        ' KolorTla names the background file inside the TLO folder.
        Karta_tlo.Image = CType(Drawing.Image.FromFile(FolderPlikow & "\TLO\" & KolorTla), Bitmap)
        If Karta_Wszystko.Checked = True Then
            Karta_foto.Visible = True
            ' When the photo exists, it is loaded again and the image it replaces is disposed.
            If My.Computer.FileSystem.FileExists(FolderPlikow & "\Foto\" & NazwaZdjecia) Then
                Dim staraFoto As Drawing.Image = Karta_foto.Image
                Karta_foto.Image = CType(System.Drawing.Image.FromFile(FolderPlikow & "\Foto\" & NazwaZdjecia), Bitmap)
                If staraFoto IsNot Nothing Then staraFoto.Dispose()
            End If
        Else
            ' When Karta_Wszystko is unchecked, the photo is hidden and its image is dropped.
            Karta_foto.Visible = False
            Karta_foto.Image = Nothing
        End If

        Pokaz_jak_wyglada_karta()

        Me.Refresh()
        ' The timer starts only after the preview has been built.
        Timer1.Enabled = True
    End Sub

    Private Sub Drukowanie_pionowe()
        On Error Resume Next

        ' The portrait sizes are the landscape sizes turned on their side.
        frmKarta.Size = New System.Drawing.Size(270, 427)
        Karta_tlo.Size = New System.Drawing.Size(257, 410)

        ' The coordinates change only when this background file exists; otherwise the earlier
        ' values stay.
        If My.Computer.FileSystem.FileExists(FolderPlikow & "\TLO\zalvanix_pionowe.jpg") Then
            Karta_tlo.Image = CType(Drawing.Image.FromFile(FolderPlikow & "\TLO\zalvanix_pionowe.jpg"), Bitmap)
            ' Positions are strings that use a comma as the decimal separator. A value of "1,00"
            ' appears on every field that is not placed elsewhere.
            X0 = "15,00" : Y0 = "35,00"
            X1 = "6,00" : Y1 = "18,00"
            X2 = "30,00" : Y2 = "18,00"
            X3 = "6,00" : Y3 = "21,00"
            X4 = "30,00" : Y4 = "21,00"
            X5 = "6,00" : Y5 = "24,00"
            X6 = "30,00" : Y6 = "24,00"
            X7 = "1,00" : Y7 = "1,00"
            X8 = "1,00" : Y8 = "1,00"
            X9 = "15,00" : Y9 = "66,00"
            X10 = "15,00" : Y10 = "70,00"
            X11 = "15,00" : Y11 = "75,00"
            X12 = "1,00" : Y12 = "1,00"
            X13 = "15,00" : Y13 = "80,00"
            X14 = "1,00" : Y14 = "1,00"
            X15 = "1,00" : Y15 = "1,00"
            X16 = "1,00" : Y16 = "1,00"
        End If

        Me.Refresh()
    End Sub

    Private Sub Drukowanie_poziome()
        On Error Resume Next

        frmKarta.Size = New System.Drawing.Size(427, 270)
        Karta_tlo.Size = New System.Drawing.Size(415, 251)

        ' Without this file, the previous background and coordinates are kept.
        If My.Computer.FileSystem.FileExists(FolderPlikow & "\TLO\zalvanix_poziome.jpg") Then
            Karta_tlo.Image = CType(Drawing.Image.FromFile(FolderPlikow & "\TLO\zalvanix_poziome.jpg"), Bitmap)
            X0 = "54,00" : Y0 = "12,00"
            X1 = "6,00" : Y1 = "3,00"
            X2 = "6,00" : Y2 = "6,00"
            X3 = "6,00" : Y3 = "9,00"
            X4 = "6,00" : Y4 = "12,00"
            X5 = "6,00" : Y5 = "15,00"
            X6 = "6,00" : Y6 = "18,00"
            X7 = "1,00" : Y7 = "1,00"
            X8 = "1,00" : Y8 = "1,00"
            X9 = "53,00" : Y9 = "42,00"
            X10 = "53,00" : Y10 = "45,50"
            X11 = "53,00" : Y11 = "49,00"
            X12 = "1,00" : Y12 = "1,00"
            X13 = "6,00" : Y13 = "49,00"
            X14 = "1,00" : Y14 = "1,00"
            X15 = "1,00" : Y15 = "1,00"
            X16 = "1,00" : Y16 = "1,00"
        End If

        Me.Refresh()
    End Sub

    Private Sub Karta_pozioma_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Karta_pozioma.CheckedChanged
        ' CheckedChanged fires on unchecking too, and this handler does not test Checked.
        Drukowanie_poziome()
    End Sub

    Private Sub Karta_pionowa_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Karta_pionowa.CheckedChanged
        Drukowanie_pionowe()
    End Sub

End Class
End Namespace
