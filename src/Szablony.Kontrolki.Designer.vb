Namespace RCP
Partial Class Szablony
    Inherits System.Windows.Forms.Form

    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Timer_sprawdzanie As System.Windows.Forms.Timer
    Friend WithEvents Zakladki As System.Windows.Forms.TabControl
    Friend WithEvents tab_Szablony As System.Windows.Forms.TabPage
    Friend WithEvents tab_Harmonogramy As System.Windows.Forms.TabPage
    Friend WithEvents TabelaNazwyHarmonogramow As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cboMiesiac As System.Windows.Forms.ComboBox
    Friend WithEvents Klawisz_Sprawdzenie As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Usun_harmonogram As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Dodaj_harmonogram As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Koniec_Harmonogramy As System.Windows.Forms.Button
    Friend WithEvents frmNazwaHarmonogramu As System.Windows.Forms.GroupBox
    Friend WithEvents txtNazwaHarmonogramu As System.Windows.Forms.TextBox
    Friend WithEvents Klawisz_Zmien_harmonogram As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Zapisz_Harmonogram As System.Windows.Forms.Button
    Friend WithEvents cboRok As System.Windows.Forms.ComboBox
    Friend WithEvents TabelaHarmonogram As System.Windows.Forms.DataGridView
    Friend WithEvents frmRodzajSzablonu As System.Windows.Forms.GroupBox
    Friend WithEvents TypSzablonu_5 As System.Windows.Forms.RadioButton
    Friend WithEvents TypSzablonu_2 As System.Windows.Forms.RadioButton
    Friend WithEvents TypSzablonu_1 As System.Windows.Forms.RadioButton
    Friend WithEvents TypSzablonu_0 As System.Windows.Forms.RadioButton
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Zmien_szablon As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Dodaj_szablon As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Koniec_Szablony As System.Windows.Forms.Button
    Friend WithEvents Tasma As System.Windows.Forms.ProgressBar
    Friend WithEvents frmPrzyklad As System.Windows.Forms.GroupBox
    Friend WithEvents Info As System.Windows.Forms.Label
    Friend WithEvents frmNazwaSzablonu As System.Windows.Forms.GroupBox
    Friend WithEvents Klawisz_Zapisz_Szablon As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Anuluj As System.Windows.Forms.Button
    Friend WithEvents txtNazwaSzablonu As System.Windows.Forms.TextBox
    Friend WithEvents TabelaNazwySzablonow As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TabelaSzablon As System.Windows.Forms.DataGridView
    Friend WithEvents Sz_Ktory As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Sz_Dz_tyg As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Sz_RozpT As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Sz_Rozp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Sz_RozpN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Sz_ZakN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Sz_Zak As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Sz_ZakT As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Sz_Nomin As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Sz_Niedziele As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Sz_Dodatkowe As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Sz_Nocne As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Sz_Dyzur As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Sz_UtworzonyDnia As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
End Namespace
