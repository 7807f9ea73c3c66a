Namespace RCP
Partial Class Start
    Inherits System.Windows.Forms.Form

    'UWAGA: następująca procedura jest wymagana przez Projektanta formularzy systemu Windows
    'Możesz to modyfikować, używając Projektanta formularzy systemu Windows.  
    'Nie należy modyfikować za pomocą edytora kodu.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Start))
        Me.Button7 = New System.Windows.Forms.Button
        Me.Klawisz_Zapisz_Pin = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Info_tworzenie = New System.Windows.Forms.Label
        Me.Klawisz_Czytaj_Pin = New System.Windows.Forms.Button
        Me.TextNowyPin = New System.Windows.Forms.TextBox
        Me.Button8 = New System.Windows.Forms.Button
        Me.Button9 = New System.Windows.Forms.Button
        Me.Button11 = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.TextPin = New System.Windows.Forms.TextBox
        Me.NapisRodzaj = New System.Windows.Forms.Label
        Me.Klawisz_koniec = New System.Windows.Forms.Button
        Me.RamkaNowyPin = New System.Windows.Forms.GroupBox
        Me.ZapiszPIN_prosze_czekac = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.TextPowtorzPin = New System.Windows.Forms.TextBox
        Me.NapisWersja = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Timer_otwieranie_formy = New System.Windows.Forms.Timer(Me.components)
        Me.RamkaSecure = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Klawisz_potwierdzenie = New System.Windows.Forms.Button
        Me.Text_info = New System.Windows.Forms.TextBox
        Me.Text_rozb = New System.Windows.Forms.TextBox
        Me.Text_blok = New System.Windows.Forms.TextBox
        Me.RamkaPIN = New System.Windows.Forms.GroupBox
        Me.Napis_Nazwisko = New System.Windows.Forms.Label
        Me.Text_Nazwisko = New System.Windows.Forms.TextBox
        Me.Klawisz_Zaloga = New System.Windows.Forms.Button
        Me.Ramka_Klawisze = New System.Windows.Forms.GroupBox
        Me.Klawisz_Lista_obecnosci = New System.Windows.Forms.Button
        Me.Klawisz_Raporty = New System.Windows.Forms.Button
        Me.Klawisz_Zdarzenia = New System.Windows.Forms.Button
        Me.Klawisz_Szablony = New System.Windows.Forms.Button
        Me.Klawisz_Ustawienia = New System.Windows.Forms.Button
        Me.Klawisz_PIN = New System.Windows.Forms.Button
        Me.Klawisz_Konfiguracja = New System.Windows.Forms.Button
        Me.NapisZalogowany = New System.Windows.Forms.Label
        Me.Pionowa = New System.Windows.Forms.Button
        Me.NapisSerwer = New System.Windows.Forms.Label
        Me.Pionowa1 = New System.Windows.Forms.Button
        Me.NiebieskaPlansza = New System.Windows.Forms.Label
        Me.SerialPortCzytnik = New System.IO.Ports.SerialPort(Me.components)
        Me.TimerPinKod = New System.Windows.Forms.Timer(Me.components)
        Me.Klawisz_DEMO = New System.Windows.Forms.Button
        Me.Ramka_Serwer = New System.Windows.Forms.GroupBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtNazwa_SQL = New System.Windows.Forms.TextBox
        Me.nazwa_baz_SQL = New System.Windows.Forms.Label
        Me.Klawisz_zapisz_nazwe_serwera = New System.Windows.Forms.Button
        Me.txtNazwa_serwera = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.ramka_Wpisywanie_demo = New System.Windows.Forms.GroupBox
        Me.Tx11 = New System.Windows.Forms.TextBox
        Me.Tx9 = New System.Windows.Forms.TextBox
        Me.Tx8 = New System.Windows.Forms.TextBox
        Me.Tx7 = New System.Windows.Forms.TextBox
        Me.Tx6 = New System.Windows.Forms.TextBox
        Me.Tx5 = New System.Windows.Forms.TextBox
        Me.Tx4 = New System.Windows.Forms.TextBox
        Me.Tx3 = New System.Windows.Forms.TextBox
        Me.Tx2 = New System.Windows.Forms.TextBox
        Me.Pionowo = New System.Windows.Forms.Button
        Me.RamkaNowyPin.SuspendLayout()
        Me.RamkaSecure.SuspendLayout()
        Me.RamkaPIN.SuspendLayout()
        Me.Ramka_Klawisze.SuspendLayout()
        Me.Ramka_Serwer.SuspendLayout()
        Me.ramka_Wpisywanie_demo.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button7
        '
        Me.Button7.Enabled = False
        Me.Button7.Location = New System.Drawing.Point(-120, 470)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(1024, 41)
        Me.Button7.TabIndex = 153
        Me.Button7.Text = "0; 765"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Klawisz_Zapisz_Pin
        '
        Me.Klawisz_Zapisz_Pin.BackColor = System.Drawing.SystemColors.Control
        Me.Klawisz_Zapisz_Pin.Cursor = System.Windows.Forms.Cursors.Default
        Me.Klawisz_Zapisz_Pin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Klawisz_Zapisz_Pin.Location = New System.Drawing.Point(397, 22)
        Me.Klawisz_Zapisz_Pin.Name = "Klawisz_Zapisz_Pin"
        Me.Klawisz_Zapisz_Pin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Klawisz_Zapisz_Pin.Size = New System.Drawing.Size(105, 40)
        Me.Klawisz_Zapisz_Pin.TabIndex = 20
        Me.Klawisz_Zapisz_Pin.Text = "Zapisz PIN"
        Me.Klawisz_Zapisz_Pin.UseVisualStyleBackColor = False
        '
        'Button6
        '
        Me.Button6.Enabled = False
        Me.Button6.Location = New System.Drawing.Point(902, 415)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(58, 96)
        Me.Button6.TabIndex = 154
        Me.Button6.Text = "1022 ;710"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Info_tworzenie
        '
        Me.Info_tworzenie.AutoSize = True
        Me.Info_tworzenie.Font = New System.Drawing.Font("Verdana", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Info_tworzenie.ForeColor = System.Drawing.Color.Red
        Me.Info_tworzenie.Location = New System.Drawing.Point(571, 588)
        Me.Info_tworzenie.Name = "Info_tworzenie"
        Me.Info_tworzenie.Size = New System.Drawing.Size(294, 32)
        Me.Info_tworzenie.TabIndex = 198
        Me.Info_tworzenie.Text = "tworzenie bazy ...."
        Me.Info_tworzenie.Visible = False
        '
        'Klawisz_Czytaj_Pin
        '
        Me.Klawisz_Czytaj_Pin.BackColor = System.Drawing.SystemColors.Control
        Me.Klawisz_Czytaj_Pin.Cursor = System.Windows.Forms.Cursors.Default
        Me.Klawisz_Czytaj_Pin.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Klawisz_Czytaj_Pin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Klawisz_Czytaj_Pin.Location = New System.Drawing.Point(397, 23)
        Me.Klawisz_Czytaj_Pin.Name = "Klawisz_Czytaj_Pin"
        Me.Klawisz_Czytaj_Pin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Klawisz_Czytaj_Pin.Size = New System.Drawing.Size(105, 40)
        Me.Klawisz_Czytaj_Pin.TabIndex = 20
        Me.Klawisz_Czytaj_Pin.Text = "Enter"
        Me.Klawisz_Czytaj_Pin.UseVisualStyleBackColor = False
        '
        'TextNowyPin
        '
        Me.TextNowyPin.AcceptsReturn = True
        Me.TextNowyPin.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextNowyPin.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextNowyPin.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TextNowyPin.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextNowyPin.Location = New System.Drawing.Point(93, 22)
        Me.TextNowyPin.MaxLength = 10
        Me.TextNowyPin.Name = "TextNowyPin"
        Me.TextNowyPin.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextNowyPin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextNowyPin.Size = New System.Drawing.Size(279, 29)
        Me.TextNowyPin.TabIndex = 8
        Me.TextNowyPin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Button8
        '
        Me.Button8.Enabled = False
        Me.Button8.Location = New System.Drawing.Point(1082, 691)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(58, 96)
        Me.Button8.TabIndex = 151
        Me.Button8.Text = "1022 ;710"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Enabled = False
        Me.Button9.Location = New System.Drawing.Point(60, 746)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(1024, 41)
        Me.Button9.TabIndex = 150
        Me.Button9.Text = "0; 765"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.Enabled = False
        Me.Button11.Location = New System.Drawing.Point(1082, -19)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(58, 807)
        Me.Button11.TabIndex = 149
        Me.Button11.Text = "1022; 0"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Enabled = False
        Me.Label5.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(7, 27)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(85, 17)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Nowy PIN"
        '
        'TextPin
        '
        Me.TextPin.AcceptsReturn = True
        Me.TextPin.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextPin.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextPin.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TextPin.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextPin.Location = New System.Drawing.Point(92, 34)
        Me.TextPin.MaxLength = 10
        Me.TextPin.Name = "TextPin"
        Me.TextPin.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextPin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextPin.Size = New System.Drawing.Size(280, 29)
        Me.TextPin.TabIndex = 2
        Me.TextPin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'NapisRodzaj
        '
        Me.NapisRodzaj.BackColor = System.Drawing.Color.MediumSlateBlue
        Me.NapisRodzaj.Cursor = System.Windows.Forms.Cursors.Default
        Me.NapisRodzaj.Font = New System.Drawing.Font("Verdana", 48.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.NapisRodzaj.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.NapisRodzaj.Location = New System.Drawing.Point(591, 520)
        Me.NapisRodzaj.Name = "NapisRodzaj"
        Me.NapisRodzaj.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NapisRodzaj.Size = New System.Drawing.Size(414, 80)
        Me.NapisRodzaj.TabIndex = 194
        Me.NapisRodzaj.Text = "Rcp_demo"
        '
        'Klawisz_koniec
        '
        Me.Klawisz_koniec.Location = New System.Drawing.Point(895, 15)
        Me.Klawisz_koniec.Name = "Klawisz_koniec"
        Me.Klawisz_koniec.Size = New System.Drawing.Size(110, 40)
        Me.Klawisz_koniec.TabIndex = 0
        Me.Klawisz_koniec.Text = "Koniec"
        Me.Klawisz_koniec.UseVisualStyleBackColor = True
        '
        'RamkaNowyPin
        '
        Me.RamkaNowyPin.BackColor = System.Drawing.SystemColors.Control
        Me.RamkaNowyPin.Controls.Add(Me.ZapiszPIN_prosze_czekac)
        Me.RamkaNowyPin.Controls.Add(Me.Label7)
        Me.RamkaNowyPin.Controls.Add(Me.Label6)
        Me.RamkaNowyPin.Controls.Add(Me.TextPowtorzPin)
        Me.RamkaNowyPin.Controls.Add(Me.Klawisz_Zapisz_Pin)
        Me.RamkaNowyPin.Controls.Add(Me.TextNowyPin)
        Me.RamkaNowyPin.Controls.Add(Me.Label5)
        Me.RamkaNowyPin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RamkaNowyPin.Location = New System.Drawing.Point(36, 237)
        Me.RamkaNowyPin.Name = "RamkaNowyPin"
        Me.RamkaNowyPin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RamkaNowyPin.Size = New System.Drawing.Size(882, 175)
        Me.RamkaNowyPin.TabIndex = 193
        Me.RamkaNowyPin.TabStop = False
        Me.RamkaNowyPin.Visible = False
        '
        'ZapiszPIN_prosze_czekac
        '
        Me.ZapiszPIN_prosze_czekac.AutoSize = True
        Me.ZapiszPIN_prosze_czekac.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.ZapiszPIN_prosze_czekac.ForeColor = System.Drawing.Color.Red
        Me.ZapiszPIN_prosze_czekac.Location = New System.Drawing.Point(394, 88)
        Me.ZapiszPIN_prosze_czekac.Name = "ZapiszPIN_prosze_czekac"
        Me.ZapiszPIN_prosze_czekac.Size = New System.Drawing.Size(162, 18)
        Me.ZapiszPIN_prosze_czekac.TabIndex = 25
        Me.ZapiszPIN_prosze_czekac.Text = "proszę czekać ...."
        Me.ZapiszPIN_prosze_czekac.Visible = False
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Enabled = False
        Me.Label7.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(7, 83)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(85, 17)
        Me.Label7.TabIndex = 23
        Me.Label7.Text = "Powtórz"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Enabled = False
        Me.Label6.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label6.Location = New System.Drawing.Point(7, 145)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(342, 14)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "PIN może mieć maksymalnie 10 znaków (cyfry i litery)"
        '
        'TextPowtorzPin
        '
        Me.TextPowtorzPin.AcceptsReturn = True
        Me.TextPowtorzPin.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextPowtorzPin.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextPowtorzPin.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.TextPowtorzPin.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextPowtorzPin.Location = New System.Drawing.Point(93, 77)
        Me.TextPowtorzPin.MaxLength = 10
        Me.TextPowtorzPin.Name = "TextPowtorzPin"
        Me.TextPowtorzPin.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextPowtorzPin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextPowtorzPin.Size = New System.Drawing.Size(279, 29)
        Me.TextPowtorzPin.TabIndex = 21
        Me.TextPowtorzPin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'NapisWersja
        '
        Me.NapisWersja.BackColor = System.Drawing.Color.MediumSlateBlue
        Me.NapisWersja.Cursor = System.Windows.Forms.Cursors.Default
        Me.NapisWersja.Font = New System.Drawing.Font("Arial", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.NapisWersja.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.NapisWersja.Location = New System.Drawing.Point(751, 672)
        Me.NapisWersja.Name = "NapisWersja"
        Me.NapisWersja.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NapisWersja.Size = New System.Drawing.Size(240, 25)
        Me.NapisWersja.TabIndex = 189
        Me.NapisWersja.Text = "wersja:"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Enabled = False
        Me.Label1.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(9, 41)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(64, 17)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "PIN"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Timer_otwieranie_formy
        '
        '
        'RamkaSecure
        '
        Me.RamkaSecure.BackColor = System.Drawing.SystemColors.Control
        Me.RamkaSecure.Controls.Add(Me.Label4)
        Me.RamkaSecure.Controls.Add(Me.Label3)
        Me.RamkaSecure.Controls.Add(Me.Label2)
        Me.RamkaSecure.Controls.Add(Me.Klawisz_potwierdzenie)
        Me.RamkaSecure.Controls.Add(Me.Text_info)
        Me.RamkaSecure.Controls.Add(Me.Text_rozb)
        Me.RamkaSecure.Controls.Add(Me.Text_blok)
        Me.RamkaSecure.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RamkaSecure.Location = New System.Drawing.Point(36, 79)
        Me.RamkaSecure.Name = "RamkaSecure"
        Me.RamkaSecure.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RamkaSecure.Size = New System.Drawing.Size(882, 73)
        Me.RamkaSecure.TabIndex = 192
        Me.RamkaSecure.TabStop = False
        Me.RamkaSecure.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label4.Location = New System.Drawing.Point(569, 34)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(247, 14)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "proszę skontaktować się telefonicznie"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label3.Location = New System.Drawing.Point(569, 53)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(204, 14)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "z firmą ""Przykładowa""  (00) 000-00-00"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label2.Location = New System.Drawing.Point(569, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(300, 14)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "ta kopia programu nie została zarejestrowana"
        '
        'Klawisz_potwierdzenie
        '
        Me.Klawisz_potwierdzenie.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Klawisz_potwierdzenie.Cursor = System.Windows.Forms.Cursors.Default
        Me.Klawisz_potwierdzenie.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Klawisz_potwierdzenie.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Klawisz_potwierdzenie.Location = New System.Drawing.Point(397, 21)
        Me.Klawisz_potwierdzenie.Name = "Klawisz_potwierdzenie"
        Me.Klawisz_potwierdzenie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Klawisz_potwierdzenie.Size = New System.Drawing.Size(105, 40)
        Me.Klawisz_potwierdzenie.TabIndex = 14
        Me.Klawisz_potwierdzenie.Text = "OK"
        Me.Klawisz_potwierdzenie.UseVisualStyleBackColor = False
        '
        'Text_info
        '
        Me.Text_info.AcceptsReturn = True
        Me.Text_info.BackColor = System.Drawing.SystemColors.Control
        Me.Text_info.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Text_info.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text_info.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text_info.Location = New System.Drawing.Point(33, 88)
        Me.Text_info.MaxLength = 6
        Me.Text_info.Name = "Text_info"
        Me.Text_info.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text_info.Size = New System.Drawing.Size(545, 13)
        Me.Text_info.TabIndex = 13
        Me.Text_info.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Text_rozb
        '
        Me.Text_rozb.AcceptsReturn = True
        Me.Text_rozb.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text_rozb.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text_rozb.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Text_rozb.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text_rozb.Location = New System.Drawing.Point(199, 27)
        Me.Text_rozb.MaxLength = 6
        Me.Text_rozb.Name = "Text_rozb"
        Me.Text_rozb.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text_rozb.Size = New System.Drawing.Size(157, 26)
        Me.Text_rozb.TabIndex = 12
        Me.Text_rozb.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Text_blok
        '
        Me.Text_blok.AcceptsReturn = True
        Me.Text_blok.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text_blok.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text_blok.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Text_blok.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text_blok.Location = New System.Drawing.Point(10, 27)
        Me.Text_blok.MaxLength = 6
        Me.Text_blok.Name = "Text_blok"
        Me.Text_blok.ReadOnly = True
        Me.Text_blok.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text_blok.Size = New System.Drawing.Size(157, 26)
        Me.Text_blok.TabIndex = 11
        Me.Text_blok.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'RamkaPIN
        '
        Me.RamkaPIN.BackColor = System.Drawing.SystemColors.Control
        Me.RamkaPIN.Controls.Add(Me.Napis_Nazwisko)
        Me.RamkaPIN.Controls.Add(Me.Text_Nazwisko)
        Me.RamkaPIN.Controls.Add(Me.Klawisz_Czytaj_Pin)
        Me.RamkaPIN.Controls.Add(Me.TextPin)
        Me.RamkaPIN.Controls.Add(Me.Label1)
        Me.RamkaPIN.ForeColor = System.Drawing.SystemColors.ControlText
        Me.RamkaPIN.Location = New System.Drawing.Point(36, 158)
        Me.RamkaPIN.Name = "RamkaPIN"
        Me.RamkaPIN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RamkaPIN.Size = New System.Drawing.Size(882, 73)
        Me.RamkaPIN.TabIndex = 191
        Me.RamkaPIN.TabStop = False
        '
        'Napis_Nazwisko
        '
        Me.Napis_Nazwisko.BackColor = System.Drawing.SystemColors.Control
        Me.Napis_Nazwisko.Cursor = System.Windows.Forms.Cursors.Default
        Me.Napis_Nazwisko.Enabled = False
        Me.Napis_Nazwisko.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Napis_Nazwisko.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Napis_Nazwisko.Location = New System.Drawing.Point(5, 13)
        Me.Napis_Nazwisko.Name = "Napis_Nazwisko"
        Me.Napis_Nazwisko.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Napis_Nazwisko.Size = New System.Drawing.Size(87, 17)
        Me.Napis_Nazwisko.TabIndex = 22
        Me.Napis_Nazwisko.Text = "Nazwisko"
        Me.Napis_Nazwisko.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Napis_Nazwisko.Visible = False
        '
        'Text_Nazwisko
        '
        Me.Text_Nazwisko.AcceptsReturn = True
        Me.Text_Nazwisko.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Text_Nazwisko.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Text_Nazwisko.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text_Nazwisko.Location = New System.Drawing.Point(92, 10)
        Me.Text_Nazwisko.MaxLength = 40
        Me.Text_Nazwisko.Name = "Text_Nazwisko"
        Me.Text_Nazwisko.Size = New System.Drawing.Size(280, 22)
        Me.Text_Nazwisko.TabIndex = 1
        Me.Text_Nazwisko.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Text_Nazwisko.Visible = False
        '
        'Klawisz_Zaloga
        '
        Me.Klawisz_Zaloga.Location = New System.Drawing.Point(7, 15)
        Me.Klawisz_Zaloga.Name = "Klawisz_Zaloga"
        Me.Klawisz_Zaloga.Size = New System.Drawing.Size(110, 40)
        Me.Klawisz_Zaloga.TabIndex = 141
        Me.Klawisz_Zaloga.Text = "Załoga"
        Me.Klawisz_Zaloga.UseVisualStyleBackColor = True
        '
        'Ramka_Klawisze
        '
        Me.Ramka_Klawisze.Controls.Add(Me.Button6)
        Me.Ramka_Klawisze.Controls.Add(Me.Button7)
        Me.Ramka_Klawisze.Controls.Add(Me.Button8)
        Me.Ramka_Klawisze.Controls.Add(Me.Button9)
        Me.Ramka_Klawisze.Controls.Add(Me.Button11)
        Me.Ramka_Klawisze.Controls.Add(Me.Klawisz_Zaloga)
        Me.Ramka_Klawisze.Controls.Add(Me.Klawisz_Lista_obecnosci)
        Me.Ramka_Klawisze.Controls.Add(Me.Klawisz_Raporty)
        Me.Ramka_Klawisze.Controls.Add(Me.Klawisz_Zdarzenia)
        Me.Ramka_Klawisze.Controls.Add(Me.Klawisz_Szablony)
        Me.Ramka_Klawisze.Controls.Add(Me.Klawisz_Ustawienia)
        Me.Ramka_Klawisze.Controls.Add(Me.Klawisz_PIN)
        Me.Ramka_Klawisze.Controls.Add(Me.Klawisz_Konfiguracja)
        Me.Ramka_Klawisze.Controls.Add(Me.Klawisz_koniec)
        Me.Ramka_Klawisze.Location = New System.Drawing.Point(1, -5)
        Me.Ramka_Klawisze.Name = "Ramka_Klawisze"
        Me.Ramka_Klawisze.Size = New System.Drawing.Size(1015, 67)
        Me.Ramka_Klawisze.TabIndex = 188
        Me.Ramka_Klawisze.TabStop = False
        '
        'Klawisz_Lista_obecnosci
        '
        Me.Klawisz_Lista_obecnosci.Location = New System.Drawing.Point(340, 15)
        Me.Klawisz_Lista_obecnosci.Name = "Klawisz_Lista_obecnosci"
        Me.Klawisz_Lista_obecnosci.Size = New System.Drawing.Size(110, 40)
        Me.Klawisz_Lista_obecnosci.TabIndex = 147
        Me.Klawisz_Lista_obecnosci.Text = "Lista obecności"
        Me.Klawisz_Lista_obecnosci.UseVisualStyleBackColor = True
        '
        'Klawisz_Raporty
        '
        Me.Klawisz_Raporty.Location = New System.Drawing.Point(451, 15)
        Me.Klawisz_Raporty.Name = "Klawisz_Raporty"
        Me.Klawisz_Raporty.Size = New System.Drawing.Size(110, 40)
        Me.Klawisz_Raporty.TabIndex = 142
        Me.Klawisz_Raporty.Text = "Raporty"
        Me.Klawisz_Raporty.UseVisualStyleBackColor = True
        '
        'Klawisz_Zdarzenia
        '
        Me.Klawisz_Zdarzenia.Location = New System.Drawing.Point(229, 15)
        Me.Klawisz_Zdarzenia.Name = "Klawisz_Zdarzenia"
        Me.Klawisz_Zdarzenia.Size = New System.Drawing.Size(110, 40)
        Me.Klawisz_Zdarzenia.TabIndex = 145
        Me.Klawisz_Zdarzenia.Text = "Zdarzenia"
        Me.Klawisz_Zdarzenia.UseVisualStyleBackColor = True
        '
        'Klawisz_Szablony
        '
        Me.Klawisz_Szablony.Location = New System.Drawing.Point(118, 15)
        Me.Klawisz_Szablony.Name = "Klawisz_Szablony"
        Me.Klawisz_Szablony.Size = New System.Drawing.Size(110, 40)
        Me.Klawisz_Szablony.TabIndex = 2
        Me.Klawisz_Szablony.Text = "Planowanie"
        Me.Klawisz_Szablony.UseVisualStyleBackColor = True
        '
        'Klawisz_Ustawienia
        '
        Me.Klawisz_Ustawienia.Location = New System.Drawing.Point(562, 15)
        Me.Klawisz_Ustawienia.Name = "Klawisz_Ustawienia"
        Me.Klawisz_Ustawienia.Size = New System.Drawing.Size(110, 40)
        Me.Klawisz_Ustawienia.TabIndex = 144
        Me.Klawisz_Ustawienia.Text = "Ustawienia"
        Me.Klawisz_Ustawienia.UseVisualStyleBackColor = True
        '
        'Klawisz_PIN
        '
        Me.Klawisz_PIN.Location = New System.Drawing.Point(673, 15)
        Me.Klawisz_PIN.Name = "Klawisz_PIN"
        Me.Klawisz_PIN.Size = New System.Drawing.Size(110, 40)
        Me.Klawisz_PIN.TabIndex = 162
        Me.Klawisz_PIN.Text = "PIN"
        Me.Klawisz_PIN.UseVisualStyleBackColor = True
        '
        'Klawisz_Konfiguracja
        '
        Me.Klawisz_Konfiguracja.Location = New System.Drawing.Point(784, 15)
        Me.Klawisz_Konfiguracja.Name = "Klawisz_Konfiguracja"
        Me.Klawisz_Konfiguracja.Size = New System.Drawing.Size(110, 40)
        Me.Klawisz_Konfiguracja.TabIndex = 143
        Me.Klawisz_Konfiguracja.Text = "Konfiguracja"
        Me.Klawisz_Konfiguracja.UseVisualStyleBackColor = True
        '
        'NapisZalogowany
        '
        Me.NapisZalogowany.BackColor = System.Drawing.Color.MediumSlateBlue
        Me.NapisZalogowany.Cursor = System.Windows.Forms.Cursors.Default
        Me.NapisZalogowany.Font = New System.Drawing.Font("Arial", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.NapisZalogowany.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.NapisZalogowany.Location = New System.Drawing.Point(13, 672)
        Me.NapisZalogowany.Name = "NapisZalogowany"
        Me.NapisZalogowany.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NapisZalogowany.Size = New System.Drawing.Size(527, 25)
        Me.NapisZalogowany.TabIndex = 196
        Me.NapisZalogowany.Text = "zalogowany:"
        '
        'Pionowa
        '
        Me.Pionowa.Enabled = False
        Me.Pionowa.Location = New System.Drawing.Point(1022, 0)
        Me.Pionowa.Name = "Pionowa"
        Me.Pionowa.Size = New System.Drawing.Size(58, 807)
        Me.Pionowa.TabIndex = 185
        Me.Pionowa.Text = "1022; 0"
        Me.Pionowa.UseVisualStyleBackColor = True
        Me.Pionowa.Visible = False
        '
        'NapisSerwer
        '
        Me.NapisSerwer.BackColor = System.Drawing.Color.MediumSlateBlue
        Me.NapisSerwer.Cursor = System.Windows.Forms.Cursors.Default
        Me.NapisSerwer.Font = New System.Drawing.Font("Arial", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.NapisSerwer.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.NapisSerwer.Location = New System.Drawing.Point(13, 638)
        Me.NapisSerwer.Name = "NapisSerwer"
        Me.NapisSerwer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NapisSerwer.Size = New System.Drawing.Size(527, 25)
        Me.NapisSerwer.TabIndex = 195
        Me.NapisSerwer.Text = "serwer:"
        '
        'Pionowa1
        '
        Me.Pionowa1.Enabled = False
        Me.Pionowa1.Location = New System.Drawing.Point(1022, 710)
        Me.Pionowa1.Name = "Pionowa1"
        Me.Pionowa1.Size = New System.Drawing.Size(58, 96)
        Me.Pionowa1.TabIndex = 187
        Me.Pionowa1.Text = "1022 ;710"
        Me.Pionowa1.UseVisualStyleBackColor = True
        Me.Pionowa1.Visible = False
        '
        'NiebieskaPlansza
        '
        Me.NiebieskaPlansza.BackColor = System.Drawing.Color.MediumSlateBlue
        Me.NiebieskaPlansza.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.NiebieskaPlansza.Cursor = System.Windows.Forms.Cursors.Default
        Me.NiebieskaPlansza.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.NiebieskaPlansza.ForeColor = System.Drawing.SystemColors.ControlText
        Me.NiebieskaPlansza.Location = New System.Drawing.Point(7, 74)
        Me.NiebieskaPlansza.Name = "NiebieskaPlansza"
        Me.NiebieskaPlansza.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NiebieskaPlansza.Size = New System.Drawing.Size(1002, 632)
        Me.NiebieskaPlansza.TabIndex = 190
        '
        'TimerPinKod
        '
        Me.TimerPinKod.Interval = 1000
        '
        'Klawisz_DEMO
        '
        Me.Klawisz_DEMO.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Klawisz_DEMO.Location = New System.Drawing.Point(1022, 10)
        Me.Klawisz_DEMO.Name = "Klawisz_DEMO"
        Me.Klawisz_DEMO.Size = New System.Drawing.Size(174, 40)
        Me.Klawisz_DEMO.TabIndex = 200
        Me.Klawisz_DEMO.Text = "DEMO"
        Me.Klawisz_DEMO.UseVisualStyleBackColor = False
        Me.Klawisz_DEMO.Visible = False
        '
        'Ramka_Serwer
        '
        Me.Ramka_Serwer.BackColor = System.Drawing.SystemColors.Control
        Me.Ramka_Serwer.Controls.Add(Me.Label9)
        Me.Ramka_Serwer.Controls.Add(Me.txtNazwa_SQL)
        Me.Ramka_Serwer.Controls.Add(Me.nazwa_baz_SQL)
        Me.Ramka_Serwer.Controls.Add(Me.Klawisz_zapisz_nazwe_serwera)
        Me.Ramka_Serwer.Controls.Add(Me.txtNazwa_serwera)
        Me.Ramka_Serwer.Controls.Add(Me.Label8)
        Me.Ramka_Serwer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Ramka_Serwer.Location = New System.Drawing.Point(36, 418)
        Me.Ramka_Serwer.Name = "Ramka_Serwer"
        Me.Ramka_Serwer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Ramka_Serwer.Size = New System.Drawing.Size(882, 169)
        Me.Ramka_Serwer.TabIndex = 201
        Me.Ramka_Serwer.TabStop = False
        Me.Ramka_Serwer.Visible = False
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Enabled = False
        Me.Label9.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(159, 59)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(187, 17)
        Me.Label9.TabIndex = 28
        Me.Label9.Text = "nazwa bazy SQL"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNazwa_SQL
        '
        Me.txtNazwa_SQL.AcceptsReturn = True
        Me.txtNazwa_SQL.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtNazwa_SQL.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtNazwa_SQL.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtNazwa_SQL.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtNazwa_SQL.Location = New System.Drawing.Point(352, 56)
        Me.txtNazwa_SQL.MaxLength = 100
        Me.txtNazwa_SQL.Name = "txtNazwa_SQL"
        Me.txtNazwa_SQL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtNazwa_SQL.Size = New System.Drawing.Size(350, 23)
        Me.txtNazwa_SQL.TabIndex = 27
        Me.txtNazwa_SQL.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'nazwa_baz_SQL
        '
        Me.nazwa_baz_SQL.AutoSize = True
        Me.nazwa_baz_SQL.Enabled = False
        Me.nazwa_baz_SQL.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.nazwa_baz_SQL.Location = New System.Drawing.Point(6, 138)
        Me.nazwa_baz_SQL.Name = "nazwa_baz_SQL"
        Me.nazwa_baz_SQL.Size = New System.Drawing.Size(593, 14)
        Me.nazwa_baz_SQL.TabIndex = 26
        Me.nazwa_baz_SQL.Text = "nazwę baz danych można sprawdzić korzystająć z  Microsoft SQL Server Management S" & _
            "tudio"
        '
        'Klawisz_zapisz_nazwe_serwera
        '
        Me.Klawisz_zapisz_nazwe_serwera.BackColor = System.Drawing.SystemColors.Control
        Me.Klawisz_zapisz_nazwe_serwera.Cursor = System.Windows.Forms.Cursors.Default
        Me.Klawisz_zapisz_nazwe_serwera.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Klawisz_zapisz_nazwe_serwera.Location = New System.Drawing.Point(718, 19)
        Me.Klawisz_zapisz_nazwe_serwera.Name = "Klawisz_zapisz_nazwe_serwera"
        Me.Klawisz_zapisz_nazwe_serwera.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Klawisz_zapisz_nazwe_serwera.Size = New System.Drawing.Size(124, 30)
        Me.Klawisz_zapisz_nazwe_serwera.TabIndex = 20
        Me.Klawisz_zapisz_nazwe_serwera.Text = "Zapisz"
        Me.Klawisz_zapisz_nazwe_serwera.UseVisualStyleBackColor = False
        '
        'txtNazwa_serwera
        '
        Me.txtNazwa_serwera.AcceptsReturn = True
        Me.txtNazwa_serwera.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtNazwa_serwera.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtNazwa_serwera.Font = New System.Drawing.Font("Verdana", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.txtNazwa_serwera.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtNazwa_serwera.Location = New System.Drawing.Point(352, 20)
        Me.txtNazwa_serwera.MaxLength = 100
        Me.txtNazwa_serwera.Name = "txtNazwa_serwera"
        Me.txtNazwa_serwera.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtNazwa_serwera.Size = New System.Drawing.Size(350, 23)
        Me.txtNazwa_serwera.TabIndex = 8
        Me.txtNazwa_serwera.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Enabled = False
        Me.Label8.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(9, 24)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(324, 17)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "nazwa serwera na którym są bazy danych SQL"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ramka_Wpisywanie_demo
        '
        Me.ramka_Wpisywanie_demo.Controls.Add(Me.Tx11)
        Me.ramka_Wpisywanie_demo.Controls.Add(Me.Tx9)
        Me.ramka_Wpisywanie_demo.Controls.Add(Me.Tx8)
        Me.ramka_Wpisywanie_demo.Controls.Add(Me.Tx7)
        Me.ramka_Wpisywanie_demo.Controls.Add(Me.Tx6)
        Me.ramka_Wpisywanie_demo.Controls.Add(Me.Tx5)
        Me.ramka_Wpisywanie_demo.Controls.Add(Me.Tx4)
        Me.ramka_Wpisywanie_demo.Controls.Add(Me.Tx3)
        Me.ramka_Wpisywanie_demo.Controls.Add(Me.Tx2)
        Me.ramka_Wpisywanie_demo.Location = New System.Drawing.Point(155, 700)
        Me.ramka_Wpisywanie_demo.Name = "ramka_Wpisywanie_demo"
        Me.ramka_Wpisywanie_demo.Size = New System.Drawing.Size(723, 254)
        Me.ramka_Wpisywanie_demo.TabIndex = 216
        Me.ramka_Wpisywanie_demo.TabStop = False
        Me.ramka_Wpisywanie_demo.Text = "Wpisywanie danych demo"
        Me.ramka_Wpisywanie_demo.Visible = False
        '
        'Tx11
        '
        Me.Tx11.Location = New System.Drawing.Point(174, 223)
        Me.Tx11.Name = "Tx11"
        Me.Tx11.Size = New System.Drawing.Size(315, 20)
        Me.Tx11.TabIndex = 228
        Me.Tx11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Tx9
        '
        Me.Tx9.Location = New System.Drawing.Point(174, 195)
        Me.Tx9.Name = "Tx9"
        Me.Tx9.Size = New System.Drawing.Size(315, 20)
        Me.Tx9.TabIndex = 226
        Me.Tx9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Tx8
        '
        Me.Tx8.Location = New System.Drawing.Point(174, 169)
        Me.Tx8.Name = "Tx8"
        Me.Tx8.Size = New System.Drawing.Size(315, 20)
        Me.Tx8.TabIndex = 225
        Me.Tx8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Tx7
        '
        Me.Tx7.Location = New System.Drawing.Point(174, 143)
        Me.Tx7.Name = "Tx7"
        Me.Tx7.Size = New System.Drawing.Size(315, 20)
        Me.Tx7.TabIndex = 224
        Me.Tx7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Tx6
        '
        Me.Tx6.Location = New System.Drawing.Point(174, 117)
        Me.Tx6.Name = "Tx6"
        Me.Tx6.Size = New System.Drawing.Size(315, 20)
        Me.Tx6.TabIndex = 223
        Me.Tx6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Tx5
        '
        Me.Tx5.Location = New System.Drawing.Point(174, 91)
        Me.Tx5.Name = "Tx5"
        Me.Tx5.Size = New System.Drawing.Size(315, 20)
        Me.Tx5.TabIndex = 222
        Me.Tx5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Tx4
        '
        Me.Tx4.Location = New System.Drawing.Point(174, 65)
        Me.Tx4.Name = "Tx4"
        Me.Tx4.Size = New System.Drawing.Size(315, 20)
        Me.Tx4.TabIndex = 221
        Me.Tx4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Tx3
        '
        Me.Tx3.Location = New System.Drawing.Point(174, 39)
        Me.Tx3.Name = "Tx3"
        Me.Tx3.Size = New System.Drawing.Size(315, 20)
        Me.Tx3.TabIndex = 220
        Me.Tx3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Tx2
        '
        Me.Tx2.Location = New System.Drawing.Point(174, 13)
        Me.Tx2.Name = "Tx2"
        Me.Tx2.Size = New System.Drawing.Size(315, 20)
        Me.Tx2.TabIndex = 219
        Me.Tx2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Pionowo
        '
        Me.Pionowo.Enabled = False
        Me.Pionowo.Location = New System.Drawing.Point(0, 765)
        Me.Pionowo.Name = "Pionowo"
        Me.Pionowo.Size = New System.Drawing.Size(1024, 41)
        Me.Pionowo.TabIndex = 217
        Me.Pionowo.Text = "0; 765"
        Me.Pionowo.UseVisualStyleBackColor = True
        Me.Pionowo.Visible = False
        '
        'Start
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1588, 1053)
        Me.Controls.Add(Me.ramka_Wpisywanie_demo)
        Me.Controls.Add(Me.Ramka_Serwer)
        Me.Controls.Add(Me.Klawisz_DEMO)
        Me.Controls.Add(Me.Info_tworzenie)
        Me.Controls.Add(Me.NapisRodzaj)
        Me.Controls.Add(Me.RamkaNowyPin)
        Me.Controls.Add(Me.NapisWersja)
        Me.Controls.Add(Me.RamkaSecure)
        Me.Controls.Add(Me.RamkaPIN)
        Me.Controls.Add(Me.Ramka_Klawisze)
        Me.Controls.Add(Me.NapisZalogowany)
        Me.Controls.Add(Me.Pionowa)
        Me.Controls.Add(Me.NapisSerwer)
        Me.Controls.Add(Me.Pionowa1)
        Me.Controls.Add(Me.NiebieskaPlansza)
        Me.Controls.Add(Me.Pionowo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "Start"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.RamkaNowyPin.ResumeLayout(False)
        Me.RamkaNowyPin.PerformLayout()
        Me.RamkaSecure.ResumeLayout(False)
        Me.RamkaSecure.PerformLayout()
        Me.RamkaPIN.ResumeLayout(False)
        Me.RamkaPIN.PerformLayout()
        Me.Ramka_Klawisze.ResumeLayout(False)
        Me.Ramka_Serwer.ResumeLayout(False)
        Me.Ramka_Serwer.PerformLayout()
        Me.ramka_Wpisywanie_demo.ResumeLayout(False)
        Me.ramka_Wpisywanie_demo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
End Namespace
