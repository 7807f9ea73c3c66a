' Loads and searches the staff list, departments and recorders of this form from the database
' through ADODB. The Load handler hides or disables controls according to global flags and reads
' reader settings from the registry. It then enables a timer whose Tick fills the edit frame,
' department lists, staff grid and recorder grid. Each loading method opens its own connection
' from string_bazy, fills its control and closes the connection. Clicking a recorder row copies
' that row's values into shared variables. Every routine uses On Error Resume Next, so a failing
' statement is skipped and execution continues with the next one.
Imports ADODB

Namespace RCP
Partial Public Class Zaloga
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The data itself is not read here: enabling Timer_otwieranie_formy at the end moves loading
    ''' to the timer's Tick, which runs after Load has returned.
    ''' </summary>
    Private Sub Zaloga_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        If Blokada_Excel = "tak" Then
            Klawisz_Export.Visible = False
            Klawisz_Import.Visible = False
        End If
        Me.Refresh()
        TabelaZA.Rows.Clear()
        'poniszy fragment wczytoje zapamietane w rejestrze windowsa informacje na temat rodoajuy wykorzystywanego czytnika oraz numerow portu z jakiego korzysta program
        RodzajCzytnika = GetSetting(My.Application.Info.Title, "Properties", "RodzajCzytnika", "")
        ' Reader type "0" clears PortCz and "3" reads the stored port. Any other value, including
        ' the empty default, leaves PortCz as it was.
        If RodzajCzytnika = "0" Then
            PortCz = ""
        ElseIf RodzajCzytnika = "3" Then
            PortCz = GetSetting(My.Application.Info.Title, "Properties", "PortCz", "")
        End If
        ' In RCP_DEMO mode the card write and check buttons and both text fields are disabled, so
        ' no card operations can be started from this form.
        If Jaki_Rodzaj_programu = "RCP_DEMO" Then
            Klawisz_wpisz_karty.Enabled = False
            Klawisz_sprawdz_karty.Enabled = False
            Wpisywany_blad.Enabled = False
            Wpisywany_rekord.Enabled = False
        End If
        Timer_otwieranie_formy.Enabled = True

    End Sub

    Private Sub Timer_otwieranie_formy_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_otwieranie_formy.Tick
        On Error Resume Next
        ' The timer is switched off first so the loading runs once per enabling. The steps then
        ' run in order: edit frame, department combos, staff grid, recorder grid.
        Timer_otwieranie_formy.Enabled = False
        Czyszczenie_ramki_edycja()
        Wpisanie_nazwy_dzialow()
        Wpisanie_zaloga_wszyscy()
        Wpisywanie_tabeli_rejestratory()
    End Sub

    ''' <summary>
    ''' Only empties the three search fields. The grid keeps its current rows until the next search
    ''' or reload.
    ''' </summary>
    Private Sub Klawisz_Wyczysc_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Klawisz_Wyczysc.Click
        On Error Resume Next
        SzukajNazwisko.Text = ""
        SzukajNazwisko.Refresh()
        SzukajDzial.Text = ""
        SzukajDzial.Refresh()
        SzukajKodExportu.Text = ""
        SzukajKodExportu.Refresh()
    End Sub

    Private Sub Klawisz_Szukaj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Szukaj.Click
        Dim Adodb_polaczenie As ADODB.Connection
        Dim Adodb_rekordy As ADODB.Recordset
        Dim Komenda_sql As String
        Dim licznik_wierszy As Integer
        On Error Resume Next
        TabelaZA.Rows.Clear()
        TabelaZA.RowsDefaultCellStyle.SelectionBackColor = Color.White
        ' This placeholder is always replaced by one of the branches below or abandoned by Exit
        ' Sub.
        Komenda_sql = CStr(0)
        ' Surname and department take priority, and the export code is used only when both are
        ' empty. The surname is a prefix match because of the trailing %, so "Kow" finds
        ' "Kowalski". Department and export code have no wildcard and must match the whole value.
        ' Replace doubles apostrophes so a quote typed by the user stays inside the SQL literal.
        ' When all fields are empty, the grid was already cleared above and stays empty.
        If Len(SzukajNazwisko.Text) > 0 And Len(SzukajDzial.Text) = 0 Then
            Komenda_sql = "SELECT * FROM zaloga WHERE [Nazwisko] LIKE '" & Replace(SzukajNazwisko.Text, "'", "''") & "%' AND [RCP] = 'tak' ORDER BY Lp"
        ElseIf Len(SzukajNazwisko.Text) = 0 And Len(SzukajDzial.Text) > 0 Then
            Komenda_sql = "SELECT * FROM zaloga WHERE [Dzial] LIKE '" & Replace(SzukajDzial.Text, "'", "''") & "' AND [RCP] = 'tak' ORDER BY Lp"
        ElseIf Len(SzukajNazwisko.Text) > 0 And Len(SzukajDzial.Text) > 0 Then
            Komenda_sql = "SELECT * FROM zaloga WHERE [Dzial] LIKE '" & Replace(SzukajDzial.Text, "'", "''") & "' AND [Nazwisko] LIKE '" & Replace(SzukajNazwisko.Text, "'", "''") & "%' AND [RCP] = 'tak' ORDER BY Lp"
        ElseIf Len(SzukajKodExportu.Text) > 0 Then
            Komenda_sql = "SELECT * FROM zaloga WHERE [KodExportu] LIKE '" & Replace(SzukajKodExportu.Text, "'", "''") & "' AND [RCP] = 'tak' ORDER BY Lp"
        Else
            Exit Sub
        End If
        Adodb_polaczenie = New ADODB.Connection
        Adodb_polaczenie.Open(string_bazy)
        Adodb_rekordy = New ADODB.Recordset
        Adodb_rekordy.ActiveConnection = Adodb_polaczenie
        Adodb_rekordy.Open(Komenda_sql, Adodb_polaczenie, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockOptimistic)
        ' A State of 1 means the recordset is open. In any other state the connection is closed
        ' and nothing is listed.
        If Adodb_rekordy.State <> 1 Then
            Adodb_polaczenie.Close()
            Exit Sub
        End If
        ' The string "1" converts to the integer 1. The first column is a 1-based running number.
        licznik_wierszy = "1"
        While Not Adodb_rekordy.EOF
            ' Columns are filled in this order: number, "surname first name", department, Lp, card
            ' number, export code. Unlike the full list, these rows are not filtered on DataZwol.
            TabelaZA.Rows.Add(licznik_wierszy, Adodb_rekordy.Fields("Nazwisko").Value & " " & Adodb_rekordy.Fields("Imie").Value, Adodb_rekordy.Fields("Dzial").Value, Adodb_rekordy.Fields("Lp").Value, Adodb_rekordy.Fields("NumKarty").Value, Adodb_rekordy.Fields("KodExportu").Value)
            Adodb_rekordy.MoveNext()
            licznik_wierszy = licznik_wierszy + 1
        End While
        Adodb_rekordy.Close()
        Adodb_polaczenie.Close()
        Adodb_rekordy = Nothing
        Adodb_polaczenie = Nothing
    End Sub

    ''' <summary>
    ''' Both department combos receive the same names, taken from the Nazwa column in Lp order.
    ''' </summary>
    Private Sub Wpisanie_nazwy_dzialow()
        Dim Adodb_polaczenie As ADODB.Connection
        Dim Adodb_rekordy As ADODB.Recordset
        Dim Komenda_sql As String
        Dim wpisywana_nazwa As String
        On Error Resume Next
        cboDzial.Items.Clear()
        SzukajDzial.Items.Clear()
        Komenda_sql = "SELECT * FROM dzial ORDER By Lp"
        Adodb_polaczenie = New ADODB.Connection
        Adodb_polaczenie.Open(string_bazy)
        Adodb_rekordy = New ADODB.Recordset
        Adodb_rekordy.ActiveConnection = Adodb_polaczenie
        Adodb_rekordy.Open(Komenda_sql, Adodb_polaczenie, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockOptimistic)
        If Adodb_rekordy.State <> 1 Then
            Adodb_polaczenie.Close()
            Exit Sub
        End If
        While Not Adodb_rekordy.EOF
            wpisywana_nazwa = Adodb_rekordy.Fields("Nazwa").Value
            cboDzial.Items.Add(wpisywana_nazwa)
            SzukajDzial.Items.Add(wpisywana_nazwa)
            Adodb_rekordy.MoveNext()
        End While
        Adodb_rekordy.Close()
        Adodb_polaczenie.Close()
    End Sub

    Private Sub Wpisanie_zaloga_wszyscy()
        Dim Adodb_polaczenie As ADODB.Connection
        Dim Adodb_rekordy As ADODB.Recordset
        Dim Komenda_sql As String
        Dim licznik_wierszy As Integer
        On Error Resume Next
        TabelaZA.RowsDefaultCellStyle.SelectionBackColor = Color.White
        ' Clears the edit frame and grid before reloading, so this method can also be called as a
        ' refresh.
        Czyszczenie_ramki_edycja()
        TabelaZA.Rows.Clear()
        TabelaZA.Refresh()
        Komenda_sql = ""
        Komenda_sql = "SELECT * FROM zaloga WHERE [RCP] = 'tak' ORDER BY Lp"
        Adodb_polaczenie = New ADODB.Connection
        Adodb_polaczenie.Open(string_bazy)
        Adodb_rekordy = New ADODB.Recordset
        Adodb_rekordy.ActiveConnection = Adodb_polaczenie
        Adodb_rekordy.Open(Komenda_sql, Adodb_polaczenie, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockOptimistic)
        If Adodb_rekordy.State <> 1 Then
            Adodb_polaczenie.Close()
            Exit Sub
        End If
        licznik_wierszy = "1"
        While Not Adodb_rekordy.EOF
            ' Concatenating "A" turns a Null or empty DataZwol into "A", so only rows without that
            ' date are listed. The counter advances only for listed rows, so numbering stays
            ' contiguous, for example 1, 2, 3 even if the second database row is skipped.
            If "A" & Adodb_rekordy.Fields("DataZwol").Value = "A" Then
                TabelaZA.Rows.Add(licznik_wierszy, Adodb_rekordy.Fields("Nazwisko").Value & " " & Adodb_rekordy.Fields("Imie").Value, Adodb_rekordy.Fields("Dzial").Value, Adodb_rekordy.Fields("Lp").Value, Adodb_rekordy.Fields("NumKarty").Value, Adodb_rekordy.Fields("KodExportu").Value)
                licznik_wierszy = licznik_wierszy + 1
            End If
            Adodb_rekordy.MoveNext()
        End While
        Adodb_rekordy.Close()
        Adodb_polaczenie.Close()
        ' The Import button is enabled only when no rows were listed. Otherwise its Enabled state
        ' is left unchanged.
        If TabelaZA.Rows.Count = "0" Then Klawisz_Import.Enabled = True
    End Sub

    Private Sub Wpisywanie_tabeli_rejestratory()
        Dim Adodb_polaczenie As ADODB.Connection
        Dim Adodb_rekordy As ADODB.Recordset
        Dim Komenda_sql As String
        On Error Resume Next
        TabelaRejestratory.Rows.Clear()
        Komenda_sql = "SELECT * FROM gate ORDER By Lp"
        Adodb_polaczenie = New ADODB.Connection
        Adodb_polaczenie.Open(string_bazy)
        Adodb_rekordy = New ADODB.Recordset
        Adodb_rekordy.ActiveConnection = Adodb_polaczenie
        ' Unlike the other queries, this one opens a static cursor. Rows are still read front to
        ' back.
        Adodb_rekordy.Open(Komenda_sql, Adodb_polaczenie, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        If Adodb_rekordy.State <> 1 Then
            Adodb_polaczenie.Close()
            Exit Sub
        End If
        While Not Adodb_rekordy.EOF
            ' Only recorders whose Typ is "E3" are shown. Columns are filled as name, number,
            ' address, port and status, matching the cell names read in TabelaRejestratory_Click.
            If Adodb_rekordy.Fields("Typ").Value = "E3" Then
                TabelaRejestratory.Rows.Add(Adodb_rekordy.Fields("Nazwa").Value, Adodb_rekordy.Fields("Num").Value, Adodb_rekordy.Fields("Adres").Value, Adodb_rekordy.Fields("Port").Value, Adodb_rekordy.Fields("Status").Value)
            End If
            Adodb_rekordy.MoveNext()
        End While
        Adodb_rekordy.Close()
        Adodb_polaczenie.Close()
    End Sub

    Private Sub TabelaRejestratory_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TabelaRejestratory.Click
        On Error Resume Next
        ' Stores the selected recorder's number, port, address and status in the shared variables
        ' Ktora, PortBR, AdresBR and StatusBR for use by other code. If there is no current row,
        ' these statements fail and the variables keep their previous values.
        Ktora = CInt(TabelaRejestratory.CurrentRow.Cells("Num").Value)
        PortBR = CInt(TabelaRejestratory.CurrentRow.Cells("Port").Value)
        AdresBR = CStr(TabelaRejestratory.CurrentRow.Cells("Adres").Value)
        StatusBR = CStr(TabelaRejestratory.CurrentRow.Cells("Status").Value)
        TabelaRejestratory.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
        TabelaRejestratory.RowsDefaultCellStyle.SelectionForeColor = Color.Black
        ' The two entry fields are emptied whenever a different recorder row is clicked.
        Wpisywany_rekord.Text = ""
        Wpisywany_rekord.Refresh()
        Wpisywany_blad.Text = ""
        Wpisywany_blad.Refresh()
    End Sub
End Class
End Namespace
