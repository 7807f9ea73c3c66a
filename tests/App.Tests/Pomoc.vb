' Test helpers: a fresh data folder for each test, the program's message loop, message boxes answered as they come.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module Pomoc
    ' Texts of the message boxes closed since the last NowaBaza.
    Public Komunikaty As New List(Of String)
    ' Forms (by type name) closed as soon as they are shown; each is added to Komunikaty as "okno:<name>".
    Public DoZamkniecia As New List(Of String)
    ' The answer given to the next message boxes.
    Public Odpowiedz As DialogResult = DialogResult.OK
    ' The repository's folder (the stand-ins are built under stubs/).
    Public ReadOnly Repo As String = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../.."))
    Private WithEvents Zamykacz As New Timer With {.Interval = 50}
    ' Called with a message box's text before it is answered (NowaBaza clears it).
    Public PrzedOdpowiedzia As Action(Of String)
    ' The file chosen in the next file dialog (NowaBaza clears it).
    Public Plik As String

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
        Plik = Nothing
        Zamykacz.Start()
        Return folder
    End Function

    ' A row written straight into a table (field, value, field, value...); gives its Lp.
    Public Function Wpisz(Tabela As String, ParamArray Pola() As String) As Integer
        Dim con As New ADODB.ConnectionClass
        con.Open(string_bazy)
        Dim rs As New ADODB.RecordsetClass
        rs.Open(Tabela, con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        rs.AddNew()
        For i = 0 To Pola.Length - 1 Step 2
            rs.Fields(Pola(i)).Value = Pola(i + 1)
        Next
        rs.Update()
        Wpisz = rs.Fields("Lp").Value
        rs.Close()
        con.Close()
    End Function

    ' A query on the connection whose "?" take the values as parameters.
    Public Function Zapytanie(con As ADODB.Connection, Sql As String, ParamArray Wartosci() As String) As ADODB.Command
        Zapytanie = New ADODB.Command With {.ActiveConnection = con, .CommandText = Sql}
        For Each w In Wartosci
            Zapytanie.Parameters.Append(Zapytanie.CreateParameter("", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, w))
        Next
    End Function

    ' Runs Akcja with the program's database out of reach (a server that isn't there), then gives it back.
    Public Sub BezBazy(Akcja As Action)
        Dim Baza = string_bazy
        string_bazy = "Provider=SQLOLEDB;Data Source=INNY-SERWER;Initial Catalog=zalvanix"
        Try
            Akcja()
        Finally
            string_bazy = Baza
        End Try
    End Sub

    ' A control's Click event, as a click raises it (for the grids, which have no PerformClick).
    Public Sub Klik(c As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    ' Starts a stand-in and waits for its first console line (it listens from then on).
    Public Function Program(Plik As String, Argumenty As String) As Process
        Dim p = Process.Start(New ProcessStartInfo(Plik, Argumenty) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        p.StandardOutput.ReadLine()
        Return p
    End Function

    ' Runs Akcja until a message box that starts with Tekst, and stops it there unanswered (before an End that
    ' would end the tests too), from a timer of its own (a timer aborted in its Tick ticks no more).
    Public Sub DoKomunikatu(Tekst As String, Akcja As Action)
        Dim Stoper As New Timer With {.Interval = 1}
        AddHandler Stoper.Tick, Sub() Threading.Thread.CurrentThread.Abort()
        PrzedOdpowiedzia = Sub(t) If t.StartsWith(Tekst) Then Odpowiedz = DialogResult.None : Stoper.Start()
        Try
            Akcja()
        Catch ex As Threading.ThreadAbortException
            Threading.Thread.ResetAbort()
        End Try
        Stoper.Dispose()
        For Each f In Application.OpenForms.Cast(Of Form).Where(Function(o) o.GetType().Name = "MessageBoxForm").ToList()
            f.Dispose()
        Next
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
            ElseIf f.GetType().Name = "DialogForm" AndAlso Plik IsNot Nothing AndAlso f.Visible Then
                ' Mono's file dialog: the name typed in and Open pressed.
                Dim d = f.GetType().GetField("owner", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)
                Dim Czesc = Function(n As String) GetType(FileDialog).GetField(n, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(d)
                CType(Czesc("fileNameComboBox"), ComboBox).Text = Plik
                CType(Czesc("openSaveButton"), Button).PerformClick()
                Plik = Nothing
                Exit For
            ElseIf DoZamkniecia.Contains(f.GetType().Name) AndAlso f.Visible Then
                Komunikaty.Add("okno:" & f.GetType().Name)
                f.Close()
                Exit For
            End If
        Next
    End Sub
End Module
