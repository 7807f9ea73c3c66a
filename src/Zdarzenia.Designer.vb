Namespace RCP
Partial Class Zdarzenia
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle2 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle3 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle4 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle5 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle6 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle7 = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle8 = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Zdarzenia))
        Me.Klawisz_Import = New System.Windows.Forms.Button
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.Button1 = New System.Windows.Forms.Button
        Me.Pionowa = New System.Windows.Forms.Button
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.Timer_online = New System.Windows.Forms.Timer(Me.components)
        Me.Pionowa1 = New System.Windows.Forms.Button
        Me.Fr_klawisze = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.DoOdczytaniaFlash = New System.Windows.Forms.TextBox
        Me.Ramka_analiza = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Rekord_analizowany = New System.Windows.Forms.TextBox
        Me.Ile_do_analizy = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.OdczytanychFlash = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Klawisz_Czytaj = New System.Windows.Forms.Button
        Me.Klawisz_Sprawdz = New System.Windows.Forms.Button
        Me.Klawisz_Ustaw_czas = New System.Windows.Forms.Button
        Me.DoOdczytania = New System.Windows.Forms.TextBox
        Me.Odczytanych = New System.Windows.Forms.TextBox
        Me.txtRekord = New System.Windows.Forms.TextBox
        Me.Klawisz_Koniec = New System.Windows.Forms.Button
        Me.Tasma = New System.Windows.Forms.ProgressBar
        Me.Parametr = New System.Windows.Forms.DataGridView
        Me.Linia = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Nazwa = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Status = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Data = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Godzina = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Zdarzen = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Zajeta = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Fr_klawisze.SuspendLayout()
        Me.Ramka_analiza.SuspendLayout()
        CType(Me.Parametr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Klawisz_Import
        '
        Me.Klawisz_Import.Location = New System.Drawing.Point(697, 15)
        Me.Klawisz_Import.Name = "Klawisz_Import"
        Me.Klawisz_Import.Size = New System.Drawing.Size(130, 35)
        Me.Klawisz_Import.TabIndex = 93
        Me.Klawisz_Import.Text = "Import  TRX"
        Me.Klawisz_Import.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Button1
        '
        Me.Button1.Enabled = False
        Me.Button1.Location = New System.Drawing.Point(0, 765)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(1024, 41)
        Me.Button1.TabIndex = 164
        Me.Button1.Text = "0; 765"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'Pionowa
        '
        Me.Pionowa.Enabled = False
        Me.Pionowa.Location = New System.Drawing.Point(1022, 0)
        Me.Pionowa.Name = "Pionowa"
        Me.Pionowa.Size = New System.Drawing.Size(58, 807)
        Me.Pionowa.TabIndex = 163
        Me.Pionowa.Text = "1022; 0"
        Me.Pionowa.UseVisualStyleBackColor = True
        Me.Pionowa.Visible = False
        '
        'SerialPort1
        '
        '
        'Timer_online
        '
        Me.Timer_online.Interval = 60000
        '
        'Pionowa1
        '
        Me.Pionowa1.Enabled = False
        Me.Pionowa1.Location = New System.Drawing.Point(1022, 710)
        Me.Pionowa1.Name = "Pionowa1"
        Me.Pionowa1.Size = New System.Drawing.Size(58, 96)
        Me.Pionowa1.TabIndex = 165
        Me.Pionowa1.Text = "1022 ;710"
        Me.Pionowa1.UseVisualStyleBackColor = True
        Me.Pionowa1.Visible = False
        '
        'Fr_klawisze
        '
        Me.Fr_klawisze.Controls.Add(Me.Label5)
        Me.Fr_klawisze.Controls.Add(Me.DoOdczytaniaFlash)
        Me.Fr_klawisze.Controls.Add(Me.Ramka_analiza)
        Me.Fr_klawisze.Controls.Add(Me.OdczytanychFlash)
        Me.Fr_klawisze.Controls.Add(Me.Label3)
        Me.Fr_klawisze.Controls.Add(Me.Klawisz_Import)
        Me.Fr_klawisze.Controls.Add(Me.Label2)
        Me.Fr_klawisze.Controls.Add(Me.Klawisz_Czytaj)
        Me.Fr_klawisze.Controls.Add(Me.Klawisz_Sprawdz)
        Me.Fr_klawisze.Controls.Add(Me.Klawisz_Ustaw_czas)
        Me.Fr_klawisze.Controls.Add(Me.DoOdczytania)
        Me.Fr_klawisze.Controls.Add(Me.Odczytanych)
        Me.Fr_klawisze.Controls.Add(Me.txtRekord)
        Me.Fr_klawisze.Controls.Add(Me.Klawisz_Koniec)
        Me.Fr_klawisze.Controls.Add(Me.Tasma)
        Me.Fr_klawisze.Location = New System.Drawing.Point(4, 3)
        Me.Fr_klawisze.Name = "Fr_klawisze"
        Me.Fr_klawisze.Size = New System.Drawing.Size(965, 103)
        Me.Fr_klawisze.TabIndex = 166
        Me.Fr_klawisze.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(263, 84)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 13)
        Me.Label5.TabIndex = 181
        Me.Label5.Text = "FLASH"
        '
        'DoOdczytaniaFlash
        '
        Me.DoOdczytaniaFlash.Location = New System.Drawing.Point(250, 62)
        Me.DoOdczytaniaFlash.Name = "DoOdczytaniaFlash"
        Me.DoOdczytaniaFlash.ReadOnly = True
        Me.DoOdczytaniaFlash.Size = New System.Drawing.Size(62, 20)
        Me.DoOdczytaniaFlash.TabIndex = 180
        Me.DoOdczytaniaFlash.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Ramka_analiza
        '
        Me.Ramka_analiza.Controls.Add(Me.Label1)
        Me.Ramka_analiza.Controls.Add(Me.Rekord_analizowany)
        Me.Ramka_analiza.Controls.Add(Me.Ile_do_analizy)
        Me.Ramka_analiza.Controls.Add(Me.Label6)
        Me.Ramka_analiza.Location = New System.Drawing.Point(319, 69)
        Me.Ramka_analiza.Name = "Ramka_analiza"
        Me.Ramka_analiza.Size = New System.Drawing.Size(640, 31)
        Me.Ramka_analiza.TabIndex = 167
        Me.Ramka_analiza.TabStop = False
        Me.Ramka_analiza.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(257, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(102, 13)
        Me.Label1.TabIndex = 99
        Me.Label1.Text = "Analizowany rekord:"
        '
        'Rekord_analizowany
        '
        Me.Rekord_analizowany.Enabled = False
        Me.Rekord_analizowany.Location = New System.Drawing.Point(378, 8)
        Me.Rekord_analizowany.Name = "Rekord_analizowany"
        Me.Rekord_analizowany.ReadOnly = True
        Me.Rekord_analizowany.Size = New System.Drawing.Size(122, 20)
        Me.Rekord_analizowany.TabIndex = 98
        Me.Rekord_analizowany.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Ile_do_analizy
        '
        Me.Ile_do_analizy.Enabled = False
        Me.Ile_do_analizy.Location = New System.Drawing.Point(149, 8)
        Me.Ile_do_analizy.Name = "Ile_do_analizy"
        Me.Ile_do_analizy.ReadOnly = True
        Me.Ile_do_analizy.Size = New System.Drawing.Size(93, 20)
        Me.Ile_do_analizy.TabIndex = 97
        Me.Ile_do_analizy.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 11)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(129, 13)
        Me.Label6.TabIndex = 95
        Me.Label6.Text = "Ilość rekordów do analizy:"
        '
        'OdczytanychFlash
        '
        Me.OdczytanychFlash.Location = New System.Drawing.Point(250, 38)
        Me.OdczytanychFlash.MaxLength = 5
        Me.OdczytanychFlash.Name = "OdczytanychFlash"
        Me.OdczytanychFlash.ReadOnly = True
        Me.OdczytanychFlash.Size = New System.Drawing.Size(62, 20)
        Me.OdczytanychFlash.TabIndex = 179
        Me.OdczytanychFlash.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(103, 42)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(109, 13)
        Me.Label3.TabIndex = 178
        Me.Label3.Text = "Odczytanych zdarzeń"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(118, 65)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 13)
        Me.Label2.TabIndex = 177
        Me.Label2.Text = "Ilość zdarzeń"
        '
        'Klawisz_Czytaj
        '
        Me.Klawisz_Czytaj.Location = New System.Drawing.Point(441, 15)
        Me.Klawisz_Czytaj.Name = "Klawisz_Czytaj"
        Me.Klawisz_Czytaj.Size = New System.Drawing.Size(120, 35)
        Me.Klawisz_Czytaj.TabIndex = 86
        Me.Klawisz_Czytaj.Text = "Czytaj wszystkie"
        Me.Klawisz_Czytaj.UseVisualStyleBackColor = True
        '
        'Klawisz_Sprawdz
        '
        Me.Klawisz_Sprawdz.Location = New System.Drawing.Point(318, 15)
        Me.Klawisz_Sprawdz.Name = "Klawisz_Sprawdz"
        Me.Klawisz_Sprawdz.Size = New System.Drawing.Size(120, 35)
        Me.Klawisz_Sprawdz.TabIndex = 176
        Me.Klawisz_Sprawdz.Text = "Sprawdź wszystkie"
        Me.Klawisz_Sprawdz.UseVisualStyleBackColor = True
        '
        'Klawisz_Ustaw_czas
        '
        Me.Klawisz_Ustaw_czas.Location = New System.Drawing.Point(564, 15)
        Me.Klawisz_Ustaw_czas.Name = "Klawisz_Ustaw_czas"
        Me.Klawisz_Ustaw_czas.Size = New System.Drawing.Size(130, 35)
        Me.Klawisz_Ustaw_czas.TabIndex = 175
        Me.Klawisz_Ustaw_czas.Text = "Ustaw czas - wszystkie"
        Me.Klawisz_Ustaw_czas.UseVisualStyleBackColor = True
        '
        'DoOdczytania
        '
        Me.DoOdczytania.Location = New System.Drawing.Point(7, 62)
        Me.DoOdczytania.Name = "DoOdczytania"
        Me.DoOdczytania.ReadOnly = True
        Me.DoOdczytania.Size = New System.Drawing.Size(62, 20)
        Me.DoOdczytania.TabIndex = 174
        Me.DoOdczytania.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Odczytanych
        '
        Me.Odczytanych.Location = New System.Drawing.Point(7, 38)
        Me.Odczytanych.MaxLength = 5
        Me.Odczytanych.Name = "Odczytanych"
        Me.Odczytanych.ReadOnly = True
        Me.Odczytanych.Size = New System.Drawing.Size(62, 20)
        Me.Odczytanych.TabIndex = 173
        Me.Odczytanych.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtRekord
        '
        Me.txtRekord.Location = New System.Drawing.Point(7, 14)
        Me.txtRekord.Name = "txtRekord"
        Me.txtRekord.ReadOnly = True
        Me.txtRekord.Size = New System.Drawing.Size(305, 20)
        Me.txtRekord.TabIndex = 172
        Me.txtRekord.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Klawisz_Koniec
        '
        Me.Klawisz_Koniec.Location = New System.Drawing.Point(830, 15)
        Me.Klawisz_Koniec.Name = "Klawisz_Koniec"
        Me.Klawisz_Koniec.Size = New System.Drawing.Size(130, 35)
        Me.Klawisz_Koniec.TabIndex = 170
        Me.Klawisz_Koniec.Text = "Koniec"
        Me.Klawisz_Koniec.UseVisualStyleBackColor = True
        '
        'Tasma
        '
        Me.Tasma.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Tasma.Location = New System.Drawing.Point(319, 54)
        Me.Tasma.Name = "Tasma"
        Me.Tasma.Size = New System.Drawing.Size(641, 14)
        Me.Tasma.TabIndex = 75
        '
        'Parametr
        '
        Me.Parametr.AllowUserToAddRows = False
        Me.Parametr.AllowUserToDeleteRows = False
        Me.Parametr.AllowUserToResizeColumns = False
        Me.Parametr.AllowUserToResizeRows = False
        Me.Parametr.BackgroundColor = System.Drawing.SystemColors.Control
        Me.Parametr.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Parametr.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.Parametr.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Parametr.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Linia, Me.Nazwa, Me.Status, Me.Data, Me.Godzina, Me.Zdarzen, Me.Zajeta})
        Me.Parametr.Location = New System.Drawing.Point(4, 112)
        Me.Parametr.MultiSelect = False
        Me.Parametr.Name = "Parametr"
        Me.Parametr.ReadOnly = True
        Me.Parametr.RowHeadersVisible = False
        Me.Parametr.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.Color.Black
        Me.Parametr.RowsDefaultCellStyle = DataGridViewCellStyle9
        Me.Parametr.RowTemplate.Height = 18
        Me.Parametr.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Parametr.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Parametr.ShowCellToolTips = False
        Me.Parametr.Size = New System.Drawing.Size(832, 603)
        Me.Parametr.TabIndex = 167
        '
        'Linia
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Linia.DefaultCellStyle = DataGridViewCellStyle2
        Me.Linia.HeaderText = "Linia"
        Me.Linia.Name = "Linia"
        Me.Linia.ReadOnly = True
        Me.Linia.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Linia.Width = 60
        '
        'Nazwa
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Nazwa.DefaultCellStyle = DataGridViewCellStyle3
        Me.Nazwa.HeaderText = "Nazwa"
        Me.Nazwa.Name = "Nazwa"
        Me.Nazwa.ReadOnly = True
        Me.Nazwa.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Nazwa.Width = 250
        '
        'Status
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Status.DefaultCellStyle = DataGridViewCellStyle4
        Me.Status.HeaderText = "Status"
        Me.Status.Name = "Status"
        Me.Status.ReadOnly = True
        Me.Status.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Data
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Data.DefaultCellStyle = DataGridViewCellStyle5
        Me.Data.HeaderText = "Data"
        Me.Data.Name = "Data"
        Me.Data.ReadOnly = True
        Me.Data.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Godzina
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Godzina.DefaultCellStyle = DataGridViewCellStyle6
        Me.Godzina.HeaderText = "Godzina"
        Me.Godzina.Name = "Godzina"
        Me.Godzina.ReadOnly = True
        Me.Godzina.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Zdarzen
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Zdarzen.DefaultCellStyle = DataGridViewCellStyle7
        Me.Zdarzen.HeaderText = "Zdarzeń"
        Me.Zdarzen.Name = "Zdarzen"
        Me.Zdarzen.ReadOnly = True
        Me.Zdarzen.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Zajeta
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Zajeta.DefaultCellStyle = DataGridViewCellStyle8
        Me.Zajeta.HeaderText = "Zajętość"
        Me.Zajeta.Name = "Zajeta"
        Me.Zajeta.ReadOnly = True
        Me.Zajeta.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Zajeta.Width = 120
        '
        'Zdarzenia
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1584, 850)
        Me.Controls.Add(Me.Fr_klawisze)
        Me.Controls.Add(Me.Parametr)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Pionowa)
        Me.Controls.Add(Me.Pionowa1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Zdarzenia"
        Me.Text = "Zdarzenia"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Fr_klawisze.ResumeLayout(False)
        Me.Fr_klawisze.PerformLayout()
        Me.Ramka_analiza.ResumeLayout(False)
        Me.Ramka_analiza.PerformLayout()
        CType(Me.Parametr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Pionowa As System.Windows.Forms.Button
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents Timer_online As System.Windows.Forms.Timer
    Friend WithEvents Pionowa1 As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Import As System.Windows.Forms.Button
    Friend WithEvents Fr_klawisze As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents DoOdczytaniaFlash As System.Windows.Forms.TextBox
    Friend WithEvents Ramka_analiza As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Rekord_analizowany As System.Windows.Forms.TextBox
    Friend WithEvents Ile_do_analizy As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents OdczytanychFlash As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
End Namespace
