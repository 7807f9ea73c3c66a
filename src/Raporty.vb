Imports ADODB
Namespace RCP
Public Class Raporty
    'Podsumowania miesięcy i roku (wiersze yyyy-MM-xx i yyyy-xx-xx tabeli Fil2010) wpisane przez Liczenie_roku_jednej_osobie

    Dim KodyPracownikow As New List(Of String)
    Dim Pola() As String = {"Sz_Nomin", "Sz_NomDni", "Faktyczny", "FaktDni", "Wniedziele", "Wdodatkowe", "Wnocy", "Nadliczbowe", "Dyzur", _
        "Nb_Uw", "Nb_Um", "Nb_Uy", "Nb_Ub", "Nb_Zp", "Nb_Zn", "Nb_Ch", "Nb_Op", "Nb_NU", "Nb_NN", "Nb_D", "Nadl50", "Nadl100", "Mlodoc", "Rezerwa1", "Rezerwa2"}
    ''' <summary>
    ''' Headers pair with Pola by position, since Raporty_Load indexes both arrays with the length
    ''' of Pola; keep the two arrays the same length and order.
    ''' </summary>
    Dim Naglowki() As String = {"Nominalny", "Dni nomin.", "Faktyczny", "Dni fakt.", "W niedziele", "W dodatkowe", "W nocy", "Nadliczbowe", "Dyżur", _
        "Uw", "Um", "Uy", "Ub", "Zp", "Zn", "Ch", "Op", "NU", "NN", "D", "Nadl 50%", "Nadl 100%", "Młodociani", "Rezerwa1", "Rezerwa2"}
    ''' <summary>
    ''' Indexed by month number minus one, so month "03" maps to index 2, "marzec".
    ''' </summary>
    Dim Miesiace() As String = {"styczeń", "luty", "marzec", "kwiecień", "maj", "czerwiec", "lipiec", "sierpień", "wrzesień", "październik", "listopad", "grudzień"}

    Private Sub Raporty_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Any failing statement, such as a failed connection, is skipped and the form still opens,
        ' possibly with an empty list.
        On Error Resume Next
        Dim i As Integer
        For i = 0 To Pola.Length - 1
            TabelaRaport.Columns.Add(Pola(i), Naglowki(i))
            TabelaRaport.Columns(Pola(i)).SortMode = DataGridViewColumnSortMode.NotSortable
            TabelaRaport.Columns(Pola(i)).Width = 70
        Next

        Dim Polaczenie As New Connection
        Polaczenie.Open(string_bazy)
        Dim Rekordy As New Recordset
        Rekordy.ActiveConnection = Polaczenie
        ' Only rows with RCP = 'tak' are listed, ordered by Lp.
        Rekordy.Open("SELECT * FROM zaloga WHERE [RCP] = 'tak' ORDER BY Lp", Polaczenie, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)
        Do Until Rekordy.EOF
            KodyPracownikow.Add(CStr(Rekordy.Fields("Lp").Value))
            cboPracownik.Items.Add(Rekordy.Fields("Nazwisko").Value & " " & Rekordy.Fields("Imie").Value)
            Rekordy.MoveNext()
        Loop
        Rekordy.Close()
        Polaczenie.Close()
    End Sub

    ''' <summary>
    ''' Runs a parameterized LIKE query on Fil2010 for one employee code, sorted by the Data text.
    ''' The recordset is read through the given connection, so the caller must read and close it
    ''' before closing that connection.
    ''' </summary>
    Private Function Wiersze_Fil2010(ByVal Polaczenie As Connection, ByVal Kod As String, ByVal Wzor As String) As Recordset
        Dim Polecenie As New ADODB.Command
        Polecenie.ActiveConnection = Polaczenie
        Polecenie.CommandText = "SELECT * FROM [Fil2010] WHERE [Autonumer] = ? AND [Data] LIKE ? ORDER BY Data"
        Polecenie.Parameters.Append(Polecenie.CreateParameter("Autonumer", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, Kod))
        Polecenie.Parameters.Append(Polecenie.CreateParameter("Data", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, Wzor))
        Wiersze_Fil2010 = New Recordset
        Wiersze_Fil2010.Open(Polecenie, , CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)
    End Function

    ' Lata, dla których pracownik ma wiersz roczny yyyy-xx-xx.
    Private Sub cboPracownik_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPracownik.SelectedIndexChanged
        On Error Resume Next
        cboRok.Items.Clear()
        TabelaRaport.Rows.Clear()
        Dim Polaczenie As New Connection
        Polaczenie.Open(string_bazy)
        ' "%-xx-xx" matches only year rows such as "2011-xx-xx", whose first four characters give
        ' the year.
        Dim Rekordy As Recordset = Wiersze_Fil2010(Polaczenie, KodyPracownikow(cboPracownik.SelectedIndex), "%-xx-xx")
        Do Until Rekordy.EOF
            cboRok.Items.Add(Mid(Rekordy.Fields("Data").Value, 1, 4))
            Rekordy.MoveNext()
        Loop
        Rekordy.Close()
        Polaczenie.Close()
        ' Rows are sorted ascending, so this selects the latest year and triggers
        ' cboRok_SelectedIndexChanged to fill the grid. With no years it sets -1 and the grid
        ' stays empty.
        cboRok.SelectedIndex = cboRok.Items.Count - 1
    End Sub

    Private Sub cboRok_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboRok.SelectedIndexChanged
        On Error Resume Next
        TabelaRaport.Rows.Clear()
        ' Clearing cboRok also raises this event with no selection, so this check stops the query.
        If cboPracownik.SelectedIndex < 0 Or cboRok.SelectedIndex < 0 Then Exit Sub
        Dim Polaczenie As New Connection
        Polaczenie.Open(string_bazy)
        ' Wzór yyyy-%-xx obejmuje wiersze miesięcy yyyy-MM-xx i wiersz roku yyyy-xx-xx.
        Dim Rekordy As Recordset = Wiersze_Fil2010(Polaczenie, KodyPracownikow(cboPracownik.SelectedIndex), cboRok.Text & "-%-xx")
        Dim Wiersz As Integer, i As Integer, Data As String
        Do Until Rekordy.EOF
            Data = Rekordy.Fields("Data").Value
            Wiersz = TabelaRaport.Rows.Add()
            ' Characters 6–7 hold the month, or "xx" on the year row. Because 'x' sorts after
            ' digits, the year row comes after the twelve month rows.
            If Mid(Data, 6, 2) = "xx" Then
                TabelaRaport.Rows(Wiersz).Cells("Okres").Value = "Rok " & Mid(Data, 1, 4)
                TabelaRaport.Rows(Wiersz).DefaultCellStyle.BackColor = Color.LightGreen
            Else
                TabelaRaport.Rows(Wiersz).Cells("Okres").Value = Miesiace(CInt(Mid(Data, 6, 2)) - 1)
            End If
            For i = 0 To Pola.Length - 1
                ' Concatenating with "" shows a null field as an empty cell rather than failing.
                TabelaRaport.Rows(Wiersz).Cells(Pola(i)).Value = "" & Rekordy.Fields(Pola(i)).Value
            Next
            Rekordy.MoveNext()
        Loop
        Rekordy.Close()
        Polaczenie.Close()
    End Sub

    Private Sub Klawisz_Koniec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Koniec.Click
        Close()
    End Sub
End Class
End Namespace
