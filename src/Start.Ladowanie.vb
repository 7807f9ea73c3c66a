Option Strict Off
Option Explicit On
Imports ADODB
Namespace RCP
Partial Public Class Start
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
#End Region

    Private Sub Start_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Errors are skipped from here on, so a failed Open below falls through to the state check
        ' instead of stopping the load.
        On Error Resume Next

        RamkaSecure.Location = New System.Drawing.Point(0, 0)
        RamkaPIN.Location = New System.Drawing.Point(0, 0)


        Jaki_Rodzaj_programu = "SQL" 'to jest jednoczenie domyślny program
        Nazwa_programu = "RCP"

        WersjaProgramu = "20180310" 'standardowa wersja programu
        WersjaProgramuOpcja = ".01" 'aktualna wersja programu do pokazania uytkownikowi


        ' Only the last assignment counts, so the user sees "wersja: 20180310.04".
        WersjaProgramuOpcja = ".02" 'aktualna wersja programu do pokazania uytkownikowi
        WersjaProgramuOpcja = ".03" 'aktualna wersja programu do pokazania uytkownikowi
        WersjaProgramuOpcja = ".04" 'aktualna wersja programu do pokazania uytkownikowi

        NapisWersja.Text = "wersja: " & WersjaProgramu & WersjaProgramuOpcja

        ' A value not listed below leaves the Rodzaj fields and the label as they were.
        If Jaki_Rodzaj_programu = "DEMO_MDB" Then
            RodzajProgramu = ""
            RodzajBaz = "MDB"
            RodzajWersja = ""
            RodzajStanowisk = ""
            RodzajOsob = ""
            RodzajPrzejsc = ""
            NapisRodzaj.Text = "Rcp"

            Klawisz_DEMO.Visible = True
        ElseIf Jaki_Rodzaj_programu = "MDB" Then
            RodzajProgramu = "47"
            RodzajBaz = "MDB"
            RodzajWersja = "pelna"
            RodzajStanowisk = "sieciowy"
            RodzajOsob = "dowolna"
            RodzajPrzejsc = "dowolna"
            NapisRodzaj.Text = "Rcp"
        ElseIf Jaki_Rodzaj_programu = "SQL" Then
            RodzajProgramu = "49"
            RodzajBaz = "SQL"
            RodzajWersja = "pelna"
            RodzajStanowisk = "sieciowy"
            RodzajOsob = "dowolna"
            RodzajPrzejsc = "dowolna"
            NapisRodzaj.Text = "Rcp_SQL"
        End If

        'sprawdzam czy plik wz.xls jest uywany 
        '*****************************************************************************************************

        'stworzenie nowej bazy danych (podłczenie) 
        Dim MyBaz As New Connection

        'podłczenie do bazy Excel 
        MyBaz.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + My.Computer.FileSystem.CurrentDirectory & "\Wz.xls" + ";Extended Properties=Excel 8.0;")

        ' Assumed unlocked until the open attempt proves otherwise.
        Blokada_Excel = "nie"


        ' State 1 means the connection opened; if it did not, because the file is locked or
        ' missing, the file is marked as locked.
        If MyBaz.State = 1 Then
        Else
            Blokada_Excel = "tak"

        End If

        ' Closing an unopened connection raises an error, which the handler above skips.
        MyBaz.Close()

        'stworzenie nowej bazy danych (rozłczenie)
        '******************************************************************************************************

        Timer_otwieranie_formy.Enabled = True

    End Sub
End Class
End Namespace
