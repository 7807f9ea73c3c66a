Namespace RCP
Partial Class Drukowanie_karty
    Inherits System.Windows.Forms.Form

    'UWAGA: następująca procedura jest wymagana przez Projektanta formularzy systemu Windows
    'Możesz to modyfikować, używając Projektanta formularzy systemu Windows.  
    'Nie należy tego modyfikować w edytorze kodu.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Drukowanie_karty))
        Me.TextStyl = New System.Windows.Forms.TextBox
        Me.Klawisz_Koniec = New System.Windows.Forms.Button
        Me.K12 = New System.Windows.Forms.Button
        Me.K11 = New System.Windows.Forms.Button
        Me.TextSize = New System.Windows.Forms.TextBox
        Me.K13 = New System.Windows.Forms.Button
        Me.TextFont = New System.Windows.Forms.TextBox
        Me.K15 = New System.Windows.Forms.Button
        Me.K14 = New System.Windows.Forms.Button
        Me.Klawisz_Tekst_Czcionka = New System.Windows.Forms.Button
        Me.T16 = New System.Windows.Forms.TextBox
        Me.TextY = New System.Windows.Forms.TextBox
        Me.TextX = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.T15 = New System.Windows.Forms.TextBox
        Me.T14 = New System.Windows.Forms.TextBox
        Me.Karta_tlo = New System.Windows.Forms.PictureBox
        Me.frmTekst = New System.Windows.Forms.GroupBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Klawisz_Teksty_Zapisz = New System.Windows.Forms.Button
        Me.K16 = New System.Windows.Forms.Button
        Me.T13 = New System.Windows.Forms.TextBox
        Me.T11 = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Karta_pionowa = New System.Windows.Forms.RadioButton
        Me.Karta_pozioma = New System.Windows.Forms.RadioButton
        Me.T12 = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.DaneFont = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.DaneY = New System.Windows.Forms.TextBox
        Me.DaneX = New System.Windows.Forms.TextBox
        Me.Klawisz_Dane_Czcionka = New System.Windows.Forms.Button
        Me.frmDane = New System.Windows.Forms.GroupBox
        Me.DaneStyl = New System.Windows.Forms.TextBox
        Me.DaneSize = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Klawisz_Dane_Zapisz = New System.Windows.Forms.Button
        Me.Label11 = New System.Windows.Forms.Label
        Me.Karta_foto = New System.Windows.Forms.PictureBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.frmZdjecie = New System.Windows.Forms.GroupBox
        Me.ZdjecieY = New System.Windows.Forms.TextBox
        Me.ZdjecieX = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Klawisz_Zdjecie_Zapisz = New System.Windows.Forms.Button
        Me.K10 = New System.Windows.Forms.Button
        Me.K9 = New System.Windows.Forms.Button
        Me.T8_tekst_staly = New System.Windows.Forms.Label
        Me.T10 = New System.Windows.Forms.TextBox
        Me.T7_tekst_staly = New System.Windows.Forms.Label
        Me.T6_tekst_staly = New System.Windows.Forms.Label
        Me.T5_tekst_staly = New System.Windows.Forms.Label
        Me.T4_tekst_staly = New System.Windows.Forms.Label
        Me.T3_tekst_staly = New System.Windows.Forms.Label
        Me.T2_tekst_staly = New System.Windows.Forms.Label
        Me.T1_tekst_staly = New System.Windows.Forms.Label
        Me.T9 = New System.Windows.Forms.TextBox
        Me.ch_T16_baza = New System.Windows.Forms.CheckBox
        Me.ch_T15_baza = New System.Windows.Forms.CheckBox
        Me.ch_T14_baza = New System.Windows.Forms.CheckBox
        Me.ch_T13_baza = New System.Windows.Forms.CheckBox
        Me.ch_T12_baza = New System.Windows.Forms.CheckBox
        Me.ch_T11_baza = New System.Windows.Forms.CheckBox
        Me.ch_T10_baza = New System.Windows.Forms.CheckBox
        Me.ch_T9_baza = New System.Windows.Forms.CheckBox
        Me.K8 = New System.Windows.Forms.Button
        Me.K7 = New System.Windows.Forms.Button
        Me.K6 = New System.Windows.Forms.Button
        Me.Klawisz_Pobierz_Koniec = New System.Windows.Forms.Button
        Me.K5 = New System.Windows.Forms.Button
        Me.K4 = New System.Windows.Forms.Button
        Me.K3 = New System.Windows.Forms.Button
        Me.T8 = New System.Windows.Forms.TextBox
        Me.T7 = New System.Windows.Forms.TextBox
        Me.Czcionka = New System.Windows.Forms.FontDialog
        Me.Klawisz_Pobierz_Zapisz = New System.Windows.Forms.Button
        Me.Klawisz_obracanie_zdjecia = New System.Windows.Forms.Button
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Klawisz_Zapisz_ustawienia = New System.Windows.Forms.Button
        Me.T6 = New System.Windows.Forms.TextBox
        Me.T5 = New System.Windows.Forms.TextBox
        Me.T4 = New System.Windows.Forms.TextBox
        Me.T3 = New System.Windows.Forms.TextBox
        Me.K2 = New System.Windows.Forms.Button
        Me.T9_tekst_z_bazy = New System.Windows.Forms.Label
        Me.K1 = New System.Windows.Forms.Button
        Me.T2 = New System.Windows.Forms.TextBox
        Me.T1 = New System.Windows.Forms.TextBox
        Me.K0 = New System.Windows.Forms.Button
        Me.ch_T8_staly = New System.Windows.Forms.CheckBox
        Me.ch_T7_staly = New System.Windows.Forms.CheckBox
        Me.ch_T6_staly = New System.Windows.Forms.CheckBox
        Me.Karta_Tylko_tlo = New System.Windows.Forms.RadioButton
        Me.Karta_Wszystko = New System.Windows.Forms.RadioButton
        Me.ch0 = New System.Windows.Forms.CheckBox
        Me.T10_tekst_z_bazy = New System.Windows.Forms.Label
        Me.ch_T2_staly = New System.Windows.Forms.CheckBox
        Me.TabTlo = New System.Windows.Forms.DataGridView
        Me.Tlo = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ch_T5_staly = New System.Windows.Forms.CheckBox
        Me.frmPobierz = New System.Windows.Forms.GroupBox
        Me.ch_T4_staly = New System.Windows.Forms.CheckBox
        Me.ch_T3_staly = New System.Windows.Forms.CheckBox
        Me.ch_T1_staly = New System.Windows.Forms.CheckBox
        Me.T11_tekst_z_bazy = New System.Windows.Forms.Label
        Me.Zdjecie = New System.Windows.Forms.PictureBox
        Me.Klawisz_Pobierz = New System.Windows.Forms.Button
        Me.frmKarta = New System.Windows.Forms.GroupBox
        Me.T16_tekst_z_bazy = New System.Windows.Forms.Label
        Me.T15_tekst_z_bazy = New System.Windows.Forms.Label
        Me.T14_tekst_z_bazy = New System.Windows.Forms.Label
        Me.T13_tekst_z_bazy = New System.Windows.Forms.Label
        Me.T12_tekst_z_bazy = New System.Windows.Forms.Label
        Me.Klawisz_Drukuj = New System.Windows.Forms.Button
        Me.frmTlo = New System.Windows.Forms.GroupBox
        Me.Otworz_zdjecia = New System.Windows.Forms.OpenFileDialog
        Me.PrintDialogKarta = New System.Windows.Forms.PrintDialog
        Me.Pionowa1 = New System.Windows.Forms.Button
        Me.PrintDocumentKarta = New System.Drawing.Printing.PrintDocument
        Me.Pionowo = New System.Windows.Forms.Button
        Me.Pionowa = New System.Windows.Forms.Button
        Me.Label17 = New System.Windows.Forms.Label
        Me.ramka_UWAGA = New System.Windows.Forms.GroupBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        CType(Me.Karta_tlo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmTekst.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.frmDane.SuspendLayout()
        CType(Me.Karta_foto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmZdjecie.SuspendLayout()
        CType(Me.TabTlo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmPobierz.SuspendLayout()
        CType(Me.Zdjecie, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmKarta.SuspendLayout()
        Me.frmTlo.SuspendLayout()
        Me.ramka_UWAGA.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextStyl
        '
        Me.TextStyl.Enabled = False
        Me.TextStyl.Location = New System.Drawing.Point(3, 160)
        Me.TextStyl.Name = "TextStyl"
        Me.TextStyl.Size = New System.Drawing.Size(98, 20)
        Me.TextStyl.TabIndex = 181
        '
        'Klawisz_Koniec
        '
        Me.Klawisz_Koniec.Location = New System.Drawing.Point(910, 7)
        Me.Klawisz_Koniec.Name = "Klawisz_Koniec"
        Me.Klawisz_Koniec.Size = New System.Drawing.Size(109, 37)
        Me.Klawisz_Koniec.TabIndex = 172
        Me.Klawisz_Koniec.Text = "Koniec"
        Me.Klawisz_Koniec.UseVisualStyleBackColor = True
        '
        'K12
        '
        Me.K12.Location = New System.Drawing.Point(417, 564)
        Me.K12.Name = "K12"
        Me.K12.Size = New System.Drawing.Size(27, 21)
        Me.K12.TabIndex = 106
        Me.K12.Text = "?"
        Me.K12.UseVisualStyleBackColor = True
        '
        'K11
        '
        Me.K11.Location = New System.Drawing.Point(417, 530)
        Me.K11.Name = "K11"
        Me.K11.Size = New System.Drawing.Size(27, 21)
        Me.K11.TabIndex = 105
        Me.K11.Text = "?"
        Me.K11.UseVisualStyleBackColor = True
        '
        'TextSize
        '
        Me.TextSize.Enabled = False
        Me.TextSize.Location = New System.Drawing.Point(3, 123)
        Me.TextSize.Name = "TextSize"
        Me.TextSize.Size = New System.Drawing.Size(98, 20)
        Me.TextSize.TabIndex = 180
        '
        'K13
        '
        Me.K13.Location = New System.Drawing.Point(417, 598)
        Me.K13.Name = "K13"
        Me.K13.Size = New System.Drawing.Size(27, 21)
        Me.K13.TabIndex = 107
        Me.K13.Text = "?"
        Me.K13.UseVisualStyleBackColor = True
        '
        'TextFont
        '
        Me.TextFont.Enabled = False
        Me.TextFont.Location = New System.Drawing.Point(3, 87)
        Me.TextFont.Name = "TextFont"
        Me.TextFont.Size = New System.Drawing.Size(98, 20)
        Me.TextFont.TabIndex = 179
        '
        'K15
        '
        Me.K15.Location = New System.Drawing.Point(417, 668)
        Me.K15.Name = "K15"
        Me.K15.Size = New System.Drawing.Size(27, 21)
        Me.K15.TabIndex = 109
        Me.K15.Text = "?"
        Me.K15.UseVisualStyleBackColor = True
        '
        'K14
        '
        Me.K14.Location = New System.Drawing.Point(417, 634)
        Me.K14.Name = "K14"
        Me.K14.Size = New System.Drawing.Size(27, 21)
        Me.K14.TabIndex = 108
        Me.K14.Text = "?"
        Me.K14.UseVisualStyleBackColor = True
        '
        'Klawisz_Tekst_Czcionka
        '
        Me.Klawisz_Tekst_Czcionka.Location = New System.Drawing.Point(3, 195)
        Me.Klawisz_Tekst_Czcionka.Name = "Klawisz_Tekst_Czcionka"
        Me.Klawisz_Tekst_Czcionka.Size = New System.Drawing.Size(97, 23)
        Me.Klawisz_Tekst_Czcionka.TabIndex = 178
        Me.Klawisz_Tekst_Czcionka.Text = "Czcionka"
        Me.Klawisz_Tekst_Czcionka.UseVisualStyleBackColor = True
        '
        'T16
        '
        Me.T16.Enabled = False
        Me.T16.Location = New System.Drawing.Point(222, 702)
        Me.T16.Name = "T16"
        Me.T16.ReadOnly = True
        Me.T16.Size = New System.Drawing.Size(192, 20)
        Me.T16.TabIndex = 104
        '
        'TextY
        '
        Me.TextY.Location = New System.Drawing.Point(51, 48)
        Me.TextY.MaxLength = 5
        Me.TextY.Name = "TextY"
        Me.TextY.Size = New System.Drawing.Size(48, 20)
        Me.TextY.TabIndex = 177
        '
        'TextX
        '
        Me.TextX.Location = New System.Drawing.Point(51, 16)
        Me.TextX.MaxLength = 5
        Me.TextX.Name = "TextX"
        Me.TextX.Size = New System.Drawing.Size(48, 20)
        Me.TextX.TabIndex = 176
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 51)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 13)
        Me.Label4.TabIndex = 175
        Me.Label4.Text = "Y (mm)"
        '
        'T15
        '
        Me.T15.Enabled = False
        Me.T15.Location = New System.Drawing.Point(222, 668)
        Me.T15.Name = "T15"
        Me.T15.ReadOnly = True
        Me.T15.Size = New System.Drawing.Size(192, 20)
        Me.T15.TabIndex = 103
        '
        'T14
        '
        Me.T14.Enabled = False
        Me.T14.Location = New System.Drawing.Point(222, 634)
        Me.T14.Name = "T14"
        Me.T14.ReadOnly = True
        Me.T14.Size = New System.Drawing.Size(192, 20)
        Me.T14.TabIndex = 102
        '
        'Karta_tlo
        '
        Me.Karta_tlo.Location = New System.Drawing.Point(4, 8)
        Me.Karta_tlo.Name = "Karta_tlo"
        Me.Karta_tlo.Size = New System.Drawing.Size(415, 251)
        Me.Karta_tlo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Karta_tlo.TabIndex = 161
        Me.Karta_tlo.TabStop = False
        '
        'frmTekst
        '
        Me.frmTekst.Controls.Add(Me.TextStyl)
        Me.frmTekst.Controls.Add(Me.TextSize)
        Me.frmTekst.Controls.Add(Me.TextFont)
        Me.frmTekst.Controls.Add(Me.Klawisz_Tekst_Czcionka)
        Me.frmTekst.Controls.Add(Me.TextY)
        Me.frmTekst.Controls.Add(Me.TextX)
        Me.frmTekst.Controls.Add(Me.Label4)
        Me.frmTekst.Controls.Add(Me.Label6)
        Me.frmTekst.Controls.Add(Me.Klawisz_Teksty_Zapisz)
        Me.frmTekst.Location = New System.Drawing.Point(910, 141)
        Me.frmTekst.Name = "frmTekst"
        Me.frmTekst.Size = New System.Drawing.Size(109, 267)
        Me.frmTekst.TabIndex = 185
        Me.frmTekst.TabStop = False
        Me.frmTekst.Text = "Tekst stały"
        Me.frmTekst.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 19)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(39, 13)
        Me.Label6.TabIndex = 174
        Me.Label6.Text = "X (mm)"
        '
        'Klawisz_Teksty_Zapisz
        '
        Me.Klawisz_Teksty_Zapisz.Location = New System.Drawing.Point(4, 232)
        Me.Klawisz_Teksty_Zapisz.Name = "Klawisz_Teksty_Zapisz"
        Me.Klawisz_Teksty_Zapisz.Size = New System.Drawing.Size(97, 23)
        Me.Klawisz_Teksty_Zapisz.TabIndex = 0
        Me.Klawisz_Teksty_Zapisz.Text = "Zapisz"
        Me.Klawisz_Teksty_Zapisz.UseVisualStyleBackColor = True
        '
        'K16
        '
        Me.K16.Location = New System.Drawing.Point(417, 702)
        Me.K16.Name = "K16"
        Me.K16.Size = New System.Drawing.Size(27, 21)
        Me.K16.TabIndex = 110
        Me.K16.Text = "?"
        Me.K16.UseVisualStyleBackColor = True
        '
        'T13
        '
        Me.T13.Enabled = False
        Me.T13.Location = New System.Drawing.Point(222, 598)
        Me.T13.Name = "T13"
        Me.T13.ReadOnly = True
        Me.T13.Size = New System.Drawing.Size(192, 20)
        Me.T13.TabIndex = 101
        '
        'T11
        '
        Me.T11.Enabled = False
        Me.T11.Location = New System.Drawing.Point(222, 530)
        Me.T11.Name = "T11"
        Me.T11.ReadOnly = True
        Me.T11.Size = New System.Drawing.Size(192, 20)
        Me.T11.TabIndex = 99
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Karta_pionowa)
        Me.GroupBox1.Controls.Add(Me.Karta_pozioma)
        Me.GroupBox1.Location = New System.Drawing.Point(2, 7)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(140, 69)
        Me.GroupBox1.TabIndex = 183
        Me.GroupBox1.TabStop = False
        '
        'Karta_pionowa
        '
        Me.Karta_pionowa.AutoSize = True
        Me.Karta_pionowa.Location = New System.Drawing.Point(18, 43)
        Me.Karta_pionowa.Name = "Karta_pionowa"
        Me.Karta_pionowa.Size = New System.Drawing.Size(65, 17)
        Me.Karta_pionowa.TabIndex = 68
        Me.Karta_pionowa.Text = "pionowa"
        Me.Karta_pionowa.UseVisualStyleBackColor = True
        '
        'Karta_pozioma
        '
        Me.Karta_pozioma.AutoSize = True
        Me.Karta_pozioma.Checked = True
        Me.Karta_pozioma.Location = New System.Drawing.Point(18, 16)
        Me.Karta_pozioma.Name = "Karta_pozioma"
        Me.Karta_pozioma.Size = New System.Drawing.Size(64, 17)
        Me.Karta_pozioma.TabIndex = 67
        Me.Karta_pozioma.TabStop = True
        Me.Karta_pozioma.Text = "pozioma"
        Me.Karta_pozioma.UseVisualStyleBackColor = True
        '
        'T12
        '
        Me.T12.Enabled = False
        Me.T12.Location = New System.Drawing.Point(222, 564)
        Me.T12.Name = "T12"
        Me.T12.ReadOnly = True
        Me.T12.Size = New System.Drawing.Size(192, 20)
        Me.T12.TabIndex = 100
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(159, 705)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(37, 13)
        Me.Label16.TabIndex = 182
        Me.Label16.Text = "Uwagi"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(160, 637)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(41, 13)
        Me.Label14.TabIndex = 180
        Me.Label14.Text = "Ważna"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(160, 671)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(26, 13)
        Me.Label15.TabIndex = 181
        Me.Label15.Text = "Kod"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(159, 602)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(32, 13)
        Me.Label13.TabIndex = 179
        Me.Label13.Text = "Karta"
        '
        'DaneFont
        '
        Me.DaneFont.Enabled = False
        Me.DaneFont.Location = New System.Drawing.Point(4, 118)
        Me.DaneFont.Name = "DaneFont"
        Me.DaneFont.Size = New System.Drawing.Size(95, 20)
        Me.DaneFont.TabIndex = 180
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(159, 567)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(62, 13)
        Me.Label12.TabIndex = 178
        Me.Label12.Text = "Stanowisko"
        '
        'DaneY
        '
        Me.DaneY.Location = New System.Drawing.Point(51, 48)
        Me.DaneY.MaxLength = 5
        Me.DaneY.Name = "DaneY"
        Me.DaneY.Size = New System.Drawing.Size(48, 20)
        Me.DaneY.TabIndex = 177
        '
        'DaneX
        '
        Me.DaneX.Location = New System.Drawing.Point(51, 16)
        Me.DaneX.MaxLength = 5
        Me.DaneX.Name = "DaneX"
        Me.DaneX.Size = New System.Drawing.Size(48, 20)
        Me.DaneX.TabIndex = 176
        '
        'Klawisz_Dane_Czcionka
        '
        Me.Klawisz_Dane_Czcionka.Location = New System.Drawing.Point(4, 216)
        Me.Klawisz_Dane_Czcionka.Name = "Klawisz_Dane_Czcionka"
        Me.Klawisz_Dane_Czcionka.Size = New System.Drawing.Size(97, 23)
        Me.Klawisz_Dane_Czcionka.TabIndex = 183
        Me.Klawisz_Dane_Czcionka.Text = "Czcionka"
        Me.Klawisz_Dane_Czcionka.UseVisualStyleBackColor = True
        '
        'frmDane
        '
        Me.frmDane.Controls.Add(Me.Klawisz_Dane_Czcionka)
        Me.frmDane.Controls.Add(Me.DaneStyl)
        Me.frmDane.Controls.Add(Me.DaneSize)
        Me.frmDane.Controls.Add(Me.DaneFont)
        Me.frmDane.Controls.Add(Me.DaneY)
        Me.frmDane.Controls.Add(Me.DaneX)
        Me.frmDane.Controls.Add(Me.Label7)
        Me.frmDane.Controls.Add(Me.Label8)
        Me.frmDane.Controls.Add(Me.Klawisz_Dane_Zapisz)
        Me.frmDane.Location = New System.Drawing.Point(910, 450)
        Me.frmDane.Name = "frmDane"
        Me.frmDane.Size = New System.Drawing.Size(109, 309)
        Me.frmDane.TabIndex = 186
        Me.frmDane.TabStop = False
        Me.frmDane.Text = "Dane z bazy"
        Me.frmDane.Visible = False
        '
        'DaneStyl
        '
        Me.DaneStyl.Enabled = False
        Me.DaneStyl.Location = New System.Drawing.Point(4, 186)
        Me.DaneStyl.Name = "DaneStyl"
        Me.DaneStyl.Size = New System.Drawing.Size(95, 20)
        Me.DaneStyl.TabIndex = 182
        '
        'DaneSize
        '
        Me.DaneSize.Enabled = False
        Me.DaneSize.Location = New System.Drawing.Point(4, 152)
        Me.DaneSize.Name = "DaneSize"
        Me.DaneSize.Size = New System.Drawing.Size(95, 20)
        Me.DaneSize.TabIndex = 181
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 51)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(39, 13)
        Me.Label7.TabIndex = 175
        Me.Label7.Text = "Y (mm)"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 20)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(39, 13)
        Me.Label8.TabIndex = 174
        Me.Label8.Text = "X (mm)"
        '
        'Klawisz_Dane_Zapisz
        '
        Me.Klawisz_Dane_Zapisz.Location = New System.Drawing.Point(4, 256)
        Me.Klawisz_Dane_Zapisz.Name = "Klawisz_Dane_Zapisz"
        Me.Klawisz_Dane_Zapisz.Size = New System.Drawing.Size(97, 23)
        Me.Klawisz_Dane_Zapisz.TabIndex = 0
        Me.Klawisz_Dane_Zapisz.Text = "Zapisz"
        Me.Klawisz_Dane_Zapisz.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(159, 534)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(32, 13)
        Me.Label11.TabIndex = 177
        Me.Label11.Text = "Dział"
        '
        'Karta_foto
        '
        Me.Karta_foto.Location = New System.Drawing.Point(267, 52)
        Me.Karta_foto.Name = "Karta_foto"
        Me.Karta_foto.Size = New System.Drawing.Size(127, 169)
        Me.Karta_foto.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Karta_foto.TabIndex = 162
        Me.Karta_foto.TabStop = False
        Me.Karta_foto.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(159, 499)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(26, 13)
        Me.Label10.TabIndex = 176
        Me.Label10.Text = "Imię"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(159, 465)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(53, 13)
        Me.Label9.TabIndex = 175
        Me.Label9.Text = "Nazwisko"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label2.Location = New System.Drawing.Point(163, 431)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(153, 14)
        Me.Label2.TabIndex = 168
        Me.Label2.Text = "Dane pobierane z bazy"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Label1.Location = New System.Drawing.Point(163, 116)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 14)
        Me.Label1.TabIndex = 167
        Me.Label1.Text = "Teksty stałe"
        '
        'frmZdjecie
        '
        Me.frmZdjecie.Controls.Add(Me.ZdjecieY)
        Me.frmZdjecie.Controls.Add(Me.ZdjecieX)
        Me.frmZdjecie.Controls.Add(Me.Label5)
        Me.frmZdjecie.Controls.Add(Me.Label3)
        Me.frmZdjecie.Controls.Add(Me.Klawisz_Zdjecie_Zapisz)
        Me.frmZdjecie.Location = New System.Drawing.Point(283, 9)
        Me.frmZdjecie.Name = "frmZdjecie"
        Me.frmZdjecie.Size = New System.Drawing.Size(109, 122)
        Me.frmZdjecie.TabIndex = 167
        Me.frmZdjecie.TabStop = False
        Me.frmZdjecie.Text = "Zdjęcie"
        Me.frmZdjecie.Visible = False
        '
        'ZdjecieY
        '
        Me.ZdjecieY.Location = New System.Drawing.Point(49, 50)
        Me.ZdjecieY.MaxLength = 5
        Me.ZdjecieY.Name = "ZdjecieY"
        Me.ZdjecieY.Size = New System.Drawing.Size(48, 20)
        Me.ZdjecieY.TabIndex = 173
        '
        'ZdjecieX
        '
        Me.ZdjecieX.Location = New System.Drawing.Point(49, 18)
        Me.ZdjecieX.MaxLength = 5
        Me.ZdjecieX.Name = "ZdjecieX"
        Me.ZdjecieX.Size = New System.Drawing.Size(48, 20)
        Me.ZdjecieX.TabIndex = 172
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(4, 53)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(39, 13)
        Me.Label5.TabIndex = 171
        Me.Label5.Text = "Y (mm)"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(4, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 13)
        Me.Label3.TabIndex = 170
        Me.Label3.Text = "X (mm)"
        '
        'Klawisz_Zdjecie_Zapisz
        '
        Me.Klawisz_Zdjecie_Zapisz.Location = New System.Drawing.Point(4, 90)
        Me.Klawisz_Zdjecie_Zapisz.Name = "Klawisz_Zdjecie_Zapisz"
        Me.Klawisz_Zdjecie_Zapisz.Size = New System.Drawing.Size(97, 23)
        Me.Klawisz_Zdjecie_Zapisz.TabIndex = 169
        Me.Klawisz_Zdjecie_Zapisz.Text = "Zapisz"
        Me.Klawisz_Zdjecie_Zapisz.UseVisualStyleBackColor = True
        '
        'K10
        '
        Me.K10.Location = New System.Drawing.Point(417, 496)
        Me.K10.Name = "K10"
        Me.K10.Size = New System.Drawing.Size(27, 21)
        Me.K10.TabIndex = 98
        Me.K10.Text = "?"
        Me.K10.UseVisualStyleBackColor = True
        '
        'K9
        '
        Me.K9.Location = New System.Drawing.Point(417, 462)
        Me.K9.Name = "K9"
        Me.K9.Size = New System.Drawing.Size(27, 21)
        Me.K9.TabIndex = 97
        Me.K9.Text = "?"
        Me.K9.UseVisualStyleBackColor = True
        '
        'T8_tekst_staly
        '
        Me.T8_tekst_staly.AutoSize = True
        Me.T8_tekst_staly.Location = New System.Drawing.Point(12, 122)
        Me.T8_tekst_staly.Name = "T8_tekst_staly"
        Me.T8_tekst_staly.Size = New System.Drawing.Size(76, 13)
        Me.T8_tekst_staly.TabIndex = 174
        Me.T8_tekst_staly.Text = "T8_tekst_staly"
        Me.T8_tekst_staly.Visible = False
        '
        'T10
        '
        Me.T10.Enabled = False
        Me.T10.Location = New System.Drawing.Point(222, 496)
        Me.T10.MaxLength = 20
        Me.T10.Name = "T10"
        Me.T10.ReadOnly = True
        Me.T10.Size = New System.Drawing.Size(192, 20)
        Me.T10.TabIndex = 96
        '
        'T7_tekst_staly
        '
        Me.T7_tekst_staly.AutoSize = True
        Me.T7_tekst_staly.Location = New System.Drawing.Point(12, 107)
        Me.T7_tekst_staly.Name = "T7_tekst_staly"
        Me.T7_tekst_staly.Size = New System.Drawing.Size(76, 13)
        Me.T7_tekst_staly.TabIndex = 173
        Me.T7_tekst_staly.Text = "T7_tekst_staly"
        Me.T7_tekst_staly.Visible = False
        '
        'T6_tekst_staly
        '
        Me.T6_tekst_staly.AutoSize = True
        Me.T6_tekst_staly.Location = New System.Drawing.Point(11, 92)
        Me.T6_tekst_staly.Name = "T6_tekst_staly"
        Me.T6_tekst_staly.Size = New System.Drawing.Size(76, 13)
        Me.T6_tekst_staly.TabIndex = 172
        Me.T6_tekst_staly.Text = "T6_tekst_staly"
        Me.T6_tekst_staly.Visible = False
        '
        'T5_tekst_staly
        '
        Me.T5_tekst_staly.AutoSize = True
        Me.T5_tekst_staly.Location = New System.Drawing.Point(11, 77)
        Me.T5_tekst_staly.Name = "T5_tekst_staly"
        Me.T5_tekst_staly.Size = New System.Drawing.Size(76, 13)
        Me.T5_tekst_staly.TabIndex = 171
        Me.T5_tekst_staly.Text = "T5_tekst_staly"
        Me.T5_tekst_staly.Visible = False
        '
        'T4_tekst_staly
        '
        Me.T4_tekst_staly.AutoSize = True
        Me.T4_tekst_staly.Location = New System.Drawing.Point(11, 62)
        Me.T4_tekst_staly.Name = "T4_tekst_staly"
        Me.T4_tekst_staly.Size = New System.Drawing.Size(76, 13)
        Me.T4_tekst_staly.TabIndex = 170
        Me.T4_tekst_staly.Text = "T4_tekst_staly"
        Me.T4_tekst_staly.Visible = False
        '
        'T3_tekst_staly
        '
        Me.T3_tekst_staly.AutoSize = True
        Me.T3_tekst_staly.Location = New System.Drawing.Point(11, 47)
        Me.T3_tekst_staly.Name = "T3_tekst_staly"
        Me.T3_tekst_staly.Size = New System.Drawing.Size(76, 13)
        Me.T3_tekst_staly.TabIndex = 169
        Me.T3_tekst_staly.Text = "T3_tekst_staly"
        Me.T3_tekst_staly.Visible = False
        '
        'T2_tekst_staly
        '
        Me.T2_tekst_staly.AutoSize = True
        Me.T2_tekst_staly.Location = New System.Drawing.Point(11, 32)
        Me.T2_tekst_staly.Name = "T2_tekst_staly"
        Me.T2_tekst_staly.Size = New System.Drawing.Size(76, 13)
        Me.T2_tekst_staly.TabIndex = 168
        Me.T2_tekst_staly.Text = "T2_tekst_staly"
        Me.T2_tekst_staly.Visible = False
        '
        'T1_tekst_staly
        '
        Me.T1_tekst_staly.AutoSize = True
        Me.T1_tekst_staly.BackColor = System.Drawing.Color.White
        Me.T1_tekst_staly.Location = New System.Drawing.Point(11, 17)
        Me.T1_tekst_staly.Name = "T1_tekst_staly"
        Me.T1_tekst_staly.Size = New System.Drawing.Size(76, 13)
        Me.T1_tekst_staly.TabIndex = 167
        Me.T1_tekst_staly.Text = "T1_tekst_staly"
        Me.T1_tekst_staly.Visible = False
        '
        'T9
        '
        Me.T9.Enabled = False
        Me.T9.Location = New System.Drawing.Point(222, 462)
        Me.T9.MaxLength = 40
        Me.T9.Name = "T9"
        Me.T9.ReadOnly = True
        Me.T9.Size = New System.Drawing.Size(192, 20)
        Me.T9.TabIndex = 95
        '
        'ch_T16_baza
        '
        Me.ch_T16_baza.AutoSize = True
        Me.ch_T16_baza.Location = New System.Drawing.Point(146, 705)
        Me.ch_T16_baza.Name = "ch_T16_baza"
        Me.ch_T16_baza.Size = New System.Drawing.Size(15, 14)
        Me.ch_T16_baza.TabIndex = 94
        Me.ch_T16_baza.UseVisualStyleBackColor = True
        '
        'ch_T15_baza
        '
        Me.ch_T15_baza.AutoSize = True
        Me.ch_T15_baza.Location = New System.Drawing.Point(146, 671)
        Me.ch_T15_baza.Name = "ch_T15_baza"
        Me.ch_T15_baza.Size = New System.Drawing.Size(15, 14)
        Me.ch_T15_baza.TabIndex = 93
        Me.ch_T15_baza.UseVisualStyleBackColor = True
        '
        'ch_T14_baza
        '
        Me.ch_T14_baza.AutoSize = True
        Me.ch_T14_baza.Location = New System.Drawing.Point(146, 637)
        Me.ch_T14_baza.Name = "ch_T14_baza"
        Me.ch_T14_baza.Size = New System.Drawing.Size(15, 14)
        Me.ch_T14_baza.TabIndex = 92
        Me.ch_T14_baza.UseVisualStyleBackColor = True
        '
        'ch_T13_baza
        '
        Me.ch_T13_baza.AutoSize = True
        Me.ch_T13_baza.Location = New System.Drawing.Point(146, 601)
        Me.ch_T13_baza.Name = "ch_T13_baza"
        Me.ch_T13_baza.Size = New System.Drawing.Size(15, 14)
        Me.ch_T13_baza.TabIndex = 91
        Me.ch_T13_baza.UseVisualStyleBackColor = True
        '
        'ch_T12_baza
        '
        Me.ch_T12_baza.AutoSize = True
        Me.ch_T12_baza.Location = New System.Drawing.Point(146, 567)
        Me.ch_T12_baza.Name = "ch_T12_baza"
        Me.ch_T12_baza.Size = New System.Drawing.Size(15, 14)
        Me.ch_T12_baza.TabIndex = 90
        Me.ch_T12_baza.UseVisualStyleBackColor = True
        '
        'ch_T11_baza
        '
        Me.ch_T11_baza.AutoSize = True
        Me.ch_T11_baza.Location = New System.Drawing.Point(146, 533)
        Me.ch_T11_baza.Name = "ch_T11_baza"
        Me.ch_T11_baza.Size = New System.Drawing.Size(15, 14)
        Me.ch_T11_baza.TabIndex = 89
        Me.ch_T11_baza.UseVisualStyleBackColor = True
        '
        'ch_T10_baza
        '
        Me.ch_T10_baza.AutoSize = True
        Me.ch_T10_baza.Location = New System.Drawing.Point(146, 499)
        Me.ch_T10_baza.Name = "ch_T10_baza"
        Me.ch_T10_baza.Size = New System.Drawing.Size(15, 14)
        Me.ch_T10_baza.TabIndex = 88
        Me.ch_T10_baza.UseVisualStyleBackColor = True
        '
        'ch_T9_baza
        '
        Me.ch_T9_baza.AutoSize = True
        Me.ch_T9_baza.Location = New System.Drawing.Point(146, 465)
        Me.ch_T9_baza.Name = "ch_T9_baza"
        Me.ch_T9_baza.Size = New System.Drawing.Size(15, 14)
        Me.ch_T9_baza.TabIndex = 87
        Me.ch_T9_baza.UseVisualStyleBackColor = True
        '
        'K8
        '
        Me.K8.Location = New System.Drawing.Point(417, 375)
        Me.K8.Name = "K8"
        Me.K8.Size = New System.Drawing.Size(27, 21)
        Me.K8.TabIndex = 86
        Me.K8.Text = "?"
        Me.K8.UseVisualStyleBackColor = True
        '
        'K7
        '
        Me.K7.Location = New System.Drawing.Point(417, 341)
        Me.K7.Name = "K7"
        Me.K7.Size = New System.Drawing.Size(27, 21)
        Me.K7.TabIndex = 85
        Me.K7.Text = "?"
        Me.K7.UseVisualStyleBackColor = True
        '
        'K6
        '
        Me.K6.Location = New System.Drawing.Point(417, 307)
        Me.K6.Name = "K6"
        Me.K6.Size = New System.Drawing.Size(27, 21)
        Me.K6.TabIndex = 84
        Me.K6.Text = "?"
        Me.K6.UseVisualStyleBackColor = True
        '
        'Klawisz_Pobierz_Koniec
        '
        Me.Klawisz_Pobierz_Koniec.Location = New System.Drawing.Point(10, 76)
        Me.Klawisz_Pobierz_Koniec.Name = "Klawisz_Pobierz_Koniec"
        Me.Klawisz_Pobierz_Koniec.Size = New System.Drawing.Size(150, 30)
        Me.Klawisz_Pobierz_Koniec.TabIndex = 162
        Me.Klawisz_Pobierz_Koniec.Text = "Anuluj"
        Me.Klawisz_Pobierz_Koniec.UseVisualStyleBackColor = True
        '
        'K5
        '
        Me.K5.Location = New System.Drawing.Point(417, 273)
        Me.K5.Name = "K5"
        Me.K5.Size = New System.Drawing.Size(27, 21)
        Me.K5.TabIndex = 83
        Me.K5.Text = "?"
        Me.K5.UseVisualStyleBackColor = True
        '
        'K4
        '
        Me.K4.Location = New System.Drawing.Point(417, 239)
        Me.K4.Name = "K4"
        Me.K4.Size = New System.Drawing.Size(27, 21)
        Me.K4.TabIndex = 82
        Me.K4.Text = "?"
        Me.K4.UseVisualStyleBackColor = True
        '
        'K3
        '
        Me.K3.Location = New System.Drawing.Point(417, 205)
        Me.K3.Name = "K3"
        Me.K3.Size = New System.Drawing.Size(27, 21)
        Me.K3.TabIndex = 81
        Me.K3.Text = "?"
        Me.K3.UseVisualStyleBackColor = True
        '
        'T8
        '
        Me.T8.Enabled = False
        Me.T8.Location = New System.Drawing.Point(166, 375)
        Me.T8.MaxLength = 50
        Me.T8.Name = "T8"
        Me.T8.ReadOnly = True
        Me.T8.Size = New System.Drawing.Size(248, 20)
        Me.T8.TabIndex = 80
        '
        'T7
        '
        Me.T7.Enabled = False
        Me.T7.Location = New System.Drawing.Point(166, 341)
        Me.T7.MaxLength = 50
        Me.T7.Name = "T7"
        Me.T7.ReadOnly = True
        Me.T7.Size = New System.Drawing.Size(248, 20)
        Me.T7.TabIndex = 79
        '
        'Klawisz_Pobierz_Zapisz
        '
        Me.Klawisz_Pobierz_Zapisz.Location = New System.Drawing.Point(10, 43)
        Me.Klawisz_Pobierz_Zapisz.Name = "Klawisz_Pobierz_Zapisz"
        Me.Klawisz_Pobierz_Zapisz.Size = New System.Drawing.Size(150, 30)
        Me.Klawisz_Pobierz_Zapisz.TabIndex = 165
        Me.Klawisz_Pobierz_Zapisz.Text = "Zapisz"
        Me.Klawisz_Pobierz_Zapisz.UseVisualStyleBackColor = True
        '
        'Klawisz_obracanie_zdjecia
        '
        Me.Klawisz_obracanie_zdjecia.Location = New System.Drawing.Point(10, 10)
        Me.Klawisz_obracanie_zdjecia.Name = "Klawisz_obracanie_zdjecia"
        Me.Klawisz_obracanie_zdjecia.Size = New System.Drawing.Size(150, 30)
        Me.Klawisz_obracanie_zdjecia.TabIndex = 163
        Me.Klawisz_obracanie_zdjecia.Text = "Obróć"
        Me.Klawisz_obracanie_zdjecia.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'Klawisz_Zapisz_ustawienia
        '
        Me.Klawisz_Zapisz_ustawienia.Location = New System.Drawing.Point(910, 96)
        Me.Klawisz_Zapisz_ustawienia.Name = "Klawisz_Zapisz_ustawienia"
        Me.Klawisz_Zapisz_ustawienia.Size = New System.Drawing.Size(109, 38)
        Me.Klawisz_Zapisz_ustawienia.TabIndex = 187
        Me.Klawisz_Zapisz_ustawienia.Text = "Zapisz ustawienia"
        Me.Klawisz_Zapisz_ustawienia.UseVisualStyleBackColor = True
        '
        'T6
        '
        Me.T6.Enabled = False
        Me.T6.Location = New System.Drawing.Point(166, 307)
        Me.T6.MaxLength = 50
        Me.T6.Name = "T6"
        Me.T6.ReadOnly = True
        Me.T6.Size = New System.Drawing.Size(248, 20)
        Me.T6.TabIndex = 78
        '
        'T5
        '
        Me.T5.Enabled = False
        Me.T5.Location = New System.Drawing.Point(166, 273)
        Me.T5.MaxLength = 50
        Me.T5.Name = "T5"
        Me.T5.ReadOnly = True
        Me.T5.Size = New System.Drawing.Size(248, 20)
        Me.T5.TabIndex = 77
        '
        'T4
        '
        Me.T4.Enabled = False
        Me.T4.Location = New System.Drawing.Point(166, 239)
        Me.T4.MaxLength = 50
        Me.T4.Name = "T4"
        Me.T4.ReadOnly = True
        Me.T4.Size = New System.Drawing.Size(248, 20)
        Me.T4.TabIndex = 76
        '
        'T3
        '
        Me.T3.Enabled = False
        Me.T3.Location = New System.Drawing.Point(166, 205)
        Me.T3.MaxLength = 50
        Me.T3.Name = "T3"
        Me.T3.ReadOnly = True
        Me.T3.Size = New System.Drawing.Size(248, 20)
        Me.T3.TabIndex = 75
        '
        'K2
        '
        Me.K2.Location = New System.Drawing.Point(417, 171)
        Me.K2.Name = "K2"
        Me.K2.Size = New System.Drawing.Size(27, 21)
        Me.K2.TabIndex = 74
        Me.K2.Text = "?"
        Me.K2.UseVisualStyleBackColor = True
        '
        'T9_tekst_z_bazy
        '
        Me.T9_tekst_z_bazy.AutoSize = True
        Me.T9_tekst_z_bazy.Location = New System.Drawing.Point(12, 137)
        Me.T9_tekst_z_bazy.Name = "T9_tekst_z_bazy"
        Me.T9_tekst_z_bazy.Size = New System.Drawing.Size(88, 13)
        Me.T9_tekst_z_bazy.TabIndex = 175
        Me.T9_tekst_z_bazy.Text = "T9_tekst_z_bazy"
        Me.T9_tekst_z_bazy.Visible = False
        '
        'K1
        '
        Me.K1.Location = New System.Drawing.Point(417, 137)
        Me.K1.Name = "K1"
        Me.K1.Size = New System.Drawing.Size(27, 21)
        Me.K1.TabIndex = 73
        Me.K1.Text = "?"
        Me.K1.UseVisualStyleBackColor = True
        '
        'T2
        '
        Me.T2.Enabled = False
        Me.T2.Location = New System.Drawing.Point(166, 171)
        Me.T2.MaxLength = 50
        Me.T2.Name = "T2"
        Me.T2.ReadOnly = True
        Me.T2.Size = New System.Drawing.Size(248, 20)
        Me.T2.TabIndex = 72
        '
        'T1
        '
        Me.T1.Enabled = False
        Me.T1.Location = New System.Drawing.Point(166, 137)
        Me.T1.MaxLength = 50
        Me.T1.Name = "T1"
        Me.T1.ReadOnly = True
        Me.T1.Size = New System.Drawing.Size(248, 20)
        Me.T1.TabIndex = 71
        '
        'K0
        '
        Me.K0.Location = New System.Drawing.Point(417, 89)
        Me.K0.Name = "K0"
        Me.K0.Size = New System.Drawing.Size(27, 21)
        Me.K0.TabIndex = 70
        Me.K0.Text = "?"
        Me.K0.UseVisualStyleBackColor = True
        '
        'ch_T8_staly
        '
        Me.ch_T8_staly.AutoSize = True
        Me.ch_T8_staly.Location = New System.Drawing.Point(146, 378)
        Me.ch_T8_staly.Name = "ch_T8_staly"
        Me.ch_T8_staly.Size = New System.Drawing.Size(15, 14)
        Me.ch_T8_staly.TabIndex = 69
        Me.ch_T8_staly.UseVisualStyleBackColor = True
        '
        'ch_T7_staly
        '
        Me.ch_T7_staly.AutoSize = True
        Me.ch_T7_staly.Location = New System.Drawing.Point(146, 344)
        Me.ch_T7_staly.Name = "ch_T7_staly"
        Me.ch_T7_staly.Size = New System.Drawing.Size(15, 14)
        Me.ch_T7_staly.TabIndex = 68
        Me.ch_T7_staly.UseVisualStyleBackColor = True
        '
        'ch_T6_staly
        '
        Me.ch_T6_staly.AutoSize = True
        Me.ch_T6_staly.Location = New System.Drawing.Point(146, 310)
        Me.ch_T6_staly.Name = "ch_T6_staly"
        Me.ch_T6_staly.Size = New System.Drawing.Size(15, 14)
        Me.ch_T6_staly.TabIndex = 67
        Me.ch_T6_staly.UseVisualStyleBackColor = True
        '
        'Karta_Tylko_tlo
        '
        Me.Karta_Tylko_tlo.AutoSize = True
        Me.Karta_Tylko_tlo.Location = New System.Drawing.Point(181, 37)
        Me.Karta_Tylko_tlo.Name = "Karta_Tylko_tlo"
        Me.Karta_Tylko_tlo.Size = New System.Drawing.Size(67, 17)
        Me.Karta_Tylko_tlo.TabIndex = 66
        Me.Karta_Tylko_tlo.Text = "Tylko tło"
        Me.Karta_Tylko_tlo.UseVisualStyleBackColor = True
        '
        'Karta_Wszystko
        '
        Me.Karta_Wszystko.AutoSize = True
        Me.Karta_Wszystko.Checked = True
        Me.Karta_Wszystko.Location = New System.Drawing.Point(180, 11)
        Me.Karta_Wszystko.Name = "Karta_Wszystko"
        Me.Karta_Wszystko.Size = New System.Drawing.Size(71, 17)
        Me.Karta_Wszystko.TabIndex = 65
        Me.Karta_Wszystko.TabStop = True
        Me.Karta_Wszystko.Text = "Wszystko"
        Me.Karta_Wszystko.UseVisualStyleBackColor = True
        '
        'ch0
        '
        Me.ch0.AutoSize = True
        Me.ch0.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.ch0.Location = New System.Drawing.Point(146, 89)
        Me.ch0.Name = "ch0"
        Me.ch0.Size = New System.Drawing.Size(71, 18)
        Me.ch0.TabIndex = 63
        Me.ch0.Text = "Zdjecie"
        Me.ch0.UseVisualStyleBackColor = True
        '
        'T10_tekst_z_bazy
        '
        Me.T10_tekst_z_bazy.AutoSize = True
        Me.T10_tekst_z_bazy.Location = New System.Drawing.Point(6, 152)
        Me.T10_tekst_z_bazy.Name = "T10_tekst_z_bazy"
        Me.T10_tekst_z_bazy.Size = New System.Drawing.Size(94, 13)
        Me.T10_tekst_z_bazy.TabIndex = 176
        Me.T10_tekst_z_bazy.Text = "T10_tekst_z_bazy"
        Me.T10_tekst_z_bazy.Visible = False
        '
        'ch_T2_staly
        '
        Me.ch_T2_staly.AutoSize = True
        Me.ch_T2_staly.Location = New System.Drawing.Point(146, 174)
        Me.ch_T2_staly.Name = "ch_T2_staly"
        Me.ch_T2_staly.Size = New System.Drawing.Size(15, 14)
        Me.ch_T2_staly.TabIndex = 5
        Me.ch_T2_staly.UseVisualStyleBackColor = True
        '
        'TabTlo
        '
        Me.TabTlo.AllowUserToAddRows = False
        Me.TabTlo.AllowUserToDeleteRows = False
        Me.TabTlo.AllowUserToResizeColumns = False
        Me.TabTlo.AllowUserToResizeRows = False
        Me.TabTlo.BackgroundColor = System.Drawing.SystemColors.Control
        Me.TabTlo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TabTlo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TabTlo.ColumnHeadersVisible = False
        Me.TabTlo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Tlo})
        Me.TabTlo.Location = New System.Drawing.Point(2, 81)
        Me.TabTlo.MultiSelect = False
        Me.TabTlo.Name = "TabTlo"
        Me.TabTlo.ReadOnly = True
        Me.TabTlo.RowHeadersVisible = False
        Me.TabTlo.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.Color.Black
        Me.TabTlo.RowsDefaultCellStyle = DataGridViewCellStyle8
        Me.TabTlo.RowTemplate.Height = 18
        Me.TabTlo.RowTemplate.ReadOnly = True
        Me.TabTlo.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TabTlo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TabTlo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.TabTlo.Size = New System.Drawing.Size(140, 671)
        Me.TabTlo.TabIndex = 56
        '
        'Tlo
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Tlo.DefaultCellStyle = DataGridViewCellStyle2
        Me.Tlo.HeaderText = "Tlo"
        Me.Tlo.Name = "Tlo"
        Me.Tlo.ReadOnly = True
        Me.Tlo.Width = 150
        '
        'ch_T5_staly
        '
        Me.ch_T5_staly.AutoSize = True
        Me.ch_T5_staly.Location = New System.Drawing.Point(146, 276)
        Me.ch_T5_staly.Name = "ch_T5_staly"
        Me.ch_T5_staly.Size = New System.Drawing.Size(15, 14)
        Me.ch_T5_staly.TabIndex = 8
        Me.ch_T5_staly.UseVisualStyleBackColor = True
        '
        'frmPobierz
        '
        Me.frmPobierz.Controls.Add(Me.Klawisz_Pobierz_Koniec)
        Me.frmPobierz.Controls.Add(Me.Klawisz_Pobierz_Zapisz)
        Me.frmPobierz.Controls.Add(Me.Klawisz_obracanie_zdjecia)
        Me.frmPobierz.Enabled = False
        Me.frmPobierz.Location = New System.Drawing.Point(278, 641)
        Me.frmPobierz.Name = "frmPobierz"
        Me.frmPobierz.Size = New System.Drawing.Size(171, 115)
        Me.frmPobierz.TabIndex = 184
        Me.frmPobierz.TabStop = False
        '
        'ch_T4_staly
        '
        Me.ch_T4_staly.AutoSize = True
        Me.ch_T4_staly.Location = New System.Drawing.Point(146, 241)
        Me.ch_T4_staly.Name = "ch_T4_staly"
        Me.ch_T4_staly.Size = New System.Drawing.Size(15, 14)
        Me.ch_T4_staly.TabIndex = 7
        Me.ch_T4_staly.UseVisualStyleBackColor = True
        '
        'ch_T3_staly
        '
        Me.ch_T3_staly.AutoSize = True
        Me.ch_T3_staly.Location = New System.Drawing.Point(146, 207)
        Me.ch_T3_staly.Name = "ch_T3_staly"
        Me.ch_T3_staly.Size = New System.Drawing.Size(15, 14)
        Me.ch_T3_staly.TabIndex = 6
        Me.ch_T3_staly.UseVisualStyleBackColor = True
        '
        'ch_T1_staly
        '
        Me.ch_T1_staly.AutoSize = True
        Me.ch_T1_staly.Location = New System.Drawing.Point(146, 139)
        Me.ch_T1_staly.Name = "ch_T1_staly"
        Me.ch_T1_staly.Size = New System.Drawing.Size(15, 14)
        Me.ch_T1_staly.TabIndex = 4
        Me.ch_T1_staly.UseVisualStyleBackColor = True
        '
        'T11_tekst_z_bazy
        '
        Me.T11_tekst_z_bazy.AutoSize = True
        Me.T11_tekst_z_bazy.Location = New System.Drawing.Point(6, 167)
        Me.T11_tekst_z_bazy.Name = "T11_tekst_z_bazy"
        Me.T11_tekst_z_bazy.Size = New System.Drawing.Size(94, 13)
        Me.T11_tekst_z_bazy.TabIndex = 177
        Me.T11_tekst_z_bazy.Text = "T11_tekst_z_bazy"
        Me.T11_tekst_z_bazy.Visible = False
        '
        'Zdjecie
        '
        Me.Zdjecie.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Zdjecie.Location = New System.Drawing.Point(278, 374)
        Me.Zdjecie.Name = "Zdjecie"
        Me.Zdjecie.Size = New System.Drawing.Size(174, 232)
        Me.Zdjecie.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Zdjecie.TabIndex = 179
        Me.Zdjecie.TabStop = False
        '
        'Klawisz_Pobierz
        '
        Me.Klawisz_Pobierz.Location = New System.Drawing.Point(288, 611)
        Me.Klawisz_Pobierz.Name = "Klawisz_Pobierz"
        Me.Klawisz_Pobierz.Size = New System.Drawing.Size(150, 30)
        Me.Klawisz_Pobierz.TabIndex = 182
        Me.Klawisz_Pobierz.Text = "Pobierz z pliku"
        Me.Klawisz_Pobierz.UseVisualStyleBackColor = True
        '
        'frmKarta
        '
        Me.frmKarta.BackColor = System.Drawing.Color.White
        Me.frmKarta.Controls.Add(Me.T16_tekst_z_bazy)
        Me.frmKarta.Controls.Add(Me.T15_tekst_z_bazy)
        Me.frmKarta.Controls.Add(Me.T14_tekst_z_bazy)
        Me.frmKarta.Controls.Add(Me.T13_tekst_z_bazy)
        Me.frmKarta.Controls.Add(Me.T12_tekst_z_bazy)
        Me.frmKarta.Controls.Add(Me.T11_tekst_z_bazy)
        Me.frmKarta.Controls.Add(Me.T10_tekst_z_bazy)
        Me.frmKarta.Controls.Add(Me.T9_tekst_z_bazy)
        Me.frmKarta.Controls.Add(Me.T8_tekst_staly)
        Me.frmKarta.Controls.Add(Me.T7_tekst_staly)
        Me.frmKarta.Controls.Add(Me.T6_tekst_staly)
        Me.frmKarta.Controls.Add(Me.T5_tekst_staly)
        Me.frmKarta.Controls.Add(Me.T4_tekst_staly)
        Me.frmKarta.Controls.Add(Me.T3_tekst_staly)
        Me.frmKarta.Controls.Add(Me.T2_tekst_staly)
        Me.frmKarta.Controls.Add(Me.T1_tekst_staly)
        Me.frmKarta.Controls.Add(Me.Karta_foto)
        Me.frmKarta.Controls.Add(Me.Karta_tlo)
        Me.frmKarta.Location = New System.Drawing.Point(0, 0)
        Me.frmKarta.Name = "frmKarta"
        Me.frmKarta.Size = New System.Drawing.Size(427, 270)
        Me.frmKarta.TabIndex = 183
        Me.frmKarta.TabStop = False
        '
        'T16_tekst_z_bazy
        '
        Me.T16_tekst_z_bazy.AutoSize = True
        Me.T16_tekst_z_bazy.Location = New System.Drawing.Point(6, 242)
        Me.T16_tekst_z_bazy.Name = "T16_tekst_z_bazy"
        Me.T16_tekst_z_bazy.Size = New System.Drawing.Size(94, 13)
        Me.T16_tekst_z_bazy.TabIndex = 182
        Me.T16_tekst_z_bazy.Text = "T16_tekst_z_bazy"
        Me.T16_tekst_z_bazy.Visible = False
        '
        'T15_tekst_z_bazy
        '
        Me.T15_tekst_z_bazy.AutoSize = True
        Me.T15_tekst_z_bazy.Location = New System.Drawing.Point(6, 227)
        Me.T15_tekst_z_bazy.Name = "T15_tekst_z_bazy"
        Me.T15_tekst_z_bazy.Size = New System.Drawing.Size(94, 13)
        Me.T15_tekst_z_bazy.TabIndex = 181
        Me.T15_tekst_z_bazy.Text = "T15_tekst_z_bazy"
        Me.T15_tekst_z_bazy.Visible = False
        '
        'T14_tekst_z_bazy
        '
        Me.T14_tekst_z_bazy.AutoSize = True
        Me.T14_tekst_z_bazy.Location = New System.Drawing.Point(7, 212)
        Me.T14_tekst_z_bazy.Name = "T14_tekst_z_bazy"
        Me.T14_tekst_z_bazy.Size = New System.Drawing.Size(94, 13)
        Me.T14_tekst_z_bazy.TabIndex = 180
        Me.T14_tekst_z_bazy.Text = "T14_tekst_z_bazy"
        Me.T14_tekst_z_bazy.Visible = False
        '
        'T13_tekst_z_bazy
        '
        Me.T13_tekst_z_bazy.AutoSize = True
        Me.T13_tekst_z_bazy.Location = New System.Drawing.Point(6, 197)
        Me.T13_tekst_z_bazy.Name = "T13_tekst_z_bazy"
        Me.T13_tekst_z_bazy.Size = New System.Drawing.Size(94, 13)
        Me.T13_tekst_z_bazy.TabIndex = 179
        Me.T13_tekst_z_bazy.Text = "T13_tekst_z_bazy"
        Me.T13_tekst_z_bazy.Visible = False
        '
        'T12_tekst_z_bazy
        '
        Me.T12_tekst_z_bazy.AutoSize = True
        Me.T12_tekst_z_bazy.Location = New System.Drawing.Point(6, 182)
        Me.T12_tekst_z_bazy.Name = "T12_tekst_z_bazy"
        Me.T12_tekst_z_bazy.Size = New System.Drawing.Size(94, 13)
        Me.T12_tekst_z_bazy.TabIndex = 178
        Me.T12_tekst_z_bazy.Text = "T12_tekst_z_bazy"
        Me.T12_tekst_z_bazy.Visible = False
        '
        'Klawisz_Drukuj
        '
        Me.Klawisz_Drukuj.Location = New System.Drawing.Point(910, 50)
        Me.Klawisz_Drukuj.Name = "Klawisz_Drukuj"
        Me.Klawisz_Drukuj.Size = New System.Drawing.Size(109, 38)
        Me.Klawisz_Drukuj.TabIndex = 171
        Me.Klawisz_Drukuj.Text = "Drukuj"
        Me.Klawisz_Drukuj.UseVisualStyleBackColor = True
        '
        'frmTlo
        '
        Me.frmTlo.Controls.Add(Me.GroupBox1)
        Me.frmTlo.Controls.Add(Me.T12)
        Me.frmTlo.Controls.Add(Me.Label16)
        Me.frmTlo.Controls.Add(Me.Label15)
        Me.frmTlo.Controls.Add(Me.Label14)
        Me.frmTlo.Controls.Add(Me.Label13)
        Me.frmTlo.Controls.Add(Me.Label12)
        Me.frmTlo.Controls.Add(Me.Label11)
        Me.frmTlo.Controls.Add(Me.Label10)
        Me.frmTlo.Controls.Add(Me.Label9)
        Me.frmTlo.Controls.Add(Me.Label2)
        Me.frmTlo.Controls.Add(Me.Label1)
        Me.frmTlo.Controls.Add(Me.frmZdjecie)
        Me.frmTlo.Controls.Add(Me.K16)
        Me.frmTlo.Controls.Add(Me.K15)
        Me.frmTlo.Controls.Add(Me.K14)
        Me.frmTlo.Controls.Add(Me.K13)
        Me.frmTlo.Controls.Add(Me.K12)
        Me.frmTlo.Controls.Add(Me.K11)
        Me.frmTlo.Controls.Add(Me.T16)
        Me.frmTlo.Controls.Add(Me.T15)
        Me.frmTlo.Controls.Add(Me.T14)
        Me.frmTlo.Controls.Add(Me.T13)
        Me.frmTlo.Controls.Add(Me.T11)
        Me.frmTlo.Controls.Add(Me.K10)
        Me.frmTlo.Controls.Add(Me.K9)
        Me.frmTlo.Controls.Add(Me.T10)
        Me.frmTlo.Controls.Add(Me.T9)
        Me.frmTlo.Controls.Add(Me.ch_T16_baza)
        Me.frmTlo.Controls.Add(Me.ch_T15_baza)
        Me.frmTlo.Controls.Add(Me.ch_T14_baza)
        Me.frmTlo.Controls.Add(Me.ch_T13_baza)
        Me.frmTlo.Controls.Add(Me.ch_T12_baza)
        Me.frmTlo.Controls.Add(Me.ch_T11_baza)
        Me.frmTlo.Controls.Add(Me.ch_T10_baza)
        Me.frmTlo.Controls.Add(Me.ch_T9_baza)
        Me.frmTlo.Controls.Add(Me.K8)
        Me.frmTlo.Controls.Add(Me.K7)
        Me.frmTlo.Controls.Add(Me.K6)
        Me.frmTlo.Controls.Add(Me.K5)
        Me.frmTlo.Controls.Add(Me.K4)
        Me.frmTlo.Controls.Add(Me.K3)
        Me.frmTlo.Controls.Add(Me.T8)
        Me.frmTlo.Controls.Add(Me.T7)
        Me.frmTlo.Controls.Add(Me.T6)
        Me.frmTlo.Controls.Add(Me.T5)
        Me.frmTlo.Controls.Add(Me.T4)
        Me.frmTlo.Controls.Add(Me.T3)
        Me.frmTlo.Controls.Add(Me.K2)
        Me.frmTlo.Controls.Add(Me.K1)
        Me.frmTlo.Controls.Add(Me.T2)
        Me.frmTlo.Controls.Add(Me.T1)
        Me.frmTlo.Controls.Add(Me.K0)
        Me.frmTlo.Controls.Add(Me.ch_T8_staly)
        Me.frmTlo.Controls.Add(Me.ch_T7_staly)
        Me.frmTlo.Controls.Add(Me.ch_T6_staly)
        Me.frmTlo.Controls.Add(Me.Karta_Tylko_tlo)
        Me.frmTlo.Controls.Add(Me.Karta_Wszystko)
        Me.frmTlo.Controls.Add(Me.ch0)
        Me.frmTlo.Controls.Add(Me.TabTlo)
        Me.frmTlo.Controls.Add(Me.ch_T5_staly)
        Me.frmTlo.Controls.Add(Me.ch_T4_staly)
        Me.frmTlo.Controls.Add(Me.ch_T3_staly)
        Me.frmTlo.Controls.Add(Me.ch_T2_staly)
        Me.frmTlo.Controls.Add(Me.ch_T1_staly)
        Me.frmTlo.Location = New System.Drawing.Point(456, 0)
        Me.frmTlo.Name = "frmTlo"
        Me.frmTlo.Size = New System.Drawing.Size(450, 758)
        Me.frmTlo.TabIndex = 173
        Me.frmTlo.TabStop = False
        '
        'Otworz_zdjecia
        '
        Me.Otworz_zdjecia.FileName = "Nazwa_zdjecia"
        '
        'PrintDialogKarta
        '
        Me.PrintDialogKarta.UseEXDialog = True
        '
        'Pionowa1
        '
        Me.Pionowa1.Enabled = False
        Me.Pionowa1.Location = New System.Drawing.Point(1022, 710)
        Me.Pionowa1.Name = "Pionowa1"
        Me.Pionowa1.Size = New System.Drawing.Size(58, 96)
        Me.Pionowa1.TabIndex = 176
        Me.Pionowa1.Text = "1022 ;710"
        Me.Pionowa1.UseVisualStyleBackColor = True
        Me.Pionowa1.Visible = False
        '
        'Pionowo
        '
        Me.Pionowo.Enabled = False
        Me.Pionowo.Location = New System.Drawing.Point(0, 765)
        Me.Pionowo.Name = "Pionowo"
        Me.Pionowo.Size = New System.Drawing.Size(1024, 41)
        Me.Pionowo.TabIndex = 175
        Me.Pionowo.Text = "0; 765"
        Me.Pionowo.UseVisualStyleBackColor = True
        Me.Pionowo.Visible = False
        '
        'Pionowa
        '
        Me.Pionowa.Enabled = False
        Me.Pionowa.Location = New System.Drawing.Point(1022, 0)
        Me.Pionowa.Name = "Pionowa"
        Me.Pionowa.Size = New System.Drawing.Size(58, 807)
        Me.Pionowa.TabIndex = 174
        Me.Pionowa.Text = "1022; 0"
        Me.Pionowa.UseVisualStyleBackColor = True
        Me.Pionowa.Visible = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(6, 25)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(208, 13)
        Me.Label17.TabIndex = 188
        Me.Label17.Text = "Aby zakończyć działanie wersji pokazowej"
        '
        'ramka_UWAGA
        '
        Me.ramka_UWAGA.Controls.Add(Me.Label20)
        Me.ramka_UWAGA.Controls.Add(Me.Label19)
        Me.ramka_UWAGA.Controls.Add(Me.Label18)
        Me.ramka_UWAGA.Controls.Add(Me.Label17)
        Me.ramka_UWAGA.Location = New System.Drawing.Point(9, 658)
        Me.ramka_UWAGA.Name = "ramka_UWAGA"
        Me.ramka_UWAGA.Size = New System.Drawing.Size(254, 100)
        Me.ramka_UWAGA.TabIndex = 189
        Me.ramka_UWAGA.TabStop = False
        Me.ramka_UWAGA.Text = "U W A G A :"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(6, 40)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(201, 13)
        Me.Label18.TabIndex = 189
        Me.Label18.Text = "proszę usunąć lub zmienić nazwę plików:"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.ForeColor = System.Drawing.Color.DarkRed
        Me.Label19.Location = New System.Drawing.Point(6, 59)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(197, 13)
        Me.Label19.TabIndex = 190
        Me.Label19.Text = "zalvanix_pionowe.jpg     zalvanix_poziome.jpg"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(6, 78)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(214, 13)
        Me.Label20.TabIndex = 191
        Me.Label20.Text = "które znajdują się w katalogu C:\Zalvanix\TLO"
        '
        'Drukowanie_karty
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1292, 850)
        Me.Controls.Add(Me.ramka_UWAGA)
        Me.Controls.Add(Me.Klawisz_Koniec)
        Me.Controls.Add(Me.frmTekst)
        Me.Controls.Add(Me.frmDane)
        Me.Controls.Add(Me.Klawisz_Zapisz_ustawienia)
        Me.Controls.Add(Me.frmPobierz)
        Me.Controls.Add(Me.Zdjecie)
        Me.Controls.Add(Me.Klawisz_Pobierz)
        Me.Controls.Add(Me.frmKarta)
        Me.Controls.Add(Me.Klawisz_Drukuj)
        Me.Controls.Add(Me.frmTlo)
        Me.Controls.Add(Me.Pionowa1)
        Me.Controls.Add(Me.Pionowo)
        Me.Controls.Add(Me.Pionowa)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Drukowanie_karty"
        Me.Text = "Drukowanie karty"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.Karta_tlo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmTekst.ResumeLayout(False)
        Me.frmTekst.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.frmDane.ResumeLayout(False)
        Me.frmDane.PerformLayout()
        CType(Me.Karta_foto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmZdjecie.ResumeLayout(False)
        Me.frmZdjecie.PerformLayout()
        CType(Me.TabTlo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmPobierz.ResumeLayout(False)
        CType(Me.Zdjecie, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmKarta.ResumeLayout(False)
        Me.frmKarta.PerformLayout()
        Me.frmTlo.ResumeLayout(False)
        Me.frmTlo.PerformLayout()
        Me.ramka_UWAGA.ResumeLayout(False)
        Me.ramka_UWAGA.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
