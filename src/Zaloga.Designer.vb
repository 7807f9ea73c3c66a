Namespace RCP
Partial Class Zaloga
    Inherits System.Windows.Forms.Form

    Friend WithEvents frmSzukaj As System.Windows.Forms.GroupBox
    Friend WithEvents napis_kod_exportu_szukaj As System.Windows.Forms.Label
    Friend WithEvents SzukajKodExportu As System.Windows.Forms.TextBox
    Friend WithEvents SzukajDzial As System.Windows.Forms.ComboBox
    Friend WithEvents napis_wszyscy As System.Windows.Forms.Label
    Friend WithEvents napis_F1 As System.Windows.Forms.Label
    Friend WithEvents SzukajNazwisko As System.Windows.Forms.TextBox
    Friend WithEvents Klawisz_Wyczysc As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Szukaj As System.Windows.Forms.Button
    Friend WithEvents Timer_otwieranie_formy As System.Windows.Forms.Timer
    Friend WithEvents PrintDialogOsoba As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocumentOsoba As System.Drawing.Printing.PrintDocument
    Friend WithEvents Klawisz_Koniec As System.Windows.Forms.Button
    Friend WithEvents Pionowa1 As System.Windows.Forms.Button
    Friend WithEvents TabelaZA As System.Windows.Forms.DataGridView
    Friend WithEvents Klawisz_Zmiany As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Pokaz_zwolnionych As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Nowy_pracownik As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Drukowanie_danych As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Drukowanie_karty As System.Windows.Forms.Button

    Friend WithEvents Pionowo As System.Windows.Forms.Button
    Friend WithEvents Pionowa As System.Windows.Forms.Button
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents Tasma As System.Windows.Forms.ProgressBar
    Friend WithEvents Klawisz_Export As System.Windows.Forms.Button
    Friend WithEvents frmEdycja As System.Windows.Forms.GroupBox
    Friend WithEvents napis_nazwa_szablonu As System.Windows.Forms.Label
    Friend WithEvents txtKodExportu As System.Windows.Forms.TextBox
    Friend WithEvents txtNumKarty As System.Windows.Forms.TextBox
    Friend WithEvents txtPopKarta As System.Windows.Forms.TextBox
    Friend WithEvents napis_kod_eksportu As System.Windows.Forms.Label
    Friend WithEvents txtKodPracownika As System.Windows.Forms.TextBox
    Friend WithEvents napis_imie As System.Windows.Forms.Label
    Friend WithEvents txtImie As System.Windows.Forms.TextBox
    Friend WithEvents txtUwagi As System.Windows.Forms.TextBox
    Friend WithEvents napis_dni_urlopu As System.Windows.Forms.Label
    Friend WithEvents txtUrlop As System.Windows.Forms.TextBox
    Friend WithEvents cboSzablon As System.Windows.Forms.ComboBox
    Friend WithEvents napis_data_zatrudnienia As System.Windows.Forms.Label
    Friend WithEvents txtDataZwol As System.Windows.Forms.TextBox
    Friend WithEvents Klawisz_Zwolnienie As System.Windows.Forms.Button
    Friend WithEvents txtDataZatr As System.Windows.Forms.TextBox
    Friend WithEvents txtTelefon As System.Windows.Forms.TextBox
    Friend WithEvents napis_telefon As System.Windows.Forms.Label
    Friend WithEvents napis_mail As System.Windows.Forms.Label
    Friend WithEvents txtMail As System.Windows.Forms.TextBox
    Friend WithEvents napis_adres As System.Windows.Forms.Label
    Friend WithEvents txtAdres As System.Windows.Forms.TextBox
    Friend WithEvents napis_miasto As System.Windows.Forms.Label
    Friend WithEvents napis_kod_pocztowy As System.Windows.Forms.Label
    Friend WithEvents txtMiasto As System.Windows.Forms.TextBox
    Friend WithEvents txtPoczta As System.Windows.Forms.TextBox
    Friend WithEvents napis_nip As System.Windows.Forms.Label
    Friend WithEvents txtNIP As System.Windows.Forms.TextBox
    Friend WithEvents napis_pesel As System.Windows.Forms.Label
    Friend WithEvents napis_zawod As System.Windows.Forms.Label
    Friend WithEvents napis_stanowisko As System.Windows.Forms.Label
    Friend WithEvents napis_dzial As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtPesel As System.Windows.Forms.TextBox
    Friend WithEvents txtAutonumer As System.Windows.Forms.TextBox
    Friend WithEvents napis_numer_karty As System.Windows.Forms.Label
    Friend WithEvents cboDzial As System.Windows.Forms.ComboBox
    Friend WithEvents napis_nazwisko As System.Windows.Forms.Label
    Friend WithEvents txtNazwisko As System.Windows.Forms.TextBox
    Friend WithEvents Zdjecie As System.Windows.Forms.PictureBox
    Friend WithEvents Klawisz_Czytaj_karte As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Anuluj As System.Windows.Forms.Button
End Class
End Namespace
