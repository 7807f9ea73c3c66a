' Loads a chosen photo into a temporary file, lets the user rotate it and commit it to the photo
' folder, then prints a card with a background image, the photo and the enabled text lines. The
' photo moves between buttons only through FolderPlikow\tmp.jpg: loading writes it, rotating
' rewrites it, and saving copies it to Foto\NazwaZdjecia and deletes it. Printing relies on
' KolorTla, which TabTlo_Click sets. StartDrukuKarty attaches DrukujKarte to the PrintPage event
' and starts the print, and DrukujKarte lays everything out in millimetres. The settings button
' writes the checkbox states to consecutive rows of the foto table in a fixed order, and the
' handlers at the end load one text line's stored position and font into shared editing fields.
Namespace RCP
Partial Public Class Drukowanie_karty
    Inherits System.Windows.Forms.Form

    Private Sub Klawisz_Pobierz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Pobierz.Click
        ' Each failing statement is skipped. If the chosen file cannot be read, obraz stays
        ' Nothing, the preview is cleared and the Save call fails silently, so tmp.jpg keeps its
        ' previous content.
        On Error Resume Next
        ' The card preview is cleared so it does not show the previous photo while a new one is
        ' being chosen.
        Karta_foto.Image = Nothing
        Karta_foto.Refresh()
        Refresh()
        ' Klawisz_Pobierz_Koniec_Click disables this again.
        frmPobierz.Enabled = True
        ' The current directory is captured before the dialog opens so that ChDir can put it back
        ' afterwards.
        Dim FolderStartowy As String = My.Computer.FileSystem.CurrentDirectory
        ' The value stays "brak" when the dialog is cancelled, and the check below uses it to skip
        ' loading.
        Dim PlikWybrany As String = "brak"
        Refresh()
        Refresh()
        If Otworz_zdjecia.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            PlikWybrany = Otworz_zdjecia.FileName
        End If
        ChDir(FolderStartowy) ' przywracam folder startowy
        If PlikWybrany <> "brak" Then
            ' Copying into a new Bitmap and disposing the loaded Image releases the lock GDI+
            ' keeps on a file opened with FromFile, so the source file is not held open.
            Dim plik As Image = Image.FromFile(PlikWybrany)
            Dim obraz As New Bitmap(plik)
            plik.Dispose()
            Zdjecie.Image = obraz
            Refresh()
            ' Stored in BMP format under the name tmp.jpg; the rotate and save buttons read this
            ' exact path.
            obraz.Save(FolderPlikow & "\tmp.jpg", Imaging.ImageFormat.Bmp)
            Refresh()
        End If
    End Sub

    Private Sub Klawisz_Pobierz_Zdjecie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub Klawisz_obracanie_zdjecia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_obracanie_zdjecia.Click
        On Error Resume Next
        ' Working from tmp.jpg rather than the preview makes each click rotate the last saved
        ' state by another 90 degrees, so four clicks bring the photo back to its original
        ' orientation.
        Dim plik As Image = Image.FromFile(FolderPlikow & "\tmp.jpg")
        Dim obraz As New Bitmap(plik)
        ' The loaded image is disposed before Save because the file cannot be overwritten while
        ' GDI+ still holds it open.
        plik.Dispose()
        Me.Zdjecie.Image = obraz
        obraz.RotateFlip(RotateFlipType.Rotate90FlipNone) ' obracanie obrazu
        obraz.Save(FolderPlikow & "\tmp.jpg", Imaging.ImageFormat.Bmp)
        Me.Zdjecie.Image = obraz

    End Sub

    Private Sub Klawisz_Pobierz_Zapisz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Pobierz_Zapisz.Click
        On Error Resume Next

        ' CopyFile below does not overwrite, so any previous photo with the same name must be gone
        ' first. Up to five passes are made, and the loop jumps to skopiuj as soon as the file is
        ' missing; for example, if the delete on pass 1 succeeds, pass 2 finds no file and jumps.
        For x = 1 To 5
            If My.Computer.FileSystem.FileExists(FolderPlikow & "\Foto\" & NazwaZdjecia) Then
                Sleep(500)
                My.Computer.FileSystem.DeleteFile(FolderPlikow & "\Foto\" & NazwaZdjecia)
                Refresh()
            Else
                GoTo skopiuj
            End If
        Next
        ' This is reached only when the file still existed at each of the five checks.
        MsgBox("nie można skasować poprzedniego zdjęcia" & vbNewLine & vbNewLine & "proszę usunąć plik C:\Zalvanix\Foto\" & NazwaZdjecia, MsgBoxStyle.Critical, "Zalvanix")
        Exit Sub
skopiuj:
        ' The temporary photo becomes the committed one that DrukujKarte and TabTlo_Click read.
        My.Computer.FileSystem.CopyFile(FolderPlikow & "\tmp.jpg", FolderPlikow & "\Foto\" & NazwaZdjecia)
        ' The preview holds a copy of this photo, so the file is not kept open.
        Dim plikFoto As Image = Bitmap.FromFile(FolderPlikow & "\Foto\" & NazwaZdjecia)
        Me.Karta_foto.Image = New Bitmap(plikFoto)
        plikFoto.Dispose()
        Karta_foto.Refresh()
        ' Once the file is gone, rotating has nothing to read until a photo is loaded again.
        My.Computer.FileSystem.DeleteFile(FolderPlikow & "\tmp.jpg") ' usuwanie pliku BMP

    End Sub

    Private Sub Klawisz_Pobierz_Koniec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Pobierz_Koniec.Click
        On Error Resume Next
        ' Together with the next line, this undoes what Klawisz_Pobierz_Click set up for choosing
        ' a photo.
        Zdjecie.Image = Nothing
        Me.frmPobierz.Enabled = False
    End Sub

    'druk karty
    Private Sub StartDrukuKarty()
        Dim NoweUstawieniaDrukarki As Boolean
        If Karta_pozioma.Checked = True Then ' pozioma
            NoweUstawieniaDrukarki = True
            ' The print dialog opens with its orientation matching the card layout the user
            ' selected.
            Me.PrintDialogKarta.PrinterSettings.DefaultPageSettings.Landscape = True
        Else ' pionowa
            NoweUstawieniaDrukarki = False
            Me.PrintDialogKarta.PrinterSettings.DefaultPageSettings.Landscape = False
        End If

        ' Only whole-document printing of one copy is offered, with no page ranges and no
        ' print-to-file.
        Me.PrintDialogKarta.AllowCurrentPage = False
        Me.PrintDialogKarta.AllowPrintToFile = False
        Me.PrintDialogKarta.AllowSelection = False
        Me.PrintDialogKarta.AllowSomePages = False
        Me.PrintDialogKarta.PrinterSettings.Copies = 1S
        ' Set to landscape whichever card orientation is chosen, unlike the dialog settings above.
        Me.PrintDocumentKarta.DefaultPageSettings.Landscape = True

        Try
            ' Removing the handler before adding it keeps DrukujKarte attached exactly once, so
            ' repeated prints do not draw the page twice. RemoveHandler does nothing when no
            ' handler is attached.
            RemoveHandler Me.PrintDocumentKarta.PrintPage, AddressOf Me.DrukujKarte
            AddHandler Me.PrintDocumentKarta.PrintPage, New Printing.PrintPageEventHandler(AddressOf Me.DrukujKarte)
            ' The flag is reused to hold whether the user confirmed the dialog, and a cancel
            ' leaves without printing.
            NoweUstawieniaDrukarki = (Me.PrintDialogKarta.ShowDialog = System.Windows.Forms.DialogResult.OK)
            If NoweUstawieniaDrukarki Then
                ' The chosen printer is copied onto the document before Print, which raises
                ' PrintPage and so runs DrukujKarte.
                Me.PrintDocumentKarta.PrinterSettings = Me.PrintDialogKarta.PrinterSettings
                Me.PrintDocumentKarta.Print()
            Else
                Exit Sub
            End If
        Catch
            ' Exceptions from showing the dialog or starting the print land here. Errors inside
            ' DrukujKarte are skipped by its own On Error and do not reach this point.
            MsgBox("Błąd drukowania", MsgBoxStyle.Critical, "Zalvanix")
        End Try
    End Sub

    ''' <summary>
    ''' Handles the PrintPage event for a single card: first the background, then, unless only the
    ''' background is wanted, the photo and each checked text line.
    ''' </summary>
    Private Sub DrukujKarte(ByVal sender As Object, ByVal ev As Printing.PrintPageEventArgs)
        On Error Resume Next
        ' From here on, all coordinates, including X0/Y0 and the text positions, are in
        ' millimetres. Font sizes stay in points because the Font constructors used below default
        ' to GraphicsUnit.Point.
        ev.Graphics.PageUnit = GraphicsUnit.Millimeter
        Dim P0 As Point
        Dim P1 As Point
        Dim P2 As Point
        Dim Plg As Point()
        '------------------------------------------------- tło
        If Karta_pozioma.Checked = True Then
            'pozioma
            'punkt"0"
            P0.X = 1
            P0.Y = 2
            'punkt"1"
            P1.X = 84
            P1.Y = 2
            'punkt"2"
            P2.X = 1
            P2.Y = 53
            ' The three points give the upper-left, upper-right and lower-left corners of the
            ' destination, so the landscape background spans x 1 to 84 and y 2 to 53, which is 83
            ' by 51 mm.
            Plg = New Point() {P0, P1, P2}
            Dim tlo As Image = Bitmap.FromFile(FolderPlikow & "\TLO\" & KolorTla)
            ev.Graphics.DrawImage(tlo, Plg)
            tlo.Dispose()
        Else
            'pionowa
            'punkt"0"
            P0.X = 2
            P0.Y = 1
            'punkt"1"
            P1.X = 53
            P1.Y = 1
            'punkt"2"
            P2.X = 2
            P2.Y = 84
            ' The portrait card uses the same rectangle turned on its side, 51 by 83 mm. The image
            ' is stretched to fit, not rotated, so one background file serves both layouts.
            Plg = New Point() {P0, P1, P2}
            Dim tlo As Image = Bitmap.FromFile(FolderPlikow & "\TLO\" & KolorTla)
            ev.Graphics.DrawImage(tlo, Plg)
            ' Disposing right after drawing releases the background file for the next print or
            ' preview.
            tlo.Dispose()
        End If


        ' When only the background is wanted, nothing else is drawn on the card.
        If Karta_Tylko_tlo.Checked = True Then
            'zdjęcie, teksty pomijane
        Else
            ' The photo fills a 21 by 28 mm box with its top-left corner at (X0, Y0). For example,
            ' X0 = 5 and Y0 = 10 give the corners (5,10), (26,10) and (5,38).
            If ch0.Checked = True Then
                'zdjęcie
                'punkt"0"
                P0.X = X0
                P0.Y = Y0
                'punkt"1"
                P1.X = X0 + 21
                P1.Y = Y0
                'punkt"2"
                P2.X = X0
                P2.Y = Y0 + 28
                Plg = New Point() {P0, P1, P2}
                ' The committed file in Foto is read, not tmp.jpg, so a new photo appears on the
                ' card only after the save button has been pressed.
                Dim foto As Image = Bitmap.FromFile(FolderPlikow & "\Foto\" & NazwaZdjecia)
                ev.Graphics.DrawImage(foto, Plg)
                foto.Dispose()
            End If

            ' ----------------stałe
            If ch_T1_staly.Checked = True Then
                ' The style is compared as text: any value other than exactly "Bold" prints
                ' regular. Positions are in millimetres, and each new Font is disposed inside
                ' RysujTekst.
                If Styl1 = "Bold" Then
                    RysujTekst(ev.Graphics, T1.Text, New Font(Font1, Size1, FontStyle.Bold), X1, Y1)
                Else
                    RysujTekst(ev.Graphics, T1.Text, New Font(Font1, Size1, FontStyle.Regular), X1, Y1)
                End If
            End If
            If ch_T2_staly.Checked = True Then
                If Styl2 = "Bold" Then
                    RysujTekst(ev.Graphics, T2.Text, New Font(Font2, Size2, FontStyle.Bold), X2, Y2)
                Else
                    RysujTekst(ev.Graphics, T2.Text, New Font(Font2, Size2, FontStyle.Regular), X2, Y2)
                End If
            End If
            If ch_T3_staly.Checked = True Then
                If Styl3 = "Bold" Then
                    RysujTekst(ev.Graphics, T3.Text, New Font(Font3, Size3, FontStyle.Bold), X3, Y3)
                Else
                    RysujTekst(ev.Graphics, T3.Text, New Font(Font3, Size3, FontStyle.Regular), X3, Y3)
                End If
            End If
            If ch_T4_staly.Checked = True Then
                If Styl4 = "Bold" Then
                    RysujTekst(ev.Graphics, T4.Text, New Font(Font4, Size4, FontStyle.Bold), X4, Y4)
                Else
                    RysujTekst(ev.Graphics, T4.Text, New Font(Font4, Size4, FontStyle.Regular), X4, Y4)
                End If
            End If
            If ch_T5_staly.Checked = True Then
                If Styl5 = "Bold" Then
                    RysujTekst(ev.Graphics, T5.Text, New Font(Font5, Size5, FontStyle.Bold), X5, Y5)
                Else
                    RysujTekst(ev.Graphics, T5.Text, New Font(Font5, Size5, FontStyle.Regular), X5, Y5)
                End If
            End If
            If ch_T6_staly.Checked = True Then
                If Styl6 = "Bold" Then
                    RysujTekst(ev.Graphics, T6.Text, New Font(Font6, Size6, FontStyle.Bold), X6, Y6)
                Else
                    RysujTekst(ev.Graphics, T6.Text, New Font(Font6, Size6, FontStyle.Regular), X6, Y6)
                End If
            End If
            If ch_T7_staly.Checked = True Then
                If Styl7 = "Bold" Then
                    RysujTekst(ev.Graphics, T7.Text, New Font(Font7, Size7, FontStyle.Bold), X7, Y7)
                Else
                    RysujTekst(ev.Graphics, T7.Text, New Font(Font7, Size7, FontStyle.Regular), X7, Y7)
                End If
            End If
            If ch_T8_staly.Checked = True Then
                If Styl8 = "Bold" Then
                    RysujTekst(ev.Graphics, T8.Text, New Font(Font8, Size8, FontStyle.Bold), X8, Y8)
                Else
                    RysujTekst(ev.Graphics, T8.Text, New Font(Font8, Size8, FontStyle.Regular), X8, Y8)
                End If
            End If

            '-----------------------zmienne nazwa, numer itp....
            If ch_T9_baza.Checked = True Then
                ' Lines T9 to T16 are gated by the ch_T*_baza boxes instead of the _staly ones,
                ' but they are drawn the same way.
                If Styl9 = "Bold" Then
                    RysujTekst(ev.Graphics, T9.Text, New Font(Font9, Size9, FontStyle.Bold), X9, Y9)
                Else
                    RysujTekst(ev.Graphics, T9.Text, New Font(Font9, Size9, FontStyle.Regular), X9, Y9)
                End If
            End If
            If ch_T10_baza.Checked = True Then
                If Styl10 = "Bold" Then
                    RysujTekst(ev.Graphics, T10.Text, New Font(Font10, Size10, FontStyle.Bold), X10, Y10)
                Else
                    RysujTekst(ev.Graphics, T10.Text, New Font(Font10, Size10, FontStyle.Regular), X10, Y10)
                End If
            End If
            If ch_T11_baza.Checked = True Then
                If Styl11 = "Bold" Then
                    RysujTekst(ev.Graphics, T11.Text, New Font(Font11, Size11, FontStyle.Bold), X11, Y11)
                Else
                    RysujTekst(ev.Graphics, T11.Text, New Font(Font11, Size11, FontStyle.Regular), X11, Y11)
                End If
            End If
            If ch_T12_baza.Checked = True Then
                If Styl12 = "Bold" Then
                    RysujTekst(ev.Graphics, T12.Text, New Font(Font12, Size12, FontStyle.Bold), X12, Y12)
                Else
                    RysujTekst(ev.Graphics, T12.Text, New Font(Font12, Size12, FontStyle.Regular), X12, Y12)
                End If
            End If
            If ch_T13_baza.Checked = True Then
                If Styl13 = "Bold" Then
                    RysujTekst(ev.Graphics, T13.Text, New Font(Font13, Size13, FontStyle.Bold), X13, Y13)
                Else
                    RysujTekst(ev.Graphics, T13.Text, New Font(Font13, Size13, FontStyle.Regular), X13, Y13)
                End If
            End If
            If ch_T14_baza.Checked = True Then
                If Styl14 = "Bold" Then
                    RysujTekst(ev.Graphics, T14.Text, New Font(Font14, Size14, FontStyle.Bold), X14, Y14)
                Else
                    RysujTekst(ev.Graphics, T14.Text, New Font(Font14, Size14, FontStyle.Regular), X14, Y14)
                End If
            End If
            If ch_T15_baza.Checked = True Then
                If Styl15 = "Bold" Then
                    RysujTekst(ev.Graphics, T15.Text, New Font(Font15, Size15, FontStyle.Bold), X15, Y15)
                Else
                    RysujTekst(ev.Graphics, T15.Text, New Font(Font15, Size15, FontStyle.Regular), X15, Y15)
                End If
            End If
            If ch_T16_baza.Checked = True Then
                If Styl16 = "Bold" Then
                    RysujTekst(ev.Graphics, T16.Text, New Font(Font16, Size16, FontStyle.Bold), X16, Y16)
                Else
                    RysujTekst(ev.Graphics, T16.Text, New Font(Font16, Size16, FontStyle.Regular), X16, Y16)
                End If
            End If


        End If
        ' Each print job produces exactly one page.
        ev.HasMorePages = False
    End Sub

    ''' <summary>
    ''' Draws the text in black with its top-left corner at (x, y) in the current page units. It
    ''' takes ownership of the font and disposes it even if DrawString throws, so callers must pass
    ''' a fresh Font each time.
    ''' </summary>
    Private Sub RysujTekst(ByVal g As Graphics, ByVal tekst As String, ByVal czcionka As Font, ByVal x As Single, ByVal y As Single)
        Try
            g.DrawString(tekst, czcionka, Brushes.Black, x, y)
        Finally
            czcionka.Dispose()
        End Try
    End Sub

    Private Sub Klawisz_Drukuj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Drukuj.Click
        On Error Resume Next
        ' Len returns 0 for both an empty string and Nothing, so printing is blocked until a
        ' background has been picked in TabTlo.
        If Len(KolorTla) < 1 Then
            MsgBox("Proszę wybrać kolor tła", MsgBoxStyle.Critical, "Zalvanix")
        Else
            ' This undoes the yellow selection highlight that TabTlo_Click applies.
            TabTlo.RowsDefaultCellStyle.SelectionBackColor = Color.White ' przywracanie pierwotnego koloru zaznaczonego kolumny
            StartDrukuKarty()
        End If
    End Sub

    Private Sub Klawisz_Koniec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Koniec.Click
        On Error Resume Next
        Timer1.Enabled = False
        ' If tmp.jpg does not exist, Kill fails and On Error skips it, so closing still happens.
        Kill(FolderPlikow & "\tmp.jpg") ' skasowanie pliku w tymczasowego foldera
        Me.Close()
    End Sub

    Private Sub Klawisz_Dane_Czcionka_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Dane_Czcionka.Click
        On Error Resume Next
        ' Only the font name, size and Bold flag are kept, matching the printing code, which knows
        ' only "Bold" and "Regular". Italic and underline choices are dropped.
        If Czcionka.ShowDialog() = Windows.Forms.DialogResult.OK Then
            DaneFont.Text = Czcionka.Font.Name
            DaneSize.Text = Czcionka.Font.Size

            If Czcionka.Font.Bold = True Then
                DaneStyl.Text = "Bold"
            Else
                DaneStyl.Text = "Regular"
            End If
        Else
            'przywracanie tła pozostałych zmiennych tekstowych
            T9.BackColor = SystemColors.Control
            T10.BackColor = SystemColors.Control
            T11.BackColor = SystemColors.Control
            T12.BackColor = SystemColors.Control
            T13.BackColor = SystemColors.Control
            T14.BackColor = SystemColors.Control
            T15.BackColor = SystemColors.Control
            T16.BackColor = SystemColors.Control

            frmDane.Visible = False 'ukrywanie frame tekstu po zakończeniu 
        End If
    End Sub

    ''' <summary>
    ''' Rows of the foto table are updated in the order the query returns them. The first row gets
    ''' the photo state and the card orientation, and the next sixteen get the states for T1 to T16.
    ''' The table must therefore hold at least seventeen rows in that order.
    ''' </summary>
    Private Sub Klawisz_Zapisz_ustawienia_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Zapisz_ustawienia.Click
        On Error Resume Next
        Dim conn As New ADODB.Connection
        conn.Open(string_bazy)
        Dim rs1 As New ADODB.Recordset
        rs1.ActiveConnection = conn
        Dim nn As String = "SELECT * FROM foto"
        ' A static cursor with optimistic locking allows editing. Moving to another row with
        ' MoveNext saves the pending change on the current row.
        rs1.Open(nn, conn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        If ch0.Checked = True Then
            ' States are stored as the strings "1" and "0", not as numbers.
            rs1.Fields("Stan").Value = "1"
        Else
            rs1.Fields("Stan").Value = "0"
        End If
        If Karta_pozioma.Checked = True Then
            rs1.Fields("Styl").Value = "pozioma"
        Else
            rs1.Fields("Styl").Value = "pionowa"
        End If
        rs1.MoveNext()

        If ch_T1_staly.Checked = True Then
            rs1.Fields("Stan").Value = "1"
        Else
            rs1.Fields("Stan").Value = "0"
        End If
        rs1.MoveNext()

        If ch_T2_staly.Checked = True Then
            rs1.Fields("Stan").Value = "1"
        Else
            rs1.Fields("Stan").Value = "0"
        End If
        rs1.MoveNext()

        If ch_T3_staly.Checked = True Then
            rs1.Fields("Stan").Value = "1"
        Else
            rs1.Fields("Stan").Value = "0"
        End If
        rs1.MoveNext()

        If ch_T4_staly.Checked = True Then
            rs1.Fields("Stan").Value = "1"
        Else
            rs1.Fields("Stan").Value = "0"
        End If
        rs1.MoveNext()

        If ch_T5_staly.Checked = True Then
            rs1.Fields("Stan").Value = "1"
        Else
            rs1.Fields("Stan").Value = "0"
        End If
        rs1.MoveNext()

        If ch_T6_staly.Checked = True Then
            rs1.Fields("Stan").Value = "1"
        Else
            rs1.Fields("Stan").Value = "0"
        End If
        rs1.MoveNext()

        If ch_T7_staly.Checked = True Then
            rs1.Fields("Stan").Value = "1"
        Else
            rs1.Fields("Stan").Value = "0"
        End If
        rs1.MoveNext()

        If ch_T8_staly.Checked = True Then
            rs1.Fields("Stan").Value = "1"
        Else
            rs1.Fields("Stan").Value = "0"
        End If
        rs1.MoveNext()

        If ch_T9_baza.Checked = True Then
            rs1.Fields("Stan").Value = "1"
        Else
            rs1.Fields("Stan").Value = "0"
        End If
        rs1.MoveNext()

        If ch_T10_baza.Checked = True Then
            rs1.Fields("Stan").Value = "1"
        Else
            rs1.Fields("Stan").Value = "0"
        End If
        rs1.MoveNext()

        If ch_T11_baza.Checked = True Then
            rs1.Fields("Stan").Value = "1"
        Else
            rs1.Fields("Stan").Value = "0"
        End If
        rs1.MoveNext()

        If ch_T12_baza.Checked = True Then
            rs1.Fields("Stan").Value = "1"
        Else
            rs1.Fields("Stan").Value = "0"
        End If
        rs1.MoveNext()

        If ch_T13_baza.Checked = True Then
            rs1.Fields("Stan").Value = "1"
        Else
            rs1.Fields("Stan").Value = "0"
        End If
        rs1.MoveNext()

        If ch_T14_baza.Checked = True Then
            rs1.Fields("Stan").Value = "1"
        Else
            rs1.Fields("Stan").Value = "0"
        End If
        rs1.MoveNext()

        If ch_T15_baza.Checked = True Then
            rs1.Fields("Stan").Value = "1"
        Else
            rs1.Fields("Stan").Value = "0"
        End If
        rs1.MoveNext()

        If ch_T16_baza.Checked = True Then
            rs1.Fields("Stan").Value = "1"
        Else
            rs1.Fields("Stan").Value = "0"
        End If
        ' The last row is left without a MoveNext, so it needs an explicit Update.
        rs1.Update()
        rs1.Close()
        conn.Close()
        MsgBox("Ustawienia zostały zapisane", MsgBoxStyle.Information, "Zalvanix")
    End Sub

    Private Sub TabTlo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabTlo.Click
        On Error Resume Next
        TabTlo.Enabled = True
        TabTlo.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow 'domyślnie zaznaczona kolumna ma kolor żółty
        TabTlo.RowsDefaultCellStyle.SelectionForeColor = Color.Black
        ' The file name comes from the Tlo column of the selected row and is stored in KolorTla,
        ' which DrukujKarte and Klawisz_Drukuj_Click both read.
        KolorTla = TabTlo.CurrentRow.Cells("Tlo").Value
        Karta_tlo.Image = CType(Image.FromFile(FolderPlikow & "\TLO\" & KolorTla), Bitmap)
        If Karta_Wszystko.Checked = True Then
            Karta_foto.Visible = True
            ' Dir returns an empty string when no file matches, so the photo preview is loaded
            ' only when a committed photo exists.
            If Len(Dir(FolderPlikow & "\Foto\" & NazwaZdjecia)) > 0 Then
                Karta_foto.Image = CType(Image.FromFile(FolderPlikow & "\Foto\" & NazwaZdjecia), Bitmap)
            End If
        Else
            Karta_foto.Visible = False
            Karta_foto.Image = Nothing
        End If
        Pokaz_jak_wyglada_karta()
        Refresh()
    End Sub

    ''' <summary>
    ''' Puts the stored X, Y, font name, size and style of the first text line into the shared
    ''' editing fields and marks T1 in yellow, so frmTekst edits this line. The handlers below do
    ''' the same for T2 to T6 with their own values.
    ''' </summary>
    Private Sub K1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles K1.Click
        On Error Resume Next
        Odznacz_teksty()
        Me.T1.BackColor = Color.Yellow
        frmTekst.Visible = True
        T1.ReadOnly = False
        T1.Enabled = True
        TextX.Text = X1 : TextY.Text = Y1
        TextFont.Text = Font1 : TextSize.Text = Size1
        TextStyl.Text = Styl1
    End Sub

    Private Sub K2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles K2.Click
        On Error Resume Next
        Odznacz_teksty()
        Me.T2.BackColor = Color.Yellow
        frmTekst.Visible = True
        T2.ReadOnly = False
        T2.Enabled = True
        TextX.Text = X2 : TextY.Text = Y2
        TextFont.Text = Font2 : TextSize.Text = Size2
        TextStyl.Text = Styl2
    End Sub

    Private Sub K3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles K3.Click
        On Error Resume Next
        Odznacz_teksty()
        Me.T3.BackColor = Color.Yellow
        frmTekst.Visible = True
        T3.ReadOnly = False
        T3.Enabled = True
        TextX.Text = X3 : TextY.Text = Y3
        TextFont.Text = Font3 : TextSize.Text = Size3
        TextStyl.Text = Styl3
    End Sub

    Private Sub K4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles K4.Click
        On Error Resume Next
        Odznacz_teksty()
        Me.T4.BackColor = Color.Yellow
        frmTekst.Visible = True
        T4.ReadOnly = False
        T4.Enabled = True
        TextX.Text = X4 : TextY.Text = Y4
        TextFont.Text = Font4 : TextSize.Text = Size4
        TextStyl.Text = Styl4
    End Sub

    Private Sub K5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles K5.Click
        On Error Resume Next
        Odznacz_teksty()
        Me.T5.BackColor = Color.Yellow
        frmTekst.Visible = True
        T5.ReadOnly = False
        T5.Enabled = True
        TextX.Text = X5 : TextY.Text = Y5
        TextFont.Text = Font5 : TextSize.Text = Size5
        TextStyl.Text = Styl5
    End Sub

    Private Sub K6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles K6.Click
        On Error Resume Next
        Odznacz_teksty()
        Me.T6.BackColor = Color.Yellow
        frmTekst.Visible = True
        T6.ReadOnly = False
        T6.Enabled = True
        TextX.Text = X6 : TextY.Text = Y6
        TextFont.Text = Font6 : TextSize.Text = Size6
        TextStyl.Text = Styl6
    End Sub
End Class
End Namespace
