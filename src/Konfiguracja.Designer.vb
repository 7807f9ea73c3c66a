Namespace RCP
Partial Class Konfiguracja
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle1 = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle2 = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle3 = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Konfiguracja))
        Me.Fr_klawisze = New System.Windows.Forms.GroupBox()
        Me.Klawisz_Ustaw_czas = New System.Windows.Forms.Button()
        Me.Klawisz_usun_linie = New System.Windows.Forms.Button()
        Me.Klawisz_Dodaj_linie = New System.Windows.Forms.Button()
        Me.ramka_zdarzenia_odczytuje = New System.Windows.Forms.GroupBox()
        Me.txt_zdarzenia_odczytuje = New System.Windows.Forms.Label()
        Me.zdarzenia_RCP = New System.Windows.Forms.RadioButton()
        Me.zdarzenia_RCP_TRX = New System.Windows.Forms.RadioButton()
        Me.zdarzenia_DS3000 = New System.Windows.Forms.RadioButton()
        Me.ramka_czytnik_USB = New System.Windows.Forms.GroupBox()
        Me.CzKart_USB = New System.Windows.Forms.RadioButton()
        Me.CzKart_BRAK = New System.Windows.Forms.RadioButton()
        Me.cboPortCz = New System.Windows.Forms.ComboBox()
        Me.Klawisz_Koniec = New System.Windows.Forms.Button()
        Me.Nazwa = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Linia = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Status = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Parametr = New System.Windows.Forms.DataGridView()
        Me.Data = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Godzina = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Urzadzenie = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Pusty = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Tasma = New System.Windows.Forms.ProgressBar()
        Me.Nazwa_urzadzenia = New System.Windows.Forms.TextBox()
        Me.Klawisz_Zapisz = New System.Windows.Forms.Button()
        Me.Klawisz_Anuluj = New System.Windows.Forms.Button()
        Me.ramka_zapisz_anuluj = New System.Windows.Forms.GroupBox()
        Me.ch_Linia_zablokowana = New System.Windows.Forms.CheckBox()
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Pionowa1 = New System.Windows.Forms.Button()
        Me.Pionowa = New System.Windows.Forms.Button()
        Me.ramka_transmisja = New System.Windows.Forms.GroupBox()
        Me.napis_Port = New System.Windows.Forms.Label()
        Me.txt_Port = New System.Windows.Forms.ComboBox()
        Me.Klawisz_usun_nazwe_serwera = New System.Windows.Forms.Button()
        Me.Klawisz_Zmien_IP = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txt_IP = New System.Windows.Forms.TextBox()
        Me.ramka_usuwanie_raportów = New System.Windows.Forms.GroupBox()
        Me.txt_raporty_rok = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Klawisz_Usun_raporty = New System.Windows.Forms.Button()
        Me.Informacja = New System.Windows.Forms.GroupBox()
        Me.boxInformacja = New System.Windows.Forms.TextBox()
        Me.Frame2440 = New System.Windows.Forms.GroupBox()
        Me.ramka_funkcje_2440 = New System.Windows.Forms.GroupBox()
        Me.cbo_2440_standard = New System.Windows.Forms.RadioButton()
        Me.DS2440_nieuprawnione = New System.Windows.Forms.CheckBox()
        Me.ramka_PIN_2440 = New System.Windows.Forms.GroupBox()
        Me.DS2440Ln3pin = New System.Windows.Forms.TextBox()
        Me.DS2440Ln2pin = New System.Windows.Forms.TextBox()
        Me.DS2440Ln1pin = New System.Windows.Forms.TextBox()
        Me.DS2440Ln0pin = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.DS2440_przek = New System.Windows.Forms.ComboBox()
        Me.ramka_2440_przejscia = New System.Windows.Forms.GroupBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.DS2440Ln3 = New System.Windows.Forms.TextBox()
        Me.DS2440Ln2 = New System.Windows.Forms.TextBox()
        Me.DS2440Ln1 = New System.Windows.Forms.TextBox()
        Me.DS2440Ln0 = New System.Windows.Forms.TextBox()
        Me.DS2440_kasowanie_kart = New System.Windows.Forms.Button()
        Me.DS2440_kasowanie_zdarzen = New System.Windows.Forms.Button()
        Me.ramka_Par16_2440 = New System.Windows.Forms.GroupBox()
        Me.ch2440_zdarzenia_on_line = New System.Windows.Forms.CheckBox()
        Me.txt2440_IP1 = New System.Windows.Forms.TextBox()
        Me.txt2440_IP4 = New System.Windows.Forms.TextBox()
        Me.txt2440_IP2 = New System.Windows.Forms.TextBox()
        Me.txt2440_IP3 = New System.Windows.Forms.TextBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.Frame2430 = New System.Windows.Forms.GroupBox()
        Me.DS2430_ramka_on_line = New System.Windows.Forms.GroupBox()
        Me.DS2430_ramka_co_wysylac = New System.Windows.Forms.GroupBox()
        Me.DS2430_wysylanie_LAN = New System.Windows.Forms.RadioButton()
        Me.DS2430_wysylanie_WAN = New System.Windows.Forms.RadioButton()
        Me.DS2430_co_wysylac_NIC = New System.Windows.Forms.RadioButton()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txt2430_powtarzaj_co = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txt2430_MAC6 = New System.Windows.Forms.TextBox()
        Me.txt2430_MAC5 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt2430_MAC1 = New System.Windows.Forms.TextBox()
        Me.txt2430_MAC4 = New System.Windows.Forms.TextBox()
        Me.txt2430_MAC2 = New System.Windows.Forms.TextBox()
        Me.txt2430_MAC3 = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txt2430_Port = New System.Windows.Forms.TextBox()
        Me.txt2430_IP1 = New System.Windows.Forms.TextBox()
        Me.txt2430_IP4 = New System.Windows.Forms.TextBox()
        Me.txt2430_IP2 = New System.Windows.Forms.TextBox()
        Me.txt2430_IP3 = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txt2430_numer_rejestratora = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Ustaw_ten_czas = New System.Windows.Forms.GroupBox()
        Me.Taka_data = New System.Windows.Forms.DateTimePicker()
        Me.Taka_godzina = New System.Windows.Forms.TextBox()
        Me.Taka_minuta = New System.Windows.Forms.TextBox()
        Me.Label140 = New System.Windows.Forms.Label()
        Me.Klawisz_Ustaw_ten_czas = New System.Windows.Forms.Button()
        Me.DS2430_autoryz = New System.Windows.Forms.CheckBox()
        Me.ramka_Par2_2430 = New System.Windows.Forms.GroupBox()
        Me.DS2430_przekazniki = New System.Windows.Forms.CheckBox()
        Me.DS2430_czas_przek = New System.Windows.Forms.ComboBox()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.DS2430_kasowanie_kart = New System.Windows.Forms.Button()
        Me.DS2430_kasowanie_zdarzen = New System.Windows.Forms.Button()
        Me.Frame2410 = New System.Windows.Forms.GroupBox()
        Me.ramka_funkcje_2410 = New System.Windows.Forms.GroupBox()
        Me.cbo_2410_standard = New System.Windows.Forms.RadioButton()
        Me.DS2410_przek = New System.Windows.Forms.ComboBox()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.DS2410_nieuprawnione = New System.Windows.Forms.CheckBox()
        Me.ramka_Par16_2410 = New System.Windows.Forms.GroupBox()
        Me.ch2410_zdarzenia_on_line = New System.Windows.Forms.CheckBox()
        Me.txt2410_IP1 = New System.Windows.Forms.TextBox()
        Me.txt2410_IP4 = New System.Windows.Forms.TextBox()
        Me.txt2410_IP2 = New System.Windows.Forms.TextBox()
        Me.txt2410_IP3 = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.ramka_2410_przejscia = New System.Windows.Forms.GroupBox()
        Me.DS2410XTx7 = New System.Windows.Forms.Label()
        Me.DS2410XTx6 = New System.Windows.Forms.Label()
        Me.DS2410XTx5 = New System.Windows.Forms.Label()
        Me.DS2410XTx4 = New System.Windows.Forms.Label()
        Me.DS2410XTx3 = New System.Windows.Forms.Label()
        Me.DS2410XTx2 = New System.Windows.Forms.Label()
        Me.DS2410XTx1 = New System.Windows.Forms.Label()
        Me.DS2410XTx0 = New System.Windows.Forms.Label()
        Me.DS2410Ln7 = New System.Windows.Forms.TextBox()
        Me.DS2410Ln6 = New System.Windows.Forms.TextBox()
        Me.DS2410Ln5 = New System.Windows.Forms.TextBox()
        Me.DS2410Ln4 = New System.Windows.Forms.TextBox()
        Me.DS2410Ln3 = New System.Windows.Forms.TextBox()
        Me.DS2410Ln2 = New System.Windows.Forms.TextBox()
        Me.DS2410Ln1 = New System.Windows.Forms.TextBox()
        Me.DS2410Ln0 = New System.Windows.Forms.TextBox()
        Me.DS2410_kasowanie_kart = New System.Windows.Forms.Button()
        Me.DS2410_kasowanie_zdarzen = New System.Windows.Forms.Button()
        Me.DS2420_kasowanie_zdarzen = New System.Windows.Forms.Button()
        Me.DS2420_kasowanie_kart = New System.Windows.Forms.Button()
        Me.ramka_2420_skrytki = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.DS2420Ln7 = New System.Windows.Forms.TextBox()
        Me.DS2420Ln6 = New System.Windows.Forms.TextBox()
        Me.DS2420Ln5 = New System.Windows.Forms.TextBox()
        Me.DS2420Ln4 = New System.Windows.Forms.TextBox()
        Me.DS2420Ln3 = New System.Windows.Forms.TextBox()
        Me.DS2420Ln2 = New System.Windows.Forms.TextBox()
        Me.DS2420Ln1 = New System.Windows.Forms.TextBox()
        Me.DS2420Ln0 = New System.Windows.Forms.TextBox()
        Me.DS2420_przek = New System.Windows.Forms.ComboBox()
        Me.ramka_Par16_2420 = New System.Windows.Forms.GroupBox()
        Me.ch2420_zdarzenia_on_line = New System.Windows.Forms.CheckBox()
        Me.txt2420_IP1 = New System.Windows.Forms.TextBox()
        Me.txt2420_IP4 = New System.Windows.Forms.TextBox()
        Me.txt2420_IP2 = New System.Windows.Forms.TextBox()
        Me.txt2420_IP3 = New System.Windows.Forms.TextBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.DS2420_nieuprawnione = New System.Windows.Forms.CheckBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.ramka_funkcje_2420 = New System.Windows.Forms.GroupBox()
        Me.cbo_2420_standard = New System.Windows.Forms.RadioButton()
        Me.Frame2420 = New System.Windows.Forms.GroupBox()
        Me.ramka_udostepnianie_bazy_SQL = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Klawisz_SQL_sprawdz = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Klawisz_SQL_usun = New System.Windows.Forms.Button()
        Me.SQL_nazwa_komputera = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.SQL_nazwa_uzytkownika = New System.Windows.Forms.TextBox()
        Me.Klawisz_SQL_udostepnij = New System.Windows.Forms.Button()
        Me.Fr_klawisze.SuspendLayout()
        Me.ramka_zdarzenia_odczytuje.SuspendLayout()
        Me.ramka_czytnik_USB.SuspendLayout()
        CType(Me.Parametr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ramka_zapisz_anuluj.SuspendLayout()
        Me.ramka_transmisja.SuspendLayout()
        Me.ramka_usuwanie_raportów.SuspendLayout()
        Me.Informacja.SuspendLayout()
        Me.Frame2440.SuspendLayout()
        Me.ramka_funkcje_2440.SuspendLayout()
        Me.ramka_PIN_2440.SuspendLayout()
        Me.ramka_2440_przejscia.SuspendLayout()
        Me.ramka_Par16_2440.SuspendLayout()
        Me.Frame2430.SuspendLayout()
        Me.DS2430_ramka_on_line.SuspendLayout()
        Me.DS2430_ramka_co_wysylac.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Ustaw_ten_czas.SuspendLayout()
        Me.ramka_Par2_2430.SuspendLayout()
        Me.Frame2410.SuspendLayout()
        Me.ramka_funkcje_2410.SuspendLayout()
        Me.ramka_Par16_2410.SuspendLayout()
        Me.ramka_2410_przejscia.SuspendLayout()
        Me.ramka_2420_skrytki.SuspendLayout()
        Me.ramka_Par16_2420.SuspendLayout()
        Me.ramka_funkcje_2420.SuspendLayout()
        Me.Frame2420.SuspendLayout()
        Me.ramka_udostepnianie_bazy_SQL.SuspendLayout()
        Me.SuspendLayout()
        '
        'Fr_klawisze
        '
        Me.Fr_klawisze.Controls.Add(Me.Klawisz_Ustaw_czas)
        Me.Fr_klawisze.Controls.Add(Me.Klawisz_usun_linie)
        Me.Fr_klawisze.Controls.Add(Me.Klawisz_Dodaj_linie)
        Me.Fr_klawisze.Controls.Add(Me.ramka_zdarzenia_odczytuje)
        Me.Fr_klawisze.Controls.Add(Me.ramka_czytnik_USB)
        Me.Fr_klawisze.Controls.Add(Me.Klawisz_Koniec)
        Me.Fr_klawisze.Location = New System.Drawing.Point(6, 0)
        Me.Fr_klawisze.Name = "Fr_klawisze"
        Me.Fr_klawisze.Size = New System.Drawing.Size(826, 64)
        Me.Fr_klawisze.TabIndex = 200
        Me.Fr_klawisze.TabStop = False
        '
        'Klawisz_Ustaw_czas
        '
        Me.Klawisz_Ustaw_czas.Location = New System.Drawing.Point(212, 13)
        Me.Klawisz_Ustaw_czas.Name = "Klawisz_Ustaw_czas"
        Me.Klawisz_Ustaw_czas.Size = New System.Drawing.Size(100, 46)
        Me.Klawisz_Ustaw_czas.TabIndex = 224
        Me.Klawisz_Ustaw_czas.Text = "Ustaw czas"
        Me.Klawisz_Ustaw_czas.UseVisualStyleBackColor = True
        '
        'Klawisz_usun_linie
        '
        Me.Klawisz_usun_linie.Location = New System.Drawing.Point(109, 13)
        Me.Klawisz_usun_linie.Name = "Klawisz_usun_linie"
        Me.Klawisz_usun_linie.Size = New System.Drawing.Size(100, 46)
        Me.Klawisz_usun_linie.TabIndex = 223
        Me.Klawisz_usun_linie.Text = "Usuń linię"
        Me.Klawisz_usun_linie.UseVisualStyleBackColor = True
        '
        'Klawisz_Dodaj_linie
        '
        Me.Klawisz_Dodaj_linie.Location = New System.Drawing.Point(6, 13)
        Me.Klawisz_Dodaj_linie.Name = "Klawisz_Dodaj_linie"
        Me.Klawisz_Dodaj_linie.Size = New System.Drawing.Size(100, 46)
        Me.Klawisz_Dodaj_linie.TabIndex = 222
        Me.Klawisz_Dodaj_linie.Text = "Dodaj linię"
        Me.Klawisz_Dodaj_linie.UseVisualStyleBackColor = True
        '
        'ramka_zdarzenia_odczytuje
        '
        Me.ramka_zdarzenia_odczytuje.Controls.Add(Me.txt_zdarzenia_odczytuje)
        Me.ramka_zdarzenia_odczytuje.Controls.Add(Me.zdarzenia_RCP)
        Me.ramka_zdarzenia_odczytuje.Controls.Add(Me.zdarzenia_RCP_TRX)
        Me.ramka_zdarzenia_odczytuje.Controls.Add(Me.zdarzenia_DS3000)
        Me.ramka_zdarzenia_odczytuje.Location = New System.Drawing.Point(313, 3)
        Me.ramka_zdarzenia_odczytuje.Name = "ramka_zdarzenia_odczytuje"
        Me.ramka_zdarzenia_odczytuje.Size = New System.Drawing.Size(200, 59)
        Me.ramka_zdarzenia_odczytuje.TabIndex = 221
        Me.ramka_zdarzenia_odczytuje.TabStop = False
        Me.ramka_zdarzenia_odczytuje.Visible = False
        '
        'txt_zdarzenia_odczytuje
        '
        Me.txt_zdarzenia_odczytuje.AutoSize = True
        Me.txt_zdarzenia_odczytuje.Location = New System.Drawing.Point(9, 26)
        Me.txt_zdarzenia_odczytuje.Name = "txt_zdarzenia_odczytuje"
        Me.txt_zdarzenia_odczytuje.Size = New System.Drawing.Size(103, 13)
        Me.txt_zdarzenia_odczytuje.TabIndex = 73
        Me.txt_zdarzenia_odczytuje.Text = "zdarzenia odczytuje:"
        '
        'zdarzenia_RCP
        '
        Me.zdarzenia_RCP.AutoSize = True
        Me.zdarzenia_RCP.Location = New System.Drawing.Point(122, 41)
        Me.zdarzenia_RCP.Name = "zdarzenia_RCP"
        Me.zdarzenia_RCP.Size = New System.Drawing.Size(47, 17)
        Me.zdarzenia_RCP.TabIndex = 72
        Me.zdarzenia_RCP.Text = "RCP"
        Me.zdarzenia_RCP.UseVisualStyleBackColor = True
        '
        'zdarzenia_RCP_TRX
        '
        Me.zdarzenia_RCP_TRX.AutoSize = True
        Me.zdarzenia_RCP_TRX.Location = New System.Drawing.Point(122, 9)
        Me.zdarzenia_RCP_TRX.Name = "zdarzenia_RCP_TRX"
        Me.zdarzenia_RCP_TRX.Size = New System.Drawing.Size(47, 17)
        Me.zdarzenia_RCP_TRX.TabIndex = 71
        Me.zdarzenia_RCP_TRX.Text = "TRX"
        Me.zdarzenia_RCP_TRX.UseVisualStyleBackColor = True
        '
        'zdarzenia_DS3000
        '
        Me.zdarzenia_DS3000.AutoSize = True
        Me.zdarzenia_DS3000.Location = New System.Drawing.Point(122, 25)
        Me.zdarzenia_DS3000.Name = "zdarzenia_DS3000"
        Me.zdarzenia_DS3000.Size = New System.Drawing.Size(67, 17)
        Me.zdarzenia_DS3000.TabIndex = 68
        Me.zdarzenia_DS3000.Text = "DS-3300"
        Me.zdarzenia_DS3000.UseVisualStyleBackColor = True
        '
        'ramka_czytnik_USB
        '
        Me.ramka_czytnik_USB.Controls.Add(Me.CzKart_USB)
        Me.ramka_czytnik_USB.Controls.Add(Me.CzKart_BRAK)
        Me.ramka_czytnik_USB.Controls.Add(Me.cboPortCz)
        Me.ramka_czytnik_USB.Location = New System.Drawing.Point(524, 3)
        Me.ramka_czytnik_USB.Name = "ramka_czytnik_USB"
        Me.ramka_czytnik_USB.Size = New System.Drawing.Size(182, 59)
        Me.ramka_czytnik_USB.TabIndex = 67
        Me.ramka_czytnik_USB.TabStop = False
        '
        'CzKart_USB
        '
        Me.CzKart_USB.AutoSize = True
        Me.CzKart_USB.Location = New System.Drawing.Point(11, 16)
        Me.CzKart_USB.Name = "CzKart_USB"
        Me.CzKart_USB.Size = New System.Drawing.Size(84, 17)
        Me.CzKart_USB.TabIndex = 71
        Me.CzKart_USB.Text = "Czytnik USB"
        Me.CzKart_USB.UseVisualStyleBackColor = True
        '
        'CzKart_BRAK
        '
        Me.CzKart_BRAK.AutoSize = True
        Me.CzKart_BRAK.Checked = True
        Me.CzKart_BRAK.Location = New System.Drawing.Point(11, 38)
        Me.CzKart_BRAK.Name = "CzKart_BRAK"
        Me.CzKart_BRAK.Size = New System.Drawing.Size(88, 17)
        Me.CzKart_BRAK.TabIndex = 68
        Me.CzKart_BRAK.TabStop = True
        Me.CzKart_BRAK.Text = "brak czytnika"
        Me.CzKart_BRAK.UseVisualStyleBackColor = True
        '
        'cboPortCz
        '
        Me.cboPortCz.FormattingEnabled = True
        Me.cboPortCz.Location = New System.Drawing.Point(98, 14)
        Me.cboPortCz.Name = "cboPortCz"
        Me.cboPortCz.Size = New System.Drawing.Size(78, 21)
        Me.cboPortCz.TabIndex = 67
        '
        'Klawisz_Koniec
        '
        Me.Klawisz_Koniec.Location = New System.Drawing.Point(717, 12)
        Me.Klawisz_Koniec.Name = "Klawisz_Koniec"
        Me.Klawisz_Koniec.Size = New System.Drawing.Size(100, 46)
        Me.Klawisz_Koniec.TabIndex = 60
        Me.Klawisz_Koniec.Text = "Koniec"
        Me.Klawisz_Koniec.UseVisualStyleBackColor = True
        '
        'Nazwa
        '
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Nazwa.DefaultCellStyle = DataGridViewCellStyle15
        Me.Nazwa.HeaderText = "Nazwa"
        Me.Nazwa.Name = "Nazwa"
        Me.Nazwa.ReadOnly = True
        Me.Nazwa.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Nazwa.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Nazwa.Width = 220
        '
        'Linia
        '
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Linia.DefaultCellStyle = DataGridViewCellStyle16
        Me.Linia.HeaderText = "Linia"
        Me.Linia.MaxInputLength = 3
        Me.Linia.Name = "Linia"
        Me.Linia.ReadOnly = True
        Me.Linia.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Linia.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Linia.Width = 35
        '
        'Status
        '
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Status.DefaultCellStyle = DataGridViewCellStyle17
        Me.Status.HeaderText = "Status"
        Me.Status.Name = "Status"
        Me.Status.ReadOnly = True
        Me.Status.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Status.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Status.Width = 40
        '
        'Parametr
        '
        Me.Parametr.AllowUserToAddRows = False
        Me.Parametr.AllowUserToDeleteRows = False
        Me.Parametr.AllowUserToResizeColumns = False
        Me.Parametr.AllowUserToResizeRows = False
        Me.Parametr.BackgroundColor = System.Drawing.SystemColors.Control
        Me.Parametr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle18.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle18.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Parametr.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle18
        Me.Parametr.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Parametr.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Linia, Me.Nazwa, Me.Status, Me.Data, Me.Godzina, Me.Urzadzenie, Me.Pusty})
        Me.Parametr.Location = New System.Drawing.Point(6, 129)
        Me.Parametr.MultiSelect = False
        Me.Parametr.Name = "Parametr"
        Me.Parametr.ReadOnly = True
        Me.Parametr.RowHeadersVisible = False
        Me.Parametr.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.Color.Black
        Me.Parametr.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.Parametr.RowTemplate.Height = 18
        Me.Parametr.RowTemplate.ReadOnly = True
        Me.Parametr.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Parametr.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Parametr.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Parametr.ShowCellToolTips = False
        Me.Parametr.Size = New System.Drawing.Size(516, 630)
        Me.Parametr.TabIndex = 211
        '
        'Data
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Data.DefaultCellStyle = DataGridViewCellStyle1
        Me.Data.HeaderText = "Data"
        Me.Data.Name = "Data"
        Me.Data.ReadOnly = True
        Me.Data.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Data.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Data.Width = 70
        '
        'Godzina
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Godzina.DefaultCellStyle = DataGridViewCellStyle2
        Me.Godzina.HeaderText = "Godzina"
        Me.Godzina.Name = "Godzina"
        Me.Godzina.ReadOnly = True
        Me.Godzina.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Godzina.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Godzina.Width = 60
        '
        'Urzadzenie
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Urzadzenie.DefaultCellStyle = DataGridViewCellStyle3
        Me.Urzadzenie.HeaderText = "Urządzenie"
        Me.Urzadzenie.Name = "Urzadzenie"
        Me.Urzadzenie.ReadOnly = True
        Me.Urzadzenie.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Urzadzenie.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Urzadzenie.Width = 70
        '
        'Pusty
        '
        Me.Pusty.HeaderText = ""
        Me.Pusty.Name = "Pusty"
        Me.Pusty.ReadOnly = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 68)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 70
        Me.Label1.Text = "Nazwa"
        '
        'Tasma
        '
        Me.Tasma.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Tasma.Location = New System.Drawing.Point(6, 68)
        Me.Tasma.Name = "Tasma"
        Me.Tasma.Size = New System.Drawing.Size(516, 12)
        Me.Tasma.TabIndex = 201
        '
        'Nazwa_urzadzenia
        '
        Me.Nazwa_urzadzenia.Location = New System.Drawing.Point(54, 65)
        Me.Nazwa_urzadzenia.MaxLength = 20
        Me.Nazwa_urzadzenia.Name = "Nazwa_urzadzenia"
        Me.Nazwa_urzadzenia.Size = New System.Drawing.Size(241, 20)
        Me.Nazwa_urzadzenia.TabIndex = 2
        '
        'Klawisz_Zapisz
        '
        Me.Klawisz_Zapisz.Location = New System.Drawing.Point(9, 14)
        Me.Klawisz_Zapisz.Name = "Klawisz_Zapisz"
        Me.Klawisz_Zapisz.Size = New System.Drawing.Size(140, 41)
        Me.Klawisz_Zapisz.TabIndex = 99
        Me.Klawisz_Zapisz.Text = "Zapisz"
        Me.Klawisz_Zapisz.UseVisualStyleBackColor = True
        '
        'Klawisz_Anuluj
        '
        Me.Klawisz_Anuluj.Location = New System.Drawing.Point(155, 14)
        Me.Klawisz_Anuluj.Name = "Klawisz_Anuluj"
        Me.Klawisz_Anuluj.Size = New System.Drawing.Size(140, 41)
        Me.Klawisz_Anuluj.TabIndex = 100
        Me.Klawisz_Anuluj.Text = "Anuluj"
        Me.Klawisz_Anuluj.UseVisualStyleBackColor = True
        '
        'ramka_zapisz_anuluj
        '
        Me.ramka_zapisz_anuluj.Controls.Add(Me.ch_Linia_zablokowana)
        Me.ramka_zapisz_anuluj.Controls.Add(Me.Klawisz_Anuluj)
        Me.ramka_zapisz_anuluj.Controls.Add(Me.Klawisz_Zapisz)
        Me.ramka_zapisz_anuluj.Controls.Add(Me.Label1)
        Me.ramka_zapisz_anuluj.Controls.Add(Me.Nazwa_urzadzenia)
        Me.ramka_zapisz_anuluj.Location = New System.Drawing.Point(528, 64)
        Me.ramka_zapisz_anuluj.Name = "ramka_zapisz_anuluj"
        Me.ramka_zapisz_anuluj.Size = New System.Drawing.Size(304, 114)
        Me.ramka_zapisz_anuluj.TabIndex = 202
        Me.ramka_zapisz_anuluj.TabStop = False
        '
        'ch_Linia_zablokowana
        '
        Me.ch_Linia_zablokowana.AutoSize = True
        Me.ch_Linia_zablokowana.Location = New System.Drawing.Point(54, 91)
        Me.ch_Linia_zablokowana.Name = "ch_Linia_zablokowana"
        Me.ch_Linia_zablokowana.Size = New System.Drawing.Size(110, 17)
        Me.ch_Linia_zablokowana.TabIndex = 102
        Me.ch_Linia_zablokowana.Text = "linia zablokowana"
        Me.ch_Linia_zablokowana.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Enabled = False
        Me.Button2.Location = New System.Drawing.Point(0, 765)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(1024, 41)
        Me.Button2.TabIndex = 206
        Me.Button2.Text = "0; 765"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'Pionowa1
        '
        Me.Pionowa1.Enabled = False
        Me.Pionowa1.Location = New System.Drawing.Point(1022, 710)
        Me.Pionowa1.Name = "Pionowa1"
        Me.Pionowa1.Size = New System.Drawing.Size(58, 96)
        Me.Pionowa1.TabIndex = 205
        Me.Pionowa1.Text = "1022 ;710"
        Me.Pionowa1.UseVisualStyleBackColor = True
        Me.Pionowa1.Visible = False
        '
        'Pionowa
        '
        Me.Pionowa.Enabled = False
        Me.Pionowa.Location = New System.Drawing.Point(1022, 0)
        Me.Pionowa.Name = "Pionowa"
        Me.Pionowa.Size = New System.Drawing.Size(58, 807)
        Me.Pionowa.TabIndex = 204
        Me.Pionowa.Text = "1022; 0"
        Me.Pionowa.UseVisualStyleBackColor = True
        Me.Pionowa.Visible = False
        '
        'ramka_transmisja
        '
        Me.ramka_transmisja.Controls.Add(Me.napis_Port)
        Me.ramka_transmisja.Controls.Add(Me.txt_Port)
        Me.ramka_transmisja.Controls.Add(Me.Klawisz_usun_nazwe_serwera)
        Me.ramka_transmisja.Controls.Add(Me.Klawisz_Zmien_IP)
        Me.ramka_transmisja.Controls.Add(Me.Label3)
        Me.ramka_transmisja.Controls.Add(Me.txt_IP)
        Me.ramka_transmisja.Location = New System.Drawing.Point(6, 78)
        Me.ramka_transmisja.Name = "ramka_transmisja"
        Me.ramka_transmisja.Size = New System.Drawing.Size(516, 49)
        Me.ramka_transmisja.TabIndex = 214
        Me.ramka_transmisja.TabStop = False
        '
        'napis_Port
        '
        Me.napis_Port.AutoSize = True
        Me.napis_Port.Location = New System.Drawing.Point(215, 26)
        Me.napis_Port.Name = "napis_Port"
        Me.napis_Port.Size = New System.Drawing.Size(26, 13)
        Me.napis_Port.TabIndex = 1519
        Me.napis_Port.Text = "Port"
        '
        'txt_Port
        '
        Me.txt_Port.FormattingEnabled = True
        Me.txt_Port.Items.AddRange(New Object() {"1007", "1008", "1009", "1010"})
        Me.txt_Port.Location = New System.Drawing.Point(147, 22)
        Me.txt_Port.Name = "txt_Port"
        Me.txt_Port.Size = New System.Drawing.Size(62, 21)
        Me.txt_Port.TabIndex = 1518
        Me.txt_Port.Text = "1007"
        '
        'Klawisz_usun_nazwe_serwera
        '
        Me.Klawisz_usun_nazwe_serwera.Location = New System.Drawing.Point(10, 16)
        Me.Klawisz_usun_nazwe_serwera.Name = "Klawisz_usun_nazwe_serwera"
        Me.Klawisz_usun_nazwe_serwera.Size = New System.Drawing.Size(114, 25)
        Me.Klawisz_usun_nazwe_serwera.TabIndex = 77
        Me.Klawisz_usun_nazwe_serwera.Text = "Usuń nazwę serwera"
        Me.Klawisz_usun_nazwe_serwera.UseVisualStyleBackColor = True
        Me.Klawisz_usun_nazwe_serwera.Visible = False
        '
        'Klawisz_Zmien_IP
        '
        Me.Klawisz_Zmien_IP.Location = New System.Drawing.Point(435, 13)
        Me.Klawisz_Zmien_IP.Name = "Klawisz_Zmien_IP"
        Me.Klawisz_Zmien_IP.Size = New System.Drawing.Size(75, 30)
        Me.Klawisz_Zmien_IP.TabIndex = 71
        Me.Klawisz_Zmien_IP.Text = "Zmień IP"
        Me.Klawisz_Zmien_IP.UseVisualStyleBackColor = True
        Me.Klawisz_Zmien_IP.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(371, 26)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 13)
        Me.Label3.TabIndex = 70
        Me.Label3.Text = "adres IP"
        '
        'txt_IP
        '
        Me.txt_IP.Location = New System.Drawing.Point(247, 22)
        Me.txt_IP.MaxLength = 15
        Me.txt_IP.Name = "txt_IP"
        Me.txt_IP.Size = New System.Drawing.Size(118, 20)
        Me.txt_IP.TabIndex = 7
        Me.txt_IP.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ramka_usuwanie_raportów
        '
        Me.ramka_usuwanie_raportów.Controls.Add(Me.txt_raporty_rok)
        Me.ramka_usuwanie_raportów.Controls.Add(Me.Label6)
        Me.ramka_usuwanie_raportów.Controls.Add(Me.Klawisz_Usun_raporty)
        Me.ramka_usuwanie_raportów.Location = New System.Drawing.Point(838, 2)
        Me.ramka_usuwanie_raportów.Name = "ramka_usuwanie_raportów"
        Me.ramka_usuwanie_raportów.Size = New System.Drawing.Size(178, 176)
        Me.ramka_usuwanie_raportów.TabIndex = 217
        Me.ramka_usuwanie_raportów.TabStop = False
        '
        'txt_raporty_rok
        '
        Me.txt_raporty_rok.Location = New System.Drawing.Point(111, 17)
        Me.txt_raporty_rok.MaxLength = 4
        Me.txt_raporty_rok.Name = "txt_raporty_rok"
        Me.txt_raporty_rok.Size = New System.Drawing.Size(61, 20)
        Me.txt_raporty_rok.TabIndex = 223
        Me.txt_raporty_rok.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(4, 21)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(102, 13)
        Me.Label6.TabIndex = 176
        Me.Label6.Text = "Usuń raporty z roku:"
        '
        'Klawisz_Usun_raporty
        '
        Me.Klawisz_Usun_raporty.Location = New System.Drawing.Point(74, 51)
        Me.Klawisz_Usun_raporty.Name = "Klawisz_Usun_raporty"
        Me.Klawisz_Usun_raporty.Size = New System.Drawing.Size(98, 27)
        Me.Klawisz_Usun_raporty.TabIndex = 74
        Me.Klawisz_Usun_raporty.Text = "Usuń raporty"
        Me.Klawisz_Usun_raporty.UseVisualStyleBackColor = True
        '
        'Informacja
        '
        Me.Informacja.Controls.Add(Me.boxInformacja)
        Me.Informacja.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Informacja.Location = New System.Drawing.Point(1083, 3)
        Me.Informacja.Name = "Informacja"
        Me.Informacja.Size = New System.Drawing.Size(304, 39)
        Me.Informacja.TabIndex = 229
        Me.Informacja.TabStop = False
        Me.Informacja.Text = "Info"
        Me.Informacja.Visible = False
        '
        'boxInformacja
        '
        Me.boxInformacja.BackColor = System.Drawing.SystemColors.Control
        Me.boxInformacja.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.boxInformacja.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.boxInformacja.Location = New System.Drawing.Point(9, 47)
        Me.boxInformacja.Multiline = True
        Me.boxInformacja.Name = "boxInformacja"
        Me.boxInformacja.Size = New System.Drawing.Size(292, 462)
        Me.boxInformacja.TabIndex = 0
        '
        'Frame2440
        '
        Me.Frame2440.Controls.Add(Me.ramka_funkcje_2440)
        Me.Frame2440.Controls.Add(Me.DS2440_nieuprawnione)
        Me.Frame2440.Controls.Add(Me.ramka_PIN_2440)
        Me.Frame2440.Controls.Add(Me.Label45)
        Me.Frame2440.Controls.Add(Me.DS2440_przek)
        Me.Frame2440.Controls.Add(Me.ramka_2440_przejscia)
        Me.Frame2440.Controls.Add(Me.DS2440_kasowanie_kart)
        Me.Frame2440.Controls.Add(Me.DS2440_kasowanie_zdarzen)
        Me.Frame2440.Controls.Add(Me.ramka_Par16_2440)
        Me.Frame2440.Location = New System.Drawing.Point(1022, 183)
        Me.Frame2440.Name = "Frame2440"
        Me.Frame2440.Size = New System.Drawing.Size(304, 576)
        Me.Frame2440.TabIndex = 234
        Me.Frame2440.TabStop = False
        Me.Frame2440.Text = "DS-2440"
        Me.Frame2440.Visible = False
        '
        'ramka_funkcje_2440
        '
        Me.ramka_funkcje_2440.Controls.Add(Me.cbo_2440_standard)
        Me.ramka_funkcje_2440.Location = New System.Drawing.Point(8, 13)
        Me.ramka_funkcje_2440.Name = "ramka_funkcje_2440"
        Me.ramka_funkcje_2440.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ramka_funkcje_2440.Size = New System.Drawing.Size(288, 34)
        Me.ramka_funkcje_2440.TabIndex = 230
        Me.ramka_funkcje_2440.TabStop = False
        Me.ramka_funkcje_2440.Text = "Funkcje"
        '
        'cbo_2440_standard
        '
        Me.cbo_2440_standard.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbo_2440_standard.Checked = True
        Me.cbo_2440_standard.Location = New System.Drawing.Point(16, 9)
        Me.cbo_2440_standard.Name = "cbo_2440_standard"
        Me.cbo_2440_standard.Size = New System.Drawing.Size(76, 15)
        Me.cbo_2440_standard.TabIndex = 0
        Me.cbo_2440_standard.TabStop = True
        Me.cbo_2440_standard.Text = "standard"
        '
        'DS2440_nieuprawnione
        '
        Me.DS2440_nieuprawnione.AutoSize = True
        Me.DS2440_nieuprawnione.Location = New System.Drawing.Point(32, 229)
        Me.DS2440_nieuprawnione.Name = "DS2440_nieuprawnione"
        Me.DS2440_nieuprawnione.Size = New System.Drawing.Size(166, 17)
        Me.DS2440_nieuprawnione.TabIndex = 77
        Me.DS2440_nieuprawnione.Text = "zapisywanie nieuprawnionych"
        Me.DS2440_nieuprawnione.UseVisualStyleBackColor = True
        '
        'ramka_PIN_2440
        '
        Me.ramka_PIN_2440.Controls.Add(Me.DS2440Ln3pin)
        Me.ramka_PIN_2440.Controls.Add(Me.DS2440Ln2pin)
        Me.ramka_PIN_2440.Controls.Add(Me.DS2440Ln1pin)
        Me.ramka_PIN_2440.Controls.Add(Me.DS2440Ln0pin)
        Me.ramka_PIN_2440.Location = New System.Drawing.Point(248, 50)
        Me.ramka_PIN_2440.Name = "ramka_PIN_2440"
        Me.ramka_PIN_2440.Size = New System.Drawing.Size(48, 115)
        Me.ramka_PIN_2440.TabIndex = 226
        Me.ramka_PIN_2440.TabStop = False
        Me.ramka_PIN_2440.Text = "PIN"
        '
        'DS2440Ln3pin
        '
        Me.DS2440Ln3pin.Location = New System.Drawing.Point(5, 89)
        Me.DS2440Ln3pin.MaxLength = 4
        Me.DS2440Ln3pin.Name = "DS2440Ln3pin"
        Me.DS2440Ln3pin.Size = New System.Drawing.Size(38, 20)
        Me.DS2440Ln3pin.TabIndex = 190
        Me.DS2440Ln3pin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DS2440Ln2pin
        '
        Me.DS2440Ln2pin.Location = New System.Drawing.Point(5, 65)
        Me.DS2440Ln2pin.MaxLength = 4
        Me.DS2440Ln2pin.Name = "DS2440Ln2pin"
        Me.DS2440Ln2pin.Size = New System.Drawing.Size(38, 20)
        Me.DS2440Ln2pin.TabIndex = 189
        Me.DS2440Ln2pin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DS2440Ln1pin
        '
        Me.DS2440Ln1pin.Location = New System.Drawing.Point(5, 41)
        Me.DS2440Ln1pin.MaxLength = 4
        Me.DS2440Ln1pin.Name = "DS2440Ln1pin"
        Me.DS2440Ln1pin.Size = New System.Drawing.Size(38, 20)
        Me.DS2440Ln1pin.TabIndex = 188
        Me.DS2440Ln1pin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'DS2440Ln0pin
        '
        Me.DS2440Ln0pin.Location = New System.Drawing.Point(5, 18)
        Me.DS2440Ln0pin.MaxLength = 4
        Me.DS2440Ln0pin.Name = "DS2440Ln0pin"
        Me.DS2440Ln0pin.Size = New System.Drawing.Size(38, 20)
        Me.DS2440Ln0pin.TabIndex = 187
        Me.DS2440Ln0pin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(49, 206)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(164, 13)
        Me.Label45.TabIndex = 70
        Me.Label45.Text = "czas zwarcia styków przekaźnika"
        '
        'DS2440_przek
        '
        Me.DS2440_przek.FormattingEnabled = True
        Me.DS2440_przek.Location = New System.Drawing.Point(7, 203)
        Me.DS2440_przek.Name = "DS2440_przek"
        Me.DS2440_przek.Size = New System.Drawing.Size(38, 21)
        Me.DS2440_przek.TabIndex = 72
        '
        'ramka_2440_przejscia
        '
        Me.ramka_2440_przejscia.Controls.Add(Me.Label36)
        Me.ramka_2440_przejscia.Controls.Add(Me.Label37)
        Me.ramka_2440_przejscia.Controls.Add(Me.Label38)
        Me.ramka_2440_przejscia.Controls.Add(Me.Label39)
        Me.ramka_2440_przejscia.Controls.Add(Me.DS2440Ln3)
        Me.ramka_2440_przejscia.Controls.Add(Me.DS2440Ln2)
        Me.ramka_2440_przejscia.Controls.Add(Me.DS2440Ln1)
        Me.ramka_2440_przejscia.Controls.Add(Me.DS2440Ln0)
        Me.ramka_2440_przejscia.Location = New System.Drawing.Point(6, 50)
        Me.ramka_2440_przejscia.Name = "ramka_2440_przejscia"
        Me.ramka_2440_przejscia.Size = New System.Drawing.Size(240, 115)
        Me.ramka_2440_przejscia.TabIndex = 204
        Me.ramka_2440_przejscia.TabStop = False
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(3, 92)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(28, 13)
        Me.Label36.TabIndex = 198
        Me.Label36.Text = "GS4"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(3, 68)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(28, 13)
        Me.Label37.TabIndex = 197
        Me.Label37.Text = "GS3"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(3, 44)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(28, 13)
        Me.Label38.TabIndex = 196
        Me.Label38.Text = "GS2"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(3, 21)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(28, 13)
        Me.Label39.TabIndex = 195
        Me.Label39.Text = "GS1"
        '
        'DS2440Ln3
        '
        Me.DS2440Ln3.Location = New System.Drawing.Point(33, 89)
        Me.DS2440Ln3.MaxLength = 20
        Me.DS2440Ln3.Name = "DS2440Ln3"
        Me.DS2440Ln3.Size = New System.Drawing.Size(203, 20)
        Me.DS2440Ln3.TabIndex = 190
        '
        'DS2440Ln2
        '
        Me.DS2440Ln2.Location = New System.Drawing.Point(33, 65)
        Me.DS2440Ln2.MaxLength = 20
        Me.DS2440Ln2.Name = "DS2440Ln2"
        Me.DS2440Ln2.Size = New System.Drawing.Size(203, 20)
        Me.DS2440Ln2.TabIndex = 189
        '
        'DS2440Ln1
        '
        Me.DS2440Ln1.Location = New System.Drawing.Point(33, 41)
        Me.DS2440Ln1.MaxLength = 20
        Me.DS2440Ln1.Name = "DS2440Ln1"
        Me.DS2440Ln1.Size = New System.Drawing.Size(203, 20)
        Me.DS2440Ln1.TabIndex = 188
        '
        'DS2440Ln0
        '
        Me.DS2440Ln0.Location = New System.Drawing.Point(33, 15)
        Me.DS2440Ln0.MaxLength = 20
        Me.DS2440Ln0.Name = "DS2440Ln0"
        Me.DS2440Ln0.Size = New System.Drawing.Size(203, 20)
        Me.DS2440Ln0.TabIndex = 187
        '
        'DS2440_kasowanie_kart
        '
        Me.DS2440_kasowanie_kart.Location = New System.Drawing.Point(134, 169)
        Me.DS2440_kasowanie_kart.Name = "DS2440_kasowanie_kart"
        Me.DS2440_kasowanie_kart.Size = New System.Drawing.Size(112, 23)
        Me.DS2440_kasowanie_kart.TabIndex = 187
        Me.DS2440_kasowanie_kart.Text = "Kasowanie kart"
        Me.DS2440_kasowanie_kart.UseVisualStyleBackColor = True
        '
        'DS2440_kasowanie_zdarzen
        '
        Me.DS2440_kasowanie_zdarzen.Location = New System.Drawing.Point(7, 169)
        Me.DS2440_kasowanie_zdarzen.Name = "DS2440_kasowanie_zdarzen"
        Me.DS2440_kasowanie_zdarzen.Size = New System.Drawing.Size(113, 23)
        Me.DS2440_kasowanie_zdarzen.TabIndex = 0
        Me.DS2440_kasowanie_zdarzen.Text = "Kasowanie zdarzeń"
        Me.DS2440_kasowanie_zdarzen.UseVisualStyleBackColor = True
        '
        'ramka_Par16_2440
        '
        Me.ramka_Par16_2440.Controls.Add(Me.ch2440_zdarzenia_on_line)
        Me.ramka_Par16_2440.Controls.Add(Me.txt2440_IP1)
        Me.ramka_Par16_2440.Controls.Add(Me.txt2440_IP4)
        Me.ramka_Par16_2440.Controls.Add(Me.txt2440_IP2)
        Me.ramka_Par16_2440.Controls.Add(Me.txt2440_IP3)
        Me.ramka_Par16_2440.Controls.Add(Me.GroupBox7)
        Me.ramka_Par16_2440.Location = New System.Drawing.Point(6, 246)
        Me.ramka_Par16_2440.Name = "ramka_Par16_2440"
        Me.ramka_Par16_2440.Size = New System.Drawing.Size(288, 49)
        Me.ramka_Par16_2440.TabIndex = 220
        Me.ramka_Par16_2440.TabStop = False
        '
        'ch2440_zdarzenia_on_line
        '
        Me.ch2440_zdarzenia_on_line.AutoSize = True
        Me.ch2440_zdarzenia_on_line.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ch2440_zdarzenia_on_line.Location = New System.Drawing.Point(3, 12)
        Me.ch2440_zdarzenia_on_line.Name = "ch2440_zdarzenia_on_line"
        Me.ch2440_zdarzenia_on_line.Size = New System.Drawing.Size(120, 31)
        Me.ch2440_zdarzenia_on_line.TabIndex = 195
        Me.ch2440_zdarzenia_on_line.Text = "wysyłanie on-line do IP"
        Me.ch2440_zdarzenia_on_line.UseVisualStyleBackColor = True
        '
        'txt2440_IP1
        '
        Me.txt2440_IP1.Location = New System.Drawing.Point(129, 22)
        Me.txt2440_IP1.MaxLength = 3
        Me.txt2440_IP1.Name = "txt2440_IP1"
        Me.txt2440_IP1.Size = New System.Drawing.Size(35, 20)
        Me.txt2440_IP1.TabIndex = 220
        Me.txt2440_IP1.Text = "0"
        Me.txt2440_IP1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt2440_IP4
        '
        Me.txt2440_IP4.Location = New System.Drawing.Point(237, 22)
        Me.txt2440_IP4.MaxLength = 3
        Me.txt2440_IP4.Name = "txt2440_IP4"
        Me.txt2440_IP4.Size = New System.Drawing.Size(35, 20)
        Me.txt2440_IP4.TabIndex = 223
        Me.txt2440_IP4.Text = "0"
        Me.txt2440_IP4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt2440_IP2
        '
        Me.txt2440_IP2.Location = New System.Drawing.Point(165, 22)
        Me.txt2440_IP2.MaxLength = 3
        Me.txt2440_IP2.Name = "txt2440_IP2"
        Me.txt2440_IP2.Size = New System.Drawing.Size(35, 20)
        Me.txt2440_IP2.TabIndex = 221
        Me.txt2440_IP2.Text = "0"
        Me.txt2440_IP2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt2440_IP3
        '
        Me.txt2440_IP3.Location = New System.Drawing.Point(201, 22)
        Me.txt2440_IP3.MaxLength = 3
        Me.txt2440_IP3.Name = "txt2440_IP3"
        Me.txt2440_IP3.Size = New System.Drawing.Size(35, 20)
        Me.txt2440_IP3.TabIndex = 222
        Me.txt2440_IP3.Text = "0"
        Me.txt2440_IP3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox7
        '
        Me.GroupBox7.Location = New System.Drawing.Point(-13, 0)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(10, 40)
        Me.GroupBox7.TabIndex = 219
        Me.GroupBox7.TabStop = False
        '
        'Frame2430
        '
        Me.Frame2430.Controls.Add(Me.DS2430_ramka_on_line)
        Me.Frame2430.Controls.Add(Me.Ustaw_ten_czas)
        Me.Frame2430.Controls.Add(Me.DS2430_autoryz)
        Me.Frame2430.Controls.Add(Me.ramka_Par2_2430)
        Me.Frame2430.Controls.Add(Me.DS2430_kasowanie_kart)
        Me.Frame2430.Controls.Add(Me.DS2430_kasowanie_zdarzen)
        Me.Frame2430.Location = New System.Drawing.Point(528, 183)
        Me.Frame2430.Name = "Frame2430"
        Me.Frame2430.Size = New System.Drawing.Size(304, 576)
        Me.Frame2430.TabIndex = 235
        Me.Frame2430.TabStop = False
        Me.Frame2430.Text = "DS-2430"
        Me.Frame2430.Visible = False
        '
        'DS2430_ramka_on_line
        '
        Me.DS2430_ramka_on_line.Controls.Add(Me.DS2430_ramka_co_wysylac)
        Me.DS2430_ramka_on_line.Controls.Add(Me.Label26)
        Me.DS2430_ramka_on_line.Controls.Add(Me.txt2430_powtarzaj_co)
        Me.DS2430_ramka_on_line.Controls.Add(Me.Label24)
        Me.DS2430_ramka_on_line.Controls.Add(Me.GroupBox1)
        Me.DS2430_ramka_on_line.Controls.Add(Me.txt2430_numer_rejestratora)
        Me.DS2430_ramka_on_line.Controls.Add(Me.Label22)
        Me.DS2430_ramka_on_line.Location = New System.Drawing.Point(4, 156)
        Me.DS2430_ramka_on_line.Name = "DS2430_ramka_on_line"
        Me.DS2430_ramka_on_line.Size = New System.Drawing.Size(296, 173)
        Me.DS2430_ramka_on_line.TabIndex = 1534
        Me.DS2430_ramka_on_line.TabStop = False
        Me.DS2430_ramka_on_line.Text = "WYSYŁANIE ON-LINE"
        '
        'DS2430_ramka_co_wysylac
        '
        Me.DS2430_ramka_co_wysylac.Controls.Add(Me.DS2430_wysylanie_LAN)
        Me.DS2430_ramka_co_wysylac.Controls.Add(Me.DS2430_wysylanie_WAN)
        Me.DS2430_ramka_co_wysylac.Controls.Add(Me.DS2430_co_wysylac_NIC)
        Me.DS2430_ramka_co_wysylac.Location = New System.Drawing.Point(4, 15)
        Me.DS2430_ramka_co_wysylac.Name = "DS2430_ramka_co_wysylac"
        Me.DS2430_ramka_co_wysylac.Size = New System.Drawing.Size(287, 37)
        Me.DS2430_ramka_co_wysylac.TabIndex = 1535
        Me.DS2430_ramka_co_wysylac.TabStop = False
        '
        'DS2430_wysylanie_LAN
        '
        Me.DS2430_wysylanie_LAN.AutoSize = True
        Me.DS2430_wysylanie_LAN.Location = New System.Drawing.Point(212, 11)
        Me.DS2430_wysylanie_LAN.Name = "DS2430_wysylanie_LAN"
        Me.DS2430_wysylanie_LAN.Size = New System.Drawing.Size(46, 17)
        Me.DS2430_wysylanie_LAN.TabIndex = 2
        Me.DS2430_wysylanie_LAN.TabStop = True
        Me.DS2430_wysylanie_LAN.Text = "LAN"
        Me.DS2430_wysylanie_LAN.UseVisualStyleBackColor = True
        '
        'DS2430_wysylanie_WAN
        '
        Me.DS2430_wysylanie_WAN.AutoSize = True
        Me.DS2430_wysylanie_WAN.Location = New System.Drawing.Point(126, 11)
        Me.DS2430_wysylanie_WAN.Name = "DS2430_wysylanie_WAN"
        Me.DS2430_wysylanie_WAN.Size = New System.Drawing.Size(51, 17)
        Me.DS2430_wysylanie_WAN.TabIndex = 1
        Me.DS2430_wysylanie_WAN.TabStop = True
        Me.DS2430_wysylanie_WAN.Text = "WAN"
        Me.DS2430_wysylanie_WAN.UseVisualStyleBackColor = True
        '
        'DS2430_co_wysylac_NIC
        '
        Me.DS2430_co_wysylac_NIC.AutoSize = True
        Me.DS2430_co_wysylac_NIC.Location = New System.Drawing.Point(30, 11)
        Me.DS2430_co_wysylac_NIC.Name = "DS2430_co_wysylac_NIC"
        Me.DS2430_co_wysylac_NIC.Size = New System.Drawing.Size(77, 17)
        Me.DS2430_co_wysylac_NIC.TabIndex = 0
        Me.DS2430_co_wysylac_NIC.TabStop = True
        Me.DS2430_co_wysylac_NIC.Text = "nie wysyłaj"
        Me.DS2430_co_wysylac_NIC.UseVisualStyleBackColor = True
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(258, 58)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(32, 13)
        Me.Label26.TabIndex = 1534
        Me.Label26.Text = "minut"
        '
        'txt2430_powtarzaj_co
        '
        Me.txt2430_powtarzaj_co.Location = New System.Drawing.Point(216, 55)
        Me.txt2430_powtarzaj_co.MaxLength = 2
        Me.txt2430_powtarzaj_co.Name = "txt2430_powtarzaj_co"
        Me.txt2430_powtarzaj_co.Size = New System.Drawing.Size(40, 20)
        Me.txt2430_powtarzaj_co.TabIndex = 1532
        Me.txt2430_powtarzaj_co.Text = "1"
        Me.txt2430_powtarzaj_co.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(144, 59)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(70, 13)
        Me.Label24.TabIndex = 1533
        Me.Label24.Text = "powtarzaj co:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txt2430_MAC6)
        Me.GroupBox1.Controls.Add(Me.txt2430_MAC5)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.txt2430_MAC1)
        Me.GroupBox1.Controls.Add(Me.txt2430_MAC4)
        Me.GroupBox1.Controls.Add(Me.txt2430_MAC2)
        Me.GroupBox1.Controls.Add(Me.txt2430_MAC3)
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.txt2430_Port)
        Me.GroupBox1.Controls.Add(Me.txt2430_IP1)
        Me.GroupBox1.Controls.Add(Me.txt2430_IP4)
        Me.GroupBox1.Controls.Add(Me.txt2430_IP2)
        Me.GroupBox1.Controls.Add(Me.txt2430_IP3)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 84)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(286, 87)
        Me.GroupBox1.TabIndex = 1528
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "serwer/komputer odbierający dane on-line"
        '
        'txt2430_MAC6
        '
        Me.txt2430_MAC6.Location = New System.Drawing.Point(228, 62)
        Me.txt2430_MAC6.MaxLength = 3
        Me.txt2430_MAC6.Name = "txt2430_MAC6"
        Me.txt2430_MAC6.Size = New System.Drawing.Size(35, 20)
        Me.txt2430_MAC6.TabIndex = 1548
        Me.txt2430_MAC6.Text = "FF"
        Me.txt2430_MAC6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt2430_MAC5
        '
        Me.txt2430_MAC5.Location = New System.Drawing.Point(192, 62)
        Me.txt2430_MAC5.MaxLength = 3
        Me.txt2430_MAC5.Name = "txt2430_MAC5"
        Me.txt2430_MAC5.Size = New System.Drawing.Size(35, 20)
        Me.txt2430_MAC5.TabIndex = 1547
        Me.txt2430_MAC5.Text = "FF"
        Me.txt2430_MAC5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(16, 66)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(30, 13)
        Me.Label7.TabIndex = 1546
        Me.Label7.Text = "MAC"
        '
        'txt2430_MAC1
        '
        Me.txt2430_MAC1.Location = New System.Drawing.Point(48, 62)
        Me.txt2430_MAC1.MaxLength = 3
        Me.txt2430_MAC1.Name = "txt2430_MAC1"
        Me.txt2430_MAC1.Size = New System.Drawing.Size(35, 20)
        Me.txt2430_MAC1.TabIndex = 1542
        Me.txt2430_MAC1.Text = "FF"
        Me.txt2430_MAC1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt2430_MAC4
        '
        Me.txt2430_MAC4.Location = New System.Drawing.Point(156, 62)
        Me.txt2430_MAC4.MaxLength = 3
        Me.txt2430_MAC4.Name = "txt2430_MAC4"
        Me.txt2430_MAC4.Size = New System.Drawing.Size(35, 20)
        Me.txt2430_MAC4.TabIndex = 1545
        Me.txt2430_MAC4.Text = "FF"
        Me.txt2430_MAC4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt2430_MAC2
        '
        Me.txt2430_MAC2.Location = New System.Drawing.Point(84, 62)
        Me.txt2430_MAC2.MaxLength = 3
        Me.txt2430_MAC2.Name = "txt2430_MAC2"
        Me.txt2430_MAC2.Size = New System.Drawing.Size(35, 20)
        Me.txt2430_MAC2.TabIndex = 1543
        Me.txt2430_MAC2.Text = "FF"
        Me.txt2430_MAC2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt2430_MAC3
        '
        Me.txt2430_MAC3.Location = New System.Drawing.Point(120, 62)
        Me.txt2430_MAC3.MaxLength = 3
        Me.txt2430_MAC3.Name = "txt2430_MAC3"
        Me.txt2430_MAC3.Size = New System.Drawing.Size(35, 20)
        Me.txt2430_MAC3.TabIndex = 1544
        Me.txt2430_MAC3.Text = "FF"
        Me.txt2430_MAC3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(62, 15)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(26, 13)
        Me.Label21.TabIndex = 229
        Me.Label21.Text = "Port"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(170, 15)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(46, 13)
        Me.Label19.TabIndex = 227
        Me.Label19.Text = "adres IP"
        '
        'txt2430_Port
        '
        Me.txt2430_Port.Location = New System.Drawing.Point(48, 31)
        Me.txt2430_Port.MaxLength = 5
        Me.txt2430_Port.Name = "txt2430_Port"
        Me.txt2430_Port.Size = New System.Drawing.Size(50, 20)
        Me.txt2430_Port.TabIndex = 224
        Me.txt2430_Port.Text = "1006"
        Me.txt2430_Port.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt2430_IP1
        '
        Me.txt2430_IP1.Location = New System.Drawing.Point(119, 31)
        Me.txt2430_IP1.MaxLength = 3
        Me.txt2430_IP1.Name = "txt2430_IP1"
        Me.txt2430_IP1.Size = New System.Drawing.Size(35, 20)
        Me.txt2430_IP1.TabIndex = 220
        Me.txt2430_IP1.Text = "0"
        Me.txt2430_IP1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt2430_IP4
        '
        Me.txt2430_IP4.Location = New System.Drawing.Point(227, 31)
        Me.txt2430_IP4.MaxLength = 3
        Me.txt2430_IP4.Name = "txt2430_IP4"
        Me.txt2430_IP4.Size = New System.Drawing.Size(35, 20)
        Me.txt2430_IP4.TabIndex = 223
        Me.txt2430_IP4.Text = "0"
        Me.txt2430_IP4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt2430_IP2
        '
        Me.txt2430_IP2.Location = New System.Drawing.Point(155, 31)
        Me.txt2430_IP2.MaxLength = 3
        Me.txt2430_IP2.Name = "txt2430_IP2"
        Me.txt2430_IP2.Size = New System.Drawing.Size(35, 20)
        Me.txt2430_IP2.TabIndex = 221
        Me.txt2430_IP2.Text = "0"
        Me.txt2430_IP2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt2430_IP3
        '
        Me.txt2430_IP3.Location = New System.Drawing.Point(191, 31)
        Me.txt2430_IP3.MaxLength = 3
        Me.txt2430_IP3.Name = "txt2430_IP3"
        Me.txt2430_IP3.Size = New System.Drawing.Size(35, 20)
        Me.txt2430_IP3.TabIndex = 222
        Me.txt2430_IP3.Text = "0"
        Me.txt2430_IP3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox2
        '
        Me.GroupBox2.Location = New System.Drawing.Point(-13, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(10, 40)
        Me.GroupBox2.TabIndex = 219
        Me.GroupBox2.TabStop = False
        '
        'txt2430_numer_rejestratora
        '
        Me.txt2430_numer_rejestratora.Location = New System.Drawing.Point(97, 55)
        Me.txt2430_numer_rejestratora.MaxLength = 4
        Me.txt2430_numer_rejestratora.Name = "txt2430_numer_rejestratora"
        Me.txt2430_numer_rejestratora.Size = New System.Drawing.Size(40, 20)
        Me.txt2430_numer_rejestratora.TabIndex = 1528
        Me.txt2430_numer_rejestratora.Text = "1"
        Me.txt2430_numer_rejestratora.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(4, 59)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(91, 13)
        Me.Label22.TabIndex = 1529
        Me.Label22.Text = "numer rejestratora"
        '
        'Ustaw_ten_czas
        '
        Me.Ustaw_ten_czas.Controls.Add(Me.Taka_data)
        Me.Ustaw_ten_czas.Controls.Add(Me.Taka_godzina)
        Me.Ustaw_ten_czas.Controls.Add(Me.Taka_minuta)
        Me.Ustaw_ten_czas.Controls.Add(Me.Label140)
        Me.Ustaw_ten_czas.Controls.Add(Me.Klawisz_Ustaw_ten_czas)
        Me.Ustaw_ten_czas.Location = New System.Drawing.Point(8, 470)
        Me.Ustaw_ten_czas.Name = "Ustaw_ten_czas"
        Me.Ustaw_ten_czas.Size = New System.Drawing.Size(200, 100)
        Me.Ustaw_ten_czas.TabIndex = 1526
        Me.Ustaw_ten_czas.TabStop = False
        Me.Ustaw_ten_czas.Text = "Ustaw ten czas"
        Me.Ustaw_ten_czas.Visible = True
        '
        'Taka_data
        '
        Me.Taka_data.Location = New System.Drawing.Point(24, 19)
        Me.Taka_data.Name = "Taka_data"
        Me.Taka_data.Size = New System.Drawing.Size(152, 20)
        Me.Taka_data.TabIndex = 1521
        '
        'Taka_godzina
        '
        Me.Taka_godzina.Location = New System.Drawing.Point(24, 44)
        Me.Taka_godzina.Name = "Taka_godzina"
        Me.Taka_godzina.Size = New System.Drawing.Size(30, 20)
        Me.Taka_godzina.TabIndex = 1523
        Me.Taka_godzina.Text = "23"
        Me.Taka_godzina.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Taka_minuta
        '
        Me.Taka_minuta.Location = New System.Drawing.Point(70, 44)
        Me.Taka_minuta.Name = "Taka_minuta"
        Me.Taka_minuta.Size = New System.Drawing.Size(30, 20)
        Me.Taka_minuta.TabIndex = 1525
        Me.Taka_minuta.Text = "58"
        Me.Taka_minuta.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label140
        '
        Me.Label140.AutoSize = True
        Me.Label140.Location = New System.Drawing.Point(57, 47)
        Me.Label140.Name = "Label140"
        Me.Label140.Size = New System.Drawing.Size(10, 13)
        Me.Label140.TabIndex = 1524
        Me.Label140.Text = ":"
        '
        'Klawisz_Ustaw_ten_czas
        '
        Me.Klawisz_Ustaw_ten_czas.Location = New System.Drawing.Point(20, 68)
        Me.Klawisz_Ustaw_ten_czas.Name = "Klawisz_Ustaw_ten_czas"
        Me.Klawisz_Ustaw_ten_czas.Size = New System.Drawing.Size(156, 24)
        Me.Klawisz_Ustaw_ten_czas.TabIndex = 1522
        Me.Klawisz_Ustaw_ten_czas.Text = "Ustaw ten czas"
        Me.Klawisz_Ustaw_ten_czas.UseVisualStyleBackColor = True
        '
        'DS2430_autoryz
        '
        Me.DS2430_autoryz.AutoSize = True
        Me.DS2430_autoryz.Location = New System.Drawing.Point(18, 57)
        Me.DS2430_autoryz.Name = "DS2430_autoryz"
        Me.DS2430_autoryz.Size = New System.Drawing.Size(261, 17)
        Me.DS2430_autoryz.TabIndex = 195
        Me.DS2430_autoryz.Text = "autoryzacja - karty muszą być wpisane do pamieci"
        Me.DS2430_autoryz.UseVisualStyleBackColor = True
        '
        'ramka_Par2_2430
        '
        Me.ramka_Par2_2430.Controls.Add(Me.DS2430_przekazniki)
        Me.ramka_Par2_2430.Controls.Add(Me.DS2430_czas_przek)
        Me.ramka_Par2_2430.Controls.Add(Me.Label65)
        Me.ramka_Par2_2430.Location = New System.Drawing.Point(4, 81)
        Me.ramka_Par2_2430.Name = "ramka_Par2_2430"
        Me.ramka_Par2_2430.Size = New System.Drawing.Size(296, 59)
        Me.ramka_Par2_2430.TabIndex = 197
        Me.ramka_Par2_2430.TabStop = False
        '
        'DS2430_przekazniki
        '
        Me.DS2430_przekazniki.AutoSize = True
        Me.DS2430_przekazniki.Location = New System.Drawing.Point(14, 10)
        Me.DS2430_przekazniki.Name = "DS2430_przekazniki"
        Me.DS2430_przekazniki.Size = New System.Drawing.Size(111, 17)
        Me.DS2430_przekazniki.TabIndex = 197
        Me.DS2430_przekazniki.Text = "włącz przekaźniki"
        Me.DS2430_przekazniki.UseVisualStyleBackColor = True
        '
        'DS2430_czas_przek
        '
        Me.DS2430_czas_przek.FormattingEnabled = True
        Me.DS2430_czas_przek.Location = New System.Drawing.Point(14, 32)
        Me.DS2430_czas_przek.Name = "DS2430_czas_przek"
        Me.DS2430_czas_przek.Size = New System.Drawing.Size(38, 21)
        Me.DS2430_czas_przek.TabIndex = 72
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(55, 36)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(164, 13)
        Me.Label65.TabIndex = 70
        Me.Label65.Text = "czas zwarcia styków przekaźnika"
        '
        'DS2430_kasowanie_kart
        '
        Me.DS2430_kasowanie_kart.Location = New System.Drawing.Point(175, 22)
        Me.DS2430_kasowanie_kart.Name = "DS2430_kasowanie_kart"
        Me.DS2430_kasowanie_kart.Size = New System.Drawing.Size(120, 30)
        Me.DS2430_kasowanie_kart.TabIndex = 188
        Me.DS2430_kasowanie_kart.Text = "Kasowanie kart"
        Me.DS2430_kasowanie_kart.UseVisualStyleBackColor = True
        '
        'DS2430_kasowanie_zdarzen
        '
        Me.DS2430_kasowanie_zdarzen.Location = New System.Drawing.Point(8, 21)
        Me.DS2430_kasowanie_zdarzen.Name = "DS2430_kasowanie_zdarzen"
        Me.DS2430_kasowanie_zdarzen.Size = New System.Drawing.Size(120, 30)
        Me.DS2430_kasowanie_zdarzen.TabIndex = 0
        Me.DS2430_kasowanie_zdarzen.Text = "Kasowanie zdarzeń"
        Me.DS2430_kasowanie_zdarzen.UseVisualStyleBackColor = True
        '
        'Frame2410
        '
        Me.Frame2410.Controls.Add(Me.ramka_funkcje_2410)
        Me.Frame2410.Controls.Add(Me.DS2410_przek)
        Me.Frame2410.Controls.Add(Me.Label72)
        Me.Frame2410.Controls.Add(Me.DS2410_nieuprawnione)
        Me.Frame2410.Controls.Add(Me.ramka_Par16_2410)
        Me.Frame2410.Controls.Add(Me.ramka_2410_przejscia)
        Me.Frame2410.Controls.Add(Me.DS2410_kasowanie_kart)
        Me.Frame2410.Controls.Add(Me.DS2410_kasowanie_zdarzen)
        Me.Frame2410.Location = New System.Drawing.Point(1328, 183)
        Me.Frame2410.Name = "Frame2410"
        Me.Frame2410.Size = New System.Drawing.Size(304, 576)
        Me.Frame2410.TabIndex = 236
        Me.Frame2410.TabStop = False
        Me.Frame2410.Text = "DS-2410"
        Me.Frame2410.Visible = False
        '
        'ramka_funkcje_2410
        '
        Me.ramka_funkcje_2410.Controls.Add(Me.cbo_2410_standard)
        Me.ramka_funkcje_2410.Location = New System.Drawing.Point(7, 13)
        Me.ramka_funkcje_2410.Name = "ramka_funkcje_2410"
        Me.ramka_funkcje_2410.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ramka_funkcje_2410.Size = New System.Drawing.Size(288, 34)
        Me.ramka_funkcje_2410.TabIndex = 228
        Me.ramka_funkcje_2410.TabStop = False
        Me.ramka_funkcje_2410.Text = "Funkcje"
        '
        'cbo_2410_standard
        '
        Me.cbo_2410_standard.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbo_2410_standard.Checked = True
        Me.cbo_2410_standard.Location = New System.Drawing.Point(16, 9)
        Me.cbo_2410_standard.Name = "cbo_2410_standard"
        Me.cbo_2410_standard.Size = New System.Drawing.Size(76, 15)
        Me.cbo_2410_standard.TabIndex = 0
        Me.cbo_2410_standard.TabStop = True
        Me.cbo_2410_standard.Text = "standard"
        '
        'DS2410_przek
        '
        Me.DS2410_przek.FormattingEnabled = True
        Me.DS2410_przek.Location = New System.Drawing.Point(13, 270)
        Me.DS2410_przek.Name = "DS2410_przek"
        Me.DS2410_przek.Size = New System.Drawing.Size(38, 21)
        Me.DS2410_przek.TabIndex = 72
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(57, 273)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(164, 13)
        Me.Label72.TabIndex = 70
        Me.Label72.Text = "czas zwarcia styków przekaźnika"
        '
        'DS2410_nieuprawnione
        '
        Me.DS2410_nieuprawnione.AutoSize = True
        Me.DS2410_nieuprawnione.Location = New System.Drawing.Point(38, 297)
        Me.DS2410_nieuprawnione.Name = "DS2410_nieuprawnione"
        Me.DS2410_nieuprawnione.Size = New System.Drawing.Size(166, 17)
        Me.DS2410_nieuprawnione.TabIndex = 77
        Me.DS2410_nieuprawnione.Text = "zapisywanie nieuprawnionych"
        Me.DS2410_nieuprawnione.UseVisualStyleBackColor = True
        '
        'ramka_Par16_2410
        '
        Me.ramka_Par16_2410.Controls.Add(Me.ch2410_zdarzenia_on_line)
        Me.ramka_Par16_2410.Controls.Add(Me.txt2410_IP1)
        Me.ramka_Par16_2410.Controls.Add(Me.txt2410_IP4)
        Me.ramka_Par16_2410.Controls.Add(Me.txt2410_IP2)
        Me.ramka_Par16_2410.Controls.Add(Me.txt2410_IP3)
        Me.ramka_Par16_2410.Controls.Add(Me.GroupBox3)
        Me.ramka_Par16_2410.Location = New System.Drawing.Point(7, 315)
        Me.ramka_Par16_2410.Name = "ramka_Par16_2410"
        Me.ramka_Par16_2410.Size = New System.Drawing.Size(286, 47)
        Me.ramka_Par16_2410.TabIndex = 224
        Me.ramka_Par16_2410.TabStop = False
        '
        'ch2410_zdarzenia_on_line
        '
        Me.ch2410_zdarzenia_on_line.AutoSize = True
        Me.ch2410_zdarzenia_on_line.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ch2410_zdarzenia_on_line.Location = New System.Drawing.Point(4, 10)
        Me.ch2410_zdarzenia_on_line.Name = "ch2410_zdarzenia_on_line"
        Me.ch2410_zdarzenia_on_line.Size = New System.Drawing.Size(120, 31)
        Me.ch2410_zdarzenia_on_line.TabIndex = 195
        Me.ch2410_zdarzenia_on_line.Text = "wysyłanie on-line do IP"
        Me.ch2410_zdarzenia_on_line.UseVisualStyleBackColor = True
        '
        'txt2410_IP1
        '
        Me.txt2410_IP1.Location = New System.Drawing.Point(127, 19)
        Me.txt2410_IP1.MaxLength = 3
        Me.txt2410_IP1.Name = "txt2410_IP1"
        Me.txt2410_IP1.Size = New System.Drawing.Size(35, 20)
        Me.txt2410_IP1.TabIndex = 220
        Me.txt2410_IP1.Text = "0"
        Me.txt2410_IP1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt2410_IP4
        '
        Me.txt2410_IP4.Location = New System.Drawing.Point(232, 19)
        Me.txt2410_IP4.MaxLength = 3
        Me.txt2410_IP4.Name = "txt2410_IP4"
        Me.txt2410_IP4.Size = New System.Drawing.Size(35, 20)
        Me.txt2410_IP4.TabIndex = 223
        Me.txt2410_IP4.Text = "0"
        Me.txt2410_IP4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt2410_IP2
        '
        Me.txt2410_IP2.Location = New System.Drawing.Point(162, 19)
        Me.txt2410_IP2.MaxLength = 3
        Me.txt2410_IP2.Name = "txt2410_IP2"
        Me.txt2410_IP2.Size = New System.Drawing.Size(35, 20)
        Me.txt2410_IP2.TabIndex = 221
        Me.txt2410_IP2.Text = "0"
        Me.txt2410_IP2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt2410_IP3
        '
        Me.txt2410_IP3.Location = New System.Drawing.Point(197, 19)
        Me.txt2410_IP3.MaxLength = 3
        Me.txt2410_IP3.Name = "txt2410_IP3"
        Me.txt2410_IP3.Size = New System.Drawing.Size(35, 20)
        Me.txt2410_IP3.TabIndex = 222
        Me.txt2410_IP3.Text = "0"
        Me.txt2410_IP3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox3
        '
        Me.GroupBox3.Location = New System.Drawing.Point(-13, 0)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(10, 40)
        Me.GroupBox3.TabIndex = 219
        Me.GroupBox3.TabStop = False
        '
        'ramka_2410_przejscia
        '
        Me.ramka_2410_przejscia.Controls.Add(Me.DS2410XTx7)
        Me.ramka_2410_przejscia.Controls.Add(Me.DS2410XTx6)
        Me.ramka_2410_przejscia.Controls.Add(Me.DS2410XTx5)
        Me.ramka_2410_przejscia.Controls.Add(Me.DS2410XTx4)
        Me.ramka_2410_przejscia.Controls.Add(Me.DS2410XTx3)
        Me.ramka_2410_przejscia.Controls.Add(Me.DS2410XTx2)
        Me.ramka_2410_przejscia.Controls.Add(Me.DS2410XTx1)
        Me.ramka_2410_przejscia.Controls.Add(Me.DS2410XTx0)
        Me.ramka_2410_przejscia.Controls.Add(Me.DS2410Ln7)
        Me.ramka_2410_przejscia.Controls.Add(Me.DS2410Ln6)
        Me.ramka_2410_przejscia.Controls.Add(Me.DS2410Ln5)
        Me.ramka_2410_przejscia.Controls.Add(Me.DS2410Ln4)
        Me.ramka_2410_przejscia.Controls.Add(Me.DS2410Ln3)
        Me.ramka_2410_przejscia.Controls.Add(Me.DS2410Ln2)
        Me.ramka_2410_przejscia.Controls.Add(Me.DS2410Ln1)
        Me.ramka_2410_przejscia.Controls.Add(Me.DS2410Ln0)
        Me.ramka_2410_przejscia.Location = New System.Drawing.Point(7, 50)
        Me.ramka_2410_przejscia.Name = "ramka_2410_przejscia"
        Me.ramka_2410_przejscia.Size = New System.Drawing.Size(285, 187)
        Me.ramka_2410_przejscia.TabIndex = 204
        Me.ramka_2410_przejscia.TabStop = False
        '
        'DS2410XTx7
        '
        Me.DS2410XTx7.AutoSize = True
        Me.DS2410XTx7.Location = New System.Drawing.Point(3, 167)
        Me.DS2410XTx7.Name = "DS2410XTx7"
        Me.DS2410XTx7.Size = New System.Drawing.Size(28, 13)
        Me.DS2410XTx7.TabIndex = 202
        Me.DS2410XTx7.Text = "GS8"
        '
        'DS2410XTx6
        '
        Me.DS2410XTx6.AutoSize = True
        Me.DS2410XTx6.Location = New System.Drawing.Point(3, 145)
        Me.DS2410XTx6.Name = "DS2410XTx6"
        Me.DS2410XTx6.Size = New System.Drawing.Size(28, 13)
        Me.DS2410XTx6.TabIndex = 201
        Me.DS2410XTx6.Text = "GS7"
        '
        'DS2410XTx5
        '
        Me.DS2410XTx5.AutoSize = True
        Me.DS2410XTx5.Location = New System.Drawing.Point(3, 123)
        Me.DS2410XTx5.Name = "DS2410XTx5"
        Me.DS2410XTx5.Size = New System.Drawing.Size(28, 13)
        Me.DS2410XTx5.TabIndex = 200
        Me.DS2410XTx5.Text = "GS6"
        '
        'DS2410XTx4
        '
        Me.DS2410XTx4.AutoSize = True
        Me.DS2410XTx4.Location = New System.Drawing.Point(3, 101)
        Me.DS2410XTx4.Name = "DS2410XTx4"
        Me.DS2410XTx4.Size = New System.Drawing.Size(28, 13)
        Me.DS2410XTx4.TabIndex = 199
        Me.DS2410XTx4.Text = "GS5"
        '
        'DS2410XTx3
        '
        Me.DS2410XTx3.AutoSize = True
        Me.DS2410XTx3.Location = New System.Drawing.Point(3, 79)
        Me.DS2410XTx3.Name = "DS2410XTx3"
        Me.DS2410XTx3.Size = New System.Drawing.Size(28, 13)
        Me.DS2410XTx3.TabIndex = 198
        Me.DS2410XTx3.Text = "GS4"
        '
        'DS2410XTx2
        '
        Me.DS2410XTx2.AutoSize = True
        Me.DS2410XTx2.Location = New System.Drawing.Point(3, 57)
        Me.DS2410XTx2.Name = "DS2410XTx2"
        Me.DS2410XTx2.Size = New System.Drawing.Size(28, 13)
        Me.DS2410XTx2.TabIndex = 197
        Me.DS2410XTx2.Text = "GS3"
        '
        'DS2410XTx1
        '
        Me.DS2410XTx1.AutoSize = True
        Me.DS2410XTx1.Location = New System.Drawing.Point(3, 35)
        Me.DS2410XTx1.Name = "DS2410XTx1"
        Me.DS2410XTx1.Size = New System.Drawing.Size(28, 13)
        Me.DS2410XTx1.TabIndex = 196
        Me.DS2410XTx1.Text = "GS2"
        '
        'DS2410XTx0
        '
        Me.DS2410XTx0.AutoSize = True
        Me.DS2410XTx0.Location = New System.Drawing.Point(3, 13)
        Me.DS2410XTx0.Name = "DS2410XTx0"
        Me.DS2410XTx0.Size = New System.Drawing.Size(28, 13)
        Me.DS2410XTx0.TabIndex = 195
        Me.DS2410XTx0.Text = "GS1"
        '
        'DS2410Ln7
        '
        Me.DS2410Ln7.Location = New System.Drawing.Point(43, 163)
        Me.DS2410Ln7.MaxLength = 20
        Me.DS2410Ln7.Name = "DS2410Ln7"
        Me.DS2410Ln7.Size = New System.Drawing.Size(236, 20)
        Me.DS2410Ln7.TabIndex = 194
        '
        'DS2410Ln6
        '
        Me.DS2410Ln6.Location = New System.Drawing.Point(43, 141)
        Me.DS2410Ln6.MaxLength = 20
        Me.DS2410Ln6.Name = "DS2410Ln6"
        Me.DS2410Ln6.Size = New System.Drawing.Size(236, 20)
        Me.DS2410Ln6.TabIndex = 193
        '
        'DS2410Ln5
        '
        Me.DS2410Ln5.Location = New System.Drawing.Point(43, 119)
        Me.DS2410Ln5.MaxLength = 20
        Me.DS2410Ln5.Name = "DS2410Ln5"
        Me.DS2410Ln5.Size = New System.Drawing.Size(236, 20)
        Me.DS2410Ln5.TabIndex = 192
        '
        'DS2410Ln4
        '
        Me.DS2410Ln4.Location = New System.Drawing.Point(43, 97)
        Me.DS2410Ln4.MaxLength = 20
        Me.DS2410Ln4.Name = "DS2410Ln4"
        Me.DS2410Ln4.Size = New System.Drawing.Size(236, 20)
        Me.DS2410Ln4.TabIndex = 191
        '
        'DS2410Ln3
        '
        Me.DS2410Ln3.Location = New System.Drawing.Point(43, 75)
        Me.DS2410Ln3.MaxLength = 20
        Me.DS2410Ln3.Name = "DS2410Ln3"
        Me.DS2410Ln3.Size = New System.Drawing.Size(236, 20)
        Me.DS2410Ln3.TabIndex = 190
        '
        'DS2410Ln2
        '
        Me.DS2410Ln2.Location = New System.Drawing.Point(43, 53)
        Me.DS2410Ln2.MaxLength = 20
        Me.DS2410Ln2.Name = "DS2410Ln2"
        Me.DS2410Ln2.Size = New System.Drawing.Size(236, 20)
        Me.DS2410Ln2.TabIndex = 189
        '
        'DS2410Ln1
        '
        Me.DS2410Ln1.Location = New System.Drawing.Point(43, 31)
        Me.DS2410Ln1.MaxLength = 20
        Me.DS2410Ln1.Name = "DS2410Ln1"
        Me.DS2410Ln1.Size = New System.Drawing.Size(236, 20)
        Me.DS2410Ln1.TabIndex = 188
        '
        'DS2410Ln0
        '
        Me.DS2410Ln0.Location = New System.Drawing.Point(43, 9)
        Me.DS2410Ln0.MaxLength = 20
        Me.DS2410Ln0.Name = "DS2410Ln0"
        Me.DS2410Ln0.Size = New System.Drawing.Size(236, 20)
        Me.DS2410Ln0.TabIndex = 187
        '
        'DS2410_kasowanie_kart
        '
        Me.DS2410_kasowanie_kart.Location = New System.Drawing.Point(182, 241)
        Me.DS2410_kasowanie_kart.Name = "DS2410_kasowanie_kart"
        Me.DS2410_kasowanie_kart.Size = New System.Drawing.Size(112, 23)
        Me.DS2410_kasowanie_kart.TabIndex = 187
        Me.DS2410_kasowanie_kart.Text = "Kasowanie kart"
        Me.DS2410_kasowanie_kart.UseVisualStyleBackColor = True
        '
        'DS2410_kasowanie_zdarzen
        '
        Me.DS2410_kasowanie_zdarzen.Location = New System.Drawing.Point(7, 241)
        Me.DS2410_kasowanie_zdarzen.Name = "DS2410_kasowanie_zdarzen"
        Me.DS2410_kasowanie_zdarzen.Size = New System.Drawing.Size(113, 23)
        Me.DS2410_kasowanie_zdarzen.TabIndex = 0
        Me.DS2410_kasowanie_zdarzen.Text = "Kasowanie zdarzeń"
        Me.DS2410_kasowanie_zdarzen.UseVisualStyleBackColor = True
        '
        'DS2420_kasowanie_zdarzen
        '
        Me.DS2420_kasowanie_zdarzen.Location = New System.Drawing.Point(181, 60)
        Me.DS2420_kasowanie_zdarzen.Name = "DS2420_kasowanie_zdarzen"
        Me.DS2420_kasowanie_zdarzen.Size = New System.Drawing.Size(113, 23)
        Me.DS2420_kasowanie_zdarzen.TabIndex = 0
        Me.DS2420_kasowanie_zdarzen.Text = "Kasowanie zdarzeń"
        Me.DS2420_kasowanie_zdarzen.UseVisualStyleBackColor = True
        '
        'DS2420_kasowanie_kart
        '
        Me.DS2420_kasowanie_kart.Location = New System.Drawing.Point(181, 92)
        Me.DS2420_kasowanie_kart.Name = "DS2420_kasowanie_kart"
        Me.DS2420_kasowanie_kart.Size = New System.Drawing.Size(112, 23)
        Me.DS2420_kasowanie_kart.TabIndex = 187
        Me.DS2420_kasowanie_kart.Text = "Kasowanie kart"
        Me.DS2420_kasowanie_kart.UseVisualStyleBackColor = True
        '
        'ramka_2420_skrytki
        '
        Me.ramka_2420_skrytki.Controls.Add(Me.Label4)
        Me.ramka_2420_skrytki.Controls.Add(Me.Label5)
        Me.ramka_2420_skrytki.Controls.Add(Me.Label8)
        Me.ramka_2420_skrytki.Controls.Add(Me.Label9)
        Me.ramka_2420_skrytki.Controls.Add(Me.Label10)
        Me.ramka_2420_skrytki.Controls.Add(Me.Label12)
        Me.ramka_2420_skrytki.Controls.Add(Me.Label13)
        Me.ramka_2420_skrytki.Controls.Add(Me.Label14)
        Me.ramka_2420_skrytki.Controls.Add(Me.DS2420Ln7)
        Me.ramka_2420_skrytki.Controls.Add(Me.DS2420Ln6)
        Me.ramka_2420_skrytki.Controls.Add(Me.DS2420Ln5)
        Me.ramka_2420_skrytki.Controls.Add(Me.DS2420Ln4)
        Me.ramka_2420_skrytki.Controls.Add(Me.DS2420Ln3)
        Me.ramka_2420_skrytki.Controls.Add(Me.DS2420Ln2)
        Me.ramka_2420_skrytki.Controls.Add(Me.DS2420Ln1)
        Me.ramka_2420_skrytki.Controls.Add(Me.DS2420Ln0)
        Me.ramka_2420_skrytki.Location = New System.Drawing.Point(7, 51)
        Me.ramka_2420_skrytki.Name = "ramka_2420_skrytki"
        Me.ramka_2420_skrytki.Size = New System.Drawing.Size(162, 187)
        Me.ramka_2420_skrytki.TabIndex = 204
        Me.ramka_2420_skrytki.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 167)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(20, 13)
        Me.Label4.TabIndex = 202
        Me.Label4.Text = "S8"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 145)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(20, 13)
        Me.Label5.TabIndex = 201
        Me.Label5.Text = "S7"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(8, 123)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(20, 13)
        Me.Label8.TabIndex = 200
        Me.Label8.Text = "S6"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(8, 101)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(20, 13)
        Me.Label9.TabIndex = 199
        Me.Label9.Text = "S5"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(8, 79)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(20, 13)
        Me.Label10.TabIndex = 198
        Me.Label10.Text = "S4"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(8, 57)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(20, 13)
        Me.Label12.TabIndex = 197
        Me.Label12.Text = "S3"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(8, 35)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(20, 13)
        Me.Label13.TabIndex = 196
        Me.Label13.Text = "S2"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(8, 13)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(20, 13)
        Me.Label14.TabIndex = 195
        Me.Label14.Text = "S1"
        '
        'DS2420Ln7
        '
        Me.DS2420Ln7.Location = New System.Drawing.Point(43, 163)
        Me.DS2420Ln7.MaxLength = 20
        Me.DS2420Ln7.Name = "DS2420Ln7"
        Me.DS2420Ln7.Size = New System.Drawing.Size(113, 20)
        Me.DS2420Ln7.TabIndex = 194
        '
        'DS2420Ln6
        '
        Me.DS2420Ln6.Location = New System.Drawing.Point(43, 141)
        Me.DS2420Ln6.MaxLength = 20
        Me.DS2420Ln6.Name = "DS2420Ln6"
        Me.DS2420Ln6.Size = New System.Drawing.Size(113, 20)
        Me.DS2420Ln6.TabIndex = 193
        '
        'DS2420Ln5
        '
        Me.DS2420Ln5.Location = New System.Drawing.Point(43, 119)
        Me.DS2420Ln5.MaxLength = 20
        Me.DS2420Ln5.Name = "DS2420Ln5"
        Me.DS2420Ln5.Size = New System.Drawing.Size(113, 20)
        Me.DS2420Ln5.TabIndex = 192
        '
        'DS2420Ln4
        '
        Me.DS2420Ln4.Location = New System.Drawing.Point(43, 97)
        Me.DS2420Ln4.MaxLength = 20
        Me.DS2420Ln4.Name = "DS2420Ln4"
        Me.DS2420Ln4.Size = New System.Drawing.Size(113, 20)
        Me.DS2420Ln4.TabIndex = 191
        '
        'DS2420Ln3
        '
        Me.DS2420Ln3.Location = New System.Drawing.Point(43, 75)
        Me.DS2420Ln3.MaxLength = 20
        Me.DS2420Ln3.Name = "DS2420Ln3"
        Me.DS2420Ln3.Size = New System.Drawing.Size(113, 20)
        Me.DS2420Ln3.TabIndex = 190
        '
        'DS2420Ln2
        '
        Me.DS2420Ln2.Location = New System.Drawing.Point(43, 53)
        Me.DS2420Ln2.MaxLength = 20
        Me.DS2420Ln2.Name = "DS2420Ln2"
        Me.DS2420Ln2.Size = New System.Drawing.Size(113, 20)
        Me.DS2420Ln2.TabIndex = 189
        '
        'DS2420Ln1
        '
        Me.DS2420Ln1.Location = New System.Drawing.Point(43, 31)
        Me.DS2420Ln1.MaxLength = 20
        Me.DS2420Ln1.Name = "DS2420Ln1"
        Me.DS2420Ln1.Size = New System.Drawing.Size(113, 20)
        Me.DS2420Ln1.TabIndex = 188
        '
        'DS2420Ln0
        '
        Me.DS2420Ln0.Location = New System.Drawing.Point(43, 9)
        Me.DS2420Ln0.MaxLength = 20
        Me.DS2420Ln0.Name = "DS2420Ln0"
        Me.DS2420Ln0.Size = New System.Drawing.Size(113, 20)
        Me.DS2420Ln0.TabIndex = 187
        '
        'DS2420_przek
        '
        Me.DS2420_przek.FormattingEnabled = True
        Me.DS2420_przek.Location = New System.Drawing.Point(6, 243)
        Me.DS2420_przek.Name = "DS2420_przek"
        Me.DS2420_przek.Size = New System.Drawing.Size(38, 21)
        Me.DS2420_przek.TabIndex = 72
        '
        'ramka_Par16_2420
        '
        Me.ramka_Par16_2420.Controls.Add(Me.ch2420_zdarzenia_on_line)
        Me.ramka_Par16_2420.Controls.Add(Me.txt2420_IP1)
        Me.ramka_Par16_2420.Controls.Add(Me.txt2420_IP4)
        Me.ramka_Par16_2420.Controls.Add(Me.txt2420_IP2)
        Me.ramka_Par16_2420.Controls.Add(Me.txt2420_IP3)
        Me.ramka_Par16_2420.Controls.Add(Me.GroupBox8)
        Me.ramka_Par16_2420.Location = New System.Drawing.Point(7, 288)
        Me.ramka_Par16_2420.Name = "ramka_Par16_2420"
        Me.ramka_Par16_2420.Size = New System.Drawing.Size(286, 47)
        Me.ramka_Par16_2420.TabIndex = 224
        Me.ramka_Par16_2420.TabStop = False
        '
        'ch2420_zdarzenia_on_line
        '
        Me.ch2420_zdarzenia_on_line.AutoSize = True
        Me.ch2420_zdarzenia_on_line.CheckAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ch2420_zdarzenia_on_line.Location = New System.Drawing.Point(4, 10)
        Me.ch2420_zdarzenia_on_line.Name = "ch2420_zdarzenia_on_line"
        Me.ch2420_zdarzenia_on_line.Size = New System.Drawing.Size(120, 31)
        Me.ch2420_zdarzenia_on_line.TabIndex = 195
        Me.ch2420_zdarzenia_on_line.Text = "wysyłanie on-line do IP"
        Me.ch2420_zdarzenia_on_line.UseVisualStyleBackColor = True
        '
        'txt2420_IP1
        '
        Me.txt2420_IP1.Location = New System.Drawing.Point(127, 19)
        Me.txt2420_IP1.MaxLength = 3
        Me.txt2420_IP1.Name = "txt2420_IP1"
        Me.txt2420_IP1.Size = New System.Drawing.Size(35, 20)
        Me.txt2420_IP1.TabIndex = 220
        Me.txt2420_IP1.Text = "0"
        Me.txt2420_IP1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt2420_IP4
        '
        Me.txt2420_IP4.Location = New System.Drawing.Point(232, 19)
        Me.txt2420_IP4.MaxLength = 3
        Me.txt2420_IP4.Name = "txt2420_IP4"
        Me.txt2420_IP4.Size = New System.Drawing.Size(35, 20)
        Me.txt2420_IP4.TabIndex = 223
        Me.txt2420_IP4.Text = "0"
        Me.txt2420_IP4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt2420_IP2
        '
        Me.txt2420_IP2.Location = New System.Drawing.Point(162, 19)
        Me.txt2420_IP2.MaxLength = 3
        Me.txt2420_IP2.Name = "txt2420_IP2"
        Me.txt2420_IP2.Size = New System.Drawing.Size(35, 20)
        Me.txt2420_IP2.TabIndex = 221
        Me.txt2420_IP2.Text = "0"
        Me.txt2420_IP2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txt2420_IP3
        '
        Me.txt2420_IP3.Location = New System.Drawing.Point(197, 19)
        Me.txt2420_IP3.MaxLength = 3
        Me.txt2420_IP3.Name = "txt2420_IP3"
        Me.txt2420_IP3.Size = New System.Drawing.Size(35, 20)
        Me.txt2420_IP3.TabIndex = 222
        Me.txt2420_IP3.Text = "0"
        Me.txt2420_IP3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox8
        '
        Me.GroupBox8.Location = New System.Drawing.Point(-13, 0)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(10, 40)
        Me.GroupBox8.TabIndex = 219
        Me.GroupBox8.TabStop = False
        '
        'DS2420_nieuprawnione
        '
        Me.DS2420_nieuprawnione.AutoSize = True
        Me.DS2420_nieuprawnione.Location = New System.Drawing.Point(31, 269)
        Me.DS2420_nieuprawnione.Name = "DS2420_nieuprawnione"
        Me.DS2420_nieuprawnione.Size = New System.Drawing.Size(166, 17)
        Me.DS2420_nieuprawnione.TabIndex = 77
        Me.DS2420_nieuprawnione.Text = "zapisywanie nieuprawnionych"
        Me.DS2420_nieuprawnione.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(47, 247)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(164, 13)
        Me.Label11.TabIndex = 70
        Me.Label11.Text = "czas zwarcia styków przekaźnika"
        '
        'ramka_funkcje_2420
        '
        Me.ramka_funkcje_2420.Controls.Add(Me.cbo_2420_standard)
        Me.ramka_funkcje_2420.Location = New System.Drawing.Point(5, 13)
        Me.ramka_funkcje_2420.Name = "ramka_funkcje_2420"
        Me.ramka_funkcje_2420.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ramka_funkcje_2420.Size = New System.Drawing.Size(288, 34)
        Me.ramka_funkcje_2420.TabIndex = 229
        Me.ramka_funkcje_2420.TabStop = False
        Me.ramka_funkcje_2420.Text = "Funkcje"
        '
        'cbo_2420_standard
        '
        Me.cbo_2420_standard.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cbo_2420_standard.Checked = True
        Me.cbo_2420_standard.Location = New System.Drawing.Point(16, 9)
        Me.cbo_2420_standard.Name = "cbo_2420_standard"
        Me.cbo_2420_standard.Size = New System.Drawing.Size(76, 15)
        Me.cbo_2420_standard.TabIndex = 0
        Me.cbo_2420_standard.TabStop = True
        Me.cbo_2420_standard.Text = "standard"
        '
        'Frame2420
        '
        Me.Frame2420.Controls.Add(Me.ramka_funkcje_2420)
        Me.Frame2420.Controls.Add(Me.Label11)
        Me.Frame2420.Controls.Add(Me.DS2420_nieuprawnione)
        Me.Frame2420.Controls.Add(Me.ramka_Par16_2420)
        Me.Frame2420.Controls.Add(Me.DS2420_przek)
        Me.Frame2420.Controls.Add(Me.ramka_2420_skrytki)
        Me.Frame2420.Controls.Add(Me.DS2420_kasowanie_kart)
        Me.Frame2420.Controls.Add(Me.DS2420_kasowanie_zdarzen)
        Me.Frame2420.Location = New System.Drawing.Point(1638, 183)
        Me.Frame2420.Name = "Frame2420"
        Me.Frame2420.Size = New System.Drawing.Size(304, 576)
        Me.Frame2420.TabIndex = 237
        Me.Frame2420.TabStop = False
        Me.Frame2420.Text = "DS-2420"
        Me.Frame2420.Visible = False
        '
        'ramka_udostepnianie_bazy_SQL
        '
        Me.ramka_udostepnianie_bazy_SQL.Controls.Add(Me.Label2)
        Me.ramka_udostepnianie_bazy_SQL.Controls.Add(Me.Klawisz_SQL_sprawdz)
        Me.ramka_udostepnianie_bazy_SQL.Controls.Add(Me.Label17)
        Me.ramka_udostepnianie_bazy_SQL.Controls.Add(Me.Label18)
        Me.ramka_udostepnianie_bazy_SQL.Controls.Add(Me.Klawisz_SQL_usun)
        Me.ramka_udostepnianie_bazy_SQL.Controls.Add(Me.SQL_nazwa_komputera)
        Me.ramka_udostepnianie_bazy_SQL.Controls.Add(Me.Label15)
        Me.ramka_udostepnianie_bazy_SQL.Controls.Add(Me.SQL_nazwa_uzytkownika)
        Me.ramka_udostepnianie_bazy_SQL.Controls.Add(Me.Klawisz_SQL_udostepnij)
        Me.ramka_udostepnianie_bazy_SQL.Location = New System.Drawing.Point(837, 190)
        Me.ramka_udostepnianie_bazy_SQL.Name = "ramka_udostepnianie_bazy_SQL"
        Me.ramka_udostepnianie_bazy_SQL.Size = New System.Drawing.Size(178, 265)
        Me.ramka_udostepnianie_bazy_SQL.TabIndex = 240
        Me.ramka_udostepnianie_bazy_SQL.TabStop = False
        Me.ramka_udostepnianie_bazy_SQL.Text = "Udostępnianie bazy SQL"
        Me.ramka_udostepnianie_bazy_SQL.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 71)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(82, 13)
        Me.Label2.TabIndex = 232
        Me.Label2.Text = "serwer baz SQL"
        '
        'Klawisz_SQL_sprawdz
        '
        Me.Klawisz_SQL_sprawdz.Location = New System.Drawing.Point(6, 224)
        Me.Klawisz_SQL_sprawdz.Name = "Klawisz_SQL_sprawdz"
        Me.Klawisz_SQL_sprawdz.Size = New System.Drawing.Size(166, 30)
        Me.Klawisz_SQL_sprawdz.TabIndex = 225
        Me.Klawisz_SQL_sprawdz.Text = "Sprawdź"
        Me.Klawisz_SQL_sprawdz.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(3, 36)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(167, 13)
        Me.Label17.TabIndex = 227
        Me.Label17.Text = "serwerze konto chronione hasłem"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(3, 21)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(171, 13)
        Me.Label18.TabIndex = 226
        Me.Label18.Text = "użytkownik musi mieć założone na"
        '
        'Klawisz_SQL_usun
        '
        Me.Klawisz_SQL_usun.Location = New System.Drawing.Point(6, 188)
        Me.Klawisz_SQL_usun.Name = "Klawisz_SQL_usun"
        Me.Klawisz_SQL_usun.Size = New System.Drawing.Size(166, 30)
        Me.Klawisz_SQL_usun.TabIndex = 224
        Me.Klawisz_SQL_usun.Text = "Usuń"
        Me.Klawisz_SQL_usun.UseVisualStyleBackColor = True
        '
        'SQL_nazwa_komputera
        '
        Me.SQL_nazwa_komputera.Location = New System.Drawing.Point(6, 87)
        Me.SQL_nazwa_komputera.MaxLength = 20
        Me.SQL_nazwa_komputera.Name = "SQL_nazwa_komputera"
        Me.SQL_nazwa_komputera.Size = New System.Drawing.Size(166, 20)
        Me.SQL_nazwa_komputera.TabIndex = 222
        Me.SQL_nazwa_komputera.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(6, 110)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(96, 13)
        Me.Label15.TabIndex = 221
        Me.Label15.Text = "konto użytkownika"
        '
        'SQL_nazwa_uzytkownika
        '
        Me.SQL_nazwa_uzytkownika.Location = New System.Drawing.Point(6, 124)
        Me.SQL_nazwa_uzytkownika.MaxLength = 20
        Me.SQL_nazwa_uzytkownika.Name = "SQL_nazwa_uzytkownika"
        Me.SQL_nazwa_uzytkownika.Size = New System.Drawing.Size(166, 20)
        Me.SQL_nazwa_uzytkownika.TabIndex = 219
        Me.SQL_nazwa_uzytkownika.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Klawisz_SQL_udostepnij
        '
        Me.Klawisz_SQL_udostepnij.Location = New System.Drawing.Point(6, 152)
        Me.Klawisz_SQL_udostepnij.Name = "Klawisz_SQL_udostepnij"
        Me.Klawisz_SQL_udostepnij.Size = New System.Drawing.Size(166, 30)
        Me.Klawisz_SQL_udostepnij.TabIndex = 218
        Me.Klawisz_SQL_udostepnij.Text = "Udostępnij"
        Me.Klawisz_SQL_udostepnij.UseVisualStyleBackColor = True
        '
        'Konfiguracja
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1837, 902)
        Me.Controls.Add(Me.ramka_udostepnianie_bazy_SQL)
        Me.Controls.Add(Me.Frame2420)
        Me.Controls.Add(Me.Frame2410)
        Me.Controls.Add(Me.Frame2430)
        Me.Controls.Add(Me.Frame2440)
        Me.Controls.Add(Me.Informacja)
        Me.Controls.Add(Me.ramka_usuwanie_raportów)
        Me.Controls.Add(Me.Tasma)
        Me.Controls.Add(Me.ramka_transmisja)
        Me.Controls.Add(Me.Fr_klawisze)
        Me.Controls.Add(Me.ramka_zapisz_anuluj)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Pionowa1)
        Me.Controls.Add(Me.Pionowa)
        Me.Controls.Add(Me.Parametr)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Konfiguracja"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Fr_klawisze.ResumeLayout(False)
        Me.ramka_zdarzenia_odczytuje.ResumeLayout(False)
        Me.ramka_zdarzenia_odczytuje.PerformLayout()
        Me.ramka_czytnik_USB.ResumeLayout(False)
        Me.ramka_czytnik_USB.PerformLayout()
        CType(Me.Parametr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ramka_zapisz_anuluj.ResumeLayout(False)
        Me.ramka_zapisz_anuluj.PerformLayout()
        Me.ramka_transmisja.ResumeLayout(False)
        Me.ramka_transmisja.PerformLayout()
        Me.ramka_usuwanie_raportów.ResumeLayout(False)
        Me.ramka_usuwanie_raportów.PerformLayout()
        Me.Informacja.ResumeLayout(False)
        Me.Informacja.PerformLayout()
        Me.Frame2440.ResumeLayout(False)
        Me.Frame2440.PerformLayout()
        Me.ramka_funkcje_2440.ResumeLayout(False)
        Me.ramka_PIN_2440.ResumeLayout(False)
        Me.ramka_PIN_2440.PerformLayout()
        Me.ramka_2440_przejscia.ResumeLayout(False)
        Me.ramka_2440_przejscia.PerformLayout()
        Me.ramka_Par16_2440.ResumeLayout(False)
        Me.ramka_Par16_2440.PerformLayout()
        Me.Frame2430.ResumeLayout(False)
        Me.Frame2430.PerformLayout()
        Me.DS2430_ramka_on_line.ResumeLayout(False)
        Me.DS2430_ramka_on_line.PerformLayout()
        Me.DS2430_ramka_co_wysylac.ResumeLayout(False)
        Me.DS2430_ramka_co_wysylac.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Ustaw_ten_czas.ResumeLayout(False)
        Me.Ustaw_ten_czas.PerformLayout()
        Me.ramka_Par2_2430.ResumeLayout(False)
        Me.ramka_Par2_2430.PerformLayout()
        Me.Frame2410.ResumeLayout(False)
        Me.Frame2410.PerformLayout()
        Me.ramka_funkcje_2410.ResumeLayout(False)
        Me.ramka_Par16_2410.ResumeLayout(False)
        Me.ramka_Par16_2410.PerformLayout()
        Me.ramka_2410_przejscia.ResumeLayout(False)
        Me.ramka_2410_przejscia.PerformLayout()
        Me.ramka_2420_skrytki.ResumeLayout(False)
        Me.ramka_2420_skrytki.PerformLayout()
        Me.ramka_Par16_2420.ResumeLayout(False)
        Me.ramka_Par16_2420.PerformLayout()
        Me.ramka_funkcje_2420.ResumeLayout(False)
        Me.Frame2420.ResumeLayout(False)
        Me.Frame2420.PerformLayout()
        Me.ramka_udostepnianie_bazy_SQL.ResumeLayout(False)
        Me.ramka_udostepnianie_bazy_SQL.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
