Namespace RCP
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ListaOb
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
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle9 = New System.Windows.Forms.DataGridViewCellStyle
        Me.Klawisz_Koniec = New System.Windows.Forms.Button
        Me.Pionowa1 = New System.Windows.Forms.Button
        Me.Pionowo = New System.Windows.Forms.Button
        Me.Pionowa = New System.Windows.Forms.Button
        Me.TabelaDZ = New System.Windows.Forms.DataGridView
        Me.Dzial_T = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TabelaLO = New System.Windows.Forms.DataGridView
        Me.Nazwisko_T = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Nieob = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Zdarz1_T = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Zdarz2_T = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Zdarz3_T = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Zdarz4_T = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Zdarz5_T = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Zdarz6_T = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Zdarz7_T = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Zdarz8_T = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Numer_karty = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Poprzednia_karta = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Klawisz_drukuj = New System.Windows.Forms.Button
        Me.PrintDialog_LO = New System.Windows.Forms.PrintDialog
        Me.PrintDocument_LO = New System.Drawing.Printing.PrintDocument
        Me.Klawisz_Szukaj = New System.Windows.Forms.Button
        Me.Klawisz_Export = New System.Windows.Forms.Button
        Me.DataListy = New System.Windows.Forms.DateTimePicker
        Me.ch_wszyscy_pracownicy = New System.Windows.Forms.CheckBox
        Me.ramka_klawisze = New System.Windows.Forms.GroupBox
        CType(Me.TabelaDZ, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabelaLO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ramka_klawisze.SuspendLayout()
        Me.SuspendLayout()
        '
        'Klawisz_Koniec
        '
        Me.Klawisz_Koniec.Location = New System.Drawing.Point(698, 8)
        Me.Klawisz_Koniec.Name = "Klawisz_Koniec"
        Me.Klawisz_Koniec.Size = New System.Drawing.Size(100, 25)
        Me.Klawisz_Koniec.TabIndex = 149
        Me.Klawisz_Koniec.Text = "Koniec"
        Me.Klawisz_Koniec.UseVisualStyleBackColor = True
        '
        'Pionowa1
        '
        Me.Pionowa1.Enabled = False
        Me.Pionowa1.Location = New System.Drawing.Point(1022, 710)
        Me.Pionowa1.Name = "Pionowa1"
        Me.Pionowa1.Size = New System.Drawing.Size(58, 96)
        Me.Pionowa1.TabIndex = 148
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
        Me.Pionowo.TabIndex = 147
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
        Me.Pionowa.TabIndex = 146
        Me.Pionowa.Text = "1022; 0"
        Me.Pionowa.UseVisualStyleBackColor = True
        Me.Pionowa.Visible = False
        '
        'TabelaDZ
        '
        Me.TabelaDZ.AllowUserToAddRows = False
        Me.TabelaDZ.AllowUserToDeleteRows = False
        Me.TabelaDZ.AllowUserToResizeColumns = False
        Me.TabelaDZ.AllowUserToResizeRows = False
        Me.TabelaDZ.BackgroundColor = System.Drawing.SystemColors.Control
        Me.TabelaDZ.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TabelaDZ.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.TabelaDZ.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TabelaDZ.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Dzial_T, Me.Column1})
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TabelaDZ.DefaultCellStyle = DataGridViewCellStyle5
        Me.TabelaDZ.Location = New System.Drawing.Point(7, 5)
        Me.TabelaDZ.MultiSelect = False
        Me.TabelaDZ.Name = "TabelaDZ"
        Me.TabelaDZ.ReadOnly = True
        Me.TabelaDZ.RowHeadersVisible = False
        Me.TabelaDZ.RowTemplate.Height = 17
        Me.TabelaDZ.RowTemplate.ReadOnly = True
        Me.TabelaDZ.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TabelaDZ.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.TabelaDZ.ShowCellErrors = False
        Me.TabelaDZ.ShowCellToolTips = False
        Me.TabelaDZ.ShowEditingIcon = False
        Me.TabelaDZ.ShowRowErrors = False
        Me.TabelaDZ.Size = New System.Drawing.Size(199, 754)
        Me.TabelaDZ.TabIndex = 150
        '
        'Dzial_T
        '
        Me.Dzial_T.HeaderText = "Dział"
        Me.Dzial_T.Name = "Dzial_T"
        Me.Dzial_T.ReadOnly = True
        Me.Dzial_T.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Dzial_T.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Dzial_T.Width = 180
        '
        'Column1
        '
        Me.Column1.HeaderText = ""
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        '
        'TabelaLO
        '
        Me.TabelaLO.AllowUserToAddRows = False
        Me.TabelaLO.AllowUserToDeleteRows = False
        Me.TabelaLO.AllowUserToResizeColumns = False
        Me.TabelaLO.AllowUserToResizeRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.TabelaLO.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.TabelaLO.BackgroundColor = System.Drawing.SystemColors.Control
        Me.TabelaLO.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.TabelaLO.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.TabelaLO.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Nazwisko_T, Me.Nieob, Me.Zdarz1_T, Me.Zdarz2_T, Me.Zdarz3_T, Me.Zdarz4_T, Me.Zdarz5_T, Me.Zdarz6_T, Me.Zdarz7_T, Me.Zdarz8_T, Me.Numer_karty, Me.Poprzednia_karta})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(238, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TabelaLO.DefaultCellStyle = DataGridViewCellStyle3
        Me.TabelaLO.Location = New System.Drawing.Point(212, 37)
        Me.TabelaLO.MultiSelect = False
        Me.TabelaLO.Name = "TabelaLO"
        Me.TabelaLO.ReadOnly = True
        Me.TabelaLO.RowHeadersVisible = False
        Me.TabelaLO.RowTemplate.Height = 17
        Me.TabelaLO.RowTemplate.ReadOnly = True
        Me.TabelaLO.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TabelaLO.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.TabelaLO.ShowCellErrors = False
        Me.TabelaLO.ShowCellToolTips = False
        Me.TabelaLO.ShowEditingIcon = False
        Me.TabelaLO.ShowRowErrors = False
        Me.TabelaLO.Size = New System.Drawing.Size(804, 722)
        Me.TabelaLO.TabIndex = 151
        '
        'Nazwisko_T
        '
        Me.Nazwisko_T.HeaderText = "Nazwisko i Imię"
        Me.Nazwisko_T.MaxInputLength = 50
        Me.Nazwisko_T.Name = "Nazwisko_T"
        Me.Nazwisko_T.ReadOnly = True
        Me.Nazwisko_T.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Nazwisko_T.Width = 230
        '
        'Nieob
        '
        Me.Nieob.HeaderText = "Nieobecność"
        Me.Nieob.Name = "Nieob"
        Me.Nieob.ReadOnly = True
        Me.Nieob.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Nieob.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Nieob.Width = 75
        '
        'Zdarz1_T
        '
        Me.Zdarz1_T.HeaderText = "1"
        Me.Zdarz1_T.Name = "Zdarz1_T"
        Me.Zdarz1_T.ReadOnly = True
        Me.Zdarz1_T.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Zdarz1_T.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Zdarz1_T.Width = 60
        '
        'Zdarz2_T
        '
        Me.Zdarz2_T.HeaderText = "2"
        Me.Zdarz2_T.Name = "Zdarz2_T"
        Me.Zdarz2_T.ReadOnly = True
        Me.Zdarz2_T.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Zdarz2_T.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Zdarz2_T.Width = 60
        '
        'Zdarz3_T
        '
        Me.Zdarz3_T.HeaderText = "3"
        Me.Zdarz3_T.Name = "Zdarz3_T"
        Me.Zdarz3_T.ReadOnly = True
        Me.Zdarz3_T.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Zdarz3_T.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Zdarz3_T.Width = 60
        '
        'Zdarz4_T
        '
        Me.Zdarz4_T.HeaderText = "4"
        Me.Zdarz4_T.Name = "Zdarz4_T"
        Me.Zdarz4_T.ReadOnly = True
        Me.Zdarz4_T.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Zdarz4_T.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Zdarz4_T.Width = 60
        '
        'Zdarz5_T
        '
        Me.Zdarz5_T.HeaderText = "5"
        Me.Zdarz5_T.Name = "Zdarz5_T"
        Me.Zdarz5_T.ReadOnly = True
        Me.Zdarz5_T.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Zdarz5_T.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Zdarz5_T.Width = 60
        '
        'Zdarz6_T
        '
        Me.Zdarz6_T.HeaderText = "6"
        Me.Zdarz6_T.Name = "Zdarz6_T"
        Me.Zdarz6_T.ReadOnly = True
        Me.Zdarz6_T.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Zdarz6_T.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Zdarz6_T.Width = 60
        '
        'Zdarz7_T
        '
        Me.Zdarz7_T.HeaderText = "7"
        Me.Zdarz7_T.Name = "Zdarz7_T"
        Me.Zdarz7_T.ReadOnly = True
        Me.Zdarz7_T.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Zdarz7_T.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Zdarz7_T.Width = 60
        '
        'Zdarz8_T
        '
        Me.Zdarz8_T.HeaderText = "8"
        Me.Zdarz8_T.Name = "Zdarz8_T"
        Me.Zdarz8_T.ReadOnly = True
        Me.Zdarz8_T.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Zdarz8_T.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Zdarz8_T.Width = 60
        '
        'Numer_karty
        '
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Numer_karty.DefaultCellStyle = DataGridViewCellStyle9
        Me.Numer_karty.HeaderText = "Numer_karty"
        Me.Numer_karty.Name = "Numer_karty"
        Me.Numer_karty.ReadOnly = True
        Me.Numer_karty.Width = 300
        '
        'Poprzednia_karta
        '
        Me.Poprzednia_karta.HeaderText = "Poprzednia_karta"
        Me.Poprzednia_karta.Name = "Poprzednia_karta"
        Me.Poprzednia_karta.ReadOnly = True
        '
        'Klawisz_drukuj
        '
        Me.Klawisz_drukuj.Location = New System.Drawing.Point(595, 8)
        Me.Klawisz_drukuj.Name = "Klawisz_drukuj"
        Me.Klawisz_drukuj.Size = New System.Drawing.Size(100, 25)
        Me.Klawisz_drukuj.TabIndex = 155
        Me.Klawisz_drukuj.Text = "Drukuj"
        Me.Klawisz_drukuj.UseVisualStyleBackColor = True
        '
        'PrintDialog_LO
        '
        Me.PrintDialog_LO.UseEXDialog = True
        '
        'Klawisz_Szukaj
        '
        Me.Klawisz_Szukaj.Location = New System.Drawing.Point(332, 8)
        Me.Klawisz_Szukaj.Name = "Klawisz_Szukaj"
        Me.Klawisz_Szukaj.Size = New System.Drawing.Size(164, 25)
        Me.Klawisz_Szukaj.TabIndex = 196
        Me.Klawisz_Szukaj.Text = "Szukaj"
        Me.Klawisz_Szukaj.UseVisualStyleBackColor = True
        '
        'Klawisz_Export
        '
        Me.Klawisz_Export.Location = New System.Drawing.Point(499, 8)
        Me.Klawisz_Export.Name = "Klawisz_Export"
        Me.Klawisz_Export.Size = New System.Drawing.Size(93, 25)
        Me.Klawisz_Export.TabIndex = 197
        Me.Klawisz_Export.Text = "Export"
        Me.Klawisz_Export.UseVisualStyleBackColor = True
        '
        'DataListy
        '
        Me.DataListy.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DataListy.Location = New System.Drawing.Point(183, 11)
        Me.DataListy.Name = "DataListy"
        Me.DataListy.Size = New System.Drawing.Size(143, 20)
        Me.DataListy.TabIndex = 198
        '
        'ch_wszyscy_pracownicy
        '
        Me.ch_wszyscy_pracownicy.AutoSize = True
        Me.ch_wszyscy_pracownicy.Location = New System.Drawing.Point(33, 13)
        Me.ch_wszyscy_pracownicy.Name = "ch_wszyscy_pracownicy"
        Me.ch_wszyscy_pracownicy.Size = New System.Drawing.Size(122, 17)
        Me.ch_wszyscy_pracownicy.TabIndex = 199
        Me.ch_wszyscy_pracownicy.Text = "wszyscy pracownicy"
        Me.ch_wszyscy_pracownicy.UseVisualStyleBackColor = True
        '
        'ramka_klawisze
        '
        Me.ramka_klawisze.Controls.Add(Me.ch_wszyscy_pracownicy)
        Me.ramka_klawisze.Controls.Add(Me.Klawisz_drukuj)
        Me.ramka_klawisze.Controls.Add(Me.Klawisz_Export)
        Me.ramka_klawisze.Controls.Add(Me.Klawisz_Koniec)
        Me.ramka_klawisze.Controls.Add(Me.DataListy)
        Me.ramka_klawisze.Controls.Add(Me.Klawisz_Szukaj)
        Me.ramka_klawisze.Location = New System.Drawing.Point(212, 0)
        Me.ramka_klawisze.Name = "ramka_klawisze"
        Me.ramka_klawisze.Size = New System.Drawing.Size(804, 36)
        Me.ramka_klawisze.TabIndex = 200
        Me.ramka_klawisze.TabStop = False
        '
        'ListaOb
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1466, 896)
        Me.Controls.Add(Me.ramka_klawisze)
        Me.Controls.Add(Me.TabelaLO)
        Me.Controls.Add(Me.TabelaDZ)
        Me.Controls.Add(Me.Pionowa1)
        Me.Controls.Add(Me.Pionowo)
        Me.Controls.Add(Me.Pionowa)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "ListaOb"
        Me.Text = "ListaOb"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.TabelaDZ, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabelaLO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ramka_klawisze.ResumeLayout(False)
        Me.ramka_klawisze.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Klawisz_Koniec As System.Windows.Forms.Button
    Friend WithEvents Pionowa1 As System.Windows.Forms.Button
    Friend WithEvents Pionowo As System.Windows.Forms.Button
    Friend WithEvents Pionowa As System.Windows.Forms.Button
    Friend WithEvents TabelaDZ As System.Windows.Forms.DataGridView
    Friend WithEvents TabelaLO As System.Windows.Forms.DataGridView
    Friend WithEvents Klawisz_drukuj As System.Windows.Forms.Button
    Friend WithEvents Dzial_T As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PrintDialog_LO As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument_LO As System.Drawing.Printing.PrintDocument
    Friend WithEvents Klawisz_Szukaj As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Export As System.Windows.Forms.Button
    Friend WithEvents DataListy As System.Windows.Forms.DateTimePicker
    Friend WithEvents Nazwisko_T As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Nieob As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Zdarz1_T As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Zdarz2_T As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Zdarz3_T As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Zdarz4_T As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Zdarz5_T As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Zdarz6_T As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Zdarz7_T As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Zdarz8_T As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Numer_karty As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Poprzednia_karta As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ch_wszyscy_pracownicy As System.Windows.Forms.CheckBox
    Friend WithEvents ramka_klawisze As System.Windows.Forms.GroupBox
End Class
End Namespace
