' Runs the form's startup once, from a timer tick. It reads the database location from the
' registry, prepares the working folders and opens one ADO connection to either SQL Server or a
' Jet .mdb file. It then creates any missing table or column by probing for it and issuing CREATE
' or ALTER statements. Next it builds a calendar of the current year in Fil, and one in Fil2010
' for each employee marked for RCP, and lays each employee's rotating template over those days.
' The marker file tworzenie_baz.txt under Rcp allows database creation and the demo fill, and is
' deleted near the end so those steps run once.
Option Explicit On

Imports System.Runtime.InteropServices
Imports System.Net.Mail
Imports ADODB
Imports System.Drawing.Printing
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Imports System.IO
Imports System.IO.Ports
Imports System.Data.SqlClient


Namespace RCP
Partial Public Class Start
    Inherits System.Windows.Forms.Form

    Private Sub Timer_otwieranie_formy_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_otwieranie_formy.Tick
        ' Every statement that fails is skipped and execution goes on with the next one. The table
        ' and column probes below rely on this: a failed Open leaves the recordset's State at 0,
        ' and a failed Fields lookup leaves the target variable unchanged. Without this line each
        ' probe of a missing table or column would become an unhandled exception.
        On Error Resume Next

        ' The timer is stopped first so the handler runs only once. The message boxes and Refresh
        ' calls below let the form process messages, and a timer still enabled could start a
        ' second run in the middle of this one.
        Timer_otwieranie_formy.Enabled = False

        ' Only the SQL variant reads a server from the registry. Any other RodzajBaz value takes
        ' the else branch, which treats this computer as the server and uses the local folder.
        If RodzajBaz = "SQL" Then
            '--odczyt nazwy serwera
            Nazwa_serwera = ""
            Nazwa_SQL = ""
            ' Both values come from the current user's registry settings under the Properties
            ' section. An unset key returns the empty default, which the length check further down
            ' turns into the server-entry frame.
            Nazwa_serwera = GetSetting("Zalvanix", "Properties", "zalvanixSerwer", "")
            Nazwa_SQL = GetSetting("Zalvanix", "Properties", "zalvanixSQL", "")

            Lokalizacja_bazy = ""
            ' The OLE DB data source is the server alone when no instance name is stored, and
            ' otherwise the server and instance joined by a backslash; for example, server SRV
            ' with instance INST gives SRV\INST.
            If Len(Nazwa_SQL) = 0 Then
                Lokalizacja_bazy = Nazwa_serwera
            Else
                Lokalizacja_bazy = Nazwa_serwera & "\" & Nazwa_SQL
            End If

            'sprawdzam czy program pracuje w trybie lokalnym ==============================================================
            If Nazwa_serwera <> My.Computer.Name Then
                FolderPlikow = "\\" + Nazwa_serwera + "\Zalvanix"
            Else
                FolderPlikow = "C:\Zalvanix"
            End If
            ' With no server stored, PIN entry and its timer are disabled, and the server frame is
            ' moved to the form's top-left corner and shown. The handler then returns before any
            ' database work, so none of the later steps run until a server name exists.
            If Len(Nazwa_serwera) = 0 Then	'wpisuję nazwę serwera
                TextPin.Enabled = False
                Klawisz_Czytaj_Pin.Enabled = False
                TimerPinKod.Enabled = False
                txtNazwa_serwera.Focus()
                Ramka_Serwer.Location = New Point(0, 0)
                Ramka_Serwer.Visible = True
                Me.Refresh()
                Exit Sub
            Else	'wiem jaki jest to dalej wiem czy Zalvanix jest wyłączony czy włączony
                ' The presence of this file on the local disk requests a reset: both server
                ' settings are blanked, the file is deleted and the program ends. The next start
                ' therefore finds an empty server name and shows the server frame.
                If My.Computer.FileSystem.FileExists("C:\Zalvanix\usuwanie_stringu_bazy.txt") Then
                    SaveSetting("Zalvanix", "Properties", "zalvanixSerwer", "") 'czyszczę ustawienie
                    SaveSetting("Zalvanix", "Properties", "zalvanixSQL", "") 'czyszczę ustawienie
                    Kill("C:\Zalvanix\usuwanie_stringu_bazy.txt")
                    End
                End If
            End If
            'zakończenie sprawdzania czy program pracuje w trybie lokalnym ===============================================
        Else
            ' For the non-SQL database, the server name is set to this computer's name and the
            ' folder is always the local one.
            Nazwa_serwera = My.Computer.Name
            FolderPlikow = "C:\Zalvanix"
        End If

        ' The connection string picks the provider by database kind. SQL uses SQLOLEDB with
        ' Windows integrated security and a fixed catalog; otherwise the Jet 4.0 provider opens
        ' the .mdb file inside FolderPlikow with a database password.
        If RodzajBaz = "SQL" Then
            string_bazy = "Provider=SQLOLEDB;Data Source=" + Lokalizacja_bazy + ";Integrated Security=SSPI;Initial Catalog=zalvanix"
        Else
            string_bazy = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + FolderPlikow + "\zalvanix.mdb;Jet OLEDB:Database Password=DB_PASSWORD"
        End If

        If Not (My.Computer.FileSystem.DirectoryExists(FolderPlikow)) Then
            My.Computer.FileSystem.CreateDirectory("C:\Zalvanix")
        End If
        ' A Foto folder found under the current directory is moved into the working folder rather
        ' than copied, so afterwards it exists in one place only. If there is none, an empty Foto
        ' folder is created.
        If Not (My.Computer.FileSystem.DirectoryExists(FolderPlikow + "\Foto")) Then
            If My.Computer.FileSystem.DirectoryExists(My.Computer.FileSystem.CurrentDirectory + "\Foto") Then
                My.Computer.FileSystem.MoveDirectory(My.Computer.FileSystem.CurrentDirectory + "\Foto", FolderPlikow + "\Foto")
            Else
                My.Computer.FileSystem.CreateDirectory(FolderPlikow + "\Foto")
            End If
        End If

        ' Unlike Foto, TLO is only moved when it is found in the current directory; it is not
        ' created empty otherwise.
        If Not (My.Computer.FileSystem.DirectoryExists(FolderPlikow + "\TLO")) Then
            If My.Computer.FileSystem.DirectoryExists(My.Computer.FileSystem.CurrentDirectory + "\TLO") Then
                My.Computer.FileSystem.MoveDirectory(My.Computer.FileSystem.CurrentDirectory + "\TLO", FolderPlikow + "\TLO")
            End If
        End If
        ' Creating the Rcp folder also creates an empty tworzenie_baz.txt through an Append open
        ' and close. This marker is what later permits creating a new database and, for the demo
        ' build, filling sample data. Because the folder is created only once, the marker appears
        ' only on the first start in a given working folder.
        If Not (My.Computer.FileSystem.DirectoryExists(FolderPlikow + "\Rcp")) Then
            My.Computer.FileSystem.CreateDirectory(FolderPlikow + "\Rcp")
            FileOpen(1, FolderPlikow + "\Rcp\tworzenie_baz.txt", OpenMode.Append)
            FileClose(1)
        End If
        If Not (My.Computer.FileSystem.DirectoryExists(FolderPlikow + "\Rptxt")) Then
            My.Computer.FileSystem.CreateDirectory(FolderPlikow + "\Rptxt")
        End If

        ' PortCz is read from a registry section named after the application title, not from the
        ' section that holds the server settings. A missing key gives an empty string.
        Dim NazwaPortuklawiatura As Object = GetSetting(My.Application.Info.Title, "Properties", "PortCz", "")
        PortCz = CStr(NazwaPortuklawiatura)
        ' StatusPin starts at "0" and both PIN frames are moved to the top-left corner now.
        ' Whether they are visible is decided at the end of this handler.
        StatusPin = "0"
        RamkaPIN.Location = New Point(0, 0)
        RamkaNowyPin.Location = New Point(0, 0)
        Me.Refresh()

        ' Autonumer starts as "99999" and is overwritten with each employee's Lp while Fil2010
        ' rows are generated below.
        Autonumer = "99999"
        ' The label shows this computer's name for the .mdb and demo builds and the server name
        ' for the SQL build. Any other Jaki_Rodzaj_programu value leaves the label unchanged.
        If Jaki_Rodzaj_programu = "MDB" Or Jaki_Rodzaj_programu = "DEMO_MDB" Or Jaki_Rodzaj_programu = "RCP_DEMO" Then
            NapisSerwer.Text = "komputer: " + My.Computer.Name
        Else
            If Jaki_Rodzaj_programu = "SQL" Then
                NapisSerwer.Text = "serwer: " + Nazwa_serwera
            End If
        End If

        '---------------------------------------------------------------------------------------------
        '--otwarcie bazy danych 
        Dim powstala_nowa_baza As Integer
        Dim Odp As Integer
        Dim titleresrs As Integer
        Dim power_gate As String
        Dim power_info As String
        Dim power_zaloga As String

        titleresrs = 0
        Dim con As Connection = New ConnectionClass
        Dim title As Integer

        con = New ConnectionClass
        ' A failed Open raises an error that On Error Resume Next skips, so success is judged only
        ' by con.State, read just below. ADO reports 0 for a closed connection and 1 for an open
        ' one.
        con.Open(string_bazy)
        Dim rs As Recordset
        Dim rs2 As Recordset
        Dim rs3 As Recordset
        Dim rs4 As Recordset
        Dim rs5 As Recordset
        Dim rs6 As Recordset
        Dim rs7 As Recordset
        Dim rs8 As Recordset
        Dim rs9 As Recordset
        Dim rs10 As Recordset
        Dim rs11 As Recordset
        Dim rs12 As Recordset
        Dim rs13 As Recordset
        Dim rs14 As Recordset
        Dim rs15 As Recordset
        Dim rs16 As Recordset
        Dim rs17 As Recordset
        Dim rs18 As Recordset
        Dim rs19 As Recordset
        Dim rs20 As Recordset
        Dim rs21 As Recordset
        Dim rs22 As Recordset
        Dim power As String
        Dim title_counter As Integer
        title = con.State
        ' State 0 means the connection could not be opened, and the user is offered a new
        ' database. Every path out of this block ends the program with End, so the code after it
        ' runs only with an open connection.
        If title = 0 Then
            MsgBox("Brak dostępu do bazy danych", MsgBoxStyle.Critical, "Zalvanix")
            con.Close()
            'koniec otwarcia bazy danych
            '----------------------------------------------------------------------------------------
            Odp = MsgBox("Program nie może odnaleźć pliku bazy danych" + Chr(13) + Chr(10) + "Czy chcesz otworzyć nową bazę?", MsgBoxStyle.YesNo, "Zalvanix")
            'powstala_nowa_baza oznacza czy został powołany nowy plik bazy danych. jeżeli powstał to program zostaje zamknięty
            If Odp = vbYes Then
                ' For the .mdb build, the demo variant writes the marker itself first, so it can
                ' always create the database; other .mdb builds need the marker left from the
                ' first start. The new database is a copy of Wz.mdb from the current directory,
                ' written to the path the connection string expects.
                If RodzajBaz = "MDB" Then
                    If Jaki_Rodzaj_programu = "RCP_DEMO" Then
                        FileOpen(1, FolderPlikow + "\Rcp\tworzenie_baz.txt", OpenMode.Append)
                        FileClose(1)
                        Sleep(300)
                    End If
                    If My.Computer.FileSystem.FileExists(FolderPlikow + "\Rcp\tworzenie_baz.txt") Then
                        FileCopy(My.Computer.FileSystem.CurrentDirectory + "\Wz.mdb", FolderPlikow + "\zalvanix.mdb")
                    Else
                        MsgBox("Brak pliku tworzenie_baz.txt", MsgBoxStyle.Critical, "Zalvanix")
                        End
                    End If
                Else
                    ' For SQL, a separate SqlClient connection to the server, with no database
                    ' selected, drops the catalog if it exists and creates it empty. Its tables
                    ' are then created by this handler's probes on the next start, which is why
                    ' the message below asks for a restart.
                    If RodzajBaz = "SQL" Then
                        If My.Computer.FileSystem.FileExists(FolderPlikow + "\Rcp\tworzenie_baz.txt") Then
                            Dim sSQL As String = "IF EXISTS (SELECT * FROM  master..sysdatabases WHERE Name = 'zalvanix')" + vbCrLf & _
                                "DROP DATABASE zalvanix" + vbCrLf & _
                                "CREATE DATABASE zalvanix"
                            Dim conn As New SqlConnection("Server=" + Lokalizacja_bazy + ";DataBase=;Integrated Security=SSPI;")
                            Dim oCmd As New SqlCommand(sSQL, conn)
                            conn.Open()
                            oCmd.ExecuteNonQuery()
                            conn.Close()
                        Else
                            MsgBox("Brak pliku tworzenie_baz.txt", MsgBoxStyle.Critical, "Zalvanix")
                            End
                        End If
                    End If
                End If
            Else
                ' Declining closes the form and ends the process, so the handler never continues
                ' without a database.
                Me.Close()
                End
            End If
            ' This is reached after a successful creation. The program ends, and the new, empty
            ' database is completed on the next run by the table probes that follow.
            MsgBox("Baza została utworzona, proszę ponownie uruchomić program", MsgBoxStyle.Information, "Zalvanix")
            Me.Close()
            End
        End If

        '-----tabela gate
        rs3 = New RecordsetClass
        rs3.ActiveConnection = con
        ' Each table is probed by opening it by name. When it is missing, the Open fails silently,
        ' State stays 0 and a CREATE TABLE is executed. The probe recordset is closed before the
        ' CREATE so it does not hold the table while the schema changes. The same probe, close and
        ' create pattern repeats for the other tables below.
        rs3.Open("gate", con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        title = rs3.State
        rs3.Close()
        If title = 0 Then
            power_gate = "CREATE TABLE gate " + _
                      "(Lp int IDENTITY," + _
                      "Num NVarChar(3) NULL," + _
                      "Nazwa NVarChar(20) NULL," + _
                      "Status NVarChar(3) NULL," + _
                      "Typ NVarChar(8) NULL," + _
                      "Par1 NVarChar(3) NULL," + _
                      "Par2 NVarChar(3) NULL," + _
                      "Par3 NVarChar(3) NULL," + _
                      "Par4 NVarChar(3) NULL," + _
                      "Par5 NVarChar(3) NULL," + _
                      "Par6 NVarChar(3) NULL," + _
                      "HI NVarChar(3) NULL," + _
                      "LO NVarChar(3) NULL," + _
                      "Ln0 NVarChar(20) NULL," + _
                      "Ln1 NVarChar(20) NULL," + _
                      "Ln2 NVarChar(20) NULL," + _
                      "Ln3 NVarChar(20) NULL," + _
                      "Ln4 NVarChar(20) NULL," + _
                      "Ln5 NVarChar(20) NULL," + _
                      "Ln6 NVarChar(20) NULL," + _
                      "Ln7 NVarChar(20) NULL," + _
                      "Adres NVarChar(20) NULL," + _
                      "Port NVarChar(5) NULL" + _
                      ")"
            ' All columns of gate are nullable text, and the IDENTITY column Lp gives the rows
            ' their order. The zaloga check below reads Num from the last row in that order.
            con.Execute(power_gate)
        End If

        '----tworzenie tabeli info ze stringiem info.CzytaProgram
        title = 0
        rs6 = New RecordsetClass
        rs6.ActiveConnection = con
        ' This recordset stays open for the column probes that follow. Its State is kept in title,
        ' so the CREATE TABLE info further down knows whether the table already existed.
        rs6.Open("info", con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        title = rs6.State
        ' Reading Fields for a missing column fails, the assignment is skipped, and power keeps
        ' its earlier value. Here power is still unset, so the drop runs only when Rez1 really
        ' exists. Each later check compares against a different name, so a leftover value never
        ' matches: if CzytaProgram is missing, power still holds Rez1 or nothing, and the column
        ' is added.
        power = rs6.Fields("Rez1").Name
        If power = "Rez1" Then
            rs6.Close()
            ' The recordset is closed before every ALTER and reopened after it, so the next probe
            ' sees the changed column list.
            con.Execute("ALTER TABLE info DROP COLUMN Rez1")
            rs6.Open("info", con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        End If

        power = rs6.Fields("CzytaProgram").Name
        If power <> "CzytaProgram" Then
            rs6.Close()
            con.Execute("ALTER TABLE info ADD CzytaProgram NVarChar(3) NULL")
            rs6.Open("info", con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        End If


        ' The columns Opis through Opis_F are added one at a time in the same way. An existing
        ' database of any older layout gains only the columns it lacks. The order of the checks
        ' does not matter, because each one compares a distinct name.
        power = rs6.Fields("Opis").Name
        If power <> "Opis" Then
            rs6.Close()
            con.Execute("ALTER TABLE info ADD Opis NVarChar(50) NULL")
            rs6.Open("info", con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        End If

        power = rs6.Fields("Opis_A").Name
        If power <> "Opis_A" Then
            rs6.Close()
            con.Execute("ALTER TABLE info ADD Opis_A NVarChar(50) NULL")
            rs6.Open("info", con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        End If

        power = rs6.Fields("Opis_B").Name
        If power <> "Opis_B" Then
            rs6.Close()
            con.Execute("ALTER TABLE info ADD Opis_B NVarChar(50) NULL")
            rs6.Open("info", con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        End If

        power = rs6.Fields("Opis_C").Name
        If power <> "Opis_C" Then
            rs6.Close()
            con.Execute("ALTER TABLE info ADD Opis_C NVarChar(50) NULL")
            rs6.Open("info", con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        End If


        power = rs6.Fields("Opis_D").Name
        If power <> "Opis_D" Then
            rs6.Close()
            con.Execute("ALTER TABLE info ADD Opis_D NVarChar(50) NULL")
            rs6.Open("info", con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        End If

        power = rs6.Fields("Opis_E").Name
        If power <> "Opis_E" Then
            rs6.Close()
            con.Execute("ALTER TABLE info ADD Opis_E NVarChar(50) NULL")
            rs6.Open("info", con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        End If

        power = rs6.Fields("Opis_F").Name
        If power <> "Opis_F" Then
            rs6.Close()
            con.Execute("ALTER TABLE info ADD Opis_F NVarChar(50) NULL")
            rs6.Open("info", con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        End If
        rs6.Close()

        'sposób logowania: tylko PIN albo nazwisko i PIN
        Dim powerPin17 As String
        ' The login mode is stored in the info row whose Opis is Logowanie; LIKE without wildcards
        ' matches that text exactly. If Opis_A is tylkoPIN, the surname field is hidden and PIN
        ' comes first in the tab order; if it is nazwiskoPIN, the surname field is shown and comes
        ' first. Any other value, or no such row, leaves the form and SposobLogowania unchanged.
        powerPin17 = "SELECT * FROM info WHERE [Opis] LIKE 'Logowanie' ORDER BY Lp"
        rs17 = New RecordsetClass
        rs17.ActiveConnection = con
        rs17.Open(powerPin17, con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        If Not rs17.RecordCount <= 0 Then
            If rs17.Fields("Opis_A").Value = "tylkoPIN" Then
                Napis_Nazwisko.Visible = False
                Text_Nazwisko.Visible = False
                SposobLogowania = "tylkoPIN"
                TextPin.Focus()
                TextPin.TabIndex = 1
                Klawisz_Czytaj_Pin.TabIndex = 2
            ElseIf rs17.Fields("Opis_A").Value = "nazwiskoPIN" Then
                Napis_Nazwisko.Visible = True
                Text_Nazwisko.Visible = True
                SposobLogowania = "nazwiskoPIN"
                Text_Nazwisko.Focus()
                Text_Nazwisko.TabIndex = 1
                TextPin.TabIndex = 2
                Klawisz_Czytaj_Pin.TabIndex = 3
            End If
        End If
        rs17.Close()
        Me.Refresh()

        ' title still holds the State of the info probe, since nothing in between reassigns it.
        ' When the table was missing, it is created with all current columns and one empty row is
        ' added, so the table holds a record from the start.
        If title = 0 Then
            Dim powerinfo2 As String
            powerinfo2 = "CREATE TABLE info " + _
                      "(Lp int IDENTITY," + _
                      "RodzajOdczytu NVarChar(2) NULL," + _
                      "Odstepy NVarChar(10) NULL," + _
                      "Godzina NVarChar(10) NULL," + _
                      "CzytaProgram NVarChar(3) NULL," + _
                      "Opis NVarChar(50) NULL," + _
                      "Opis_A NVarChar(50) NULL," + _
                      "Opis_B NVarChar(50) NULL," + _
                      "Opis_C NVarChar(50) NULL," + _
                      "Opis_D NVarChar(50) NULL," + _
                      "Opis_E NVarChar(50) NULL," + _
                      "Opis_F NVarChar(50) NULL" + _
                      ")"
            con.Execute(powerinfo2)
            Sleep(100)
            rs6.Open("info", con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
            rs6.AddNew()
            rs6.Update()
            rs6.Close()
        End If

        title = 0
        rs7 = New RecordsetClass
        rs7.ActiveConnection = con
        rs7.Open("zaloga", con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        title = rs7.State
        ' When zaloga exists, it gets one text column per device line, named L0 up to the Num of
        ' the last gate row by Lp. For example, a last Num of "3" gives L0, L1, L2 and L3, and
        ' only the missing names are added. With gate empty, MoveLast and the Num read both fail,
        ' Ilosc_urzadzen stays 0 and only L0 is checked.
        If rs7.State = "1" Then

            '----- tworzę tabelę urządzeń pobierając ilość urządzeń
            Dim Ilosc_urzadzen As Integer
            Ilosc_urzadzen = 0
            Dim Nr_linii As Integer
            Dim power_11 As String
            power_11 = "SELECT * FROM gate ORDER BY Lp"
            rs14 = New RecordsetClass
            rs14.ActiveConnection = con
            rs14.Open(power_11, con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
            rs14.MoveLast()
            Ilosc_urzadzen = rs14.Fields("Num").Value
            rs14.Close()
            For Nr_linii = 0 To Ilosc_urzadzen
                ' When the lookup fails, power_zaloga keeps the previous column name, such as L0
                ' while checking L1. That name never equals the current one, so a missing column
                ' is detected.
                power_zaloga = rs7.Fields("L" & Nr_linii).Name
                If power_zaloga <> "L" & Nr_linii Then
                    rs7.Close()
                    con.Execute("ALTER TABLE zaloga ADD L" & Nr_linii & " NVarChar(8) NULL")
                    rs7.Open("zaloga", con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                End If
            Next
        End If
        rs7.Close()

        'tabela zaloga
        If title = 0 Then
            power = "CREATE TABLE zaloga " + _
                "(Lp int IDENTITY," + _
                "Nazwisko NVarChar(40) NULL," + _
                "Imie NVarChar(20) NULL," + _
                "Dzial NVarChar(20) NULL," + _
                "NumKarty NVarChar(14) NULL," + _
                "PopKarta NVarChar(14) NULL," + _
                "DataZatr NVarChar(10) NULL," + _
                "DataZwol NVarChar(10) NULL," + _
                "Progr NVarChar(10) NULL," + _
                "Szablon NVarChar(30) NULL," + _
                "Stanow NVarChar(20) NULL," + _
                "Zawod NVarChar(20) NULL," + _
                "NIP NVarChar(13) NULL," + _
                "Pesel NVarChar(11) NULL," + _
                "Poczta NVarChar(10) NULL," + _
                "Miasto NVarChar(20) NULL," + _
                "Adres NVarChar(50) NULL," + _
                "Urlop NVarChar(2) NULL," + _
                "Telefon NVarChar(20) NULL," + _
                "Mail NVarChar(40) NULL," + _
                "Uwagi NVarChar(50) NULL," + _
                "Wazna NVarChar(10) NULL," + _
                "PinStatus NVarChar(2) NULL," + _
                "PinKod NVarChar(30) NULL," + _
                "PinKarta NVarChar(14) NULL," + _
                "KodExportu NVarChar(20) NULL," + _
                "KD NVarChar(3) NULL," + _
                "RCP NVarChar(3) NULL," + _
                "Przepustki NVarChar(3) NULL" + _
                ")"
            con.Execute(power)
        End If


        '----tabela raport
        rs8 = New RecordsetClass
        rs8.ActiveConnection = con
        rs8.Open("raport", con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        title = rs8.State
        rs8.Close()
        ' In raport, Data, Godzina and the other values are stored as short nullable text, eight
        ' and four characters wide for the date and time, so no date type takes part.
        If title = 0 Then
            power_info = "CREATE TABLE raport " + _
           "(Lp int IDENTITY," + _
           "NrKarty NVarChar(14) NULL," + _
           "Data NVarChar(8) NULL," + _
           "Godzina NVarChar(4) NULL," + _
           "Linia NVarChar(3) NULL," + _
           "GS NVarChar(2) NULL," + _
           "Zdarz NVarChar(2) NULL," + _
           "Typ NVarChar(2) NULL," + _
           "Uwagi NVarChar(5) NULL" + _
           ")"
            con.Execute(power_info)
        End If

        '----tabela dział
        rs2 = New RecordsetClass
        rs2.ActiveConnection = con
        rs2.Open("dzial", con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        title = rs2.State
        rs2.Close()
        If title = 0 Then
            power = "CREATE TABLE dzial " + _
                     "(Lp int IDENTITY," + _
                     "Nazwa NVarChar(20) NULL" + _
                     ")"
            con.Execute(power)
        End If

        '---tabela szablony
        rs = New RecordsetClass
        rs.ActiveConnection = con
        rs.Open("szablony", con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        title = rs.State
        ' For an existing szablony, the four newer columns are added when missing. Sz_Progr is
        ' handled differently: only when it had to be added is every row walked once to classify
        ' it, so the migration of old rows runs a single time.
        If rs.State = 1 Then
            Dim power_Sz_Nadl As String
            power_Sz_Nadl = rs.Fields("Sz_Nadl").Name
            If power_Sz_Nadl <> "Sz_Nadl" Then
                rs.Close()
                con.Execute("ALTER TABLE szablony ADD Sz_Nadl NVarChar(5) NULL")
                rs.Open("szablony", con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            End If
            Dim power_Sz_Nadl50 As String
            power_Sz_Nadl50 = rs.Fields("Sz_Nadl50").Name
            If power_Sz_Nadl50 <> "Sz_Nadl50" Then
                rs.Close()
                con.Execute("ALTER TABLE szablony ADD Sz_Nadl50 NVarChar(5) NULL")
                rs.Open("szablony", con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            End If
            Dim power_Sz_Nadl100 As String
            power_Sz_Nadl100 = rs.Fields("Sz_Nadl100").Name
            If power_Sz_Nadl100 <> "Sz_Nadl100" Then
                rs.Close()
                con.Execute("ALTER TABLE szablony ADD Sz_Nadl100 NVarChar(5) NULL")
                rs.Open("szablony", con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            End If
            Dim power_Sz_Progr As String
            power_Sz_Progr = rs.Fields("Sz_Progr").Name
            If power_Sz_Progr <> "Sz_Progr" Then
                rs.Close()
                con.Execute("ALTER TABLE szablony ADD Sz_Progr NVarChar(5) NULL")
                rs.Open("szablony", con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                While (Not (rs.EOF))
                    ' Rows named Grafik are marked Graf, rows with code 70 are marked Harm, and
                    ' all others are marked Szab.
                    If rs.Fields("Sz_Nazwa").Value = "Grafik" Then
                        rs.Fields("Sz_Progr").Value = "Graf"
                        rs.Update()
                    ElseIf rs.Fields("Sz_KodSzabl").Value = "70" Then
                        rs.Fields("Sz_Progr").Value = "Harm"
                        Dim MyString_SzNazwa As String = rs.Fields("Sz_Nazwa").Value
                        ' For a Harm row whose name ends in a seven-character year-month, that
                        ' suffix is moved out of the name. Example: "Plan 2024-03" has length 12,
                        ' and Mid from position 6 gives "20". The name becomes the first 4
                        ' characters, "Plan". The first day becomes "2024-03", then "-", then the
                        ' old Sz_Ktory, and Sz_Ktory is cleared.
                        If Mid(MyString_SzNazwa, Len(MyString_SzNazwa) - 6, 2) = "20" Then
                            rs.Fields("Sz_Nazwa").Value = Mid(MyString_SzNazwa, 1, Len(MyString_SzNazwa) - 8)
                            rs.Fields("Sz_PierwszyDzienSzablonu").Value = Mid(MyString_SzNazwa, (Len(MyString_SzNazwa) - 6), 7) & "-" & rs.Fields("Sz_Ktory").Value
                            rs.Fields("Sz_Ktory").Value = ""
                            rs.Update()
                        End If
                    Else
                        rs.Fields("Sz_Progr").Value = "Szab"
                        rs.Update()
                    End If
                    rs.MoveNext()
                End While
            End If
        End If
        rs.Close()
        ' A new szablony already has the columns that the migration above adds, so it needs no
        ' classification pass. Each row of this table is one day of a template. The rows sharing
        ' one Sz_Nazwa, taken in Lp order, form the cycle applied to employees further down.
        If title = 0 Then
            power_info = "CREATE TABLE szablony " + _
           "(Lp int IDENTITY," + _
           "Sz_Nazwa NVarChar(30) NULL," + _
           "Sz_Ktory NVarChar(5) NULL," + _
           "Sz_Dz_tyg NVarChar(2) NULL," + _
           "Sz_Rozp NVarChar(5) NULL," + _
           "Sz_RozpN NVarChar(5) NULL," + _
           "Sz_ZakN NVarChar(5) NULL," + _
           "Sz_Zak NVarChar(5) NULL," + _
           "Sz_RozpT NVarChar(5) NULL," + _
           "Sz_ZakT NVarChar(5) NULL," + _
           "Sz_Nomin NVarChar(5) NULL," + _
           "Sz_Niedziele NVarChar(5) NULL," + _
           "Sz_Dodatkowe NVarChar(5) NULL," + _
           "Sz_Nocne NVarChar(5) NULL," + _
           "Sz_Dyzur NVarChar(5) NULL," + _
           "Sz_PierwszyDzienSzablonu NVarChar(10) NULL," + _
           "Sz_KodSzabl NVarChar(2) NULL," + _
           "Sz_PracaCiagla NVarChar(2) NULL," + _
           "Sz_Nadl NVarChar(5) NULL," + _
           "Sz_Nadl50 NVarChar(5) NULL," + _
           "Sz_Nadl100 NVarChar(5) NULL," + _
           "Sz_Progr NVarChar(5) NULL" + _
           ")"
            con.Execute(power_info)
        End If

        'tworzenie tabeli foto
        rs5 = New RecordsetClass
        rs5.ActiveConnection = con
        Dim power14 As String
        power14 = "SELECT * FROM foto"
        ' foto is probed with a SELECT instead of the bare table name. The effect is the same:
        ' State is 0 when the table is missing.
        rs5.Open(power14, con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        title = rs5.State
        rs5.Close()
        If title = 0 Then
            power_info = "CREATE TABLE foto " + _
           "(Num NVarChar(3) NULL," + _
           "Stan NVarChar(15) NULL," + _
           "X NVarChar(10) NULL," + _
           "Y NVarChar(10) NULL," + _
           "Czcionka NVarChar(50) NULL," + _
           "Wielkosc NVarChar(5) NULL," + _
           "Styl NVarChar(20) NULL," + _
           "Tekst NVarChar(50) NULL" + _
           ")"
            ' The new table is seeded with 17 layout rows numbered 0 to 16. Coordinates are stored
            ' as text with a decimal comma, for example "54,00", and Stan is "1" or "0". The rows
            ' with Stan "0" all carry the placeholder position 1,00 by 1,00 and Arial at size 7.
            con.Execute(power_info)

            Sleep(300)
            rs5.Open(power14, con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
            rs5.AddNew()
            rs5.Fields("Num").Value = "0"
            rs5.Fields("Stan").Value = "1"
            rs5.Fields("X").Value = "54,00"
            rs5.Fields("Y").Value = "12,00"
            rs5.Update()

            rs5.AddNew()
            rs5.Fields("Num").Value = "1"
            rs5.Fields("Stan").Value = "1"
            rs5.Fields("X").Value = "6,00"
            rs5.Fields("Y").Value = "3,00"
            rs5.Fields("Czcionka").Value = "Arial Bold"
            rs5.Fields("Wielkosc").Value = "8"
            rs5.Fields("Styl").Value = "Regular"
            rs5.Fields("Tekst").Value = "ZALVANIX"
            rs5.Update()

            rs5.AddNew()
            rs5.Fields("Num").Value = "2"
            rs5.Fields("Stan").Value = "1"
            rs5.Fields("X").Value = "6,00"
            rs5.Fields("Y").Value = "6,00"
            rs5.Fields("Czcionka").Value = "Arial Bold"
            rs5.Fields("Wielkosc").Value = "8"
            rs5.Fields("Styl").Value = "Regular"
            rs5.Fields("Tekst").Value = "00-000 Miasto"
            rs5.Update()

            rs5.AddNew()
            rs5.Fields("Num").Value = "3"
            rs5.Fields("Stan").Value = "1"
            rs5.Fields("X").Value = "6,00"
            rs5.Fields("Y").Value = "9,00"
            rs5.Fields("Czcionka").Value = "Arial Bold"
            rs5.Fields("Wielkosc").Value = "8"
            rs5.Fields("Styl").Value = "Regular"
            rs5.Fields("Tekst").Value = "ul.Przykladowa 1"
            rs5.Update()

            rs5.AddNew()
            rs5.Fields("Num").Value = "4"
            rs5.Fields("Stan").Value = "1"
            rs5.Fields("X").Value = "6,00"
            rs5.Fields("Y").Value = "12,00"
            rs5.Fields("Czcionka").Value = "Arial Bold"
            rs5.Fields("Wielkosc").Value = "8"
            rs5.Fields("Styl").Value = "Regular"
            rs5.Fields("Tekst").Value = "tel/fax 00 000 00 00"
            rs5.Update()

            rs5.AddNew()
            rs5.Fields("Num").Value = "5"
            rs5.Fields("Stan").Value = "1"
            rs5.Fields("X").Value = "6,00"
            rs5.Fields("Y").Value = "15,00"
            rs5.Fields("Czcionka").Value = "Arial Bold"
            rs5.Fields("Wielkosc").Value = "8"
            rs5.Fields("Styl").Value = "Regular"
            rs5.Fields("Tekst").Value = "www.firma.example"
            rs5.Update()

            rs5.AddNew()
            rs5.Fields("Num").Value = "6"
            rs5.Fields("Stan").Value = "1"
            rs5.Fields("X").Value = "6,00"
            rs5.Fields("Y").Value = "18,00"
            rs5.Fields("Czcionka").Value = "Arial Bold"
            rs5.Fields("Wielkosc").Value = "8"
            rs5.Fields("Styl").Value = "Regular"
            rs5.Fields("Tekst").Value = "biuro@firma.example"
            rs5.Update()

            rs5.AddNew()
            rs5.Fields("Num").Value = "7"
            rs5.Fields("Stan").Value = "0"
            rs5.Fields("X").Value = "1,00"
            rs5.Fields("Y").Value = "1,00"
            rs5.Fields("Czcionka").Value = "Arial"
            rs5.Fields("Wielkosc").Value = "7"
            rs5.Fields("Styl").Value = "Regular"
            rs5.Update()

            rs5.AddNew()
            rs5.Fields("Num").Value = "8"
            rs5.Fields("Stan").Value = "0"
            rs5.Fields("X").Value = "1,00"
            rs5.Fields("Y").Value = "1,00"
            rs5.Fields("Czcionka").Value = "Arial"
            rs5.Fields("Wielkosc").Value = "7"
            rs5.Fields("Styl").Value = "Regular"
            rs5.Update()

            rs5.AddNew()
            rs5.Fields("Num").Value = "9"
            rs5.Fields("Stan").Value = "1"
            rs5.Fields("X").Value = "53,00"
            rs5.Fields("Y").Value = "42,00"
            rs5.Fields("Czcionka").Value = "Times Bold"
            rs5.Fields("Wielkosc").Value = "10"
            rs5.Fields("Styl").Value = "Regular"
            rs5.Update()

            rs5.AddNew()
            rs5.Fields("Num").Value = "10"
            rs5.Fields("Stan").Value = "1"
            rs5.Fields("X").Value = "53,00"
            rs5.Fields("Y").Value = "45,50"
            rs5.Fields("Czcionka").Value = "Times Bold"
            rs5.Fields("Wielkosc").Value = "10"
            rs5.Fields("Styl").Value = "Regular"
            rs5.Update()

            rs5.AddNew()
            rs5.Fields("Num").Value = "11"
            rs5.Fields("Stan").Value = "1"
            rs5.Fields("X").Value = "53,00"
            rs5.Fields("Y").Value = "49,00"
            rs5.Fields("Czcionka").Value = "Times Bold"
            rs5.Fields("Wielkosc").Value = "9"
            rs5.Fields("Styl").Value = "Regular"
            rs5.Update()

            rs5.AddNew()
            rs5.Fields("Num").Value = "12"
            rs5.Fields("Stan").Value = "0"
            rs5.Fields("X").Value = "1,00"
            rs5.Fields("Y").Value = "1,00"
            rs5.Fields("Czcionka").Value = "Arial"
            rs5.Fields("Wielkosc").Value = "7"
            rs5.Fields("Styl").Value = "Regular"
            rs5.Update()

            rs5.AddNew()
            rs5.Fields("Num").Value = "13"
            rs5.Fields("Stan").Value = "1"
            rs5.Fields("X").Value = "6,00"
            rs5.Fields("Y").Value = "49,00"
            rs5.Fields("Czcionka").Value = "Arial Bold"
            rs5.Fields("Wielkosc").Value = "8"
            rs5.Fields("Styl").Value = "Regular"
            rs5.Update()

            rs5.AddNew()
            rs5.Fields("Num").Value = "14"
            rs5.Fields("Stan").Value = "0"
            rs5.Fields("X").Value = "1,00"
            rs5.Fields("Y").Value = "1,00"
            rs5.Fields("Czcionka").Value = "Arial"
            rs5.Fields("Wielkosc").Value = "7"
            rs5.Fields("Styl").Value = "Regular"
            rs5.Update()
            rs5.Update()

            rs5.AddNew()
            rs5.Fields("Num").Value = "15"
            rs5.Fields("Stan").Value = "0"
            rs5.Fields("X").Value = "1,00"
            rs5.Fields("Y").Value = "1,00"
            rs5.Fields("Czcionka").Value = "Arial"
            rs5.Fields("Wielkosc").Value = "7"
            rs5.Fields("Styl").Value = "Regular"
            rs5.Update()

            rs5.AddNew()
            rs5.Fields("Num").Value = "16"
            rs5.Fields("Stan").Value = "0"
            rs5.Fields("X").Value = "1,00"
            rs5.Fields("Y").Value = "1,00"
            rs5.Fields("Czcionka").Value = "Arial"
            rs5.Fields("Wielkosc").Value = "7"
            rs5.Fields("Styl").Value = "Regular"
            rs5.Update()
            rs5.Close()
        End If

        'tworzenie bazy Fil
        title = 0
        Dim power2 As String
        ' Fil uses the same probe and create pattern. Its Lp is a primary key, so the insertion
        ' order of the year's rows below is their Lp order.
        power2 = "SELECT * FROM Fil"
        rs9 = New RecordsetClass
        rs9.ActiveConnection = con
        rs9.Open(power2, con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        title = rs9.State
        rs9.Close()
        If title = 0 Then
            Dim power21 As String
            power21 = "CREATE TABLE Fil" + _
            "(Lp INT IDENTITY(1,1) PRIMARY KEY," + _
            "Autonumer NVarChar(6) NULL," + _
            "Data NVarChar(10) NULL," + _
            "Dz_tyg NVarChar(2) NULL," + _
            "Wolne NVarChar(1) NULL" + _
            ")"
            con.Execute(power21)
        End If

        'wypełnianie bazy Fil
        Dim power27 As String
        ' Fil is filled for the whole current year when it has no row whose Data equals Dzisiaj.
        ' Dzisiaj is used as text beginning with a four-digit year, and Replace doubles any quote
        ' so the literal stays valid. Once today's row exists the fill is skipped, so it runs on
        ' the first start in each new year.
        power27 = "SELECT * FROM Fil WHERE [Data] like '" + Replace(Dzisiaj, "'", "''") + "' ORDER BY Lp"
        rs19 = New ADODB.RecordsetClass
        rs19.ActiveConnection = con
        rs19.Open(power27, con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        If rs19.RecordCount = 0 Then
            Dim DataWpisywania As Date
            Dim NowaData As Date
            Dim Liczba_wpisywania As Integer
            Dim NowaDataSTR As String
            ' The walk starts on 1 January of Dzisiaj's year, with the text converted to a Date
            ' implicitly. The 391 steps are enough for any year, because the loop leaves through
            ' Exit For on 31 December, after 365 or 366 days.
            DataWpisywania = Mid(Dzisiaj, 1, 4) + "-01-01"
            For Liczba_wpisywania = 0 To 390
                NowaData = DataWpisywania.AddDays(Liczba_wpisywania)
                ' Dates are written as yyyy-MM-dd text. Adding 100 and taking two characters from
                ' position 2 pads the number to two digits: month 3 gives 103 and then "03", and
                ' day 25 gives 125 and then "25".
                NowaDataSTR = NowaData.Year & "-" & Mid(NowaData.Month + 100, 2, 2) & "-" & Mid(NowaData.Day + 100, 2, 2)
                ' On the first day of each month from February to December, a summary row for the
                ' previous month, such as yyyy-01-xx with no weekday, is inserted before that
                ' day's row. In Lp order, each month's days are therefore followed by its summary
                ' row.
                If NowaDataSTR = Mid(Dzisiaj, 1, 4) + "-02-01" Then
                    rs19.AddNew()
                    rs19.Fields("Autonumer").Value = "0"
                    rs19.Fields("Data").Value = Mid(Dzisiaj, 1, 4) + "-01-xx"
                    rs19.Update()
                ElseIf NowaDataSTR = Mid(Dzisiaj, 1, 4) + "-03-01" Then
                    rs19.AddNew()
                    rs19.Fields("Autonumer").Value = "0"
                    rs19.Fields("Data").Value = Mid(Dzisiaj, 1, 4) + "-02-xx"
                    rs19.Update()
                ElseIf NowaDataSTR = Mid(Dzisiaj, 1, 4) + "-04-01" Then
                    rs19.AddNew()
                    rs19.Fields("Autonumer").Value = "0"
                    rs19.Fields("Data").Value = Mid(Dzisiaj, 1, 4) + "-03-xx"
                    rs19.Update()
                ElseIf NowaDataSTR = Mid(Dzisiaj, 1, 4) + "-05-01" Then
                    rs19.AddNew()
                    rs19.Fields("Autonumer").Value = "0"
                    rs19.Fields("Data").Value = Mid(Dzisiaj, 1, 4) + "-04-xx"
                    rs19.Update()
                ElseIf NowaDataSTR = Mid(Dzisiaj, 1, 4) + "-06-01" Then
                    rs19.AddNew()
                    rs19.Fields("Autonumer").Value = "0"
                    rs19.Fields("Data").Value = Mid(Dzisiaj, 1, 4) + "-05-xx"
                    rs19.Update()
                ElseIf NowaDataSTR = Mid(Dzisiaj, 1, 4) + "-07-01" Then
                    rs19.AddNew()
                    rs19.Fields("Autonumer").Value = "0"
                    rs19.Fields("Data").Value = Mid(Dzisiaj, 1, 4) + "-06-xx"
                    rs19.Update()
                ElseIf NowaDataSTR = Mid(Dzisiaj, 1, 4) + "-08-01" Then
                    rs19.AddNew()
                    rs19.Fields("Autonumer").Value = "0"
                    rs19.Fields("Data").Value = Mid(Dzisiaj, 1, 4) + "-07-xx"
                    rs19.Update()
                ElseIf NowaDataSTR = Mid(Dzisiaj, 1, 4) + "-09-01" Then
                    rs19.AddNew()
                    rs19.Fields("Autonumer").Value = "0"
                    rs19.Fields("Data").Value = Mid(Dzisiaj, 1, 4) + "-08-xx"
                    rs19.Update()
                ElseIf NowaDataSTR = Mid(Dzisiaj, 1, 4) + "-10-01" Then
                    rs19.AddNew()
                    rs19.Fields("Autonumer").Value = "0"
                    rs19.Fields("Data").Value = Mid(Dzisiaj, 1, 4) + "-09-xx"
                    rs19.Update()
                ElseIf NowaDataSTR = Mid(Dzisiaj, 1, 4) + "-11-01" Then
                    rs19.AddNew()
                    rs19.Fields("Autonumer").Value = "0"
                    rs19.Fields("Data").Value = Mid(Dzisiaj, 1, 4) + "-10-xx"
                    rs19.Update()
                ElseIf NowaDataSTR = Mid(Dzisiaj, 1, 4) + "-12-01" Then
                    rs19.AddNew()
                    rs19.Fields("Autonumer").Value = "0"
                    rs19.Fields("Data").Value = Mid(Dzisiaj, 1, 4) + "-11-xx"
                    rs19.Update()
                End If

                rs19.AddNew()
                rs19.Fields("Autonumer").Value = "0"
                rs19.Fields("Data").Value = NowaDataSTR

                ' DayOfWeek counts from Sunday as 0, so the codes run nd, pn, wt, sr, cz, pt, sb.
                ' Wolne marks Sunday with S and Saturday with D, and leaves weekdays empty.
                Select Case NowaData.DayOfWeek
                    Case 0
                        rs19.Fields("Dz_tyg").Value = "nd"
                    Case 1
                        rs19.Fields("Dz_tyg").Value = "pn"
                    Case 2
                        rs19.Fields("Dz_tyg").Value = "wt"
                    Case 3
                        rs19.Fields("Dz_tyg").Value = "sr"
                    Case 4
                        rs19.Fields("Dz_tyg").Value = "cz"
                    Case 5
                        rs19.Fields("Dz_tyg").Value = "pt"
                    Case 6
                        rs19.Fields("Dz_tyg").Value = "sb"
                End Select
                Select Case NowaData.DayOfWeek
                    Case 0
                        rs19.Fields("Wolne").Value = "S"
                    Case 6
                        rs19.Fields("Wolne").Value = "D"
                    Case Else
                        rs19.Fields("Wolne").Value = ""
                End Select
                rs19.Update()

                ' After 31 December, two more summary rows are added: one for December and one
                ' with Data yyyy-xx-xx. The year therefore ends with these two rows after its last
                ' day.
                If NowaDataSTR = Mid(Dzisiaj, 1, 4) + "-12-31" Then
                    rs19.AddNew()
                    rs19.Fields("Autonumer").Value = "0"
                    rs19.Fields("Data").Value = Mid(Dzisiaj, 1, 4) + "-12-xx"
                    rs19.Update()
                    rs19.AddNew()
                    rs19.Fields("Autonumer").Value = "0"
                    rs19.Fields("Data").Value = Mid(Dzisiaj, 1, 4) + "-xx-xx"
                    rs19.Update()
                    Exit For
                End If
            Next
        End If
        rs19.Close()

        ' Each unique index is created only when sysindexes has no entry of that name, so these
        ' statements can run on every start. The first index allows one Fil2010 row per pair of
        ' Autonumer and Data, and the generation below writes each date once per employee.
        con.Execute("IF NOT EXISTS (SELECT name FROM sysindexes WHERE name = 'Fil2010AutonumerData') CREATE UNIQUE INDEX Fil2010AutonumerData ON Fil2010 (Autonumer, Data)")
        con.Execute("IF NOT EXISTS (SELECT name FROM sysindexes WHERE name = 'Fil2010SzablonData') CREATE UNIQUE INDEX Fil2010SzablonData ON Fil2010 (Szablon, Data)")

        '-- tworzenie bazy Fil2010
        Dim power7 As String
        ' The probe uses a filtered forward-only query. State reflects only whether the table
        ' exists, not whether any row has Autonumer 1.
        power7 = "SELECT * FROM Fil2010 WHERE [Autonumer] LIKE '1'"
        rs21 = New RecordsetClass
        rs21.ActiveConnection = con
        rs21.Open(power7, con, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockOptimistic)
        title = rs21.State
        rs21.Close()
        If title = 0 Then
            Dim power21 As String
            power21 = "CREATE TABLE Fil2010 " + _
            "(Lp INT IDENTITY(1,1) PRIMARY KEY," + _
            "Autonumer NVarChar(6) NULL," + _
            "Data NVarChar(10) NULL," + _
            "Dz_tyg NVarChar(2) NULL," + _
            "Wolne NVarChar(1) NULL," + _
            "Sz_Nazwa NVarChar(20) NULL," + _
            "Sz_Ktory NVarChar(2) NULL," + _
            "Sz_Rozp NVarChar(5) NULL," + _
            "Sz_RozpN NVarChar(5) NULL," + _
            "Sz_ZakN NVarChar(5) NULL," + _
            "Sz_Zak NVarChar(5) NULL," + _
            "Sz_RozpT NVarChar(5) NULL," + _
            "Sz_ZakT NVarChar(5) NULL," + _
            "Sz_Nomin NVarChar(8) NULL," + _
            "Sz_NomDni NVarChar(3) NULL," + _
            "Sz_Niedziele NVarChar(8) NULL," + _
            "Sz_Dodatkowe NVarChar(8) NULL," + _
            "Sz_Nocne NVarChar(8) NULL," + _
            "Sz_Dyzur NVarChar(8) NULL," + _
            "Sz_KodSzabl NVarChar(2) NULL," + _
            "Sz_PracaCiagla NVarChar(2) NULL," + _
            "Faktyczny NVarChar(8) NULL," + _
            "FaktDni NVarChar(3) NULL," + _
            "Wniedziele NVarChar(8) NULL," + _
            "Wdodatkowe NVarChar(8) NULL," + _
            "Wnocy NVarChar(8) NULL," + _
            "Nadliczbowe NVarChar(8) NULL," + _
            "Dyzur NVarChar(8) NULL," + _
            "Nb_Uw NVarChar(2) NULL," + _
            "Nb_Um NVarChar(2) NULL," + _
            "Nb_Uy NVarChar(2) NULL," + _
            "Nb_Ub NVarChar(2) NULL," + _
            "Nb_Zp NVarChar(2) NULL," + _
            "Nb_Zn NVarChar(2) NULL," + _
            "Nb_Ch NVarChar(2) NULL," + _
            "Nb_Op NVarChar(2) NULL," + _
            "Nb_NU NVarChar(2) NULL," + _
            "Nb_NN NVarChar(2) NULL," + _
            "Nb_D NVarChar(2) NULL," + _
            "Nadl50 NVarChar(8) NULL," + _
            "Nadl100 NVarChar(8) NULL," + _
            "Mlodoc NVarChar(8) NULL," + _
            "Rezerwa1 NVarChar(10) NULL," + _
            "Rezerwa2 NVarChar(10) NULL," + _
            "Bilans NVarChar(8) NULL," + _
            "Zdarz1 NVarChar(6) NULL," + _
            "Zdarz2 NVarChar(6) NULL," + _
            "Zdarz3 NVarChar(6) NULL," + _
            "Zdarz4 NVarChar(6) NULL," + _
            "Zdarz5 NVarChar(6) NULL," + _
            "Zdarz6 NVarChar(6) NULL," + _
            "Zdarz7 NVarChar(6) NULL," + _
            "Zdarz8 NVarChar(6) NULL," + _
            "Spoznienia NVarChar(8) NULL," + _
            "Sluzbowe NVarChar(8) NULL," + _
            "PlanUrlop NVarChar(5) NULL," + _
            "BlokadaRec NVarChar(5) NULL," + _
            "Error NVarChar(50) NULL," + _
            "Uwagi NVarChar(50) NULL," + _
            "Policzony NVarChar(5) NULL" + _
            ")"
            con.Execute(power21)
        End If

        '-- rozpoczęcie wpisywania do tabeli Fil2010
        Dim power5 As String
        ' Fil2010 is generated only when zaloga has at least one employee with RCP set to tak.
        power5 = "SELECT * FROM zaloga WHERE [RCP] = 'tak' ORDER BY Lp"

        rs10 = New ADODB.RecordsetClass
        rs10.ActiveConnection = con
        rs10.Open(power5, con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        If rs10.RecordCount = 0 Then
            rs10.Close()
        Else
            rs10.Close()
            '---------------------------------------------------------------------------

            Dim power33 As String
            power33 = "SELECT * FROM Fil2010 WHERE [Data] LIKE '" + Replace(Dzisiaj, "'", "''") + "'"
            rs18 = New ADODB.RecordsetClass
            rs18.ActiveConnection = con
            rs18.Open(power33, con, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockOptimistic)
            ' If Fil2010 already has any row for today, the whole generation and template pass is
            ' skipped by the jump to betka. When today's row is missing, as on the first start of
            ' a new year, both run for every RCP employee.
            If rs18.EOF Then
            Else
                rs18.Close()
                GoTo betka
            End If

            '-------
            Dim power4 As String

            power4 = "SELECT * FROM Fil2010"

            rs11 = New ADODB.RecordsetClass
            rs11.ActiveConnection = con
            ' One static recordset on all of Fil2010 receives the new rows for every employee;
            ' nothing is read from it.
            rs11.Open(power4, con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

            Dim rszaloga As Recordset
            Dim power11 As String
            power11 = "SELECT * FROM zaloga WHERE [RCP] = 'tak' ORDER BY Lp"
            rszaloga = New RecordsetClass
            rszaloga.ActiveConnection = con
            rszaloga.Open(power11, con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

            While Not rszaloga.EOF
                ' Autonumer takes the employee's Lp, which links each generated Fil2010 row to its
                ' zaloga row. The progress text shows that Lp against the number of RCP employees.
                Autonumer = rszaloga.Fields("Lp").Value
                Info_tworzenie.Visible = True
                Info_tworzenie.Text = "wpisywanie rekordu: " & Autonumer & " z " & rszaloga.RecordCount
                Me.Refresh()

                Dim nazwaSzablonu As String
                ' The template name from zaloga is copied into Sz_Nazwa of every day row, but not
                ' into the month summary rows.
                nazwaSzablonu = rszaloga.Fields("Szablon").Value

                '----------------------------------------------------------------------------
                '-- wpisywanie numerow wszystkich dni rozpoczynając od listy dni Fil
                Dim DataWpisywania As Date
                Dim NowaData As Date
                Dim Liczba_wpisywania As Integer
                Dim NowaDataSTR As String
                DataWpisywania = Mid(Dzisiaj, 1, 4) + "-01-01"
                ' This is the same calendar walk as for Fil, but with Autonumer set to the
                ' employee's Lp instead of 0. Each employee therefore gets the full year of day
                ' rows and summary rows, in the same order.
                For Liczba_wpisywania = 0 To 390
                    NowaData = DataWpisywania.AddDays(Liczba_wpisywania)
                    NowaDataSTR = NowaData.Year & "-" & Mid(NowaData.Month + 100, 2, 2) & "-" & Mid(NowaData.Day + 100, 2, 2)
                    If NowaDataSTR = Mid(Dzisiaj, 1, 4) + "-02-01" Then
                        rs11.AddNew()
                        rs11.Fields("Autonumer").Value = Autonumer
                        rs11.Fields("Data").Value = Mid(Dzisiaj, 1, 4) + "-01-xx"
                        rs11.Update()
                    ElseIf NowaDataSTR = Mid(Dzisiaj, 1, 4) + "-03-01" Then
                        rs11.AddNew()
                        rs11.Fields("Autonumer").Value = Autonumer
                        rs11.Fields("Data").Value = Mid(Dzisiaj, 1, 4) + "-02-xx"
                        rs11.Update()
                    ElseIf NowaDataSTR = Mid(Dzisiaj, 1, 4) + "-04-01" Then
                        rs11.AddNew()
                        rs11.Fields("Autonumer").Value = Autonumer
                        rs11.Fields("Data").Value = Mid(Dzisiaj, 1, 4) + "-03-xx"
                        rs11.Update()
                    ElseIf NowaDataSTR = Mid(Dzisiaj, 1, 4) + "-05-01" Then
                        rs11.AddNew()
                        rs11.Fields("Autonumer").Value = Autonumer
                        rs11.Fields("Data").Value = Mid(Dzisiaj, 1, 4) + "-04-xx"
                        rs11.Update()
                    ElseIf NowaDataSTR = Mid(Dzisiaj, 1, 4) + "-06-01" Then
                        rs11.AddNew()
                        rs11.Fields("Autonumer").Value = Autonumer
                        rs11.Fields("Data").Value = Mid(Dzisiaj, 1, 4) + "-05-xx"
                        rs11.Update()
                    ElseIf NowaDataSTR = Mid(Dzisiaj, 1, 4) + "-07-01" Then
                        rs11.AddNew()
                        rs11.Fields("Autonumer").Value = Autonumer
                        rs11.Fields("Data").Value = Mid(Dzisiaj, 1, 4) + "-06-xx"
                        rs11.Update()
                    ElseIf NowaDataSTR = Mid(Dzisiaj, 1, 4) + "-08-01" Then
                        rs11.AddNew()
                        rs11.Fields("Autonumer").Value = Autonumer
                        rs11.Fields("Data").Value = Mid(Dzisiaj, 1, 4) + "-07-xx"
                        rs11.Update()
                    ElseIf NowaDataSTR = Mid(Dzisiaj, 1, 4) + "-09-01" Then
                        rs11.AddNew()
                        rs11.Fields("Autonumer").Value = Autonumer
                        rs11.Fields("Data").Value = Mid(Dzisiaj, 1, 4) + "-08-xx"
                        rs11.Update()
                    ElseIf NowaDataSTR = Mid(Dzisiaj, 1, 4) + "-10-01" Then
                        rs11.AddNew()
                        rs11.Fields("Autonumer").Value = Autonumer
                        rs11.Fields("Data").Value = Mid(Dzisiaj, 1, 4) + "-09-xx"
                        rs11.Update()
                    ElseIf NowaDataSTR = Mid(Dzisiaj, 1, 4) + "-11-01" Then
                        rs11.AddNew()
                        rs11.Fields("Autonumer").Value = Autonumer
                        rs11.Fields("Data").Value = Mid(Dzisiaj, 1, 4) + "-10-xx"
                        rs11.Update()
                    ElseIf NowaDataSTR = Mid(Dzisiaj, 1, 4) + "-12-01" Then
                        rs11.AddNew()
                        rs11.Fields("Autonumer").Value = Autonumer
                        rs11.Fields("Data").Value = Mid(Dzisiaj, 1, 4) + "-11-xx"
                        rs11.Update()
                    End If

                    rs11.AddNew()
                    rs11.Fields("Autonumer").Value = Autonumer
                    rs11.Fields("Data").Value = NowaDataSTR

                    Select Case NowaData.DayOfWeek
                        Case 0
                            rs11.Fields("Dz_tyg").Value = "nd"
                        Case 1
                            rs11.Fields("Dz_tyg").Value = "pn"
                        Case 2
                            rs11.Fields("Dz_tyg").Value = "wt"
                        Case 3
                            rs11.Fields("Dz_tyg").Value = "sr"
                        Case 4
                            rs11.Fields("Dz_tyg").Value = "cz"
                        Case 5
                            rs11.Fields("Dz_tyg").Value = "pt"
                        Case 6
                            rs11.Fields("Dz_tyg").Value = "sb"
                    End Select
                    rs11.Fields("Sz_Nazwa").Value = nazwaSzablonu

                    Select Case NowaData.DayOfWeek
                        Case 0
                            rs11.Fields("Wolne").Value = "S"
                        Case 6
                            rs11.Fields("Wolne").Value = "D"
                        Case Else
                            rs11.Fields("Wolne").Value = ""
                    End Select
                    rs11.Update()

                    If NowaDataSTR = Mid(Dzisiaj, 1, 4) + "-12-31" Then
                        rs11.AddNew()
                        rs11.Fields("Autonumer").Value = Autonumer
                        rs11.Fields("Data").Value = Mid(Dzisiaj, 1, 4) + "-12-xx"
                        rs11.Update()
                        rs11.AddNew()
                        rs11.Fields("Autonumer").Value = Autonumer
                        rs11.Fields("Data").Value = Mid(Dzisiaj, 1, 4) + "-xx-xx"
                        rs11.Update()
                        Exit For
                    End If
                Next

                rszaloga.MoveNext()
            End While
            rs11.Close()
            rszaloga.Close()
            '-------------------------------------------------------------------------------

            '--- wpisywanie szablonów -------------------------------------------------------
            'szukanie rozpoczęcia i rotacji szablonu
            Dim ld As Integer
            Dim Ilosc_pracownikow As Integer
            Dim power12 As String
            power12 = "SELECT * FROM zaloga WHERE [RCP] = 'tak' ORDER BY Lp"
            rs12 = New RecordsetClass
            rs12.ActiveConnection = con
            rs12.Open(power12, con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
            ' Ilosc_pracownikow fixes the number of passes at the count of RCP employees at this
            ' moment. rs12 is advanced once at the end of each pass.
            Ilosc_pracownikow = rs12.RecordCount

            ' Each pass takes the next RCP employee of rs12 by its Lp, so gaps in Lp and
            ' employees outside RCP do not hide anyone.
            For ld = 1 To Ilosc_pracownikow
                Dim power29 As String
                ' The employee's row is read again by Lp. LIKE without wildcards behaves as
                ' equality on the text of Lp.
                power29 = "SELECT * FROM zaloga WHERE [Lp] LIKE '" & rs12.Fields("Lp").Value & "' AND [RCP] = 'tak'"
                Dim rszaloga2 As Recordset
                rszaloga2 = New RecordsetClass
                rszaloga2.ActiveConnection = con
                rszaloga2.Open(power29, con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
                Info_tworzenie.Text = "szablony ... " & ld & " z " & Ilosc_pracownikow
                Me.Refresh()

                Dim NazwaSzablonu As String
                Dim Kiedy_rozpocznie As Date
                Dim Kiedy_jest_dzisiaj As String
                Dim a As Integer
                Dim Data_pierwszego_dnia_szablonu As String
                Dim Powinien_byc_tu_ktory As Integer
                Dim Data_pierwszego_dnia_powinna_byc As String
                Dim FactSzablonu As String
                ' Prefixing X makes a Null or empty Szablon yield exactly "X", since VB
                ' concatenation treats DBNull as an empty string. Such employees get no template,
                ' and the pass moves on. Otherwise the X is stripped off again.
                NazwaSzablonu = "X" & rszaloga2.Fields("Szablon").Value
                rszaloga2.Close()

                If NazwaSzablonu = "X" Then
                Else
                    NazwaSzablonu = Mid(NazwaSzablonu, 2)
                    '---czytanie z bazy szablony
                    Dim power6 As String

                    ' Replace doubles any quotes in the name so it cannot end the SQL literal
                    ' early.
                    power6 = "SELECT * FROM szablony WHERE [Sz_Nazwa] = '" + Replace(NazwaSzablonu, "'", "''") + "'ORDER BY Lp"

                    rs = New ADODB.RecordsetClass
                    rs.ActiveConnection = con
                    rs.Open(power6, con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
                    ' A template is applied when its name has rows in szablony; their count
                    ' is the cycle Powinien_byc_tu_ktory, as in Ustawienia's database check.
                    If rs.RecordCount > 0 Then
                        ' The A prefix plays the same role as the X above: a length above 1 means
                        ' Sz_PierwszyDzienSzablonu holds text. The first row's value is then
                        ' converted to a Date as the start of the cycle.
                        Data_pierwszego_dnia_szablonu = "A" & rs.Fields("Sz_PierwszyDzienSzablonu").Value
                        If Len(Data_pierwszego_dnia_szablonu) > 1 Then
                            Kiedy_rozpocznie = rs.Fields("Sz_PierwszyDzienSzablonu").Value
                            Powinien_byc_tu_ktory = rs.RecordCount
                        End If
                        a = 0
                        Data_pierwszego_dnia_powinna_byc = Kiedy_rozpocznie.Year & "-" & Mid(Kiedy_rozpocznie.Month + 100, 2, 2) & "-" & Mid(Kiedy_rozpocznie.Day + 100, 2, 2)
                        ' Dates compare correctly as yyyy-MM-dd text. When the template starts
                        ' after 1 January, days are counted from its first day up to today, and
                        ' filling starts today, or on the first day when that is later. Otherwise
                        ' days are counted up to 1 January and filling starts there. Example: first
                        ' day 2023-12-29 in year 2024 takes 3 steps to reach 2024-01-01, so
                        ' a = 3 Mod period.
                        If Data_pierwszego_dnia_powinna_byc > Mid(Dzisiaj, 1, 4) + "-01-01" Then
                            ' Example for the later-start branch: first day 2024-03-10, today
                            ' 2024-03-15, and a template of 7 rows. Five steps reach 2024-03-15, a
                            ' becomes 5 Mod 7 = 5, and filling starts today with the sixth
                            ' template row. A first day after today needs no step, so a is 0 and
                            ' filling starts on that first day.
                            Do Until Data_pierwszego_dnia_powinna_byc >= Mid(Dzisiaj, 1, 10)
                                Kiedy_rozpocznie = Kiedy_rozpocznie.AddDays(1)
                                Data_pierwszego_dnia_powinna_byc = Kiedy_rozpocznie.Year & "-" & Mid(Kiedy_rozpocznie.Month + 100, 2, 2) & "-" & Mid(Kiedy_rozpocznie.Day + 100, 2, 2)
                                a = a + 1
                            Loop
                            a = a Mod Powinien_byc_tu_ktory
                            Kiedy_jest_dzisiaj = Data_pierwszego_dnia_powinna_byc
                        Else
                            ' This loop compares for equality and stops on 1 January. When the
                            ' first day is exactly 1 January, it makes no step and a stays 0.
                            Do Until Data_pierwszego_dnia_powinna_byc = (Mid(Dzisiaj, 1, 4) + "-01-01")
                                Kiedy_rozpocznie = Kiedy_rozpocznie.AddDays(1)
                                Data_pierwszego_dnia_powinna_byc = Kiedy_rozpocznie.Year & "-" & Mid(Kiedy_rozpocznie.Month + 100, 2, 2) & "-" & Mid(Kiedy_rozpocznie.Day + 100, 2, 2)
                                a = a + 1
                            Loop
                            a = a Mod Powinien_byc_tu_ktory
                            Kiedy_jest_dzisiaj = Mid(Dzisiaj, 1, 4) + "-01-01"
                        End If

                        '--------------------------------------------------------------------------------------------
                        '---- wpisywanie do tabeli Fil2010 - 1 pracownik
                        Dim power25 As String
                        ' Only this employee's rows are read, in Lp order, which is the order of
                        ' generation: the days of each month followed by its summary row.
                        power25 = "SELECT * FROM Fil2010 WHERE [Autonumer] = '" & rs12.Fields("Lp").Value & "'" + "ORDER BY Lp"
                        rs22 = New RecordsetClass
                        rs22.ActiveConnection = con
                        rs22.Open(power25, con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

                        ' The cursor is moved to the row whose Data equals the start date; earlier
                        ' days of the year keep whatever they had. If no row matches, the cursor
                        ' ends at EOF and the writing loop below does nothing.
                        While Not rs22.EOF
                            If Kiedy_jest_dzisiaj = rs22.Fields("Data").Value Then
                                Exit While
                            End If
                            rs22.MoveNext()
                        End While

                        ' Move(a) advances the template cursor from its first row to the row due
                        ' on the start date; a has already been reduced modulo the cycle length.
                        rs.Move(a)

                        Do Until rs22.EOF
                            ' Summary rows have xx in positions 9 and 10 of Data, as in 2024-01-xx
                            ' and 2024-xx-xx. They are skipped without advancing the template, so
                            ' the cycle counts only real days. When the template runs past its
                            ' last row, it wraps to the first.
                            If Mid(rs22.Fields("Data").Value, 9, 2) <> "xx" Then
                                If rs.EOF Then
                                    rs.MoveFirst()
                                End If
                                ' The A prefix turns a Null field into "A", so Null and empty
                                ' compare the same. With Sz_PracaCiagla 0, a Sunday (Wolne S)
                                ' skips the first write, and a Saturday (Wolne D) jumps past it to
                                ' Pracuj. Any other combination writes the current template row
                                ' into the day.
                                If "A" & rs.Fields("Sz_PracaCiagla").Value = "A0" And "A" & rs22.Fields("Wolne").Value = "AS" Then
                                Else
                                    If "A" & rs.Fields("Sz_PracaCiagla").Value = "A0" And "A" & rs22.Fields("Wolne").Value = "AD" Then
                                        GoTo Pracuj
                                    End If
                                    rs22.Fields("Sz_Nazwa").Value = NazwaSzablonu
                                    rs22.Fields("Sz_Ktory").Value = rs.Fields("Sz_Ktory").Value
                                    rs22.Fields("Sz_Rozp").Value = rs.Fields("Sz_Rozp").Value
                                    rs22.Fields("Sz_RozpN").Value = rs.Fields("Sz_RozpN").Value
                                    rs22.Fields("Sz_ZakN").Value = rs.Fields("Sz_ZakN").Value
                                    rs22.Fields("Sz_Zak").Value = rs.Fields("Sz_Zak").Value
                                    rs22.Fields("Sz_RozpT").Value = rs.Fields("Sz_RozpT").Value
                                    rs22.Fields("Sz_ZakT").Value = rs.Fields("Sz_ZakT").Value
                                    rs22.Fields("Sz_Nomin").Value = rs.Fields("Sz_Nomin").Value
                                    Dim RRR_Sz_Nomin As String
                                    RRR_Sz_Nomin = "A" & rs.Fields("Sz_Nomin").Value
                                    ' Sz_NomDni becomes "1" when the template row has a Sz_Nomin
                                    ' value and empty when it has none.
                                    If RRR_Sz_Nomin = "A" Then
                                        rs22.Fields("Sz_NomDni").Value = ""
                                    Else
                                        rs22.Fields("Sz_NomDni").Value = "1"
                                    End If
                                    rs22.Fields("Sz_Niedziele").Value = rs.Fields("Sz_Niedziele").Value
                                    rs22.Fields("Sz_Dodatkowe").Value = rs.Fields("Sz_Dodatkowe").Value
                                    rs22.Fields("Sz_Nocne").Value = rs.Fields("Sz_Nocne").Value
                                    rs22.Fields("Sz_Dyzur").Value = rs.Fields("Sz_Dyzur").Value
                                    rs22.Fields("Sz_KodSzabl").Value = rs.Fields("Sz_KodSzabl").Value
                                    rs22.Fields("Sz_PracaCiagla").Value = rs.Fields("Sz_PracaCiagla").Value
                                    rs22.Update()
                                End If
Pracuj:
                                ' On either path, the day is written again from the same template
                                ' row when Sz_RozpN is N or Sz_ZakN is empty. This lets a Saturday
                                ' or Sunday of a template with Sz_PracaCiagla 0 receive that row.
                                ' The template advances one row for every real day, written or
                                ' not, so skipped weekends still use up their place in the cycle.
                                If "A" & rs.Fields("Sz_RozpN").Value = "AN" Or "A" & rs.Fields("Sz_ZakN").Value = "A" Then
                                    rs22.Fields("Sz_Nazwa").Value = NazwaSzablonu
                                    rs22.Fields("Sz_Ktory").Value = rs.Fields("Sz_Ktory").Value
                                    rs22.Fields("Sz_Rozp").Value = rs.Fields("Sz_Rozp").Value
                                    rs22.Fields("Sz_RozpN").Value = rs.Fields("Sz_RozpN").Value
                                    rs22.Fields("Sz_ZakN").Value = rs.Fields("Sz_ZakN").Value
                                    rs22.Fields("Sz_Zak").Value = rs.Fields("Sz_Zak").Value
                                    rs22.Fields("Sz_RozpT").Value = rs.Fields("Sz_RozpT").Value
                                    rs22.Fields("Sz_ZakT").Value = rs.Fields("Sz_ZakT").Value
                                    rs22.Fields("Sz_Nomin").Value = rs.Fields("Sz_Nomin").Value
                                    Dim RRR_Sz_Nomin As String
                                    RRR_Sz_Nomin = "A" & rs.Fields("Sz_Nomin").Value
                                    If RRR_Sz_Nomin = "A" Then
                                        rs22.Fields("Sz_NomDni").Value = ""
                                    Else
                                        rs22.Fields("Sz_NomDni").Value = "1"
                                    End If
                                    rs22.Fields("Sz_Niedziele").Value = rs.Fields("Sz_Niedziele").Value
                                    rs22.Fields("Sz_Dodatkowe").Value = rs.Fields("Sz_Dodatkowe").Value
                                    rs22.Fields("Sz_Nocne").Value = rs.Fields("Sz_Nocne").Value
                                    rs22.Fields("Sz_Dyzur").Value = rs.Fields("Sz_Dyzur").Value
                                    rs22.Fields("Sz_KodSzabl").Value = rs.Fields("Sz_KodSzabl").Value
                                    rs22.Fields("Sz_PracaCiagla").Value = rs.Fields("Sz_PracaCiagla").Value
                                    rs22.Update()
                                End If
                                rs.MoveNext()
                            End If
                            rs22.MoveNext()
                        Loop
                        rs22.Close()
                        rs22 = Nothing
                    End If
                    rs.Close()
                End If
                ' rs12 is advanced even for employees without a template, so each pass stays on
                ' the next RCP employee.
                rs12.MoveNext()
            Next
            rs12.Close()
        End If
' Both the skip taken when today's row already exists and the normal end of generation arrive
' here.
betka:
        '--- wpisywanie szablonów
        '--Koniec wpisywania tabeli Fil2010 -----------------------------
        'przy zmianach wstawiam do bazy Zmi, następnie ustawiam zmienną na "0" i wybieram rekordy Musze pamietać o ustawieniu
        'zmiennej na "1" jak bedę przenosić z Zmi do Fil

        '--tworzenie bazy Zmi jako kopi Fil2010 przy edytowaniu
        Dim power201 As String
        power201 = "SELECT * FROM Zmi2010"
        Dim rs201 As New RecordsetClass
        rs201.ActiveConnection = con
        rs201.Open(power201, con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        title = rs201.State
        rs201.Close()
        ' Zmi2010 keeps the day columns and the counted values of Fil2010, but of the template
        ' detail only start, end and nominal time. It adds DataZm and KtoZm to record each change.
        If title = 0 Then
            Dim power21 As String
            power21 = "CREATE TABLE Zmi2010 " + _
            "(Lp INT IDENTITY(1,1) PRIMARY KEY," + _
            "Autonumer NVarChar(6) NULL," + _
            "Data NVarChar(10) NULL," + _
            "Dz_tyg NVarChar(2) NULL," + _
            "Wolne NVarChar(1) NULL," + _
            "Sz_Rozp NVarChar(5) NULL," + _
            "Sz_Zak NVarChar(5) NULL," + _
            "Sz_Nomin NVarChar(8) NULL," + _
            "Faktyczny NVarChar(8) NULL," + _
            "FaktDni NVarChar(3) NULL," + _
            "Wniedziele NVarChar(8) NULL," + _
            "Wdodatkowe NVarChar(8) NULL," + _
            "Wnocy NVarChar(8) NULL," + _
            "Nadliczbowe NVarChar(8) NULL," + _
            "Dyzur NVarChar(8) NULL," + _
            "Nb_Uw NVarChar(2) NULL," + _
            "Nb_Um NVarChar(2) NULL," + _
            "Nb_Uy NVarChar(2) NULL," + _
            "Nb_Ub NVarChar(2) NULL," + _
            "Nb_Zp NVarChar(2) NULL," + _
            "Nb_Zn NVarChar(2) NULL," + _
            "Nb_Ch NVarChar(2) NULL," + _
            "Nb_Op NVarChar(2) NULL," + _
            "Nb_NU NVarChar(2) NULL," + _
            "Nb_NN NVarChar(2) NULL," + _
            "Nb_D NVarChar(2) NULL," + _
            "Nadl50 NVarChar(8) NULL," + _
            "Nadl100 NVarChar(8) NULL," + _
            "Mlodoc NVarChar(8) NULL," + _
            "Rezerwa1 NVarChar(10) NULL," + _
            "Rezerwa2 NVarChar(10) NULL," + _
            "DataZm NVarChar(25) NULL," + _
            "KtoZm NVarChar(50) NULL" + _
            ")"
            con.Execute(power21)
        End If
        '-------- zakończenie tworzenia tabeli Zmi2010

        If Jaki_Rodzaj_programu = "RCP_DEMO" And My.Computer.FileSystem.FileExists(FolderPlikow + "\Rcp\tworzenie_baz.txt") Then
            If My.Computer.FileSystem.FileExists("A:\RCP.msi") Then
                FileIO.FileSystem.CopyDirectory("A:\Foto", "C:\Zalvanix\Foto")
                FileIO.FileSystem.CopyDirectory("A:\TLO", "C:\Zalvanix\TLO")
            Else
                If My.Computer.FileSystem.FileExists("B:\RCP.msi") Then
                    FileIO.FileSystem.CopyDirectory("B:\Foto", "C:\Zalvanix\Foto")
                    FileIO.FileSystem.CopyDirectory("B:\TLO", "C:\Zalvanix\TLO")
                Else
                    If My.Computer.FileSystem.FileExists("C:\RCP.msi") Then
                        FileIO.FileSystem.CopyDirectory("C:\Foto", "C:\Zalvanix\Foto")
                        FileIO.FileSystem.CopyDirectory("C:\TLO", "C:\Zalvanix\TLO")
                    Else
                        If My.Computer.FileSystem.FileExists("D:\RCP.msi") Then
                            FileIO.FileSystem.CopyDirectory("D:\Foto", "C:\Zalvanix\Foto")
                            FileIO.FileSystem.CopyDirectory("D:\TLO", "C:\Zalvanix\TLO")
                        Else
                            If My.Computer.FileSystem.FileExists("E:\RCP.msi") Then
                                FileIO.FileSystem.CopyDirectory("E:\Foto", "C:\Zalvanix\Foto")
                                FileIO.FileSystem.CopyDirectory("E:\TLO", "C:\Zalvanix\TLO")
                            Else
                                If My.Computer.FileSystem.FileExists("F:\RCP.msi") Then
                                    FileIO.FileSystem.CopyDirectory("F:\Foto", "C:\Zalvanix\Foto")
                                    FileIO.FileSystem.CopyDirectory("F:\TLO", "C:\Zalvanix\TLO")
                                Else
                                    If My.Computer.FileSystem.FileExists("G:\RCP.msi") Then
                                        FileIO.FileSystem.CopyDirectory("G:\Foto", "C:\Zalvanix\Foto")
                                        FileIO.FileSystem.CopyDirectory("G:\TLO", "C:\Zalvanix\TLO")
                                    Else
                                        If My.Computer.FileSystem.FileExists("H:\RCP.msi") Then
                                            FileIO.FileSystem.CopyDirectory("H:\Foto", "C:\Zalvanix\Foto")
                                            FileIO.FileSystem.CopyDirectory("H:\TLO", "C:\Zalvanix\TLO")
                                        Else
                                            If My.Computer.FileSystem.FileExists("I:\RCP.msi") Then
                                                FileIO.FileSystem.CopyDirectory("I:\Foto", "C:\Zalvanix\Foto")
                                                FileIO.FileSystem.CopyDirectory("I:\TLO", "C:\Zalvanix\TLO")
                                            Else
                                                If My.Computer.FileSystem.FileExists("J:\RCP.msi") Then
                                                    FileIO.FileSystem.CopyDirectory("J:\Foto", "C:\Zalvanix\Foto")
                                                    FileIO.FileSystem.CopyDirectory("J:\TLO", "C:\Zalvanix\TLO")
                                                Else
                                                    If My.Computer.FileSystem.FileExists("K:\RCP.msi") Then
                                                        FileIO.FileSystem.CopyDirectory("K:\Foto", "C:\Zalvanix\Foto")
                                                        FileIO.FileSystem.CopyDirectory("K:\TLO", "C:\Zalvanix\TLO")
                                                    Else
                                                        If My.Computer.FileSystem.FileExists("L:\RCP.msi") Then
                                                            FileIO.FileSystem.CopyDirectory("L:\Foto", "C:\Zalvanix\Foto")
                                                            FileIO.FileSystem.CopyDirectory("L:\TLO", "C:\Zalvanix\TLO")
                                                        Else
                                                            If My.Computer.FileSystem.FileExists("M:\RCP.msi") Then
                                                                FileIO.FileSystem.CopyDirectory("M:\Foto", "C:\Zalvanix\Foto")
                                                                FileIO.FileSystem.CopyDirectory("M:\TLO", "C:\Zalvanix\TLO")
                                                            Else
                                                                If My.Computer.FileSystem.FileExists("N:\RCP.msi") Then
                                                                    FileIO.FileSystem.CopyDirectory("N:\Foto", "C:\Zalvanix\Foto")
                                                                    FileIO.FileSystem.CopyDirectory("N:\TLO", "C:\Zalvanix\TLO")
                                                                Else
                                                                    If My.Computer.FileSystem.FileExists("O:\RCP.msi") Then
                                                                        FileIO.FileSystem.CopyDirectory("O:\Foto", "C:\Zalvanix\Foto")
                                                                        FileIO.FileSystem.CopyDirectory("O:\TLO", "C:\Zalvanix\TLO")
                                                                    Else
                                                                        If My.Computer.FileSystem.FileExists("P:\RCP.msi") Then
                                                                            FileIO.FileSystem.CopyDirectory("P:\Foto", "C:\Zalvanix\Foto")
                                                                            FileIO.FileSystem.CopyDirectory("P:\TLO", "C:\Zalvanix\TLO")
                                                                        Else
                                                                            MsgBox("Nie zostały skopiowane katalogi Foto i TLO", MsgBoxStyle.Critical, "Zalvanix")
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            ' The demo frame lists each fill step. Each label is set and refreshed before its
            ' call, so the step is visible while it runs, and the calls execute in the order
            ' shown, from templates and departments to clock records and devices.
            ramka_Wpisywanie_demo.Location = New Point(100, 100)
            ramka_Wpisywanie_demo.Visible = True
            Me.Refresh()

            Tx2.Text = "Wypełnianie tabeli szablony"
            Tx2.Refresh()
            Wypelnianie_tabeli_szablony()
            Sleep(300)

            Tx3.Text = "Wypełnianie tabeli dział"
            Tx3.Refresh()
            Wypelnianie_tabeli_dzial()

            Tx4.Text = "Wypełnianie tabeli załoga"
            Tx4.Refresh()
            Wypelnianie_tabeli_zaloga()

            Tx5.Text = "Wypełnianie tabeli Fil2010"
            Tx5.Refresh()
            Wpisywanie_tabeli_Fil_wszystkim_pracownikom()

            Tx6.Text = "Wpisywanie swiąt"
            Tx6.Refresh()
            Wpisywanie_swiat_do_Fil2010()

            Tx7.Text = "Wpisywanie szablonów wszystkim pracownikom"
            Tx7.Refresh()
            Wpisywanie_szablonow_wszystkim_pracownikom()

            Tx8.Text = "Wpisywanie zapisów zegara"
            Tx8.Refresh()
            Wpisywanie_zapisow_zegara_do_Fil2010()

            Tx9.Text = "Wpisywanie urządzeń"
            Tx9.Refresh()
            Wypelnianie_tabeli_gate()

            Tx11.Text = "Wpisywanie zakończone"
            Tx11.Refresh()
            Sleep(500)
            ramka_Wpisywanie_demo.Visible = False
            Me.Refresh()
        End If

        ' Deleting the marker here, after all creation and demo steps, ends the period in which a
        ' new database may be created or demo data filled.
        If My.Computer.FileSystem.FileExists(FolderPlikow + "\Rcp\tworzenie_baz.txt") Then
            Kill(FolderPlikow + "\Rcp\tworzenie_baz.txt")
        End If

        ' The demo builds start with the PIN frame hidden; the check below may show it again.
        If Jaki_Rodzaj_programu = "DEMO_MDB" Or Jaki_Rodzaj_programu = "RCP_DEMO" Then
            RamkaPIN.Visible = False
        End If
        Dim power20 As String
        ' If any employee has PinStatus "0", CzasPin is reset, the PIN frame is shown at the
        ' top-left corner with the secure frame hidden, and TimerPinKod starts. With no such
        ' employee, the PIN frame stays hidden.
        power20 = "SELECT * FROM zaloga WHERE [PinStatus] = '0' ORDER BY Lp"

        rs20 = New ADODB.RecordsetClass
        rs20.ActiveConnection = con
        rs20.Open(power20, con, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockOptimistic)
        If rs20.EOF Then
            RamkaPIN.Visible = False
            Me.Refresh()
        Else
            CzasPin = "0"
            RamkaPIN.Visible = True
            RamkaSecure.Visible = False
            RamkaPIN.Location = New Point(0, 0)
            TimerPinKod.Enabled = True
        End If
        rs20.Close()
        ' The connection is opened and closed within this handler, so no connection stays open
        ' after startup.
        con.Close()
        con = Nothing
        ' The progress label shown during generation is hidden once startup is complete.
        Info_tworzenie.Visible = False
    End Sub
End Class
End Namespace
