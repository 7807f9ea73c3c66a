' Configuration-form helpers for the card reader and for housekeeping: converting a hex pair to a
' bit string, validating a four-digit code, adding a column to the zaloga table, clearing stored
' server settings, deleting one year of reports, and keeping the reader's COM port list in step
' with the system. Most methods start with On Error Resume Next, so a failing statement is skipped
' and execution continues with the next one. The port list reads RodzajCzytnika and PortCz, which
' are set outside this file.
Imports System.Drawing.Printing
Imports System.IO.Ports
Namespace RCP
Partial Public Class Konfiguracja
    Inherits System.Windows.Forms.Form

#Region "Deklaracja zmiennych"

#End Region

    ''' <summary>
    ''' Each of the two characters is mapped to four binary digits and the two groups are joined,
    ''' e.g. "3C" gives "0011" &amp; "1100" = "00111100". Only the characters 0-9 and uppercase A-F
    ''' match a branch.
    ''' </summary>
    Public Function Przeksztalcenie_Hex_na_Bity(ByVal Bajt)
        On Error Resume Next
        Dim ByteString As String = "00000000"
        ' Short input is padded on the left. Empty input becomes "00" ("00000000"), and "A"
        ' becomes "0A" ("00001010").
        If Len(Bajt) = 0 Then Bajt = "00"
        If Len(Bajt) = 1 Then Bajt = "0" & Bajt
        ' If the first character matches no branch, the eight-zero default stays in place and four
        ' more digits are appended, so the result then has twelve characters.
        If Mid(Bajt, 1, 1) = "0" Then
            ByteString = "0000"
        ElseIf Mid(Bajt, 1, 1) = "1" Then
            ByteString = "0001"
        ElseIf Mid(Bajt, 1, 1) = "2" Then
            ByteString = "0010"
        ElseIf Mid(Bajt, 1, 1) = "3" Then
            ByteString = "0011"
        ElseIf Mid(Bajt, 1, 1) = "4" Then
            ByteString = "0100"
        ElseIf Mid(Bajt, 1, 1) = "5" Then
            ByteString = "0101"
        ElseIf Mid(Bajt, 1, 1) = "6" Then
            ByteString = "0110"
        ElseIf Mid(Bajt, 1, 1) = "7" Then
            ByteString = "0111"
        ElseIf Mid(Bajt, 1, 1) = "8" Then
            ByteString = "1000"
        ElseIf Mid(Bajt, 1, 1) = "9" Then
            ByteString = "1001"
        ElseIf Mid(Bajt, 1, 1) = "A" Then
            ByteString = "1010"
        ElseIf Mid(Bajt, 1, 1) = "B" Then
            ByteString = "1011"
        ElseIf Mid(Bajt, 1, 1) = "C" Then
            ByteString = "1100"
        ElseIf Mid(Bajt, 1, 1) = "D" Then
            ByteString = "1101"
        ElseIf Mid(Bajt, 1, 1) = "E" Then
            ByteString = "1110"
        ElseIf Mid(Bajt, 1, 1) = "F" Then
            ByteString = "1111"
        End If

        ' The second nibble is appended to the first, which keeps the high nibble on the left.
        If Mid(Bajt, 2, 1) = "0" Then
            ByteString &= "0000"
        ElseIf Mid(Bajt, 2, 1) = "1" Then
            ByteString &= "0001"
        ElseIf Mid(Bajt, 2, 1) = "2" Then
            ByteString &= "0010"
        ElseIf Mid(Bajt, 2, 1) = "3" Then
            ByteString &= "0011"
        ElseIf Mid(Bajt, 2, 1) = "4" Then
            ByteString &= "0100"
        ElseIf Mid(Bajt, 2, 1) = "5" Then
            ByteString &= "0101"
        ElseIf Mid(Bajt, 2, 1) = "6" Then
            ByteString &= "0110"
        ElseIf Mid(Bajt, 2, 1) = "7" Then
            ByteString &= "0111"
        ElseIf Mid(Bajt, 2, 1) = "8" Then
            ByteString &= "1000"
        ElseIf Mid(Bajt, 2, 1) = "9" Then
            ByteString &= "1001"
        ElseIf Mid(Bajt, 2, 1) = "A" Then
            ByteString &= "1010"
        ElseIf Mid(Bajt, 2, 1) = "B" Then
            ByteString &= "1011"
        ElseIf Mid(Bajt, 2, 1) = "C" Then
            ByteString &= "1100"
        ElseIf Mid(Bajt, 2, 1) = "D" Then
            ByteString &= "1101"
        ElseIf Mid(Bajt, 2, 1) = "E" Then
            ByteString &= "1110"
        ElseIf Mid(Bajt, 2, 1) = "F" Then
            ByteString &= "1111"
        End If

        Return ByteString
    End Function

    ''' <summary>
    ''' Only positions 1 to 4 are checked, and the first non-digit returns "err". Mid returns ""
    ''' past the end, so "123" gives "err", "12a4" fails at position 3, and "12345" gives "ok".
    ''' </summary>
    Public Function Sprawdzanie_kodu(ByVal KodPIN)
        On Error Resume Next
        If Mid(KodPIN, 1, 1) <> "0" And Mid(KodPIN, 1, 1) <> "1" And Mid(KodPIN, 1, 1) <> "2" And _
             Mid(KodPIN, 1, 1) <> "3" And Mid(KodPIN, 1, 1) <> "4" And Mid(KodPIN, 1, 1) <> "5" And _
             Mid(KodPIN, 1, 1) <> "6" And Mid(KodPIN, 1, 1) <> "7" And Mid(KodPIN, 1, 1) <> "8" _
             And Mid(KodPIN, 1, 1) <> "9" Then
            ' The result is assigned to the function name and then returned explicitly, which
            ' leaves the function at once.
            Sprawdzanie_kodu = "err"
            Return Sprawdzanie_kodu
        End If
        If Mid(KodPIN, 2, 1) <> "0" And Mid(KodPIN, 2, 1) <> "1" And Mid(KodPIN, 2, 1) <> "2" And _
                     Mid(KodPIN, 2, 1) <> "3" And Mid(KodPIN, 2, 1) <> "4" And Mid(KodPIN, 2, 1) <> "5" And _
                     Mid(KodPIN, 2, 1) <> "6" And Mid(KodPIN, 2, 1) <> "7" And Mid(KodPIN, 2, 1) <> "8" _
                     And Mid(KodPIN, 2, 1) <> "9" Then
            Sprawdzanie_kodu = "err"
            Return Sprawdzanie_kodu
        End If
        If Mid(KodPIN, 3, 1) <> "0" And Mid(KodPIN, 3, 1) <> "1" And Mid(KodPIN, 3, 1) <> "2" And _
              Mid(KodPIN, 3, 1) <> "3" And Mid(KodPIN, 3, 1) <> "4" And Mid(KodPIN, 3, 1) <> "5" And _
              Mid(KodPIN, 3, 1) <> "6" And Mid(KodPIN, 3, 1) <> "7" And Mid(KodPIN, 3, 1) <> "8" _
              And Mid(KodPIN, 3, 1) <> "9" Then
            Sprawdzanie_kodu = "err"
            Return Sprawdzanie_kodu
        End If
        If Mid(KodPIN, 4, 1) <> "0" And Mid(KodPIN, 4, 1) <> "1" And Mid(KodPIN, 4, 1) <> "2" And _
            Mid(KodPIN, 4, 1) <> "3" And Mid(KodPIN, 4, 1) <> "4" And Mid(KodPIN, 4, 1) <> "5" And _
            Mid(KodPIN, 4, 1) <> "6" And Mid(KodPIN, 4, 1) <> "7" And Mid(KodPIN, 4, 1) <> "8" _
            And Mid(KodPIN, 4, 1) <> "9" Then
            Sprawdzanie_kodu = "err"
            Return Sprawdzanie_kodu
        End If
        Sprawdzanie_kodu = "ok"
        Return Sprawdzanie_kodu
    End Function

    ''' <summary>
    ''' The new column is named "L" plus the first cell of the last row of the Parametr grid. A
    ''' value of 7 produces column [L7] NVarChar(8) NULL.
    ''' </summary>
    Private Sub Dodawanie_linii_do_pliku_zaloga()
        On Error Resume Next
        Dim adoConnection As ADODB.Connection
        Dim Test As String = "0"
        Test = "L" & Parametr.Rows(Parametr.RowCount - 1).Cells(0).Value
        adoConnection = New ADODB.Connection
        adoConnection = New ADODB.Connection
        ' If the column already exists or the open fails, the error is skipped and Close still
        ' runs.
        adoConnection.Open(string_bazy)
        ' Doubling "]" keeps the bracketed column name a single identifier.
        adoConnection.Execute("ALTER TABLE zaloga ADD [" & Replace(Test, "]", "]]") & "] NVarChar(8) NULL")
        adoConnection.Close()
    End Sub

    Private Sub Klawisz_usun_nazwe_serwera_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_usun_nazwe_serwera.Click
        On Error Resume Next
        ' Both values are overwritten with empty strings rather than removed.
        SaveSetting("Zalvanix", "Properties", "zalvanixSerwer", "")
        SaveSetting("Zalvanix", "Properties", "zalvanixSQL", "")
        MsgBox("Nazwa serwera została usunięta", MsgBoxStyle.Information, "Zalvanix")
    End Sub

#Region "Kasowanie raportów"

    ''' <summary>
    ''' The year check tests only that the text has four characters; it does not test for digits.
    ''' Nothing is deleted unless the user answers Yes.
    ''' </summary>
    Private Sub Klawisz_Usun_raporty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Usun_raporty.Click
        On Error Resume Next
        If Len(txt_raporty_rok.Text) <> 4 Then
            MsgBox("proszę wpisać rok", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        Dim Odp As Integer = 0
        Odp = MsgBox("Czy chcesz usunąć dane z roku: " & txt_raporty_rok.Text, MsgBoxStyle.YesNo, "Zalvanix")
        If Odp = vbYes Then
        Else
            Exit Sub
        End If

        ' LIKE 'YYYY%' matches rows whose Data text begins with the year. Single quotes are
        ' doubled so the year stays inside the literal.
        Dim Zapytanie As String = "SELECT * FROM Fil2010 WHERE [Data] LIKE '" & Replace(txt_raporty_rok.Text, "'", "''") & "%' ORDER By Lp"
        Dim adoConnection As ADODB.Connection
        adoConnection = New ADODB.Connection
        adoConnection.Open(string_bazy)
        Dim Raporty As ADODB.Recordset
        Raporty = New ADODB.Recordset
        Raporty.ActiveConnection = adoConnection
        ' In ADO, cursor type 3 is static and lock type 3 is optimistic. The static cursor is what
        ' lets RecordCount give a usable total for the progress bar.
        Raporty.Open(Zapytanie, adoConnection, 3, 3)
        ' The maximum is the row count plus 2, so i never exceeds it. With 5 rows, Maximum is 7
        ' and the bar moves from 1 to 5.
        Me.Tasma.Maximum = Raporty.RecordCount + 2
        Tasma.Value() = 0
        Dim i As Integer = 0
        While Not Raporty.EOF
            i = i + 1
            Tasma.Value() = i
            ' The current row is deleted first, then the cursor advances to the next one.
            Raporty.Delete()
            Raporty.MoveNext()
        End While
        Raporty.Close()
        adoConnection.Close()
        MsgBox("Raporty zostały usunięte", MsgBoxStyle.Information, "Zalvanix")
        ' The bar is reset only after the confirmation message is closed.
        Me.Tasma.Value = 0
    End Sub

#End Region

#Region "Czytnik kart"

    Private Sub CzKart_USB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CzKart_USB.CheckedChanged
        ' Choosing the USB reader lets the user pick a COM port.
        Me.cboPortCz.Enabled = True
    End Sub

    Private Sub CzKart_BRAK_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CzKart_BRAK.CheckedChanged
        ' With no reader selected, the port choice is locked.
        Me.cboPortCz.Enabled = False
    End Sub

#End Region

#Region "Para Szeregowa"

#Region "Aktualizacja listy ComPortów"

    ''' <summary>
    ''' The combo list is rebuilt only when the system's port names differ from its items. The
    ''' comparison is by position, so the same ports in a different order also trigger a rebuild.
    ''' </summary>
    Private Sub ListaDostepnychPortowCom()
        Dim x As Integer = 0
        Dim find As Boolean = False
        Dim s As String
        ' Najpierw sprawdzam czy lista portów na liście rozwijanej oraz w systemie są tożsame
        ' Ta część procedury sprawdza czy liczba portów jest taka sama
        If Me.cboPortCz.Items.Count = System.IO.Ports.SerialPort.GetPortNames.Length Then
            ' gdy liczba portów jest taka sama sprawdzam czy porty są takie same
            For Each s In SerialPort.GetPortNames()
                ' A count match is required before this point, so x stays within the combo's item
                ' range.
                If Me.cboPortCz.Items(x).Equals(s) = False Then find = True
                x += 1
            Next
        Else
            find = True
        End If
        ' Gdy potrzebuje dane uaktualnić, to to robię
        If find = False Then Exit Sub

        ' After a rebuild, the first port is selected. RodzajCzytnika "0" then blanks the text,
        ' and "3" shows the stored PortCz; any other value keeps the first port.
        Me.cboPortCz.Items.Clear()
        'pobierz nazwy portów
        For Each s In SerialPort.GetPortNames()
            'dodaj port do Me.cboPortCz.Items
            Me.cboPortCz.Items.Add(s)
        Next
        ' Ta linia jest korygująca zanim pojawią się porty
        If Me.cboPortCz.Items.Count > 0 Then Me.cboPortCz.SelectedIndex = 0
        ' jeśli 0 odpada sprawdzanie
        If RodzajCzytnika = "0" Then
            Me.cboPortCz.Text = ""
        ElseIf RodzajCzytnika = "3" Then
            ' ustawia pozycję wg pliku. czyli po włączeniu pokazuje to co było w pliku
            Me.cboPortCz.Text = PortCz
        End If
    End Sub

#End Region

#End Region


End Class
End Namespace
