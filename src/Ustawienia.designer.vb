Namespace RCP
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Ustawienia
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.Info = New System.Windows.Forms.TextBox
        Me.Klawisz_Koniec = New System.Windows.Forms.Button
        Me.Klawisz_Usun = New System.Windows.Forms.Button
        Me.Klawisz_Pokaz_istniejaca = New System.Windows.Forms.Button
        Me.TasmaTw = New System.Windows.Forms.ProgressBar
        Me.TabelaTworz = New System.Windows.Forms.DataGridView
        Me.DataT = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.WolnyT = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Klawisz_Dodatkowe = New System.Windows.Forms.Button
        Me.frmTworzenieBaz = New System.Windows.Forms.GroupBox
        Me.Klawisz_Swieta = New System.Windows.Forms.Button
        Me.Klawisz_Tworzenie_bazy = New System.Windows.Forms.Button
        Me.cboRok = New System.Windows.Forms.ComboBox
        Me.Pionowa1 = New System.Windows.Forms.Button
        Me.Pionowo = New System.Windows.Forms.Button
        Me.Pionowa = New System.Windows.Forms.Button
        Me.Klawisz_Sprawdzanie_bazy = New System.Windows.Forms.Button
        Me.Ramka_Sprawdzanie_Baz = New System.Windows.Forms.GroupBox
        Me.Ramka_sprawdzanie_baz_tekst = New System.Windows.Forms.Label
        Me.Klawisz_Indeksowanie_bazy = New System.Windows.Forms.Button
        Me.Klawisz_Przeliczanie_bazy = New System.Windows.Forms.Button
        Me.frmDzialy = New System.Windows.Forms.GroupBox
        Me.txtNazwaDzialu = New System.Windows.Forms.TextBox
        Me.Klawisz_Dzial_usun = New System.Windows.Forms.Button
        Me.Tabela_Dzial = New System.Windows.Forms.DataGridView
        Me.Dzial_Nazwa = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Klawisz_Dzial_dodaj = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        CType(Me.TabelaTworz, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmTworzenieBaz.SuspendLayout()
        Me.Ramka_Sprawdzanie_Baz.SuspendLayout()
        Me.frmDzialy.SuspendLayout()
        CType(Me.Tabela_Dzial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Info
        '
        Me.Info.Location = New System.Drawing.Point(8, 44)
        Me.Info.Name = "Info"
        Me.Info.Size = New System.Drawing.Size(217, 20)
        Me.Info.TabIndex = 157
        Me.Info.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Klawisz_Koniec
        '
        Me.Klawisz_Koniec.Location = New System.Drawing.Point(905, 5)
        Me.Klawisz_Koniec.Name = "Klawisz_Koniec"
        Me.Klawisz_Koniec.Size = New System.Drawing.Size(110, 35)
        Me.Klawisz_Koniec.TabIndex = 167
        Me.Klawisz_Koniec.Text = "Koniec"
        Me.Klawisz_Koniec.UseVisualStyleBackColor = True
        '
        'Klawisz_Usun
        '
        Me.Klawisz_Usun.Location = New System.Drawing.Point(135, 300)
        Me.Klawisz_Usun.Name = "Klawisz_Usun"
        Me.Klawisz_Usun.Size = New System.Drawing.Size(91, 37)
        Me.Klawisz_Usun.TabIndex = 155
        Me.Klawisz_Usun.Text = "Usuń wolne i święta"
        Me.Klawisz_Usun.UseVisualStyleBackColor = True
        '
        'Klawisz_Pokaz_istniejaca
        '
        Me.Klawisz_Pokaz_istniejaca.Location = New System.Drawing.Point(135, 98)
        Me.Klawisz_Pokaz_istniejaca.Name = "Klawisz_Pokaz_istniejaca"
        Me.Klawisz_Pokaz_istniejaca.Size = New System.Drawing.Size(91, 37)
        Me.Klawisz_Pokaz_istniejaca.TabIndex = 154
        Me.Klawisz_Pokaz_istniejaca.Text = "Pokaż  bazę"
        Me.Klawisz_Pokaz_istniejaca.UseVisualStyleBackColor = True
        '
        'TasmaTw
        '
        Me.TasmaTw.Location = New System.Drawing.Point(8, 16)
        Me.TasmaTw.Name = "TasmaTw"
        Me.TasmaTw.Size = New System.Drawing.Size(217, 23)
        Me.TasmaTw.TabIndex = 153
        '
        'TabelaTworz
        '
        Me.TabelaTworz.AllowUserToAddRows = False
        Me.TabelaTworz.AllowUserToDeleteRows = False
        Me.TabelaTworz.AllowUserToResizeColumns = False
        Me.TabelaTworz.AllowUserToResizeRows = False
        Me.TabelaTworz.BackgroundColor = System.Drawing.SystemColors.Control
        Me.TabelaTworz.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TabelaTworz.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.TabelaTworz.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TabelaTworz.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataT, Me.WolnyT, Me.Column1})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TabelaTworz.DefaultCellStyle = DataGridViewCellStyle2
        Me.TabelaTworz.Location = New System.Drawing.Point(9, 70)
        Me.TabelaTworz.MultiSelect = False
        Me.TabelaTworz.Name = "TabelaTworz"
        Me.TabelaTworz.ReadOnly = True
        Me.TabelaTworz.RowHeadersVisible = False
        Me.TabelaTworz.RowTemplate.Height = 17
        Me.TabelaTworz.RowTemplate.ReadOnly = True
        Me.TabelaTworz.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TabelaTworz.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.TabelaTworz.ShowCellErrors = False
        Me.TabelaTworz.ShowCellToolTips = False
        Me.TabelaTworz.ShowEditingIcon = False
        Me.TabelaTworz.ShowRowErrors = False
        Me.TabelaTworz.Size = New System.Drawing.Size(120, 683)
        Me.TabelaTworz.TabIndex = 152
        '
        'DataT
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataT.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataT.HeaderText = "Data"
        Me.DataT.MaxInputLength = 10
        Me.DataT.Name = "DataT"
        Me.DataT.ReadOnly = True
        Me.DataT.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataT.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataT.Width = 70
        '
        'WolnyT
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.WolnyT.DefaultCellStyle = DataGridViewCellStyle4
        Me.WolnyT.HeaderText = "W"
        Me.WolnyT.MaxInputLength = 1
        Me.WolnyT.Name = "WolnyT"
        Me.WolnyT.ReadOnly = True
        Me.WolnyT.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.WolnyT.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.WolnyT.Width = 30
        '
        'Column1
        '
        Me.Column1.HeaderText = ""
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        '
        'Klawisz_Dodatkowe
        '
        Me.Klawisz_Dodatkowe.Location = New System.Drawing.Point(135, 246)
        Me.Klawisz_Dodatkowe.Name = "Klawisz_Dodatkowe"
        Me.Klawisz_Dodatkowe.Size = New System.Drawing.Size(91, 37)
        Me.Klawisz_Dodatkowe.TabIndex = 151
        Me.Klawisz_Dodatkowe.Text = "Dodatkowe dni wolne"
        Me.Klawisz_Dodatkowe.UseVisualStyleBackColor = True
        '
        'frmTworzenieBaz
        '
        Me.frmTworzenieBaz.Controls.Add(Me.Label1)
        Me.frmTworzenieBaz.Controls.Add(Me.Info)
        Me.frmTworzenieBaz.Controls.Add(Me.Klawisz_Usun)
        Me.frmTworzenieBaz.Controls.Add(Me.Klawisz_Pokaz_istniejaca)
        Me.frmTworzenieBaz.Controls.Add(Me.Ramka_Sprawdzanie_Baz)
        Me.frmTworzenieBaz.Controls.Add(Me.Klawisz_Przeliczanie_bazy)
        Me.frmTworzenieBaz.Controls.Add(Me.Klawisz_Indeksowanie_bazy)
        Me.frmTworzenieBaz.Controls.Add(Me.Klawisz_Sprawdzanie_bazy)
        Me.frmTworzenieBaz.Controls.Add(Me.TasmaTw)
        Me.frmTworzenieBaz.Controls.Add(Me.TabelaTworz)
        Me.frmTworzenieBaz.Controls.Add(Me.Klawisz_Dodatkowe)
        Me.frmTworzenieBaz.Controls.Add(Me.Klawisz_Swieta)
        Me.frmTworzenieBaz.Controls.Add(Me.Klawisz_Tworzenie_bazy)
        Me.frmTworzenieBaz.Controls.Add(Me.cboRok)
        Me.frmTworzenieBaz.Location = New System.Drawing.Point(5, 0)
        Me.frmTworzenieBaz.Name = "frmTworzenieBaz"
        Me.frmTworzenieBaz.Size = New System.Drawing.Size(375, 759)
        Me.frmTworzenieBaz.TabIndex = 168
        Me.frmTworzenieBaz.TabStop = False
        Me.frmTworzenieBaz.Text = "Tworzenie bazy - wprowadzanie dni wolnych"
        '
        'Klawisz_Swieta
        '
        Me.Klawisz_Swieta.Location = New System.Drawing.Point(135, 196)
        Me.Klawisz_Swieta.Name = "Klawisz_Swieta"
        Me.Klawisz_Swieta.Size = New System.Drawing.Size(91, 37)
        Me.Klawisz_Swieta.TabIndex = 150
        Me.Klawisz_Swieta.Text = "Święta"
        Me.Klawisz_Swieta.UseVisualStyleBackColor = True
        '
        'Klawisz_Tworzenie_bazy
        '
        Me.Klawisz_Tworzenie_bazy.Location = New System.Drawing.Point(135, 147)
        Me.Klawisz_Tworzenie_bazy.Name = "Klawisz_Tworzenie_bazy"
        Me.Klawisz_Tworzenie_bazy.Size = New System.Drawing.Size(91, 37)
        Me.Klawisz_Tworzenie_bazy.TabIndex = 149
        Me.Klawisz_Tworzenie_bazy.Text = "Utwórz baze"
        Me.Klawisz_Tworzenie_bazy.UseVisualStyleBackColor = True
        '
        'cboRok
        '
        Me.cboRok.FormattingEnabled = True
        Me.cboRok.Location = New System.Drawing.Point(169, 70)
        Me.cboRok.Name = "cboRok"
        Me.cboRok.Size = New System.Drawing.Size(56, 21)
        Me.cboRok.TabIndex = 148
        '
        'Pionowa1
        '
        Me.Pionowa1.Enabled = False
        Me.Pionowa1.Location = New System.Drawing.Point(1022, 710)
        Me.Pionowa1.Name = "Pionowa1"
        Me.Pionowa1.Size = New System.Drawing.Size(58, 96)
        Me.Pionowa1.TabIndex = 166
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
        Me.Pionowo.TabIndex = 165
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
        Me.Pionowa.TabIndex = 164
        Me.Pionowa.Text = "1022; 0"
        Me.Pionowa.UseVisualStyleBackColor = True
        Me.Pionowa.Visible = False
        '
        'Klawisz_Sprawdzanie_bazy
        '
        Me.Klawisz_Sprawdzanie_bazy.Location = New System.Drawing.Point(247, 48)
        Me.Klawisz_Sprawdzanie_bazy.Name = "Klawisz_Sprawdzanie_bazy"
        Me.Klawisz_Sprawdzanie_bazy.Size = New System.Drawing.Size(120, 35)
        Me.Klawisz_Sprawdzanie_bazy.TabIndex = 171
        Me.Klawisz_Sprawdzanie_bazy.Text = "Sprawdzanie bazy"
        Me.Klawisz_Sprawdzanie_bazy.UseVisualStyleBackColor = True
        '
        'Ramka_Sprawdzanie_Baz
        '
        Me.Ramka_Sprawdzanie_Baz.Controls.Add(Me.Ramka_sprawdzanie_baz_tekst)
        Me.Ramka_Sprawdzanie_Baz.Location = New System.Drawing.Point(247, 195)
        Me.Ramka_Sprawdzanie_Baz.Name = "Ramka_Sprawdzanie_Baz"
        Me.Ramka_Sprawdzanie_Baz.Size = New System.Drawing.Size(120, 30)
        Me.Ramka_Sprawdzanie_Baz.TabIndex = 172
        Me.Ramka_Sprawdzanie_Baz.TabStop = False
        Me.Ramka_Sprawdzanie_Baz.Visible = False
        '
        'Ramka_sprawdzanie_baz_tekst
        '
        Me.Ramka_sprawdzanie_baz_tekst.AutoSize = True
        Me.Ramka_sprawdzanie_baz_tekst.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.Ramka_sprawdzanie_baz_tekst.ForeColor = System.Drawing.Color.Red
        Me.Ramka_sprawdzanie_baz_tekst.Location = New System.Drawing.Point(6, 10)
        Me.Ramka_sprawdzanie_baz_tekst.Name = "Ramka_sprawdzanie_baz_tekst"
        Me.Ramka_sprawdzanie_baz_tekst.Size = New System.Drawing.Size(15, 15)
        Me.Ramka_sprawdzanie_baz_tekst.TabIndex = 2
        Me.Ramka_sprawdzanie_baz_tekst.Text = "0"
        '
        'Klawisz_Indeksowanie_bazy
        '
        Me.Klawisz_Indeksowanie_bazy.Location = New System.Drawing.Point(247, 100)
        Me.Klawisz_Indeksowanie_bazy.Name = "Klawisz_Indeksowanie_bazy"
        Me.Klawisz_Indeksowanie_bazy.Size = New System.Drawing.Size(120, 35)
        Me.Klawisz_Indeksowanie_bazy.TabIndex = 199
        Me.Klawisz_Indeksowanie_bazy.Text = "Indeksowanie bazy"
        Me.Klawisz_Indeksowanie_bazy.UseVisualStyleBackColor = True
        '
        'Klawisz_Przeliczanie_bazy
        '
        Me.Klawisz_Przeliczanie_bazy.Location = New System.Drawing.Point(247, 149)
        Me.Klawisz_Przeliczanie_bazy.Name = "Klawisz_Przeliczanie_bazy"
        Me.Klawisz_Przeliczanie_bazy.Size = New System.Drawing.Size(120, 35)
        Me.Klawisz_Przeliczanie_bazy.TabIndex = 177
        Me.Klawisz_Przeliczanie_bazy.Text = "Przeliczanie bazy"
        Me.Klawisz_Przeliczanie_bazy.UseVisualStyleBackColor = True
        '
        'frmDzialy
        '
        Me.frmDzialy.Controls.Add(Me.txtNazwaDzialu)
        Me.frmDzialy.Controls.Add(Me.Klawisz_Dzial_usun)
        Me.frmDzialy.Controls.Add(Me.Tabela_Dzial)
        Me.frmDzialy.Controls.Add(Me.Klawisz_Dzial_dodaj)
        Me.frmDzialy.Location = New System.Drawing.Point(410, 1)
        Me.frmDzialy.Name = "frmDzialy"
        Me.frmDzialy.Size = New System.Drawing.Size(265, 755)
        Me.frmDzialy.TabIndex = 200
        Me.frmDzialy.TabStop = False
        Me.frmDzialy.Text = "Nazwy działów"
        '
        'txtNazwaDzialu
        '
        Me.txtNazwaDzialu.Location = New System.Drawing.Point(5, 17)
        Me.txtNazwaDzialu.MaxLength = 20
        Me.txtNazwaDzialu.Name = "txtNazwaDzialu"
        Me.txtNazwaDzialu.Size = New System.Drawing.Size(255, 20)
        Me.txtNazwaDzialu.TabIndex = 165
        '
        'Klawisz_Dzial_usun
        '
        Me.Klawisz_Dzial_usun.Location = New System.Drawing.Point(131, 43)
        Me.Klawisz_Dzial_usun.Name = "Klawisz_Dzial_usun"
        Me.Klawisz_Dzial_usun.Size = New System.Drawing.Size(129, 23)
        Me.Klawisz_Dzial_usun.TabIndex = 164
        Me.Klawisz_Dzial_usun.Text = "Usuń"
        Me.Klawisz_Dzial_usun.UseVisualStyleBackColor = True
        '
        'Tabela_Dzial
        '
        Me.Tabela_Dzial.AllowUserToAddRows = False
        Me.Tabela_Dzial.AllowUserToDeleteRows = False
        Me.Tabela_Dzial.AllowUserToResizeColumns = False
        Me.Tabela_Dzial.AllowUserToResizeRows = False
        Me.Tabela_Dzial.BackgroundColor = System.Drawing.SystemColors.Control
        Me.Tabela_Dzial.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Tabela_Dzial.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.Tabela_Dzial.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Tabela_Dzial.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Dzial_Nazwa})
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Tabela_Dzial.DefaultCellStyle = DataGridViewCellStyle6
        Me.Tabela_Dzial.Location = New System.Drawing.Point(5, 71)
        Me.Tabela_Dzial.MultiSelect = False
        Me.Tabela_Dzial.Name = "Tabela_Dzial"
        Me.Tabela_Dzial.ReadOnly = True
        Me.Tabela_Dzial.RowHeadersVisible = False
        Me.Tabela_Dzial.RowTemplate.Height = 17
        Me.Tabela_Dzial.RowTemplate.ReadOnly = True
        Me.Tabela_Dzial.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Tabela_Dzial.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Tabela_Dzial.ShowCellErrors = False
        Me.Tabela_Dzial.ShowCellToolTips = False
        Me.Tabela_Dzial.ShowEditingIcon = False
        Me.Tabela_Dzial.ShowRowErrors = False
        Me.Tabela_Dzial.Size = New System.Drawing.Size(255, 678)
        Me.Tabela_Dzial.TabIndex = 154
        '
        'Dzial_Nazwa
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.Dzial_Nazwa.DefaultCellStyle = DataGridViewCellStyle7
        Me.Dzial_Nazwa.HeaderText = "Dział"
        Me.Dzial_Nazwa.MaxInputLength = 1
        Me.Dzial_Nazwa.Name = "Dzial_Nazwa"
        Me.Dzial_Nazwa.ReadOnly = True
        Me.Dzial_Nazwa.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Dzial_Nazwa.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Dzial_Nazwa.Width = 250
        '
        'Klawisz_Dzial_dodaj
        '
        Me.Klawisz_Dzial_dodaj.Location = New System.Drawing.Point(5, 43)
        Me.Klawisz_Dzial_dodaj.Name = "Klawisz_Dzial_dodaj"
        Me.Klawisz_Dzial_dodaj.Size = New System.Drawing.Size(120, 23)
        Me.Klawisz_Dzial_dodaj.TabIndex = 157
        Me.Klawisz_Dzial_dodaj.Text = "Dodaj"
        Me.Klawisz_Dzial_dodaj.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(272, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 13)
        Me.Label1.TabIndex = 201
        Me.Label1.Text = "proszę ustawić rok"
        '
        'Ustawienia
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1612, 812)
        Me.Controls.Add(Me.frmDzialy)
        Me.Controls.Add(Me.Klawisz_Koniec)
        Me.Controls.Add(Me.frmTworzenieBaz)
        Me.Controls.Add(Me.Pionowa1)
        Me.Controls.Add(Me.Pionowo)
        Me.Controls.Add(Me.Pionowa)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Ustawienia"
        Me.Text = "Ustawienia"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.TabelaTworz, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmTworzenieBaz.ResumeLayout(False)
        Me.frmTworzenieBaz.PerformLayout()
        Me.Ramka_Sprawdzanie_Baz.ResumeLayout(False)
        Me.Ramka_Sprawdzanie_Baz.PerformLayout()
        Me.frmDzialy.ResumeLayout(False)
        Me.frmDzialy.PerformLayout()
        CType(Me.Tabela_Dzial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Info As System.Windows.Forms.TextBox
    Friend WithEvents Klawisz_Koniec As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Usun As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Pokaz_istniejaca As System.Windows.Forms.Button
    Friend WithEvents TasmaTw As System.Windows.Forms.ProgressBar
    Friend WithEvents TabelaTworz As System.Windows.Forms.DataGridView
    Friend WithEvents DataT As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents WolnyT As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Klawisz_Dodatkowe As System.Windows.Forms.Button
    Friend WithEvents frmTworzenieBaz As System.Windows.Forms.GroupBox
    Friend WithEvents Klawisz_Swieta As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Tworzenie_bazy As System.Windows.Forms.Button
    Friend WithEvents cboRok As System.Windows.Forms.ComboBox
    Friend WithEvents Pionowa1 As System.Windows.Forms.Button
    Friend WithEvents Pionowo As System.Windows.Forms.Button
    Friend WithEvents Pionowa As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Sprawdzanie_bazy As System.Windows.Forms.Button
    Friend WithEvents Ramka_Sprawdzanie_Baz As System.Windows.Forms.GroupBox
    Friend WithEvents Ramka_sprawdzanie_baz_tekst As System.Windows.Forms.Label
    Friend WithEvents Klawisz_Indeksowanie_bazy As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Przeliczanie_bazy As System.Windows.Forms.Button
    Friend WithEvents frmDzialy As System.Windows.Forms.GroupBox
    Friend WithEvents txtNazwaDzialu As System.Windows.Forms.TextBox
    Friend WithEvents Klawisz_Dzial_usun As System.Windows.Forms.Button
    Friend WithEvents Tabela_Dzial As System.Windows.Forms.DataGridView
    Friend WithEvents Dzial_Nazwa As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Klawisz_Dzial_dodaj As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
End Namespace
