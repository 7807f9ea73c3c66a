Namespace RCP
Public Class Demo
    'Dane demonstracyjne: każdy klawisz wywołuje jedną procedurę modułu Zmiana_dane_demo

    Private Sub Klawisz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        Klawisz_szablony.Click, Klawisz_dzial.Click, Klawisz_zaloga.Click, Klawisz_Fil2010.Click, Klawisz_swieta.Click, _
        Klawisz_szablony_wszystkim.Click, Klawisz_szablony_od_dzisiaj.Click, Klawisz_zegar.Click, Klawisz_gate.Click
        ' On Error Resume Next also swallows errors raised inside the called procedure, so the
        ' cursor is still restored and the finished message is still shown.
        On Error Resume Next
        ' sender is typed Object, so Text is resolved at run time. Refresh repaints the label now,
        ' before the long work below holds the UI thread.
        Info.Text = sender.Text
        Info.Refresh()
        Me.Cursor = Cursors.WaitCursor
        ' The nine tests compare references, so only the button that raised the click runs its
        ' procedure.
        If sender Is Klawisz_szablony Then Wypelnianie_tabeli_szablony()
        If sender Is Klawisz_dzial Then Wypelnianie_tabeli_dzial()
        If sender Is Klawisz_zaloga Then Wypelnianie_tabeli_zaloga()
        If sender Is Klawisz_Fil2010 Then Wpisywanie_tabeli_Fil_wszystkim_pracownikom()
        If sender Is Klawisz_swieta Then Wpisywanie_swiat_do_Fil2010()
        If sender Is Klawisz_szablony_wszystkim Then Wpisywanie_szablonow_wszystkim_pracownikom()
        If sender Is Klawisz_szablony_od_dzisiaj Then Wpisywanie_szablonow_do_Fil2010()
        If sender Is Klawisz_zegar Then Wpisywanie_zapisow_zegara_do_Fil2010()
        If sender Is Klawisz_gate Then Wypelnianie_tabeli_gate()
        Me.Cursor = Cursors.Default
        Info.Text = "Wpisywanie zakończone"
    End Sub

    Private Sub Klawisz_Koniec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Koniec.Click
        Close()
    End Sub
End Class
End Namespace
