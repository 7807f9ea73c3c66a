Namespace RCP
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PinKod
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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Pionowa1 = New System.Windows.Forms.Button
        Me.Pionowo = New System.Windows.Forms.Button
        Me.Pionowa = New System.Windows.Forms.Button
        Me.frmSzukaj = New System.Windows.Forms.GroupBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.SzukajNazwisko = New System.Windows.Forms.TextBox
        Me.Klawisz_Wyczysc = New System.Windows.Forms.Button
        Me.Klawisz_Szukaj = New System.Windows.Forms.Button
        Me.TabelaZA = New System.Windows.Forms.DataGridView
        Me.Lp = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Nazwisko = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Dzial = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Status_ZA = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.KodPrac = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Klawisz_Zmiany = New System.Windows.Forms.Button
        Me.Klawisz_Koniec = New System.Windows.Forms.Button
        Me.Timer_otwieranie_formy = New System.Windows.Forms.Timer(Me.components)
        Me.frmPin = New System.Windows.Forms.GroupBox
        Me.StatusPin5 = New System.Windows.Forms.RadioButton
        Me.StatusPin4 = New System.Windows.Forms.RadioButton
        Me.txtPin = New System.Windows.Forms.TextBox
        Me.Klawisz_Tymczasowy = New System.Windows.Forms.Button
        Me.Klawisz_Zapisz = New System.Windows.Forms.Button
        Me.Klawisz_Anuluj = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.StatusPinBrakDostepu = New System.Windows.Forms.RadioButton
        Me.StatusPin1 = New System.Windows.Forms.RadioButton
        Me.StatusPin0 = New System.Windows.Forms.RadioButton
        Me.txtNazwisko = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.nazwiskoPIN = New System.Windows.Forms.RadioButton
        Me.tylkoPIN = New System.Windows.Forms.RadioButton
        Me.frmSzukaj.SuspendLayout()
        CType(Me.TabelaZA, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.frmPin.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Pionowa1
        '
        Me.Pionowa1.Enabled = False
        Me.Pionowa1.Location = New System.Drawing.Point(1022, 710)
        Me.Pionowa1.Name = "Pionowa1"
        Me.Pionowa1.Size = New System.Drawing.Size(58, 96)
        Me.Pionowa1.TabIndex = 135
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
        Me.Pionowo.TabIndex = 134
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
        Me.Pionowa.TabIndex = 133
        Me.Pionowa.Text = "1022; 0"
        Me.Pionowa.UseVisualStyleBackColor = True
        Me.Pionowa.Visible = False
        '
        'frmSzukaj
        '
        Me.frmSzukaj.Controls.Add(Me.Label9)
        Me.frmSzukaj.Controls.Add(Me.Label1)
        Me.frmSzukaj.Controls.Add(Me.SzukajNazwisko)
        Me.frmSzukaj.Controls.Add(Me.Klawisz_Wyczysc)
        Me.frmSzukaj.Controls.Add(Me.Klawisz_Szukaj)
        Me.frmSzukaj.Location = New System.Drawing.Point(10, 37)
        Me.frmSzukaj.Name = "frmSzukaj"
        Me.frmSzukaj.Size = New System.Drawing.Size(554, 50)
        Me.frmSzukaj.TabIndex = 162
        Me.frmSzukaj.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(6, 33)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(79, 13)
        Me.Label9.TabIndex = 160
        Me.Label9.Text = "F2 - uprawnieni"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(67, 13)
        Me.Label1.TabIndex = 158
        Me.Label1.Text = "F1 - wszyscy"
        '
        'SzukajNazwisko
        '
        Me.SzukajNazwisko.Location = New System.Drawing.Point(113, 23)
        Me.SzukajNazwisko.MaxLength = 50
        Me.SzukajNazwisko.Name = "SzukajNazwisko"
        Me.SzukajNazwisko.Size = New System.Drawing.Size(238, 20)
        Me.SzukajNazwisko.TabIndex = 157
        '
        'Klawisz_Wyczysc
        '
        Me.Klawisz_Wyczysc.Location = New System.Drawing.Point(479, 20)
        Me.Klawisz_Wyczysc.Name = "Klawisz_Wyczysc"
        Me.Klawisz_Wyczysc.Size = New System.Drawing.Size(64, 25)
        Me.Klawisz_Wyczysc.TabIndex = 156
        Me.Klawisz_Wyczysc.Text = "Wyczyść"
        Me.Klawisz_Wyczysc.UseVisualStyleBackColor = True
        '
        'Klawisz_Szukaj
        '
        Me.Klawisz_Szukaj.Location = New System.Drawing.Point(401, 20)
        Me.Klawisz_Szukaj.Name = "Klawisz_Szukaj"
        Me.Klawisz_Szukaj.Size = New System.Drawing.Size(65, 25)
        Me.Klawisz_Szukaj.TabIndex = 155
        Me.Klawisz_Szukaj.Text = "Szukaj"
        Me.Klawisz_Szukaj.UseVisualStyleBackColor = True
        '
        'TabelaZA
        '
        Me.TabelaZA.AllowUserToAddRows = False
        Me.TabelaZA.AllowUserToDeleteRows = False
        Me.TabelaZA.AllowUserToResizeColumns = False
        Me.TabelaZA.AllowUserToResizeRows = False
        Me.TabelaZA.BackgroundColor = System.Drawing.SystemColors.Control
        Me.TabelaZA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TabelaZA.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.TabelaZA.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TabelaZA.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Lp, Me.Nazwisko, Me.Dzial, Me.Status_ZA, Me.KodPrac})
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TabelaZA.DefaultCellStyle = DataGridViewCellStyle5
        Me.TabelaZA.Location = New System.Drawing.Point(7, 90)
        Me.TabelaZA.MultiSelect = False
        Me.TabelaZA.Name = "TabelaZA"
        Me.TabelaZA.ReadOnly = True
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TabelaZA.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.TabelaZA.RowHeadersVisible = False
        Me.TabelaZA.RowTemplate.Height = 18
        Me.TabelaZA.RowTemplate.ReadOnly = True
        Me.TabelaZA.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TabelaZA.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TabelaZA.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.TabelaZA.ShowCellErrors = False
        Me.TabelaZA.ShowCellToolTips = False
        Me.TabelaZA.ShowEditingIcon = False
        Me.TabelaZA.ShowRowErrors = False
        Me.TabelaZA.Size = New System.Drawing.Size(557, 669)
        Me.TabelaZA.TabIndex = 161
        '
        'Lp
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Lp.DefaultCellStyle = DataGridViewCellStyle3
        Me.Lp.HeaderText = "Lp"
        Me.Lp.MaxInputLength = 5
        Me.Lp.Name = "Lp"
        Me.Lp.ReadOnly = True
        Me.Lp.Width = 40
        '
        'Nazwisko
        '
        Me.Nazwisko.HeaderText = "Nazwisko"
        Me.Nazwisko.MaxInputLength = 50
        Me.Nazwisko.Name = "Nazwisko"
        Me.Nazwisko.ReadOnly = True
        Me.Nazwisko.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Nazwisko.Width = 250
        '
        'Dzial
        '
        Me.Dzial.HeaderText = "Dział"
        Me.Dzial.MaxInputLength = 50
        Me.Dzial.Name = "Dzial"
        Me.Dzial.ReadOnly = True
        Me.Dzial.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Dzial.Width = 180
        '
        'Status_ZA
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Status_ZA.DefaultCellStyle = DataGridViewCellStyle2
        Me.Status_ZA.HeaderText = "Status"
        Me.Status_ZA.MaxInputLength = 3
        Me.Status_ZA.Name = "Status_ZA"
        Me.Status_ZA.ReadOnly = True
        Me.Status_ZA.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Status_ZA.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.Status_ZA.Width = 60
        '
        'KodPrac
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.KodPrac.DefaultCellStyle = DataGridViewCellStyle4
        Me.KodPrac.HeaderText = "KodPrac"
        Me.KodPrac.MaxInputLength = 5
        Me.KodPrac.Name = "KodPrac"
        Me.KodPrac.ReadOnly = True
        Me.KodPrac.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.KodPrac.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Klawisz_Zmiany)
        Me.GroupBox1.Controls.Add(Me.Klawisz_Koniec)
        Me.GroupBox1.Location = New System.Drawing.Point(582, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(434, 69)
        Me.GroupBox1.TabIndex = 163
        Me.GroupBox1.TabStop = False
        '
        'Klawisz_Zmiany
        '
        Me.Klawisz_Zmiany.Location = New System.Drawing.Point(26, 19)
        Me.Klawisz_Zmiany.Name = "Klawisz_Zmiany"
        Me.Klawisz_Zmiany.Size = New System.Drawing.Size(150, 39)
        Me.Klawisz_Zmiany.TabIndex = 161
        Me.Klawisz_Zmiany.Text = "Zmiany"
        Me.Klawisz_Zmiany.UseVisualStyleBackColor = True
        '
        'Klawisz_Koniec
        '
        Me.Klawisz_Koniec.Location = New System.Drawing.Point(264, 19)
        Me.Klawisz_Koniec.Name = "Klawisz_Koniec"
        Me.Klawisz_Koniec.Size = New System.Drawing.Size(150, 39)
        Me.Klawisz_Koniec.TabIndex = 160
        Me.Klawisz_Koniec.Text = "Koniec"
        Me.Klawisz_Koniec.UseVisualStyleBackColor = True
        '
        'Timer_otwieranie_formy
        '
        '
        'frmPin
        '
        Me.frmPin.Controls.Add(Me.StatusPin5)
        Me.frmPin.Controls.Add(Me.StatusPin4)
        Me.frmPin.Controls.Add(Me.txtPin)
        Me.frmPin.Controls.Add(Me.Klawisz_Tymczasowy)
        Me.frmPin.Controls.Add(Me.Klawisz_Zapisz)
        Me.frmPin.Controls.Add(Me.Klawisz_Anuluj)
        Me.frmPin.Controls.Add(Me.Label6)
        Me.frmPin.Controls.Add(Me.StatusPinBrakDostepu)
        Me.frmPin.Controls.Add(Me.StatusPin1)
        Me.frmPin.Controls.Add(Me.StatusPin0)
        Me.frmPin.Controls.Add(Me.txtNazwisko)
        Me.frmPin.Enabled = False
        Me.frmPin.Location = New System.Drawing.Point(582, 81)
        Me.frmPin.Name = "frmPin"
        Me.frmPin.Size = New System.Drawing.Size(434, 678)
        Me.frmPin.TabIndex = 167
        Me.frmPin.TabStop = False
        '
        'StatusPin5
        '
        Me.StatusPin5.AutoSize = True
        Me.StatusPin5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.StatusPin5.Location = New System.Drawing.Point(27, 126)
        Me.StatusPin5.Name = "StatusPin5"
        Me.StatusPin5.Size = New System.Drawing.Size(304, 17)
        Me.StatusPin5.TabIndex = 180
        Me.StatusPin5.Text = "-  portiernia  -  logowanie do programu Przepustki"
        Me.StatusPin5.UseVisualStyleBackColor = True
        Me.StatusPin5.Visible = False
        '
        'StatusPin4
        '
        Me.StatusPin4.AutoSize = True
        Me.StatusPin4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.StatusPin4.Location = New System.Drawing.Point(27, 104)
        Me.StatusPin4.Name = "StatusPin4"
        Me.StatusPin4.Size = New System.Drawing.Size(83, 17)
        Me.StatusPin4.TabIndex = 179
        Me.StatusPin4.Text = "-  obsługa"
        Me.StatusPin4.UseVisualStyleBackColor = True
        '
        'txtPin
        '
        Me.txtPin.Location = New System.Drawing.Point(26, 187)
        Me.txtPin.MaxLength = 50
        Me.txtPin.Name = "txtPin"
        Me.txtPin.ReadOnly = True
        Me.txtPin.Size = New System.Drawing.Size(116, 20)
        Me.txtPin.TabIndex = 178
        Me.txtPin.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Klawisz_Tymczasowy
        '
        Me.Klawisz_Tymczasowy.Location = New System.Drawing.Point(26, 219)
        Me.Klawisz_Tymczasowy.Name = "Klawisz_Tymczasowy"
        Me.Klawisz_Tymczasowy.Size = New System.Drawing.Size(116, 29)
        Me.Klawisz_Tymczasowy.TabIndex = 177
        Me.Klawisz_Tymczasowy.Text = "Tymczasowy pin"
        Me.Klawisz_Tymczasowy.UseVisualStyleBackColor = True
        '
        'Klawisz_Zapisz
        '
        Me.Klawisz_Zapisz.Location = New System.Drawing.Point(298, 219)
        Me.Klawisz_Zapisz.Name = "Klawisz_Zapisz"
        Me.Klawisz_Zapisz.Size = New System.Drawing.Size(116, 29)
        Me.Klawisz_Zapisz.TabIndex = 176
        Me.Klawisz_Zapisz.Text = "Zapisz"
        Me.Klawisz_Zapisz.UseVisualStyleBackColor = True
        '
        'Klawisz_Anuluj
        '
        Me.Klawisz_Anuluj.Location = New System.Drawing.Point(160, 219)
        Me.Klawisz_Anuluj.Name = "Klawisz_Anuluj"
        Me.Klawisz_Anuluj.Size = New System.Drawing.Size(116, 29)
        Me.Klawisz_Anuluj.TabIndex = 175
        Me.Klawisz_Anuluj.Text = "Anuluj"
        Me.Klawisz_Anuluj.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(21, 253)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(405, 13)
        Me.Label6.TabIndex = 172
        Me.Label6.Text = "Funkcja PIN będzie aktywna jeżeli minimum jedna osoba otrzyma status administrator"
        '
        'StatusPinBrakDostepu
        '
        Me.StatusPinBrakDostepu.AutoSize = True
        Me.StatusPinBrakDostepu.Checked = True
        Me.StatusPinBrakDostepu.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.StatusPinBrakDostepu.Location = New System.Drawing.Point(27, 156)
        Me.StatusPinBrakDostepu.Name = "StatusPinBrakDostepu"
        Me.StatusPinBrakDostepu.Size = New System.Drawing.Size(99, 17)
        Me.StatusPinBrakDostepu.TabIndex = 170
        Me.StatusPinBrakDostepu.TabStop = True
        Me.StatusPinBrakDostepu.Text = "brak dostępu"
        Me.StatusPinBrakDostepu.UseVisualStyleBackColor = True
        '
        'StatusPin1
        '
        Me.StatusPin1.AutoSize = True
        Me.StatusPin1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.StatusPin1.Location = New System.Drawing.Point(27, 82)
        Me.StatusPin1.Name = "StatusPin1"
        Me.StatusPin1.Size = New System.Drawing.Size(75, 17)
        Me.StatusPin1.TabIndex = 167
        Me.StatusPin1.Text = "-  nadzór"
        Me.StatusPin1.UseVisualStyleBackColor = True
        '
        'StatusPin0
        '
        Me.StatusPin0.AutoSize = True
        Me.StatusPin0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.StatusPin0.Location = New System.Drawing.Point(27, 59)
        Me.StatusPin0.Name = "StatusPin0"
        Me.StatusPin0.Size = New System.Drawing.Size(109, 17)
        Me.StatusPin0.TabIndex = 166
        Me.StatusPin0.Text = "-  administrator"
        Me.StatusPin0.UseVisualStyleBackColor = True
        '
        'txtNazwisko
        '
        Me.txtNazwisko.Location = New System.Drawing.Point(27, 15)
        Me.txtNazwisko.MaxLength = 50
        Me.txtNazwisko.Name = "txtNazwisko"
        Me.txtNazwisko.ReadOnly = True
        Me.txtNazwisko.Size = New System.Drawing.Size(388, 20)
        Me.txtNazwisko.TabIndex = 158
        Me.txtNazwisko.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.nazwiskoPIN)
        Me.GroupBox2.Controls.Add(Me.tylkoPIN)
        Me.GroupBox2.Location = New System.Drawing.Point(10, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(554, 32)
        Me.GroupBox2.TabIndex = 168
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Logowanie:"
        '
        'nazwiskoPIN
        '
        Me.nazwiskoPIN.AutoSize = True
        Me.nazwiskoPIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.nazwiskoPIN.Location = New System.Drawing.Point(209, 11)
        Me.nazwiskoPIN.Name = "nazwiskoPIN"
        Me.nazwiskoPIN.Size = New System.Drawing.Size(125, 17)
        Me.nazwiskoPIN.TabIndex = 169
        Me.nazwiskoPIN.Text = "-  nazwisko + PIN"
        Me.nazwiskoPIN.UseVisualStyleBackColor = True
        '
        'tylkoPIN
        '
        Me.tylkoPIN.AutoSize = True
        Me.tylkoPIN.Checked = True
        Me.tylkoPIN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        Me.tylkoPIN.Location = New System.Drawing.Point(89, 11)
        Me.tylkoPIN.Name = "tylkoPIN"
        Me.tylkoPIN.Size = New System.Drawing.Size(89, 17)
        Me.tylkoPIN.TabIndex = 168
        Me.tylkoPIN.TabStop = True
        Me.tylkoPIN.Text = "-  tylko PIN"
        Me.tylkoPIN.UseVisualStyleBackColor = True
        '
        'PinKod
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1542, 844)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.frmPin)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.frmSzukaj)
        Me.Controls.Add(Me.TabelaZA)
        Me.Controls.Add(Me.Pionowa1)
        Me.Controls.Add(Me.Pionowo)
        Me.Controls.Add(Me.Pionowa)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "PinKod"
        Me.Text = "PIN"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.frmSzukaj.ResumeLayout(False)
        Me.frmSzukaj.PerformLayout()
        CType(Me.TabelaZA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.frmPin.ResumeLayout(False)
        Me.frmPin.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Pionowa1 As System.Windows.Forms.Button
    Friend WithEvents Pionowo As System.Windows.Forms.Button
    Friend WithEvents Pionowa As System.Windows.Forms.Button
    Friend WithEvents frmSzukaj As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SzukajNazwisko As System.Windows.Forms.TextBox
    Friend WithEvents Klawisz_Wyczysc As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Szukaj As System.Windows.Forms.Button
    Friend WithEvents TabelaZA As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Klawisz_Koniec As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Zmiany As System.Windows.Forms.Button
    Friend WithEvents Lp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Nazwisko As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Dzial As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Status_ZA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents KodPrac As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Timer_otwieranie_formy As System.Windows.Forms.Timer
    Friend WithEvents frmPin As System.Windows.Forms.GroupBox
    Friend WithEvents StatusPin5 As System.Windows.Forms.RadioButton
    Friend WithEvents StatusPin4 As System.Windows.Forms.RadioButton
    Friend WithEvents txtPin As System.Windows.Forms.TextBox
    Friend WithEvents Klawisz_Tymczasowy As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Zapisz As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Anuluj As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents StatusPinBrakDostepu As System.Windows.Forms.RadioButton
    Friend WithEvents StatusPin1 As System.Windows.Forms.RadioButton
    Friend WithEvents StatusPin0 As System.Windows.Forms.RadioButton
    Friend WithEvents txtNazwisko As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents nazwiskoPIN As System.Windows.Forms.RadioButton
    Friend WithEvents tylkoPIN As System.Windows.Forms.RadioButton
End Class
End Namespace
