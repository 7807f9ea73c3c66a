Namespace RCP
Partial Class Szablony
    Inherits System.Windows.Forms.Form

    'UWAGA: następująca procedura jest wymagana dla projektanta formularzy systemu Windows
    'Możesz to modyfikować, używając projektanta formularzy Windows.  
    'Nie należy modyfikować za pomocą edytora kodu.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle34 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle35 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle36 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle37 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle38 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle39 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle40 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Timer_sprawdzanie = New System.Windows.Forms.Timer(Me.components)
        Me.Zakladki = New System.Windows.Forms.TabControl
        Me.tab_Szablony = New System.Windows.Forms.TabPage
        Me.frmRodzajSzablonu = New System.Windows.Forms.GroupBox
        Me.TypSzablonu_5 = New System.Windows.Forms.RadioButton
        Me.TypSzablonu_2 = New System.Windows.Forms.RadioButton
        Me.TypSzablonu_1 = New System.Windows.Forms.RadioButton
        Me.TypSzablonu_0 = New System.Windows.Forms.RadioButton
        Me.Button9 = New System.Windows.Forms.Button
        Me.Button10 = New System.Windows.Forms.Button
        Me.Button11 = New System.Windows.Forms.Button
        Me.Klawisz_Zmien_szablon = New System.Windows.Forms.Button
        Me.Klawisz_Dodaj_szablon = New System.Windows.Forms.Button
        Me.Klawisz_Koniec_Szablony = New System.Windows.Forms.Button
        Me.Tasma = New System.Windows.Forms.ProgressBar
        Me.frmPrzyklad = New System.Windows.Forms.GroupBox
        Me.Info = New System.Windows.Forms.Label
        Me.frmNazwaSzablonu = New System.Windows.Forms.GroupBox
        Me.Klawisz_Zapisz_Szablon = New System.Windows.Forms.Button
        Me.Klawisz_Anuluj = New System.Windows.Forms.Button
        Me.txtNazwaSzablonu = New System.Windows.Forms.TextBox
        Me.TabelaNazwySzablonow = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TabelaSzablon = New System.Windows.Forms.DataGridView
        Me.Sz_Ktory = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Sz_Dz_tyg = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Sz_RozpT = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Sz_Rozp = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Sz_RozpN = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Sz_ZakN = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Sz_Zak = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Sz_ZakT = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Sz_Nomin = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Sz_Niedziele = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Sz_Dodatkowe = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Sz_Nocne = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Sz_Dyzur = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Sz_UtworzonyDnia = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Sz_KodSzabl = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Sz_PracaCiagla = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Sz_Nadl = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Klawisz_Usun_szablon = New System.Windows.Forms.Button
        Me.tab_Harmonogramy = New System.Windows.Forms.TabPage
        Me.napis_prosze_wybrac = New System.Windows.Forms.Label
        Me.TabelaNazwyHarmonogramow = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cboMiesiac = New System.Windows.Forms.ComboBox
        Me.Klawisz_Sprawdzenie = New System.Windows.Forms.Button
        Me.Klawisz_Usun_harmonogram = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Klawisz_Dodaj_harmonogram = New System.Windows.Forms.Button
        Me.Klawisz_Koniec_Harmonogramy = New System.Windows.Forms.Button
        Me.frmNazwaHarmonogramu = New System.Windows.Forms.GroupBox
        Me.txtNazwaHarmonogramu = New System.Windows.Forms.TextBox
        Me.Klawisz_Zmien_harmonogram = New System.Windows.Forms.Button
        Me.Klawisz_Zapisz_Harmonogram = New System.Windows.Forms.Button
        Me.cboRok = New System.Windows.Forms.ComboBox
        Me.TabelaHarmonogram = New System.Windows.Forms.DataGridView
        Me.H_Data = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.H_Dz_tyg = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.H_RozpT = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.H_Rozp = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.H_RozpN = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.H_ZakN = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.H_Zak = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.H_ZakT = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.H_Nomin = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.H_Niedziele = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.H_Dodatkowe = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.H_Nocne = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.H_Dyzur = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.H_Nadl = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.H_Nadl50 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.H_Nadl100 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Zakladki.SuspendLayout()
        Me.tab_Szablony.SuspendLayout()
        Me.frmRodzajSzablonu.SuspendLayout()
        Me.frmPrzyklad.SuspendLayout()
        Me.frmNazwaSzablonu.SuspendLayout()
        CType(Me.TabelaNazwySzablonow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabelaSzablon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_Harmonogramy.SuspendLayout()
        CType(Me.TabelaNazwyHarmonogramow, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmNazwaHarmonogramu.SuspendLayout()
        CType(Me.TabelaHarmonogram, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button3
        '
        Me.Button3.Enabled = False
        Me.Button3.Location = New System.Drawing.Point(1022, 626)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(58, 123)
        Me.Button3.TabIndex = 135
        Me.Button3.Text = "1022; 674"
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Visible = False
        '
        'Button1
        '
        Me.Button1.Enabled = False
        Me.Button1.Location = New System.Drawing.Point(0, 710)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(1024, 38)
        Me.Button1.TabIndex = 134
        Me.Button1.Text = "0;765"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'Button2
        '
        Me.Button2.Enabled = False
        Me.Button2.Location = New System.Drawing.Point(1022, 0)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(58, 748)
        Me.Button2.TabIndex = 133
        Me.Button2.Text = "1022; 0"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'Zakladki
        '
        Me.Zakladki.Controls.Add(Me.tab_Szablony)
        Me.Zakladki.Controls.Add(Me.tab_Harmonogramy)
        Me.Zakladki.Location = New System.Drawing.Point(0, 0)
        Me.Zakladki.Name = "Zakladki"
        Me.Zakladki.SelectedIndex = 0
        Me.Zakladki.Size = New System.Drawing.Size(1023, 706)
        Me.Zakladki.TabIndex = 140
        '
        'tab_Szablony
        '
        Me.tab_Szablony.BackColor = System.Drawing.SystemColors.Control
        Me.tab_Szablony.Controls.Add(Me.frmRodzajSzablonu)
        Me.tab_Szablony.Controls.Add(Me.Button9)
        Me.tab_Szablony.Controls.Add(Me.Button10)
        Me.tab_Szablony.Controls.Add(Me.Button11)
        Me.tab_Szablony.Controls.Add(Me.Klawisz_Zmien_szablon)
        Me.tab_Szablony.Controls.Add(Me.Klawisz_Dodaj_szablon)
        Me.tab_Szablony.Controls.Add(Me.Klawisz_Koniec_Szablony)
        Me.tab_Szablony.Controls.Add(Me.Tasma)
        Me.tab_Szablony.Controls.Add(Me.frmPrzyklad)
        Me.tab_Szablony.Controls.Add(Me.frmNazwaSzablonu)
        Me.tab_Szablony.Controls.Add(Me.TabelaNazwySzablonow)
        Me.tab_Szablony.Controls.Add(Me.TabelaSzablon)
        Me.tab_Szablony.Controls.Add(Me.Klawisz_Usun_szablon)
        Me.tab_Szablony.Location = New System.Drawing.Point(4, 22)
        Me.tab_Szablony.Name = "tab_Szablony"
        Me.tab_Szablony.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Szablony.Size = New System.Drawing.Size(1015, 680)
        Me.tab_Szablony.TabIndex = 0
        Me.tab_Szablony.Text = "Szablony                        "
        '
        'frmRodzajSzablonu
        '
        Me.frmRodzajSzablonu.Controls.Add(Me.TypSzablonu_5)
        Me.frmRodzajSzablonu.Controls.Add(Me.TypSzablonu_2)
        Me.frmRodzajSzablonu.Controls.Add(Me.TypSzablonu_1)
        Me.frmRodzajSzablonu.Controls.Add(Me.TypSzablonu_0)
        Me.frmRodzajSzablonu.Location = New System.Drawing.Point(159, 1)
        Me.frmRodzajSzablonu.Name = "frmRodzajSzablonu"
        Me.frmRodzajSzablonu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmRodzajSzablonu.Size = New System.Drawing.Size(274, 151)
        Me.frmRodzajSzablonu.TabIndex = 145
        Me.frmRodzajSzablonu.TabStop = False
        Me.frmRodzajSzablonu.Text = "Rodzaj szablonu"
        '
        'TypSzablonu_5
        '
        Me.TypSzablonu_5.AutoSize = True
        Me.TypSzablonu_5.Location = New System.Drawing.Point(9, 111)
        Me.TypSzablonu_5.Name = "TypSzablonu_5"
        Me.TypSzablonu_5.Size = New System.Drawing.Size(211, 17)
        Me.TypSzablonu_5.TabIndex = 87
        Me.TypSzablonu_5.TabStop = True
        Me.TypSzablonu_5.Text = "Równoważny - bilansowany w miesiącu"
        Me.TypSzablonu_5.UseVisualStyleBackColor = True
        '
        'TypSzablonu_2
        '
        Me.TypSzablonu_2.AutoSize = True
        Me.TypSzablonu_2.Location = New System.Drawing.Point(9, 84)
        Me.TypSzablonu_2.Name = "TypSzablonu_2"
        Me.TypSzablonu_2.Size = New System.Drawing.Size(74, 17)
        Me.TypSzablonu_2.TabIndex = 84
        Me.TypSzablonu_2.TabStop = True
        Me.TypSzablonu_2.Text = "3 tygodnie"
        Me.TypSzablonu_2.UseVisualStyleBackColor = True
        '
        'TypSzablonu_1
        '
        Me.TypSzablonu_1.AutoSize = True
        Me.TypSzablonu_1.Location = New System.Drawing.Point(9, 57)
        Me.TypSzablonu_1.Name = "TypSzablonu_1"
        Me.TypSzablonu_1.Size = New System.Drawing.Size(74, 17)
        Me.TypSzablonu_1.TabIndex = 83
        Me.TypSzablonu_1.TabStop = True
        Me.TypSzablonu_1.Text = "2 tygodnie"
        Me.TypSzablonu_1.UseVisualStyleBackColor = True
        '
        'TypSzablonu_0
        '
        Me.TypSzablonu_0.AutoSize = True
        Me.TypSzablonu_0.Location = New System.Drawing.Point(9, 31)
        Me.TypSzablonu_0.Name = "TypSzablonu_0"
        Me.TypSzablonu_0.Size = New System.Drawing.Size(67, 17)
        Me.TypSzablonu_0.TabIndex = 82
        Me.TypSzablonu_0.Text = "1 tydzień"
        Me.TypSzablonu_0.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Enabled = False
        Me.Button9.Location = New System.Drawing.Point(1022, 626)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(58, 123)
        Me.Button9.TabIndex = 150
        Me.Button9.Text = "1022; 674"
        Me.Button9.UseVisualStyleBackColor = True
        Me.Button9.Visible = False
        '
        'Button10
        '
        Me.Button10.Enabled = False
        Me.Button10.Location = New System.Drawing.Point(1022, 0)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(58, 748)
        Me.Button10.TabIndex = 148
        Me.Button10.Text = "1022; 0"
        Me.Button10.UseVisualStyleBackColor = True
        Me.Button10.Visible = False
        '
        'Button11
        '
        Me.Button11.Enabled = False
        Me.Button11.Location = New System.Drawing.Point(0, 710)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(1024, 38)
        Me.Button11.TabIndex = 149
        Me.Button11.Text = "0;765"
        Me.Button11.UseVisualStyleBackColor = True
        Me.Button11.Visible = False
        '
        'Klawisz_Zmien_szablon
        '
        Me.Klawisz_Zmien_szablon.Location = New System.Drawing.Point(439, 4)
        Me.Klawisz_Zmien_szablon.Name = "Klawisz_Zmien_szablon"
        Me.Klawisz_Zmien_szablon.Size = New System.Drawing.Size(139, 37)
        Me.Klawisz_Zmien_szablon.TabIndex = 143
        Me.Klawisz_Zmien_szablon.Text = "Zmień szablon"
        Me.Klawisz_Zmien_szablon.UseVisualStyleBackColor = True
        '
        'Klawisz_Dodaj_szablon
        '
        Me.Klawisz_Dodaj_szablon.Location = New System.Drawing.Point(581, 4)
        Me.Klawisz_Dodaj_szablon.Name = "Klawisz_Dodaj_szablon"
        Me.Klawisz_Dodaj_szablon.Size = New System.Drawing.Size(139, 37)
        Me.Klawisz_Dodaj_szablon.TabIndex = 142
        Me.Klawisz_Dodaj_szablon.Text = "Dodaj szablon"
        Me.Klawisz_Dodaj_szablon.UseVisualStyleBackColor = True
        '
        'Klawisz_Koniec_Szablony
        '
        Me.Klawisz_Koniec_Szablony.Location = New System.Drawing.Point(865, 4)
        Me.Klawisz_Koniec_Szablony.Name = "Klawisz_Koniec_Szablony"
        Me.Klawisz_Koniec_Szablony.Size = New System.Drawing.Size(139, 37)
        Me.Klawisz_Koniec_Szablony.TabIndex = 141
        Me.Klawisz_Koniec_Szablony.Text = "Koniec"
        Me.Klawisz_Koniec_Szablony.UseVisualStyleBackColor = True
        '
        'Tasma
        '
        Me.Tasma.Location = New System.Drawing.Point(441, 106)
        Me.Tasma.Name = "Tasma"
        Me.Tasma.Size = New System.Drawing.Size(567, 13)
        Me.Tasma.TabIndex = 151
        '
        'frmPrzyklad
        '
        Me.frmPrzyklad.Controls.Add(Me.Info)
        Me.frmPrzyklad.Location = New System.Drawing.Point(438, 119)
        Me.frmPrzyklad.Name = "frmPrzyklad"
        Me.frmPrzyklad.Size = New System.Drawing.Size(571, 32)
        Me.frmPrzyklad.TabIndex = 147
        Me.frmPrzyklad.TabStop = False
        '
        'Info
        '
        Me.Info.AutoSize = True
        Me.Info.ForeColor = System.Drawing.Color.Red
        Me.Info.Location = New System.Drawing.Point(6, 11)
        Me.Info.Name = "Info"
        Me.Info.Size = New System.Drawing.Size(103, 13)
        Me.Info.TabIndex = 92
        Me.Info.Text = "                                "
        '
        'frmNazwaSzablonu
        '
        Me.frmNazwaSzablonu.Controls.Add(Me.Klawisz_Zapisz_Szablon)
        Me.frmNazwaSzablonu.Controls.Add(Me.Klawisz_Anuluj)
        Me.frmNazwaSzablonu.Controls.Add(Me.txtNazwaSzablonu)
        Me.frmNazwaSzablonu.Location = New System.Drawing.Point(435, 45)
        Me.frmNazwaSzablonu.Name = "frmNazwaSzablonu"
        Me.frmNazwaSzablonu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmNazwaSzablonu.Size = New System.Drawing.Size(574, 56)
        Me.frmNazwaSzablonu.TabIndex = 146
        Me.frmNazwaSzablonu.TabStop = False
        Me.frmNazwaSzablonu.Text = "Nazwa szablonu"
        '
        'Klawisz_Zapisz_Szablon
        '
        Me.Klawisz_Zapisz_Szablon.Location = New System.Drawing.Point(487, 14)
        Me.Klawisz_Zapisz_Szablon.Name = "Klawisz_Zapisz_Szablon"
        Me.Klawisz_Zapisz_Szablon.Size = New System.Drawing.Size(83, 32)
        Me.Klawisz_Zapisz_Szablon.TabIndex = 93
        Me.Klawisz_Zapisz_Szablon.Text = "Zapisz"
        Me.Klawisz_Zapisz_Szablon.UseVisualStyleBackColor = True
        '
        'Klawisz_Anuluj
        '
        Me.Klawisz_Anuluj.Location = New System.Drawing.Point(398, 14)
        Me.Klawisz_Anuluj.Name = "Klawisz_Anuluj"
        Me.Klawisz_Anuluj.Size = New System.Drawing.Size(83, 32)
        Me.Klawisz_Anuluj.TabIndex = 92
        Me.Klawisz_Anuluj.Text = "Anuluj"
        Me.Klawisz_Anuluj.UseVisualStyleBackColor = True
        '
        'txtNazwaSzablonu
        '
        Me.txtNazwaSzablonu.Location = New System.Drawing.Point(6, 21)
        Me.txtNazwaSzablonu.MaxLength = 20
        Me.txtNazwaSzablonu.Name = "txtNazwaSzablonu"
        Me.txtNazwaSzablonu.Size = New System.Drawing.Size(380, 20)
        Me.txtNazwaSzablonu.TabIndex = 89
        '
        'TabelaNazwySzablonow
        '
        Me.TabelaNazwySzablonow.AllowUserToAddRows = False
        Me.TabelaNazwySzablonow.AllowUserToDeleteRows = False
        Me.TabelaNazwySzablonow.AllowUserToResizeColumns = False
        Me.TabelaNazwySzablonow.AllowUserToResizeRows = False
        Me.TabelaNazwySzablonow.BackgroundColor = System.Drawing.SystemColors.Control
        Me.TabelaNazwySzablonow.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TabelaNazwySzablonow.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.TabelaNazwySzablonow.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TabelaNazwySzablonow.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1})
        Me.TabelaNazwySzablonow.Location = New System.Drawing.Point(3, 4)
        Me.TabelaNazwySzablonow.MultiSelect = False
        Me.TabelaNazwySzablonow.Name = "TabelaNazwySzablonow"
        Me.TabelaNazwySzablonow.ReadOnly = True
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.ControlLightLight
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TabelaNazwySzablonow.RowHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.TabelaNazwySzablonow.RowHeadersVisible = False
        Me.TabelaNazwySzablonow.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.TabelaNazwySzablonow.RowTemplate.Height = 18
        Me.TabelaNazwySzablonow.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TabelaNazwySzablonow.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.TabelaNazwySzablonow.ShowCellToolTips = False
        Me.TabelaNazwySzablonow.Size = New System.Drawing.Size(152, 674)
        Me.TabelaNazwySzablonow.TabIndex = 140
        '
        'DataGridViewTextBoxColumn1
        '
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle9
        Me.DataGridViewTextBoxColumn1.HeaderText = "Nazwa szablonu"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn1.Width = 150
        '
        'TabelaSzablon
        '
        Me.TabelaSzablon.AllowUserToAddRows = False
        Me.TabelaSzablon.AllowUserToDeleteRows = False
        Me.TabelaSzablon.AllowUserToResizeColumns = False
        Me.TabelaSzablon.AllowUserToResizeRows = False
        Me.TabelaSzablon.BackgroundColor = System.Drawing.SystemColors.Control
        Me.TabelaSzablon.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle26.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle26.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle26.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle26.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle26.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TabelaSzablon.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle26
        Me.TabelaSzablon.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TabelaSzablon.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Sz_Ktory, Me.Sz_Dz_tyg, Me.Sz_RozpT, Me.Sz_Rozp, Me.Sz_RozpN, Me.Sz_ZakN, Me.Sz_Zak, Me.Sz_ZakT, Me.Sz_Nomin, Me.Sz_Niedziele, Me.Sz_Dodatkowe, Me.Sz_Nocne, Me.Sz_Dyzur, Me.Sz_UtworzonyDnia, Me.Sz_KodSzabl, Me.Sz_PracaCiagla, Me.Sz_Nadl})
        Me.TabelaSzablon.Location = New System.Drawing.Point(158, 156)
        Me.TabelaSzablon.MultiSelect = False
        Me.TabelaSzablon.Name = "TabelaSzablon"
        Me.TabelaSzablon.RowHeadersVisible = False
        Me.TabelaSzablon.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.TabelaSzablon.RowTemplate.Height = 18
        Me.TabelaSzablon.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TabelaSzablon.ShowCellToolTips = False
        Me.TabelaSzablon.Size = New System.Drawing.Size(856, 522)
        Me.TabelaSzablon.TabIndex = 144
        '
        'Sz_Ktory
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Black
        Me.Sz_Ktory.DefaultCellStyle = DataGridViewCellStyle2
        Me.Sz_Ktory.Frozen = True
        Me.Sz_Ktory.HeaderText = "Który"
        Me.Sz_Ktory.MaxInputLength = 2
        Me.Sz_Ktory.Name = "Sz_Ktory"
        Me.Sz_Ktory.ReadOnly = True
        Me.Sz_Ktory.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Sz_Ktory.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Sz_Ktory.Width = 40
        '
        'Sz_Dz_tyg
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Black
        Me.Sz_Dz_tyg.DefaultCellStyle = DataGridViewCellStyle3
        Me.Sz_Dz_tyg.Frozen = True
        Me.Sz_Dz_tyg.HeaderText = "Dzień tyg"
        Me.Sz_Dz_tyg.MaxInputLength = 2
        Me.Sz_Dz_tyg.Name = "Sz_Dz_tyg"
        Me.Sz_Dz_tyg.ReadOnly = True
        Me.Sz_Dz_tyg.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Sz_Dz_tyg.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Sz_Dz_tyg.Width = 40
        '
        'Sz_RozpT
        '
        DataGridViewCellStyle36.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Sz_RozpT.DefaultCellStyle = DataGridViewCellStyle36
        Me.Sz_RozpT.HeaderText = "Tolerancja  przed"
        Me.Sz_RozpT.MaxInputLength = 5
        Me.Sz_RozpT.Name = "Sz_RozpT"
        Me.Sz_RozpT.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Sz_RozpT.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Sz_RozpT.Width = 65
        '
        'Sz_Rozp
        '
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle10.NullValue = Nothing
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.Color.Black
        Me.Sz_Rozp.DefaultCellStyle = DataGridViewCellStyle10
        Me.Sz_Rozp.HeaderText = "Rozpoczęcie pracy"
        Me.Sz_Rozp.MaxInputLength = 5
        Me.Sz_Rozp.Name = "Sz_Rozp"
        Me.Sz_Rozp.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Sz_Rozp.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Sz_Rozp.Width = 85
        '
        'Sz_RozpN
        '
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Sz_RozpN.DefaultCellStyle = DataGridViewCellStyle11
        Me.Sz_RozpN.HeaderText = "N"
        Me.Sz_RozpN.MaxInputLength = 1
        Me.Sz_RozpN.Name = "Sz_RozpN"
        Me.Sz_RozpN.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Sz_RozpN.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Sz_RozpN.Width = 20
        '
        'Sz_ZakN
        '
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Sz_ZakN.DefaultCellStyle = DataGridViewCellStyle24
        Me.Sz_ZakN.HeaderText = "N"
        Me.Sz_ZakN.MaxInputLength = 1
        Me.Sz_ZakN.Name = "Sz_ZakN"
        Me.Sz_ZakN.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Sz_ZakN.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Sz_ZakN.Width = 20
        '
        'Sz_Zak
        '
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Sz_Zak.DefaultCellStyle = DataGridViewCellStyle25
        Me.Sz_Zak.HeaderText = "Zakończenie pracy"
        Me.Sz_Zak.MaxInputLength = 5
        Me.Sz_Zak.Name = "Sz_Zak"
        Me.Sz_Zak.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Sz_Zak.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Sz_Zak.Width = 85
        '
        'Sz_ZakT
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Sz_ZakT.DefaultCellStyle = DataGridViewCellStyle4
        Me.Sz_ZakT.HeaderText = "Tolerancja po"
        Me.Sz_ZakT.MaxInputLength = 5
        Me.Sz_ZakT.Name = "Sz_ZakT"
        Me.Sz_ZakT.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Sz_ZakT.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Sz_ZakT.Width = 65
        '
        'Sz_Nomin
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Sz_Nomin.DefaultCellStyle = DataGridViewCellStyle5
        Me.Sz_Nomin.HeaderText = "Nominalny"
        Me.Sz_Nomin.MaxInputLength = 5
        Me.Sz_Nomin.Name = "Sz_Nomin"
        Me.Sz_Nomin.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Sz_Nomin.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Sz_Nomin.Width = 65
        '
        'Sz_Niedziele
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Sz_Niedziele.DefaultCellStyle = DataGridViewCellStyle6
        Me.Sz_Niedziele.HeaderText = "Niedziele Święta"
        Me.Sz_Niedziele.MaxInputLength = 5
        Me.Sz_Niedziele.Name = "Sz_Niedziele"
        Me.Sz_Niedziele.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Sz_Niedziele.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Sz_Niedziele.Width = 65
        '
        'Sz_Dodatkowe
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Sz_Dodatkowe.DefaultCellStyle = DataGridViewCellStyle7
        Me.Sz_Dodatkowe.HeaderText = "Dodatkowe wolne"
        Me.Sz_Dodatkowe.MaxInputLength = 5
        Me.Sz_Dodatkowe.Name = "Sz_Dodatkowe"
        Me.Sz_Dodatkowe.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Sz_Dodatkowe.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Sz_Dodatkowe.Width = 65
        '
        'Sz_Nocne
        '
        DataGridViewCellStyle37.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Sz_Nocne.DefaultCellStyle = DataGridViewCellStyle37
        Me.Sz_Nocne.HeaderText = "W porze nocnej"
        Me.Sz_Nocne.MaxInputLength = 5
        Me.Sz_Nocne.Name = "Sz_Nocne"
        Me.Sz_Nocne.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Sz_Nocne.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Sz_Nocne.Width = 65
        '
        'Sz_Dyzur
        '
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Sz_Dyzur.DefaultCellStyle = DataGridViewCellStyle12
        Me.Sz_Dyzur.HeaderText = "Na dyżurze"
        Me.Sz_Dyzur.Name = "Sz_Dyzur"
        Me.Sz_Dyzur.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Sz_Dyzur.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Sz_Dyzur.Width = 65
        '
        'Sz_UtworzonyDnia
        '
        DataGridViewCellStyle35.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Sz_UtworzonyDnia.DefaultCellStyle = DataGridViewCellStyle35
        Me.Sz_UtworzonyDnia.HeaderText = "Dzisiaj"
        Me.Sz_UtworzonyDnia.MaxInputLength = 10
        Me.Sz_UtworzonyDnia.Name = "Sz_UtworzonyDnia"
        Me.Sz_UtworzonyDnia.ReadOnly = True
        Me.Sz_UtworzonyDnia.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Sz_UtworzonyDnia.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Sz_KodSzabl
        '
        DataGridViewCellStyle33.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Sz_KodSzabl.DefaultCellStyle = DataGridViewCellStyle33
        Me.Sz_KodSzabl.HeaderText = "Kod"
        Me.Sz_KodSzabl.MaxInputLength = 2
        Me.Sz_KodSzabl.Name = "Sz_KodSzabl"
        Me.Sz_KodSzabl.ReadOnly = True
        Me.Sz_KodSzabl.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Sz_KodSzabl.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Sz_KodSzabl.Width = 200
        '
        'Sz_PracaCiagla
        '
        DataGridViewCellStyle34.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Sz_PracaCiagla.DefaultCellStyle = DataGridViewCellStyle34
        Me.Sz_PracaCiagla.HeaderText = "Ciagly"
        Me.Sz_PracaCiagla.MaxInputLength = 2
        Me.Sz_PracaCiagla.Name = "Sz_PracaCiagla"
        Me.Sz_PracaCiagla.ReadOnly = True
        Me.Sz_PracaCiagla.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Sz_PracaCiagla.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Sz_PracaCiagla.Width = 60
        '
        'Sz_Nadl
        '
        Me.Sz_Nadl.HeaderText = "Nadl"
        Me.Sz_Nadl.MaxInputLength = 2
        Me.Sz_Nadl.Name = "Sz_Nadl"
        Me.Sz_Nadl.ReadOnly = True
        Me.Sz_Nadl.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Sz_Nadl.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Klawisz_Usun_szablon
        '
        Me.Klawisz_Usun_szablon.Location = New System.Drawing.Point(723, 4)
        Me.Klawisz_Usun_szablon.Name = "Klawisz_Usun_szablon"
        Me.Klawisz_Usun_szablon.Size = New System.Drawing.Size(139, 37)
        Me.Klawisz_Usun_szablon.TabIndex = 152
        Me.Klawisz_Usun_szablon.Text = "Usuń szablon"
        Me.Klawisz_Usun_szablon.UseVisualStyleBackColor = True
        '
        'tab_Harmonogramy
        '
        Me.tab_Harmonogramy.BackColor = System.Drawing.SystemColors.Control
        Me.tab_Harmonogramy.Controls.Add(Me.napis_prosze_wybrac)
        Me.tab_Harmonogramy.Controls.Add(Me.TabelaNazwyHarmonogramow)
        Me.tab_Harmonogramy.Controls.Add(Me.cboMiesiac)
        Me.tab_Harmonogramy.Controls.Add(Me.Klawisz_Sprawdzenie)
        Me.tab_Harmonogramy.Controls.Add(Me.Klawisz_Usun_harmonogram)
        Me.tab_Harmonogramy.Controls.Add(Me.Button4)
        Me.tab_Harmonogramy.Controls.Add(Me.Button5)
        Me.tab_Harmonogramy.Controls.Add(Me.Button6)
        Me.tab_Harmonogramy.Controls.Add(Me.Klawisz_Dodaj_harmonogram)
        Me.tab_Harmonogramy.Controls.Add(Me.Klawisz_Koniec_Harmonogramy)
        Me.tab_Harmonogramy.Controls.Add(Me.frmNazwaHarmonogramu)
        Me.tab_Harmonogramy.Controls.Add(Me.Klawisz_Zmien_harmonogram)
        Me.tab_Harmonogramy.Controls.Add(Me.Klawisz_Zapisz_Harmonogram)
        Me.tab_Harmonogramy.Controls.Add(Me.cboRok)
        Me.tab_Harmonogramy.Controls.Add(Me.TabelaHarmonogram)
        Me.tab_Harmonogramy.Location = New System.Drawing.Point(4, 22)
        Me.tab_Harmonogramy.Name = "tab_Harmonogramy"
        Me.tab_Harmonogramy.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_Harmonogramy.Size = New System.Drawing.Size(1015, 680)
        Me.tab_Harmonogramy.TabIndex = 1
        Me.tab_Harmonogramy.Text = "Harmonogramy                    "
        '
        'napis_prosze_wybrac
        '
        Me.napis_prosze_wybrac.AutoSize = True
        Me.napis_prosze_wybrac.ForeColor = System.Drawing.Color.Black
        Me.napis_prosze_wybrac.Location = New System.Drawing.Point(168, 20)
        Me.napis_prosze_wybrac.Name = "napis_prosze_wybrac"
        Me.napis_prosze_wybrac.Size = New System.Drawing.Size(211, 13)
        Me.napis_prosze_wybrac.TabIndex = 175
        Me.napis_prosze_wybrac.Text = "proszę wybrać datę i nazwę harmonogramu"
        '
        'TabelaNazwyHarmonogramow
        '
        Me.TabelaNazwyHarmonogramow.AllowUserToAddRows = False
        Me.TabelaNazwyHarmonogramow.AllowUserToDeleteRows = False
        Me.TabelaNazwyHarmonogramow.AllowUserToResizeColumns = False
        Me.TabelaNazwyHarmonogramow.AllowUserToResizeRows = False
        Me.TabelaNazwyHarmonogramow.BackgroundColor = System.Drawing.SystemColors.Control
        Me.TabelaNazwyHarmonogramow.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TabelaNazwyHarmonogramow.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.TabelaNazwyHarmonogramow.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TabelaNazwyHarmonogramow.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn3})
        Me.TabelaNazwyHarmonogramow.Location = New System.Drawing.Point(0, 5)
        Me.TabelaNazwyHarmonogramow.MultiSelect = False
        Me.TabelaNazwyHarmonogramow.Name = "TabelaNazwyHarmonogramow"
        Me.TabelaNazwyHarmonogramow.ReadOnly = True
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TabelaNazwyHarmonogramow.RowHeadersDefaultCellStyle = DataGridViewCellStyle14
        Me.TabelaNazwyHarmonogramow.RowHeadersVisible = False
        Me.TabelaNazwyHarmonogramow.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.TabelaNazwyHarmonogramow.RowTemplate.Height = 18
        Me.TabelaNazwyHarmonogramow.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TabelaNazwyHarmonogramow.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.TabelaNazwyHarmonogramow.ShowCellToolTips = False
        Me.TabelaNazwyHarmonogramow.Size = New System.Drawing.Size(152, 673)
        Me.TabelaNazwyHarmonogramow.TabIndex = 161
        '
        'DataGridViewTextBoxColumn3
        '
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle15
        Me.DataGridViewTextBoxColumn3.HeaderText = "Nazwa harmonogramu"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn3.Width = 150
        '
        'cboMiesiac
        '
        Me.cboMiesiac.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboMiesiac.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.cboMiesiac.FormattingEnabled = True
        Me.cboMiesiac.Location = New System.Drawing.Point(255, 45)
        Me.cboMiesiac.Name = "cboMiesiac"
        Me.cboMiesiac.Size = New System.Drawing.Size(144, 22)
        Me.cboMiesiac.TabIndex = 170
        '
        'Klawisz_Sprawdzenie
        '
        Me.Klawisz_Sprawdzenie.Location = New System.Drawing.Point(403, 5)
        Me.Klawisz_Sprawdzenie.Name = "Klawisz_Sprawdzenie"
        Me.Klawisz_Sprawdzenie.Size = New System.Drawing.Size(100, 28)
        Me.Klawisz_Sprawdzenie.TabIndex = 171
        Me.Klawisz_Sprawdzenie.Text = "Sprawdź"
        Me.Klawisz_Sprawdzenie.UseVisualStyleBackColor = True
        '
        'Klawisz_Usun_harmonogram
        '
        Me.Klawisz_Usun_harmonogram.Location = New System.Drawing.Point(811, 5)
        Me.Klawisz_Usun_harmonogram.Name = "Klawisz_Usun_harmonogram"
        Me.Klawisz_Usun_harmonogram.Size = New System.Drawing.Size(100, 28)
        Me.Klawisz_Usun_harmonogram.TabIndex = 169
        Me.Klawisz_Usun_harmonogram.Text = "Usuń"
        Me.Klawisz_Usun_harmonogram.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Enabled = False
        Me.Button4.Location = New System.Drawing.Point(1023, 627)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(58, 123)
        Me.Button4.TabIndex = 168
        Me.Button4.Text = "1022; 674"
        Me.Button4.UseVisualStyleBackColor = True
        Me.Button4.Visible = False
        '
        'Button5
        '
        Me.Button5.Enabled = False
        Me.Button5.Location = New System.Drawing.Point(1023, 1)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(58, 748)
        Me.Button5.TabIndex = 166
        Me.Button5.Text = "1022; 0"
        Me.Button5.UseVisualStyleBackColor = True
        Me.Button5.Visible = False
        '
        'Button6
        '
        Me.Button6.Enabled = False
        Me.Button6.Location = New System.Drawing.Point(1, 711)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(1024, 38)
        Me.Button6.TabIndex = 167
        Me.Button6.Text = "0;765"
        Me.Button6.UseVisualStyleBackColor = True
        Me.Button6.Visible = False
        '
        'Klawisz_Dodaj_harmonogram
        '
        Me.Klawisz_Dodaj_harmonogram.Location = New System.Drawing.Point(607, 5)
        Me.Klawisz_Dodaj_harmonogram.Name = "Klawisz_Dodaj_harmonogram"
        Me.Klawisz_Dodaj_harmonogram.Size = New System.Drawing.Size(100, 28)
        Me.Klawisz_Dodaj_harmonogram.TabIndex = 163
        Me.Klawisz_Dodaj_harmonogram.Text = "Dodaj"
        Me.Klawisz_Dodaj_harmonogram.UseVisualStyleBackColor = True
        '
        'Klawisz_Koniec_Harmonogramy
        '
        Me.Klawisz_Koniec_Harmonogramy.Location = New System.Drawing.Point(913, 5)
        Me.Klawisz_Koniec_Harmonogramy.Name = "Klawisz_Koniec_Harmonogramy"
        Me.Klawisz_Koniec_Harmonogramy.Size = New System.Drawing.Size(100, 28)
        Me.Klawisz_Koniec_Harmonogramy.TabIndex = 162
        Me.Klawisz_Koniec_Harmonogramy.Text = "Koniec"
        Me.Klawisz_Koniec_Harmonogramy.UseVisualStyleBackColor = True
        '
        'frmNazwaHarmonogramu
        '
        Me.frmNazwaHarmonogramu.Controls.Add(Me.txtNazwaHarmonogramu)
        Me.frmNazwaHarmonogramu.Location = New System.Drawing.Point(404, 34)
        Me.frmNazwaHarmonogramu.Name = "frmNazwaHarmonogramu"
        Me.frmNazwaHarmonogramu.Size = New System.Drawing.Size(610, 39)
        Me.frmNazwaHarmonogramu.TabIndex = 165
        Me.frmNazwaHarmonogramu.TabStop = False
        Me.frmNazwaHarmonogramu.Text = "Nazwa"
        '
        'txtNazwaHarmonogramu
        '
        Me.txtNazwaHarmonogramu.Location = New System.Drawing.Point(6, 13)
        Me.txtNazwaHarmonogramu.MaxLength = 20
        Me.txtNazwaHarmonogramu.Name = "txtNazwaHarmonogramu"
        Me.txtNazwaHarmonogramu.Size = New System.Drawing.Size(598, 20)
        Me.txtNazwaHarmonogramu.TabIndex = 89
        '
        'Klawisz_Zmien_harmonogram
        '
        Me.Klawisz_Zmien_harmonogram.Location = New System.Drawing.Point(709, 5)
        Me.Klawisz_Zmien_harmonogram.Name = "Klawisz_Zmien_harmonogram"
        Me.Klawisz_Zmien_harmonogram.Size = New System.Drawing.Size(100, 28)
        Me.Klawisz_Zmien_harmonogram.TabIndex = 174
        Me.Klawisz_Zmien_harmonogram.Text = "Zmień"
        Me.Klawisz_Zmien_harmonogram.UseVisualStyleBackColor = True
        '
        'Klawisz_Zapisz_Harmonogram
        '
        Me.Klawisz_Zapisz_Harmonogram.Location = New System.Drawing.Point(505, 5)
        Me.Klawisz_Zapisz_Harmonogram.Name = "Klawisz_Zapisz_Harmonogram"
        Me.Klawisz_Zapisz_Harmonogram.Size = New System.Drawing.Size(100, 28)
        Me.Klawisz_Zapisz_Harmonogram.TabIndex = 160
        Me.Klawisz_Zapisz_Harmonogram.Text = "Zapisz"
        Me.Klawisz_Zapisz_Harmonogram.UseVisualStyleBackColor = True
        '
        'cboRok
        '
        Me.cboRok.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboRok.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.cboRok.FormattingEnabled = True
        Me.cboRok.Location = New System.Drawing.Point(162, 45)
        Me.cboRok.Name = "cboRok"
        Me.cboRok.Size = New System.Drawing.Size(87, 22)
        Me.cboRok.TabIndex = 159
        '
        'TabelaHarmonogram
        '
        Me.TabelaHarmonogram.AllowUserToAddRows = False
        Me.TabelaHarmonogram.AllowUserToDeleteRows = False
        Me.TabelaHarmonogram.AllowUserToResizeColumns = False
        Me.TabelaHarmonogram.AllowUserToResizeRows = False
        Me.TabelaHarmonogram.BackgroundColor = System.Drawing.SystemColors.Control
        Me.TabelaHarmonogram.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle16.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TabelaHarmonogram.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle16
        Me.TabelaHarmonogram.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TabelaHarmonogram.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.H_Data, Me.H_Dz_tyg, Me.H_RozpT, Me.H_Rozp, Me.H_RozpN, Me.H_ZakN, Me.H_Zak, Me.H_ZakT, Me.H_Nomin, Me.H_Niedziele, Me.H_Dodatkowe, Me.H_Nocne, Me.H_Dyzur, Me.H_Nadl, Me.H_Nadl50, Me.H_Nadl100})
        Me.TabelaHarmonogram.Location = New System.Drawing.Point(157, 84)
        Me.TabelaHarmonogram.MultiSelect = False
        Me.TabelaHarmonogram.Name = "TabelaHarmonogram"
        Me.TabelaHarmonogram.RowHeadersVisible = False
        Me.TabelaHarmonogram.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.TabelaHarmonogram.RowTemplate.Height = 18
        Me.TabelaHarmonogram.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TabelaHarmonogram.ShowCellToolTips = False
        Me.TabelaHarmonogram.Size = New System.Drawing.Size(856, 595)
        Me.TabelaHarmonogram.TabIndex = 164
        '
        'H_Data
        '
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.Color.Black
        Me.H_Data.DefaultCellStyle = DataGridViewCellStyle17
        Me.H_Data.Frozen = True
        Me.H_Data.HeaderText = "Data"
        Me.H_Data.MaxInputLength = 10
        Me.H_Data.Name = "H_Data"
        Me.H_Data.ReadOnly = True
        Me.H_Data.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.H_Data.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.H_Data.Width = 75
        '
        'H_Dz_tyg
        '
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.Color.Black
        Me.H_Dz_tyg.DefaultCellStyle = DataGridViewCellStyle18
        Me.H_Dz_tyg.Frozen = True
        Me.H_Dz_tyg.HeaderText = "Dzień tyg"
        Me.H_Dz_tyg.MaxInputLength = 2
        Me.H_Dz_tyg.Name = "H_Dz_tyg"
        Me.H_Dz_tyg.ReadOnly = True
        Me.H_Dz_tyg.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.H_Dz_tyg.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.H_Dz_tyg.Width = 35
        '
        'H_RozpT
        '
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.H_RozpT.DefaultCellStyle = DataGridViewCellStyle19
        Me.H_RozpT.HeaderText = "Tolerancja  przed"
        Me.H_RozpT.MaxInputLength = 5
        Me.H_RozpT.Name = "H_RozpT"
        Me.H_RozpT.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.H_RozpT.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.H_RozpT.Width = 60
        '
        'H_Rozp
        '
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle20.NullValue = Nothing
        DataGridViewCellStyle20.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle20.SelectionForeColor = System.Drawing.Color.Black
        Me.H_Rozp.DefaultCellStyle = DataGridViewCellStyle20
        Me.H_Rozp.HeaderText = "Rozpocz pracy"
        Me.H_Rozp.MaxInputLength = 5
        Me.H_Rozp.Name = "H_Rozp"
        Me.H_Rozp.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.H_Rozp.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.H_Rozp.Width = 60
        '
        'H_RozpN
        '
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.H_RozpN.DefaultCellStyle = DataGridViewCellStyle21
        Me.H_RozpN.HeaderText = "N"
        Me.H_RozpN.MaxInputLength = 1
        Me.H_RozpN.Name = "H_RozpN"
        Me.H_RozpN.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.H_RozpN.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.H_RozpN.Width = 20
        '
        'H_ZakN
        '
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.H_ZakN.DefaultCellStyle = DataGridViewCellStyle22
        Me.H_ZakN.HeaderText = "N"
        Me.H_ZakN.MaxInputLength = 1
        Me.H_ZakN.Name = "H_ZakN"
        Me.H_ZakN.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.H_ZakN.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.H_ZakN.Width = 20
        '
        'H_Zak
        '
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.H_Zak.DefaultCellStyle = DataGridViewCellStyle23
        Me.H_Zak.HeaderText = "Zakończ pracy"
        Me.H_Zak.MaxInputLength = 5
        Me.H_Zak.Name = "H_Zak"
        Me.H_Zak.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.H_Zak.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.H_Zak.Width = 60
        '
        'H_ZakT
        '
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.H_ZakT.DefaultCellStyle = DataGridViewCellStyle27
        Me.H_ZakT.HeaderText = "Tolerancja po"
        Me.H_ZakT.MaxInputLength = 5
        Me.H_ZakT.Name = "H_ZakT"
        Me.H_ZakT.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.H_ZakT.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.H_ZakT.Width = 60
        '
        'H_Nomin
        '
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.H_Nomin.DefaultCellStyle = DataGridViewCellStyle28
        Me.H_Nomin.HeaderText = "Nominalny"
        Me.H_Nomin.MaxInputLength = 5
        Me.H_Nomin.Name = "H_Nomin"
        Me.H_Nomin.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.H_Nomin.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.H_Nomin.Width = 60
        '
        'H_Niedziele
        '
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.H_Niedziele.DefaultCellStyle = DataGridViewCellStyle29
        Me.H_Niedziele.HeaderText = "Niedziele Święta"
        Me.H_Niedziele.MaxInputLength = 5
        Me.H_Niedziele.Name = "H_Niedziele"
        Me.H_Niedziele.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.H_Niedziele.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.H_Niedziele.Width = 60
        '
        'H_Dodatkowe
        '
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.H_Dodatkowe.DefaultCellStyle = DataGridViewCellStyle30
        Me.H_Dodatkowe.HeaderText = "Dodatkowe wolne"
        Me.H_Dodatkowe.MaxInputLength = 5
        Me.H_Dodatkowe.Name = "H_Dodatkowe"
        Me.H_Dodatkowe.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.H_Dodatkowe.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.H_Dodatkowe.Width = 60
        '
        'H_Nocne
        '
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.H_Nocne.DefaultCellStyle = DataGridViewCellStyle31
        Me.H_Nocne.HeaderText = "W porze nocnej"
        Me.H_Nocne.MaxInputLength = 5
        Me.H_Nocne.Name = "H_Nocne"
        Me.H_Nocne.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.H_Nocne.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.H_Nocne.Width = 60
        '
        'H_Dyzur
        '
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.H_Dyzur.DefaultCellStyle = DataGridViewCellStyle32
        Me.H_Dyzur.HeaderText = "Na dyżurze"
        Me.H_Dyzur.MaxInputLength = 5
        Me.H_Dyzur.Name = "H_Dyzur"
        Me.H_Dyzur.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.H_Dyzur.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.H_Dyzur.Width = 60
        '
        'H_Nadl
        '
        DataGridViewCellStyle38.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.H_Nadl.DefaultCellStyle = DataGridViewCellStyle38
        Me.H_Nadl.HeaderText = "Nadl"
        Me.H_Nadl.MaxInputLength = 5
        Me.H_Nadl.Name = "H_Nadl"
        Me.H_Nadl.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.H_Nadl.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.H_Nadl.Width = 55
        '
        'H_Nadl50
        '
        DataGridViewCellStyle39.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.H_Nadl50.DefaultCellStyle = DataGridViewCellStyle39
        Me.H_Nadl50.HeaderText = "Nadl 50%"
        Me.H_Nadl50.MaxInputLength = 5
        Me.H_Nadl50.Name = "H_Nadl50"
        Me.H_Nadl50.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.H_Nadl50.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.H_Nadl50.Width = 55
        '
        'H_Nadl100
        '
        DataGridViewCellStyle40.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.H_Nadl100.DefaultCellStyle = DataGridViewCellStyle40
        Me.H_Nadl100.HeaderText = "Nadl 100%"
        Me.H_Nadl100.MaxInputLength = 5
        Me.H_Nadl100.Name = "H_Nadl100"
        Me.H_Nadl100.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.H_Nadl100.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.H_Nadl100.Width = 55
        '
        'Szablony
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1356, 798)
        Me.Controls.Add(Me.Zakladki)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Szablony"
        Me.Text = "Szablony"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Zakladki.ResumeLayout(False)
        Me.tab_Szablony.ResumeLayout(False)
        Me.frmRodzajSzablonu.ResumeLayout(False)
        Me.frmRodzajSzablonu.PerformLayout()
        Me.frmPrzyklad.ResumeLayout(False)
        Me.frmPrzyklad.PerformLayout()
        Me.frmNazwaSzablonu.ResumeLayout(False)
        Me.frmNazwaSzablonu.PerformLayout()
        CType(Me.TabelaNazwySzablonow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabelaSzablon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_Harmonogramy.ResumeLayout(False)
        Me.tab_Harmonogramy.PerformLayout()
        CType(Me.TabelaNazwyHarmonogramow, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmNazwaHarmonogramu.ResumeLayout(False)
        Me.frmNazwaHarmonogramu.PerformLayout()
        CType(Me.TabelaHarmonogram, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
