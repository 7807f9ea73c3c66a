Namespace RCP
Partial Class Zaloga
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Timer_otwieranie_formy = New System.Windows.Forms.Timer(Me.components)
        Me.PrintDialogOsoba = New System.Windows.Forms.PrintDialog
        Me.PrintDocumentOsoba = New System.Drawing.Printing.PrintDocument
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.frmSzukaj = New System.Windows.Forms.GroupBox
        Me.napis_F1 = New System.Windows.Forms.Label
        Me.napis_wszyscy = New System.Windows.Forms.Label
        Me.SzukajNazwisko = New System.Windows.Forms.TextBox
        Me.SzukajDzial = New System.Windows.Forms.ComboBox
        Me.Klawisz_Szukaj = New System.Windows.Forms.Button
        Me.napis_kod_exportu_szukaj = New System.Windows.Forms.Label
        Me.SzukajKodExportu = New System.Windows.Forms.TextBox
        Me.Klawisz_Wyczysc = New System.Windows.Forms.Button
        Me.TabelaZA = New System.Windows.Forms.DataGridView
        Me.Lp = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Nazwisko = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Dzial = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.KodPrac = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.NrKarty = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.KodExportu = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Klawisz_Nowy_pracownik = New System.Windows.Forms.Button
        Me.Klawisz_Zmiany = New System.Windows.Forms.Button
        Me.Klawisz_Pokaz_zwolnionych = New System.Windows.Forms.Button
        Me.Klawisz_Koniec = New System.Windows.Forms.Button
        Me.Klawisz_Drukowanie_danych = New System.Windows.Forms.Button
        Me.Klawisz_Drukowanie_karty = New System.Windows.Forms.Button
        Me.Klawisz_Export = New System.Windows.Forms.Button
        Me.Klawisz_Import = New System.Windows.Forms.Button
        Me.txtAutonumer = New System.Windows.Forms.TextBox
        Me.txtKodPracownika = New System.Windows.Forms.TextBox
        Me.napis_nazwisko = New System.Windows.Forms.Label
        Me.txtNazwisko = New System.Windows.Forms.TextBox
        Me.napis_imie = New System.Windows.Forms.Label
        Me.txtImie = New System.Windows.Forms.TextBox
        Me.napis_dzial = New System.Windows.Forms.Label
        Me.cboDzial = New System.Windows.Forms.ComboBox
        Me.napis_stanowisko = New System.Windows.Forms.Label
        Me.txtStanowisko = New System.Windows.Forms.TextBox
        Me.napis_zawod = New System.Windows.Forms.Label
        Me.txtZawod = New System.Windows.Forms.TextBox
        Me.Zdjecie = New System.Windows.Forms.PictureBox
        Me.napis_numer_karty = New System.Windows.Forms.Label
        Me.txtNumKarty = New System.Windows.Forms.TextBox
        Me.Klawisz_Czytaj_karte = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtPopKarta = New System.Windows.Forms.TextBox
        Me.napis_kod_eksportu = New System.Windows.Forms.Label
        Me.txtKodExportu = New System.Windows.Forms.TextBox
        Me.napis_data_zatrudnienia = New System.Windows.Forms.Label
        Me.txtDataZatr = New System.Windows.Forms.TextBox
        Me.Klawisz_Zwolnienie = New System.Windows.Forms.Button
        Me.txtDataZwol = New System.Windows.Forms.TextBox
        Me.napis_pesel = New System.Windows.Forms.Label
        Me.txtPesel = New System.Windows.Forms.TextBox
        Me.napis_nip = New System.Windows.Forms.Label
        Me.txtNIP = New System.Windows.Forms.TextBox
        Me.napis_telefon = New System.Windows.Forms.Label
        Me.txtTelefon = New System.Windows.Forms.TextBox
        Me.napis_mail = New System.Windows.Forms.Label
        Me.txtMail = New System.Windows.Forms.TextBox
        Me.napis_kod_pocztowy = New System.Windows.Forms.Label
        Me.txtPoczta = New System.Windows.Forms.TextBox
        Me.napis_miasto = New System.Windows.Forms.Label
        Me.txtMiasto = New System.Windows.Forms.TextBox
        Me.napis_adres = New System.Windows.Forms.Label
        Me.txtAdres = New System.Windows.Forms.TextBox
        Me.napis_dni_urlopu = New System.Windows.Forms.Label
        Me.txtUrlop = New System.Windows.Forms.TextBox
        Me.napis_uwagi = New System.Windows.Forms.Label
        Me.txtUwagi = New System.Windows.Forms.TextBox
        Me.napis_planowanie_czasu_pracy = New System.Windows.Forms.Label
        Me.cboBrak = New System.Windows.Forms.RadioButton
        Me.cboSzab = New System.Windows.Forms.RadioButton
        Me.cboHarm = New System.Windows.Forms.RadioButton
        Me.napis_nazwa_szablonu = New System.Windows.Forms.Label
        Me.cboSzablon = New System.Windows.Forms.ComboBox
        Me.Klawisz_Zapisz = New System.Windows.Forms.Button
        Me.Klawisz_Anuluj = New System.Windows.Forms.Button
        Me.frmEdycja = New System.Windows.Forms.GroupBox
        Me.TabelaRejestratory = New System.Windows.Forms.DataGridView
        Me.Nazwa = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Num = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Adres = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Port = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Status = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Klawisz_wpisz_karty = New System.Windows.Forms.Button
        Me.Klawisz_sprawdz_karty = New System.Windows.Forms.Button
        Me.Label27 = New System.Windows.Forms.Label
        Me.Wpisywany_rekord = New System.Windows.Forms.TextBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.Wpisywany_blad = New System.Windows.Forms.TextBox
        Me.Tasma = New System.Windows.Forms.ProgressBar
        Me.Pionowa1 = New System.Windows.Forms.Button
        Me.Pionowo = New System.Windows.Forms.Button
        Me.Pionowa = New System.Windows.Forms.Button
        Me.frmSzukaj.SuspendLayout()
        CType(Me.TabelaZA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmEdycja.SuspendLayout()
        CType(Me.TabelaRejestratory, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'frmSzukaj
        Me.frmSzukaj.Controls.Add(Me.napis_F1)
        Me.frmSzukaj.Controls.Add(Me.napis_wszyscy)
        Me.frmSzukaj.Controls.Add(Me.SzukajNazwisko)
        Me.frmSzukaj.Controls.Add(Me.SzukajDzial)
        Me.frmSzukaj.Controls.Add(Me.Klawisz_Szukaj)
        Me.frmSzukaj.Controls.Add(Me.napis_kod_exportu_szukaj)
        Me.frmSzukaj.Controls.Add(Me.SzukajKodExportu)
        Me.frmSzukaj.Controls.Add(Me.Klawisz_Wyczysc)
        Me.frmSzukaj.Text = "Szukaj (nazwisko, dział)"
        Me.frmSzukaj.Location = New System.Drawing.Point(7, 0)
        Me.frmSzukaj.Name = "frmSzukaj"
        Me.frmSzukaj.Size = New System.Drawing.Size(557, 72)
        Me.frmSzukaj.TabStop = False
        'napis_F1
        Me.napis_F1.AutoSize = True
        Me.napis_F1.Location = New System.Drawing.Point(6, 20)
        Me.napis_F1.Name = "napis_F1"
        Me.napis_F1.Text = "F1"
        'napis_wszyscy
        Me.napis_wszyscy.AutoSize = True
        Me.napis_wszyscy.Location = New System.Drawing.Point(24, 20)
        Me.napis_wszyscy.Name = "napis_wszyscy"
        Me.napis_wszyscy.Text = "- wszyscy"
        'SzukajNazwisko
        Me.SzukajNazwisko.Location = New System.Drawing.Point(110, 17)
        Me.SzukajNazwisko.Name = "SzukajNazwisko"
        Me.SzukajNazwisko.Size = New System.Drawing.Size(170, 20)
        'SzukajDzial
        Me.SzukajDzial.Location = New System.Drawing.Point(290, 17)
        Me.SzukajDzial.Name = "SzukajDzial"
        Me.SzukajDzial.Size = New System.Drawing.Size(170, 21)
        'Klawisz_Szukaj
        Me.Klawisz_Szukaj.Location = New System.Drawing.Point(474, 15)
        Me.Klawisz_Szukaj.Name = "Klawisz_Szukaj"
        Me.Klawisz_Szukaj.Size = New System.Drawing.Size(75, 25)
        Me.Klawisz_Szukaj.Text = "Szukaj"
        'napis_kod_exportu_szukaj
        Me.napis_kod_exportu_szukaj.AutoSize = True
        Me.napis_kod_exportu_szukaj.Location = New System.Drawing.Point(6, 46)
        Me.napis_kod_exportu_szukaj.Name = "napis_kod_exportu_szukaj"
        Me.napis_kod_exportu_szukaj.Text = "Kod exportu"
        'SzukajKodExportu
        Me.SzukajKodExportu.Location = New System.Drawing.Point(110, 43)
        Me.SzukajKodExportu.Name = "SzukajKodExportu"
        Me.SzukajKodExportu.Size = New System.Drawing.Size(170, 20)
        'Klawisz_Wyczysc
        Me.Klawisz_Wyczysc.Location = New System.Drawing.Point(474, 41)
        Me.Klawisz_Wyczysc.Name = "Klawisz_Wyczysc"
        Me.Klawisz_Wyczysc.Size = New System.Drawing.Size(75, 25)
        Me.Klawisz_Wyczysc.Text = "Wyczyść"
        'TabelaZA
        Me.TabelaZA.AllowUserToAddRows = False
        Me.TabelaZA.AllowUserToDeleteRows = False
        Me.TabelaZA.AllowUserToResizeRows = False
        Me.TabelaZA.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TabelaZA.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Lp, Me.Nazwisko, Me.Dzial, Me.KodPrac, Me.NrKarty, Me.KodExportu})
        Me.TabelaZA.Location = New System.Drawing.Point(7, 78)
        Me.TabelaZA.MultiSelect = False
        Me.TabelaZA.Name = "TabelaZA"
        Me.TabelaZA.ReadOnly = True
        Me.TabelaZA.RowHeadersVisible = False
        Me.TabelaZA.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.TabelaZA.Size = New System.Drawing.Size(557, 682)
        Me.TabelaZA.DefaultCellStyle.SelectionForeColor = System.Drawing.SystemColors.ControlText
        'Lp
        Me.Lp.HeaderText = "Lp"
        Me.Lp.Name = "Lp"
        Me.Lp.ReadOnly = True
        Me.Lp.Width = 35
        'Nazwisko
        Me.Nazwisko.HeaderText = "Nazwisko"
        Me.Nazwisko.Name = "Nazwisko"
        Me.Nazwisko.ReadOnly = True
        Me.Nazwisko.Width = 190
        'Dzial
        Me.Dzial.HeaderText = "Dział"
        Me.Dzial.Name = "Dzial"
        Me.Dzial.ReadOnly = True
        Me.Dzial.Width = 115
        'KodPrac
        Me.KodPrac.HeaderText = "Kod"
        Me.KodPrac.Name = "KodPrac"
        Me.KodPrac.ReadOnly = True
        Me.KodPrac.Width = 45
        'NrKarty
        Me.NrKarty.HeaderText = "Nr karty"
        Me.NrKarty.Name = "NrKarty"
        Me.NrKarty.ReadOnly = True
        Me.NrKarty.Width = 70
        'KodExportu
        Me.KodExportu.HeaderText = "Kod exportu"
        Me.KodExportu.Name = "KodExportu"
        Me.KodExportu.ReadOnly = True
        Me.KodExportu.Width = 80
        'Klawisz_Nowy_pracownik
        Me.Klawisz_Nowy_pracownik.Location = New System.Drawing.Point(582, 6)
        Me.Klawisz_Nowy_pracownik.Name = "Klawisz_Nowy_pracownik"
        Me.Klawisz_Nowy_pracownik.Size = New System.Drawing.Size(104, 30)
        Me.Klawisz_Nowy_pracownik.Text = "Nowy pracownik"
        'Klawisz_Zmiany
        Me.Klawisz_Zmiany.Location = New System.Drawing.Point(690, 6)
        Me.Klawisz_Zmiany.Name = "Klawisz_Zmiany"
        Me.Klawisz_Zmiany.Size = New System.Drawing.Size(104, 30)
        Me.Klawisz_Zmiany.Text = "Zmiany"
        Me.Klawisz_Zmiany.Enabled = False
        'Klawisz_Pokaz_zwolnionych
        Me.Klawisz_Pokaz_zwolnionych.Location = New System.Drawing.Point(798, 6)
        Me.Klawisz_Pokaz_zwolnionych.Name = "Klawisz_Pokaz_zwolnionych"
        Me.Klawisz_Pokaz_zwolnionych.Size = New System.Drawing.Size(104, 30)
        Me.Klawisz_Pokaz_zwolnionych.Text = "Pokaż zwolnionych"
        'Klawisz_Koniec
        Me.Klawisz_Koniec.Location = New System.Drawing.Point(906, 6)
        Me.Klawisz_Koniec.Name = "Klawisz_Koniec"
        Me.Klawisz_Koniec.Size = New System.Drawing.Size(104, 30)
        Me.Klawisz_Koniec.Text = "Koniec"
        'Klawisz_Drukowanie_danych
        Me.Klawisz_Drukowanie_danych.Location = New System.Drawing.Point(582, 40)
        Me.Klawisz_Drukowanie_danych.Name = "Klawisz_Drukowanie_danych"
        Me.Klawisz_Drukowanie_danych.Size = New System.Drawing.Size(104, 30)
        Me.Klawisz_Drukowanie_danych.Text = "Drukowanie danych"
        Me.Klawisz_Drukowanie_danych.Enabled = False
        'Klawisz_Drukowanie_karty
        Me.Klawisz_Drukowanie_karty.Location = New System.Drawing.Point(690, 40)
        Me.Klawisz_Drukowanie_karty.Name = "Klawisz_Drukowanie_karty"
        Me.Klawisz_Drukowanie_karty.Size = New System.Drawing.Size(104, 30)
        Me.Klawisz_Drukowanie_karty.Text = "Drukowanie karty"
        Me.Klawisz_Drukowanie_karty.Enabled = False
        'Klawisz_Export
        Me.Klawisz_Export.Location = New System.Drawing.Point(798, 40)
        Me.Klawisz_Export.Name = "Klawisz_Export"
        Me.Klawisz_Export.Size = New System.Drawing.Size(104, 30)
        Me.Klawisz_Export.Text = "Export"
        'Klawisz_Import
        Me.Klawisz_Import.Location = New System.Drawing.Point(906, 40)
        Me.Klawisz_Import.Name = "Klawisz_Import"
        Me.Klawisz_Import.Size = New System.Drawing.Size(104, 30)
        Me.Klawisz_Import.Text = "Import"
        Me.Klawisz_Import.Enabled = False
        'txtAutonumer
        Me.txtAutonumer.Location = New System.Drawing.Point(115, 20)
        Me.txtAutonumer.Name = "txtAutonumer"
        Me.txtAutonumer.Size = New System.Drawing.Size(45, 20)
        Me.txtAutonumer.ReadOnly = True
        'txtKodPracownika
        Me.txtKodPracownika.Location = New System.Drawing.Point(165, 20)
        Me.txtKodPracownika.Name = "txtKodPracownika"
        Me.txtKodPracownika.Size = New System.Drawing.Size(70, 20)
        Me.txtKodPracownika.ReadOnly = True
        'napis_nazwisko
        Me.napis_nazwisko.AutoSize = True
        Me.napis_nazwisko.Location = New System.Drawing.Point(10, 47)
        Me.napis_nazwisko.Name = "napis_nazwisko"
        Me.napis_nazwisko.Text = "Nazwisko"
        'txtNazwisko
        Me.txtNazwisko.Location = New System.Drawing.Point(115, 44)
        Me.txtNazwisko.Name = "txtNazwisko"
        Me.txtNazwisko.Size = New System.Drawing.Size(200, 20)
        'napis_imie
        Me.napis_imie.AutoSize = True
        Me.napis_imie.Location = New System.Drawing.Point(10, 71)
        Me.napis_imie.Name = "napis_imie"
        Me.napis_imie.Text = "Imię"
        'txtImie
        Me.txtImie.Location = New System.Drawing.Point(115, 68)
        Me.txtImie.Name = "txtImie"
        Me.txtImie.Size = New System.Drawing.Size(200, 20)
        'napis_dzial
        Me.napis_dzial.AutoSize = True
        Me.napis_dzial.Location = New System.Drawing.Point(10, 95)
        Me.napis_dzial.Name = "napis_dzial"
        Me.napis_dzial.Text = "Dział"
        'cboDzial
        Me.cboDzial.Location = New System.Drawing.Point(115, 92)
        Me.cboDzial.Name = "cboDzial"
        Me.cboDzial.Size = New System.Drawing.Size(200, 21)
        'napis_stanowisko
        Me.napis_stanowisko.AutoSize = True
        Me.napis_stanowisko.Location = New System.Drawing.Point(10, 119)
        Me.napis_stanowisko.Name = "napis_stanowisko"
        Me.napis_stanowisko.Text = "Stanowisko"
        'txtStanowisko
        Me.txtStanowisko.Location = New System.Drawing.Point(115, 116)
        Me.txtStanowisko.Name = "txtStanowisko"
        Me.txtStanowisko.Size = New System.Drawing.Size(200, 20)
        'napis_zawod
        Me.napis_zawod.AutoSize = True
        Me.napis_zawod.Location = New System.Drawing.Point(10, 143)
        Me.napis_zawod.Name = "napis_zawod"
        Me.napis_zawod.Text = "Zawód"
        'txtZawod
        Me.txtZawod.Location = New System.Drawing.Point(115, 140)
        Me.txtZawod.Name = "txtZawod"
        Me.txtZawod.Size = New System.Drawing.Size(200, 20)
        'Zdjecie
        Me.Zdjecie.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Zdjecie.Location = New System.Drawing.Point(325, 20)
        Me.Zdjecie.Name = "Zdjecie"
        Me.Zdjecie.Size = New System.Drawing.Size(100, 120)
        Me.Zdjecie.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        'napis_numer_karty
        Me.napis_numer_karty.AutoSize = True
        Me.napis_numer_karty.Location = New System.Drawing.Point(10, 167)
        Me.napis_numer_karty.Name = "napis_numer_karty"
        Me.napis_numer_karty.Text = "Numer karty"
        'txtNumKarty
        Me.txtNumKarty.Location = New System.Drawing.Point(115, 164)
        Me.txtNumKarty.Name = "txtNumKarty"
        Me.txtNumKarty.Size = New System.Drawing.Size(100, 20)
        'Klawisz_Czytaj_karte
        Me.Klawisz_Czytaj_karte.Location = New System.Drawing.Point(225, 162)
        Me.Klawisz_Czytaj_karte.Name = "Klawisz_Czytaj_karte"
        Me.Klawisz_Czytaj_karte.Size = New System.Drawing.Size(200, 24)
        Me.Klawisz_Czytaj_karte.Text = "Czytaj kartę"
        'Label5
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 191)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "Poprzednia karta"
        'txtPopKarta
        Me.txtPopKarta.Location = New System.Drawing.Point(115, 188)
        Me.txtPopKarta.Name = "txtPopKarta"
        Me.txtPopKarta.Size = New System.Drawing.Size(100, 20)
        'napis_kod_eksportu
        Me.napis_kod_eksportu.AutoSize = True
        Me.napis_kod_eksportu.Location = New System.Drawing.Point(225, 191)
        Me.napis_kod_eksportu.Name = "napis_kod_eksportu"
        Me.napis_kod_eksportu.Text = "Kod eksportu"
        'txtKodExportu
        Me.txtKodExportu.Location = New System.Drawing.Point(325, 188)
        Me.txtKodExportu.Name = "txtKodExportu"
        Me.txtKodExportu.Size = New System.Drawing.Size(100, 20)
        'napis_data_zatrudnienia
        Me.napis_data_zatrudnienia.AutoSize = True
        Me.napis_data_zatrudnienia.Location = New System.Drawing.Point(10, 215)
        Me.napis_data_zatrudnienia.Name = "napis_data_zatrudnienia"
        Me.napis_data_zatrudnienia.Text = "Data zatrudnienia"
        'txtDataZatr
        Me.txtDataZatr.Location = New System.Drawing.Point(115, 212)
        Me.txtDataZatr.Name = "txtDataZatr"
        Me.txtDataZatr.Size = New System.Drawing.Size(100, 20)
        'Klawisz_Zwolnienie
        Me.Klawisz_Zwolnienie.Location = New System.Drawing.Point(225, 210)
        Me.Klawisz_Zwolnienie.Name = "Klawisz_Zwolnienie"
        Me.Klawisz_Zwolnienie.Size = New System.Drawing.Size(90, 24)
        Me.Klawisz_Zwolnienie.Text = "Zwolnienie"
        'txtDataZwol
        Me.txtDataZwol.Location = New System.Drawing.Point(325, 212)
        Me.txtDataZwol.Name = "txtDataZwol"
        Me.txtDataZwol.Size = New System.Drawing.Size(100, 20)
        'napis_pesel
        Me.napis_pesel.AutoSize = True
        Me.napis_pesel.Location = New System.Drawing.Point(10, 239)
        Me.napis_pesel.Name = "napis_pesel"
        Me.napis_pesel.Text = "PESEL"
        'txtPesel
        Me.txtPesel.Location = New System.Drawing.Point(115, 236)
        Me.txtPesel.Name = "txtPesel"
        Me.txtPesel.Size = New System.Drawing.Size(100, 20)
        'napis_nip
        Me.napis_nip.AutoSize = True
        Me.napis_nip.Location = New System.Drawing.Point(225, 239)
        Me.napis_nip.Name = "napis_nip"
        Me.napis_nip.Text = "NIP"
        'txtNIP
        Me.txtNIP.Location = New System.Drawing.Point(325, 236)
        Me.txtNIP.Name = "txtNIP"
        Me.txtNIP.Size = New System.Drawing.Size(100, 20)
        'napis_telefon
        Me.napis_telefon.AutoSize = True
        Me.napis_telefon.Location = New System.Drawing.Point(10, 263)
        Me.napis_telefon.Name = "napis_telefon"
        Me.napis_telefon.Text = "Telefon"
        'txtTelefon
        Me.txtTelefon.Location = New System.Drawing.Point(115, 260)
        Me.txtTelefon.Name = "txtTelefon"
        Me.txtTelefon.Size = New System.Drawing.Size(100, 20)
        'napis_mail
        Me.napis_mail.AutoSize = True
        Me.napis_mail.Location = New System.Drawing.Point(225, 263)
        Me.napis_mail.Name = "napis_mail"
        Me.napis_mail.Text = "E-mail"
        'txtMail
        Me.txtMail.Location = New System.Drawing.Point(325, 260)
        Me.txtMail.Name = "txtMail"
        Me.txtMail.Size = New System.Drawing.Size(100, 20)
        'napis_kod_pocztowy
        Me.napis_kod_pocztowy.AutoSize = True
        Me.napis_kod_pocztowy.Location = New System.Drawing.Point(10, 287)
        Me.napis_kod_pocztowy.Name = "napis_kod_pocztowy"
        Me.napis_kod_pocztowy.Text = "Kod pocztowy"
        'txtPoczta
        Me.txtPoczta.Location = New System.Drawing.Point(115, 284)
        Me.txtPoczta.Name = "txtPoczta"
        Me.txtPoczta.Size = New System.Drawing.Size(100, 20)
        'napis_miasto
        Me.napis_miasto.AutoSize = True
        Me.napis_miasto.Location = New System.Drawing.Point(225, 287)
        Me.napis_miasto.Name = "napis_miasto"
        Me.napis_miasto.Text = "Miasto"
        'txtMiasto
        Me.txtMiasto.Location = New System.Drawing.Point(325, 284)
        Me.txtMiasto.Name = "txtMiasto"
        Me.txtMiasto.Size = New System.Drawing.Size(100, 20)
        'napis_adres
        Me.napis_adres.AutoSize = True
        Me.napis_adres.Location = New System.Drawing.Point(10, 311)
        Me.napis_adres.Name = "napis_adres"
        Me.napis_adres.Text = "Adres"
        'txtAdres
        Me.txtAdres.Location = New System.Drawing.Point(115, 308)
        Me.txtAdres.Name = "txtAdres"
        Me.txtAdres.Size = New System.Drawing.Size(310, 20)
        'napis_dni_urlopu
        Me.napis_dni_urlopu.AutoSize = True
        Me.napis_dni_urlopu.Location = New System.Drawing.Point(10, 335)
        Me.napis_dni_urlopu.Name = "napis_dni_urlopu"
        Me.napis_dni_urlopu.Text = "Dni urlopu"
        'txtUrlop
        Me.txtUrlop.Location = New System.Drawing.Point(115, 332)
        Me.txtUrlop.Name = "txtUrlop"
        Me.txtUrlop.Size = New System.Drawing.Size(40, 20)
        'napis_uwagi
        Me.napis_uwagi.AutoSize = True
        Me.napis_uwagi.Location = New System.Drawing.Point(10, 359)
        Me.napis_uwagi.Name = "napis_uwagi"
        Me.napis_uwagi.Text = "Uwagi"
        'txtUwagi
        Me.txtUwagi.Location = New System.Drawing.Point(115, 356)
        Me.txtUwagi.Name = "txtUwagi"
        Me.txtUwagi.Size = New System.Drawing.Size(310, 20)
        'napis_planowanie_czasu_pracy
        Me.napis_planowanie_czasu_pracy.AutoSize = True
        Me.napis_planowanie_czasu_pracy.Location = New System.Drawing.Point(10, 386)
        Me.napis_planowanie_czasu_pracy.Name = "napis_planowanie_czasu_pracy"
        Me.napis_planowanie_czasu_pracy.Text = "Planowanie czasu pracy:"
        'cboBrak
        Me.cboBrak.Location = New System.Drawing.Point(160, 384)
        Me.cboBrak.Name = "cboBrak"
        Me.cboBrak.Size = New System.Drawing.Size(55, 17)
        Me.cboBrak.Text = "brak"
        Me.cboBrak.Checked = True
        Me.cboBrak.TabStop = True
        'cboSzab
        Me.cboSzab.Location = New System.Drawing.Point(220, 384)
        Me.cboSzab.Name = "cboSzab"
        Me.cboSzab.Size = New System.Drawing.Size(75, 17)
        Me.cboSzab.Text = "szablon"
        'cboHarm
        Me.cboHarm.Location = New System.Drawing.Point(300, 384)
        Me.cboHarm.Name = "cboHarm"
        Me.cboHarm.Size = New System.Drawing.Size(110, 17)
        Me.cboHarm.Text = "harmonogram"
        'napis_nazwa_szablonu
        Me.napis_nazwa_szablonu.AutoSize = True
        Me.napis_nazwa_szablonu.Location = New System.Drawing.Point(10, 413)
        Me.napis_nazwa_szablonu.Name = "napis_nazwa_szablonu"
        Me.napis_nazwa_szablonu.Text = "Nazwa szablonu"
        'cboSzablon
        Me.cboSzablon.Location = New System.Drawing.Point(115, 410)
        Me.cboSzablon.Name = "cboSzablon"
        Me.cboSzablon.Size = New System.Drawing.Size(200, 21)
        Me.cboSzablon.Enabled = False
        'Klawisz_Zapisz
        Me.Klawisz_Zapisz.Location = New System.Drawing.Point(115, 442)
        Me.Klawisz_Zapisz.Name = "Klawisz_Zapisz"
        Me.Klawisz_Zapisz.Size = New System.Drawing.Size(100, 28)
        Me.Klawisz_Zapisz.Text = "Zapisz"
        'Klawisz_Anuluj
        Me.Klawisz_Anuluj.Location = New System.Drawing.Point(225, 442)
        Me.Klawisz_Anuluj.Name = "Klawisz_Anuluj"
        Me.Klawisz_Anuluj.Size = New System.Drawing.Size(100, 28)
        Me.Klawisz_Anuluj.Text = "Anuluj"
        'frmEdycja
        Me.frmEdycja.Controls.Add(Me.txtAutonumer)
        Me.frmEdycja.Controls.Add(Me.txtKodPracownika)
        Me.frmEdycja.Controls.Add(Me.napis_nazwisko)
        Me.frmEdycja.Controls.Add(Me.txtNazwisko)
        Me.frmEdycja.Controls.Add(Me.napis_imie)
        Me.frmEdycja.Controls.Add(Me.txtImie)
        Me.frmEdycja.Controls.Add(Me.napis_dzial)
        Me.frmEdycja.Controls.Add(Me.cboDzial)
        Me.frmEdycja.Controls.Add(Me.napis_stanowisko)
        Me.frmEdycja.Controls.Add(Me.txtStanowisko)
        Me.frmEdycja.Controls.Add(Me.napis_zawod)
        Me.frmEdycja.Controls.Add(Me.txtZawod)
        Me.frmEdycja.Controls.Add(Me.Zdjecie)
        Me.frmEdycja.Controls.Add(Me.napis_numer_karty)
        Me.frmEdycja.Controls.Add(Me.txtNumKarty)
        Me.frmEdycja.Controls.Add(Me.Klawisz_Czytaj_karte)
        Me.frmEdycja.Controls.Add(Me.Label5)
        Me.frmEdycja.Controls.Add(Me.txtPopKarta)
        Me.frmEdycja.Controls.Add(Me.napis_kod_eksportu)
        Me.frmEdycja.Controls.Add(Me.txtKodExportu)
        Me.frmEdycja.Controls.Add(Me.napis_data_zatrudnienia)
        Me.frmEdycja.Controls.Add(Me.txtDataZatr)
        Me.frmEdycja.Controls.Add(Me.Klawisz_Zwolnienie)
        Me.frmEdycja.Controls.Add(Me.txtDataZwol)
        Me.frmEdycja.Controls.Add(Me.napis_pesel)
        Me.frmEdycja.Controls.Add(Me.txtPesel)
        Me.frmEdycja.Controls.Add(Me.napis_nip)
        Me.frmEdycja.Controls.Add(Me.txtNIP)
        Me.frmEdycja.Controls.Add(Me.napis_telefon)
        Me.frmEdycja.Controls.Add(Me.txtTelefon)
        Me.frmEdycja.Controls.Add(Me.napis_mail)
        Me.frmEdycja.Controls.Add(Me.txtMail)
        Me.frmEdycja.Controls.Add(Me.napis_kod_pocztowy)
        Me.frmEdycja.Controls.Add(Me.txtPoczta)
        Me.frmEdycja.Controls.Add(Me.napis_miasto)
        Me.frmEdycja.Controls.Add(Me.txtMiasto)
        Me.frmEdycja.Controls.Add(Me.napis_adres)
        Me.frmEdycja.Controls.Add(Me.txtAdres)
        Me.frmEdycja.Controls.Add(Me.napis_dni_urlopu)
        Me.frmEdycja.Controls.Add(Me.txtUrlop)
        Me.frmEdycja.Controls.Add(Me.napis_uwagi)
        Me.frmEdycja.Controls.Add(Me.txtUwagi)
        Me.frmEdycja.Controls.Add(Me.napis_planowanie_czasu_pracy)
        Me.frmEdycja.Controls.Add(Me.cboBrak)
        Me.frmEdycja.Controls.Add(Me.cboSzab)
        Me.frmEdycja.Controls.Add(Me.cboHarm)
        Me.frmEdycja.Controls.Add(Me.napis_nazwa_szablonu)
        Me.frmEdycja.Controls.Add(Me.cboSzablon)
        Me.frmEdycja.Controls.Add(Me.Klawisz_Zapisz)
        Me.frmEdycja.Controls.Add(Me.Klawisz_Anuluj)
        Me.frmEdycja.Enabled = False
        Me.frmEdycja.Text = "Pracownik"
        Me.frmEdycja.Location = New System.Drawing.Point(582, 76)
        Me.frmEdycja.Name = "frmEdycja"
        Me.frmEdycja.Size = New System.Drawing.Size(434, 480)
        Me.frmEdycja.TabStop = False
        'TabelaRejestratory
        Me.TabelaRejestratory.AllowUserToAddRows = False
        Me.TabelaRejestratory.AllowUserToDeleteRows = False
        Me.TabelaRejestratory.AllowUserToResizeRows = False
        Me.TabelaRejestratory.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TabelaRejestratory.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Nazwa, Me.Num, Me.Adres, Me.Port, Me.Status})
        Me.TabelaRejestratory.Location = New System.Drawing.Point(582, 562)
        Me.TabelaRejestratory.MultiSelect = False
        Me.TabelaRejestratory.Name = "TabelaRejestratory"
        Me.TabelaRejestratory.ReadOnly = True
        Me.TabelaRejestratory.RowHeadersVisible = False
        Me.TabelaRejestratory.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.TabelaRejestratory.Size = New System.Drawing.Size(434, 106)
        'Nazwa
        Me.Nazwa.HeaderText = "Nazwa"
        Me.Nazwa.Name = "Nazwa"
        Me.Nazwa.ReadOnly = True
        Me.Nazwa.Width = 150
        'Num
        Me.Num.HeaderText = "Num"
        Me.Num.Name = "Num"
        Me.Num.ReadOnly = True
        Me.Num.Width = 50
        'Adres
        Me.Adres.HeaderText = "Adres"
        Me.Adres.Name = "Adres"
        Me.Adres.ReadOnly = True
        Me.Adres.Width = 110
        'Port
        Me.Port.HeaderText = "Port"
        Me.Port.Name = "Port"
        Me.Port.ReadOnly = True
        Me.Port.Width = 55
        'Status
        Me.Status.HeaderText = "Status"
        Me.Status.Name = "Status"
        Me.Status.ReadOnly = True
        Me.Status.Width = 60
        'Klawisz_wpisz_karty
        Me.Klawisz_wpisz_karty.Location = New System.Drawing.Point(582, 674)
        Me.Klawisz_wpisz_karty.Name = "Klawisz_wpisz_karty"
        Me.Klawisz_wpisz_karty.Size = New System.Drawing.Size(140, 28)
        Me.Klawisz_wpisz_karty.Text = "Wpisz karty"
        'Klawisz_sprawdz_karty
        Me.Klawisz_sprawdz_karty.Location = New System.Drawing.Point(730, 674)
        Me.Klawisz_sprawdz_karty.Name = "Klawisz_sprawdz_karty"
        Me.Klawisz_sprawdz_karty.Size = New System.Drawing.Size(140, 28)
        Me.Klawisz_sprawdz_karty.Text = "Sprawdź karty"
        'Label27
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(582, 713)
        Me.Label27.Name = "Label27"
        Me.Label27.Text = "Wpisywany rekord"
        'Wpisywany_rekord
        Me.Wpisywany_rekord.Location = New System.Drawing.Point(690, 710)
        Me.Wpisywany_rekord.Name = "Wpisywany_rekord"
        Me.Wpisywany_rekord.Size = New System.Drawing.Size(60, 20)
        'Label28
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(770, 713)
        Me.Label28.Name = "Label28"
        Me.Label28.Text = "Błędy"
        'Wpisywany_blad
        Me.Wpisywany_blad.Location = New System.Drawing.Point(815, 710)
        Me.Wpisywany_blad.Name = "Wpisywany_blad"
        Me.Wpisywany_blad.Size = New System.Drawing.Size(60, 20)
        'Tasma
        Me.Tasma.Location = New System.Drawing.Point(582, 738)
        Me.Tasma.Name = "Tasma"
        Me.Tasma.Size = New System.Drawing.Size(434, 20)
        'Pionowa1
        Me.Pionowa1.Enabled = False
        Me.Pionowa1.Location = New System.Drawing.Point(1022, 710)
        Me.Pionowa1.Name = "Pionowa1"
        Me.Pionowa1.Size = New System.Drawing.Size(58, 96)
        Me.Pionowa1.Visible = False
        'Pionowo
        Me.Pionowo.Enabled = False
        Me.Pionowo.Location = New System.Drawing.Point(0, 765)
        Me.Pionowo.Name = "Pionowo"
        Me.Pionowo.Size = New System.Drawing.Size(1024, 41)
        Me.Pionowo.Visible = False
        'Pionowa
        Me.Pionowa.Enabled = False
        Me.Pionowa.Location = New System.Drawing.Point(1022, 0)
        Me.Pionowa.Name = "Pionowa"
        Me.Pionowa.Size = New System.Drawing.Size(58, 807)
        Me.Pionowa.Visible = False
        'Zaloga
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 768)
        Me.Controls.Add(Me.frmSzukaj)
        Me.Controls.Add(Me.TabelaZA)
        Me.Controls.Add(Me.Klawisz_Nowy_pracownik)
        Me.Controls.Add(Me.Klawisz_Zmiany)
        Me.Controls.Add(Me.Klawisz_Pokaz_zwolnionych)
        Me.Controls.Add(Me.Klawisz_Koniec)
        Me.Controls.Add(Me.Klawisz_Drukowanie_danych)
        Me.Controls.Add(Me.Klawisz_Drukowanie_karty)
        Me.Controls.Add(Me.Klawisz_Export)
        Me.Controls.Add(Me.Klawisz_Import)
        Me.Controls.Add(Me.frmEdycja)
        Me.Controls.Add(Me.TabelaRejestratory)
        Me.Controls.Add(Me.Klawisz_wpisz_karty)
        Me.Controls.Add(Me.Klawisz_sprawdz_karty)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Wpisywany_rekord)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Wpisywany_blad)
        Me.Controls.Add(Me.Tasma)
        Me.Controls.Add(Me.Pionowa1)
        Me.Controls.Add(Me.Pionowo)
        Me.Controls.Add(Me.Pionowa)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "Zaloga"
        Me.Text = "Załoga"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.frmSzukaj.ResumeLayout(False)
        Me.frmSzukaj.PerformLayout()
        CType(Me.TabelaZA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmEdycja.ResumeLayout(False)
        Me.frmEdycja.PerformLayout()
        CType(Me.TabelaRejestratory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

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
