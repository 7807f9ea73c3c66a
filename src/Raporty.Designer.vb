Namespace RCP
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Raporty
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ramka_klawisze = New System.Windows.Forms.GroupBox
        Me.NapisPracownik = New System.Windows.Forms.Label
        Me.cboPracownik = New System.Windows.Forms.ComboBox
        Me.NapisRok = New System.Windows.Forms.Label
        Me.cboRok = New System.Windows.Forms.ComboBox
        Me.Klawisz_Koniec = New System.Windows.Forms.Button
        Me.TabelaRaport = New System.Windows.Forms.DataGridView
        Me.Okres = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ramka_klawisze.SuspendLayout()
        CType(Me.TabelaRaport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ramka_klawisze
        '
        Me.ramka_klawisze.Controls.Add(Me.NapisPracownik)
        Me.ramka_klawisze.Controls.Add(Me.cboPracownik)
        Me.ramka_klawisze.Controls.Add(Me.NapisRok)
        Me.ramka_klawisze.Controls.Add(Me.cboRok)
        Me.ramka_klawisze.Controls.Add(Me.Klawisz_Koniec)
        Me.ramka_klawisze.Location = New System.Drawing.Point(7, 0)
        Me.ramka_klawisze.Name = "ramka_klawisze"
        Me.ramka_klawisze.Size = New System.Drawing.Size(804, 36)
        Me.ramka_klawisze.TabIndex = 0
        Me.ramka_klawisze.TabStop = False
        '
        'NapisPracownik
        '
        Me.NapisPracownik.AutoSize = True
        Me.NapisPracownik.Location = New System.Drawing.Point(6, 14)
        Me.NapisPracownik.Name = "NapisPracownik"
        Me.NapisPracownik.Size = New System.Drawing.Size(60, 13)
        Me.NapisPracownik.Text = "Pracownik"
        '
        'cboPracownik
        '
        Me.cboPracownik.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPracownik.FormattingEnabled = True
        Me.cboPracownik.Location = New System.Drawing.Point(72, 10)
        Me.cboPracownik.Name = "cboPracownik"
        Me.cboPracownik.Size = New System.Drawing.Size(300, 21)
        Me.cboPracownik.TabIndex = 1
        '
        'NapisRok
        '
        Me.NapisRok.AutoSize = True
        Me.NapisRok.Location = New System.Drawing.Point(390, 14)
        Me.NapisRok.Name = "NapisRok"
        Me.NapisRok.Size = New System.Drawing.Size(27, 13)
        Me.NapisRok.Text = "Rok"
        '
        'cboRok
        '
        Me.cboRok.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRok.FormattingEnabled = True
        Me.cboRok.Location = New System.Drawing.Point(423, 10)
        Me.cboRok.Name = "cboRok"
        Me.cboRok.Size = New System.Drawing.Size(87, 21)
        Me.cboRok.TabIndex = 2
        '
        'Klawisz_Koniec
        '
        Me.Klawisz_Koniec.Location = New System.Drawing.Point(698, 8)
        Me.Klawisz_Koniec.Name = "Klawisz_Koniec"
        Me.Klawisz_Koniec.Size = New System.Drawing.Size(100, 25)
        Me.Klawisz_Koniec.TabIndex = 3
        Me.Klawisz_Koniec.Text = "Koniec"
        Me.Klawisz_Koniec.UseVisualStyleBackColor = True
        '
        'TabelaRaport
        '
        Me.TabelaRaport.AllowUserToAddRows = False
        Me.TabelaRaport.AllowUserToDeleteRows = False
        Me.TabelaRaport.AllowUserToResizeRows = False
        Me.TabelaRaport.BackgroundColor = System.Drawing.SystemColors.Control
        Me.TabelaRaport.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.TabelaRaport.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Okres})
        Me.TabelaRaport.Location = New System.Drawing.Point(7, 40)
        Me.TabelaRaport.MultiSelect = False
        Me.TabelaRaport.Name = "TabelaRaport"
        Me.TabelaRaport.ReadOnly = True
        Me.TabelaRaport.RowHeadersVisible = False
        Me.TabelaRaport.RowTemplate.Height = 17
        Me.TabelaRaport.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.TabelaRaport.Size = New System.Drawing.Size(1009, 300)
        Me.TabelaRaport.TabIndex = 4
        '
        'Okres
        '
        Me.Okres.Frozen = True
        Me.Okres.HeaderText = "Okres"
        Me.Okres.Name = "Okres"
        Me.Okres.ReadOnly = True
        Me.Okres.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Okres.Width = 100
        '
        'Raporty
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 768)
        Me.Controls.Add(Me.TabelaRaport)
        Me.Controls.Add(Me.ramka_klawisze)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "Raporty"
        Me.Text = "Raporty"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ramka_klawisze.ResumeLayout(False)
        Me.ramka_klawisze.PerformLayout()
        CType(Me.TabelaRaport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ramka_klawisze As System.Windows.Forms.GroupBox
    Friend WithEvents NapisPracownik As System.Windows.Forms.Label
    Friend WithEvents cboPracownik As System.Windows.Forms.ComboBox
    Friend WithEvents NapisRok As System.Windows.Forms.Label
    Friend WithEvents cboRok As System.Windows.Forms.ComboBox
    Friend WithEvents Klawisz_Koniec As System.Windows.Forms.Button
    Friend WithEvents TabelaRaport As System.Windows.Forms.DataGridView
    Friend WithEvents Okres As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
End Namespace
