Namespace RCP
Partial Class Drukowanie_karty
    Inherits System.Windows.Forms.Form

    Friend WithEvents TextStyl As System.Windows.Forms.TextBox
    Friend WithEvents Klawisz_Koniec As System.Windows.Forms.Button
    Friend WithEvents K12 As System.Windows.Forms.Button
    Friend WithEvents K11 As System.Windows.Forms.Button
    Friend WithEvents TextSize As System.Windows.Forms.TextBox
    Friend WithEvents K13 As System.Windows.Forms.Button
    Friend WithEvents TextFont As System.Windows.Forms.TextBox
    Friend WithEvents K15 As System.Windows.Forms.Button
    Friend WithEvents K14 As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Tekst_Czcionka As System.Windows.Forms.Button
    Friend WithEvents T16 As System.Windows.Forms.TextBox
    Friend WithEvents TextY As System.Windows.Forms.TextBox
    Friend WithEvents TextX As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents T15 As System.Windows.Forms.TextBox
    Friend WithEvents T14 As System.Windows.Forms.TextBox
    Friend WithEvents Karta_tlo As System.Windows.Forms.PictureBox
    Friend WithEvents frmTekst As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Klawisz_Teksty_Zapisz As System.Windows.Forms.Button
    Friend WithEvents K16 As System.Windows.Forms.Button
    Friend WithEvents T13 As System.Windows.Forms.TextBox
    Friend WithEvents T11 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Karta_pionowa As System.Windows.Forms.RadioButton
    Friend WithEvents Karta_pozioma As System.Windows.Forms.RadioButton
    Friend WithEvents T12 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents DaneFont As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents DaneY As System.Windows.Forms.TextBox
    Friend WithEvents DaneX As System.Windows.Forms.TextBox
    Friend WithEvents Klawisz_Dane_Czcionka As System.Windows.Forms.Button
    Friend WithEvents frmDane As System.Windows.Forms.GroupBox
    Friend WithEvents DaneStyl As System.Windows.Forms.TextBox
    Friend WithEvents DaneSize As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Klawisz_Dane_Zapisz As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Karta_foto As System.Windows.Forms.PictureBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents frmZdjecie As System.Windows.Forms.GroupBox
    Friend WithEvents ZdjecieY As System.Windows.Forms.TextBox
    Friend WithEvents ZdjecieX As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Klawisz_Zdjecie_Zapisz As System.Windows.Forms.Button
    Friend WithEvents K10 As System.Windows.Forms.Button
    Friend WithEvents K9 As System.Windows.Forms.Button
    Friend WithEvents T8_tekst_staly As System.Windows.Forms.Label
    Friend WithEvents T10 As System.Windows.Forms.TextBox
    Friend WithEvents T7_tekst_staly As System.Windows.Forms.Label
    Friend WithEvents T6_tekst_staly As System.Windows.Forms.Label
    Friend WithEvents T5_tekst_staly As System.Windows.Forms.Label
    Friend WithEvents T4_tekst_staly As System.Windows.Forms.Label
    Friend WithEvents T3_tekst_staly As System.Windows.Forms.Label
    Friend WithEvents T2_tekst_staly As System.Windows.Forms.Label
    Friend WithEvents T1_tekst_staly As System.Windows.Forms.Label
    Friend WithEvents T9 As System.Windows.Forms.TextBox
    Friend WithEvents ch_T16_baza As System.Windows.Forms.CheckBox
    Friend WithEvents ch_T15_baza As System.Windows.Forms.CheckBox
    Friend WithEvents ch_T14_baza As System.Windows.Forms.CheckBox
    Friend WithEvents ch_T13_baza As System.Windows.Forms.CheckBox
    Friend WithEvents ch_T12_baza As System.Windows.Forms.CheckBox

End Class
End Namespace
