' Prepares the configuration form when it loads. It branches on the program variant in
' Jaki_Rodzaj_programu: the demo variant locks the editing controls, the MDB variant hides the
' SQL-related frames, and any other variant reads an event-source code from the info table to tick
' the matching option. It then fills the COM port list, restores the card reader type and port
' from the application's saved settings, and fills the gate names. With On Error Resume Next, any
' failing step, such as a database that won't open, is skipped and loading continues.
Namespace RCP
Partial Public Class Konfiguracja
    Inherits System.Windows.Forms.Form

    Private Sub Konfiguracja_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Me.Location = New System.Drawing.Point(0, 0)
        ' The demo variant keeps the frames visible but disabled, so the options can be seen but
        ' not changed or saved.
        If Jaki_Rodzaj_programu = "RCP_DEMO" Then
            Klawisz_usun_nazwe_serwera.Enabled = False
            Klawisz_Dodaj_linie.Enabled = False
            Klawisz_usun_linie.Enabled = False
            Klawisz_Ustaw_czas.Enabled = False
            ramka_zapisz_anuluj.Enabled = False
            ramka_transmisja.Enabled = False
            ramka_czytnik_USB.Enabled = False
            ramka_usuwanie_raportów.Enabled = False
            txt_Port.Text = ""
            ramka_udostepnianie_bazy_SQL.Visible = True
            ramka_udostepnianie_bazy_SQL.Enabled = False
            ramka_zdarzenia_odczytuje.Visible = True
            ramka_zdarzenia_odczytuje.Enabled = False
            Klawisz_usun_nazwe_serwera.Visible = True
        Else
            ' The MDB variant hides the SQL sharing and event-reader frames and never opens the
            ' info table.
            If Jaki_Rodzaj_programu = "MDB" Then
                ramka_udostepnianie_bazy_SQL.Visible = False
                ramka_zdarzenia_odczytuje.Visible = False
                Klawisz_usun_nazwe_serwera.Visible = False
            Else
                ramka_udostepnianie_bazy_SQL.Visible = True
                ramka_zdarzenia_odczytuje.Visible = True
                Klawisz_usun_nazwe_serwera.Visible = True
                Dim SQL1 As String = "SELECT * FROM info ORDER By Lp"
                Dim Tabela_zdarzen As New ADODB.Connection
                Tabela_zdarzen.Open(string_bazy, "", "", -1)
                Dim RsInfo As New ADODB.Recordset
                RsInfo.ActiveConnection = Tabela_zdarzen
                RsInfo.Open(SQL1, Tabela_zdarzen, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic, -1)
                ' Only the first record by Lp is read. The "A" prefix makes an empty field give
                ' "A", which matches no code; a stored "TRX" gives "ATRX".
                Dim Kod_czytnika As String = "A" & RsInfo.Fields("CzytaProgram").Value
                If Kod_czytnika = "ATRX" Then
                    zdarzenia_RCP_TRX.Checked = True
                Else
                    If Kod_czytnika = "ADS" Then
                        zdarzenia_DS3000.Checked = True
                    Else
                        If Kod_czytnika = "ARCP" Then
                            zdarzenia_RCP.Checked = True
                        Else
                            ' An unknown code clears only the TRX option and leaves the other
                            ' options as they were.
                            zdarzenia_RCP_TRX.Checked = False
                        End If
                    End If
                End If
                RsInfo.Close()
                Tabela_zdarzen.Close()
            End If
        End If
        ListaDostepnychPortowCom()
        RodzajCzytnika = GetSetting(My.Application.Info.Title, "Properties", "RodzajCzytnika", "")
        ' "0" means no reader, so the port is cleared and the combo is disabled. "3" means a USB
        ' reader with a saved port. Any other value, including the empty default, leaves these
        ' controls unchanged.
        If RodzajCzytnika = "0" Then
            PortCz = ""
            cboPortCz.Enabled = False
            CzKart_USB.Checked = False
        Else
            If RodzajCzytnika = "3" Then
                PortCz = GetSetting(My.Application.Info.Title, "Properties", "PortCz", "")
                cboPortCz.Text = GetSetting(My.Application.Info.Title, "Properties", "PortCz", "")
                cboPortCz.Enabled = True
                CzKart_USB.Checked = True
            End If
        End If
        Wpisz_nazwy_bramek()
        Me.Refresh()
    End Sub
End Class
End Namespace
