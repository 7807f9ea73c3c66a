' Imports an event log: the user picks a .txt file, which is copied to tmp.txt in FolderPlikow
' before Analiza_odczytanych_zdarzen runs and a confirmation is shown.
Namespace RCP
Partial Public Class Zdarzenia
    Inherits System.Windows.Forms.Form


    Private Sub Klawisz_Import_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Klawisz_Import.Click
        ' Errors are skipped rather than raised, so Kill on a missing tmp.txt does not stop the
        ' import.
        On Error Resume Next

        'pobieranie loga z pliku do bazy 
        Dim Plik As Object
        Dim Sciezka_importu As String = ""
        Dim Import_plikow As New OpenFileDialog
        Import_plikow.Filter = "tekst (*.txt)|*.txt"
        Import_plikow.FilterIndex = 1
        Import_plikow.RestoreDirectory = True


        If Import_plikow.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            ' The file is opened only to check that it can be opened, then closed right away; only
            ' its path is kept.
            Plik = Import_plikow.OpenFile()

            If Plik IsNot Nothing Then
                If Import_plikow.FilterIndex = "1" Then
                    Sciezka_importu = Import_plikow.FileName
                End If


                Plik.Close()
            End If
        End If

        Me.Refresh()

        ' The path stays empty when the dialog is cancelled or the file could not be opened, so
        ' nothing is copied or analysed.
        If Len(Sciezka_importu) > 0 Then

            'czyszczenie folderu TMP
            Kill(FolderPlikow & "\tmp.txt")
            Sleep(300)
            ' The old tmp.txt is deleted first, so the chosen file always lands under the same
            ' fixed name.
            FileCopy(Sciezka_importu, FolderPlikow & "\tmp.txt")
            Sleep(300)

            Analiza_odczytanych_zdarzen()
            MsgBox("Dane zostały zaimportowane", MsgBoxStyle.Information, "Zalvanix")
        End If
    End Sub

End Class
End Namespace
