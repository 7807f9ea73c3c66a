' Test helpers: a fresh data folder for each test, the program's message loop, message boxes answered as they come.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module Pomoc
    ' Texts of the message boxes closed since the last NowaBaza.
    Public Komunikaty As New List(Of String)
    ' Forms (by type name) closed as soon as they are shown; each is added to Komunikaty as "okno:<name>".
    Public DoZamkniecia As New List(Of String)
    ' The answer given to the next message boxes.
    Public Odpowiedz As DialogResult = DialogResult.OK
    Private WithEvents Zamykacz As New Timer With {.Interval = 50}
    ' Called with a message box's text before it is answered (NowaBaza clears it).
    Public PrzedOdpowiedzia As Action(Of String)

    ' An empty folder as current directory and database folder (RCP_DATA), with this computer saved as the server.
    Public Function NowaBaza() As String
        Dim folder = IO.Path.Combine(IO.Path.GetTempPath(), "rcp-test-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(folder)
        Environment.CurrentDirectory = folder
        Environment.SetEnvironmentVariable("RCP_DATA", folder)
        SaveSetting("Zalvanix", "Properties", "zalvanixSerwer", My.Computer.Name)
        SaveSetting("Zalvanix", "Properties", "zalvanixSQL", "")
        Komunikaty.Clear()
        DoZamkniecia.Clear()
        Odpowiedz = DialogResult.OK
        PrzedOdpowiedzia = Nothing
        Zamykacz.Start()
        Return folder
    End Function

    ' A row written straight into a table (field, value, field, value...).
    Public Sub Wpisz(Tabela As String, ParamArray Pola() As String)
        Dim con As New ADODB.ConnectionClass
        con.Open(string_bazy)
        Dim rs As New ADODB.RecordsetClass
        rs.Open(Tabela, con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        rs.AddNew()
        For i = 0 To Pola.Length - 1 Step 2
            rs.Fields(Pola(i)).Value = Pola(i + 1)
        Next
        rs.Update()
        rs.Close()
        con.Close()
    End Sub

    ' Runs the message loop until the condition holds or the time runs out.
    Public Function Czekaj(Warunek As Func(Of Boolean), Optional ms As Integer = 20000) As Boolean
        Dim Koniec = Date.Now.AddMilliseconds(ms)
        Do Until Warunek()
            If Date.Now > Koniec Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return True
    End Function

    ' Shows form Start as the program does and waits until its opening timer has opened (and built) the database.
    Public Function Uruchom() As Start
        Dim f As New Start
        f.Show()
        Assert.True(Czekaj(Function() Not f.Timer_otwieranie_formy.Enabled AndAlso Not f.Info_tworzenie.Visible, 120000))
        Return f
    End Function

    Private Sub Zamykacz_Tick(sender As Object, e As EventArgs) Handles Zamykacz.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).Reverse().ToList()
            If f.GetType().Name = "MessageBoxForm" Then
                Komunikaty.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                If PrzedOdpowiedzia IsNot Nothing Then PrzedOdpowiedzia(Komunikaty.Last())
                f.DialogResult = Odpowiedz
                Exit For
            ElseIf DoZamkniecia.Contains(f.GetType().Name) AndAlso f.Visible Then
                Komunikaty.Add("okno:" & f.GetType().Name)
                f.Close()
                Exit For
            End If
        Next
    End Sub
End Module
