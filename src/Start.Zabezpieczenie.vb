Namespace RCP
Partial Public Class Start

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the first field of elarminit.txt in FolderPlikow\Rcp and sets the shared state.
    ''' Elarminit stays "error" when a check fails, and Komunikat_int then holds the reason. It
    ''' becomes "czekaj" when the date check fails, and "ok" once every check passes and the Szyfr_
    ''' fields are filled.
    ''' </summary>
    Private Sub Zabezpieczenie_elarminit()
        ' Any failing statement is skipped. For example, if Input fails, Zm stays "" and the
        ' length check below reports the file.
        On Error Resume Next

        ' These defaults come first, so every early Exit Sub leaves Elarminit at "error" and these
        ' five fields at "0". Szyfr_Jezyk is not reset here, so it keeps any earlier value unless
        ' characters 31-32 set it.
        Elarminit = "error"
        Szyfr_Bazy = "0"
        Szyfr_Wersja = "0"
        Szyfr_Stanowisk = "0"
        Szyfr_Osob = "0"
        Szyfr_Przejsc = "0"

        ' Without a local copy, drives A: to P: are tried in that order. The file is copied from
        ' the first drive that has it, and only when none has it is the message set and the method
        ' left.
        If My.Computer.FileSystem.FileExists(FolderPlikow & "\Rcp\elarminit.txt") = False Then
            If My.Computer.FileSystem.FileExists("A:\elarminit.txt") = True Then
                FileCopy("A:\elarminit.txt", FolderPlikow & "\Rcp\elarminit.txt")
            Else
                If My.Computer.FileSystem.FileExists("B:\elarminit.txt") = True Then
                    FileCopy("B:\elarminit.txt", FolderPlikow & "\Rcp\elarminit.txt")
                Else
                    If My.Computer.FileSystem.FileExists("C:\elarminit.txt") = True Then
                        FileCopy("C:\elarminit.txt", FolderPlikow & "\Rcp\elarminit.txt")
                    Else
                        If My.Computer.FileSystem.FileExists("D:\elarminit.txt") = True Then
                            FileCopy("D:\elarminit.txt", FolderPlikow & "\Rcp\elarminit.txt")
                        Else
                            If My.Computer.FileSystem.FileExists("E:\elarminit.txt") = True Then
                                FileCopy("E:\elarminit.txt", FolderPlikow & "\Rcp\elarminit.txt")
                            Else
                                If My.Computer.FileSystem.FileExists("F:\elarminit.txt") = True Then
                                    FileCopy("F:\elarminit.txt", FolderPlikow & "\Rcp\elarminit.txt")
                                Else
                                    If My.Computer.FileSystem.FileExists("G:\elarminit.txt") = True Then
                                        FileCopy("G:\elarminit.txt", FolderPlikow & "\Rcp\elarminit.txt")
                                    Else
                                        If My.Computer.FileSystem.FileExists("H:\elarminit.txt") = True Then
                                            FileCopy("H:\elarminit.txt", FolderPlikow & "\Rcp\elarminit.txt")
                                        Else
                                            If My.Computer.FileSystem.FileExists("I:\elarminit.txt") = True Then
                                                FileCopy("I:\elarminit.txt", FolderPlikow & "\Rcp\elarminit.txt")
                                            Else
                                                If My.Computer.FileSystem.FileExists("J:\elarminit.txt") = True Then
                                                    FileCopy("J:\elarminit.txt", FolderPlikow & "\Rcp\elarminit.txt")
                                                Else
                                                    If My.Computer.FileSystem.FileExists("K:\elarminit.txt") = True Then
                                                        FileCopy("K:\elarminit.txt", FolderPlikow & "\Rcp\elarminit.txt")
                                                    Else
                                                        If My.Computer.FileSystem.FileExists("L:\elarminit.txt") = True Then
                                                            FileCopy("L:\elarminit.txt", FolderPlikow & "\Rcp\elarminit.txt")
                                                        Else
                                                            If My.Computer.FileSystem.FileExists("M:\elarminit.txt") = True Then
                                                                FileCopy("M:\elarminit.txt", FolderPlikow & "\Rcp\elarminit.txt")
                                                            Else
                                                                If My.Computer.FileSystem.FileExists("N:\elarminit.txt") = True Then
                                                                    FileCopy("N:\elarminit.txt", FolderPlikow & "\Rcp\elarminit.txt")
                                                                Else
                                                                    If My.Computer.FileSystem.FileExists("O:\elarminit.txt") = True Then
                                                                        FileCopy("O:\elarminit.txt", FolderPlikow & "\Rcp\elarminit.txt")
                                                                    Else
                                                                        If My.Computer.FileSystem.FileExists("P:\elarminit.txt") = True Then
                                                                            FileCopy("P:\elarminit.txt", FolderPlikow & "\Rcp\elarminit.txt")
                                                                        Else
                                                                            Komunikat_int = "Plik elarminit.txt który znajduje się na płycie instalacyjnej" & Chr(13) & Chr(10) & "proszę skopiować do katalogu C:\Zalvanix\Rcp"
                                                                            Exit Sub
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If

        End If

        ' File number 1 is fixed. Input reads only the first delimited field of the file into Zm.
        FileOpen(1, FolderPlikow & "\Rcp\elarminit.txt", OpenMode.Input)
        Dim Zm As String = ""
        Dim Kontr As String

        Input(1, Zm)

        FileClose(1)

        ' The record is 32 characters of content followed by a 4-character check value, so the
        ' total must be exactly 36.
        If Len(Zm) <> 36 Then
            Komunikat_int = "Błąd w pliku elarminit - niewłaściwa długośc pliku"
            Exit Sub
        End If

        ' The last four characters must equal SZYFR_CCITT of the first 32. Editing either part
        ' makes this comparison fail, and it is case-sensitive against the uppercase hex that the
        ' function returns.
        Kontr = Mid(Zm, 1, 32)
        If Mid(Zm, 33, 4) <> SZYFR_CCITT(Kontr) Then
            Komunikat_int = "Błąd w pliku elarminit - dokonano zmian w liczbie kontrolnej"
            Exit Sub

        End If

        ' Characters 5-6 must equal RodzajProgramu exactly.
        If Mid(Zm, 5, 2) <> RodzajProgramu Then
            Komunikat_int = "Błąd w pliku elarminit - rodzaj programu"
            Exit Sub
        End If

        ' Characters 7-14 are read as an integer and reduced by a fixed offset. The difference, as
        ' text, must equal WersjaProgramu.
        If CStr(CInt(Mid(Zm, 7, 8)) - 11307050#) <> WersjaProgramu Then
            Komunikat_int = "Błąd w pliku elarminit - wersja programu"
            Exit Sub
        End If

        ' Unless characters 15-22 equal a fixed string, they minus an offset give the last allowed
        ' date, which is compared as a number with today's date.
        If Mid(Zm, 15, 8) <> "42997169" Then
            Dim Dataodziala As Integer = CInt(Mid(Zm, 15, 8)) - 22406040#
            Dim NOW1 As DateTime = DateTime.Now
            ' Today is built as year, two-digit month and two-digit day. Adding 100 and keeping
            ' the last two digits pads the month, so 7 becomes "107" and then "07", and 5 July
            ' 2024 becomes 20240705.
            If CInt(NOW1.Year & Mid(CStr(NOW1.Month + 100), 2, 2) & Mid(CStr(NOW1.Day + 100), 2, 2)) > Dataodziala Then
                RamkaSecure.Location = New Point(0, 0)
                RamkaSecure.Visible = True
                Me.Refresh()
                ' Text_blok receives the Timer value as text. Its characters are then taken in
                ' reverse order with commas dropped, so "12,5" becomes "521". Only a comma is
                ' removed, so any other decimal separator stays in p.
                Text_blok.Text = DateAndTime.Timer
                Dim l As Integer = Len(Text_blok.Text)
                Dim p As String = ""
                Do While l > 0
                    If Mid(Text_blok.Text, l, 1) <> "," Then
                        p = p + Mid(Text_blok.Text, l, 1)
                    End If
                    l = l - 1
                Loop

                ' p is padded or cut to six characters: "521" gets "169" appended and becomes
                ' "521169". A length of 6 is kept as it is, and lengths 0 and 1 are left unpadded.
                If Len(p) = 2 Then
                    p = p & "5169"
                ElseIf Len(p) = 3 Then
                    p = p & "169"
                ElseIf Len(p) = 4 Then
                    p = p & "69"
                ElseIf Len(p) = 5 Then
                    p = p & "9"
                ElseIf Len(p) > 6 Then
                    p = Mid(p, 1, 6)
                End If
                Text_blok.Text = p
                Text_blok.Refresh()
                ' "czekaj" marks a failed date check. The Szyfr_ fields keep their "0" defaults
                ' because the method leaves before decoding them.
                Elarminit = "czekaj"
                Exit Sub
            End If
        End If

        ' Each position or pair maps to one setting. Any code not listed here leaves that field at
        ' its "0" default.
        If Mid(Zm, 23, 1) = "A" Then Szyfr_Bazy = "SQL"
        If Mid(Zm, 23, 1) = "B" Then Szyfr_Bazy = "MDB"

        If Mid(Zm, 24, 1) = "9" Then Szyfr_Wersja = "pelna"
        If Mid(Zm, 24, 1) = "7" Then Szyfr_Wersja = "uproszczona"

        If Mid(Zm, 25, 2) = "C1" Then Szyfr_Stanowisk = "jednostanowiskowy"
        If Mid(Zm, 25, 2) = "CC" Then Szyfr_Stanowisk = "sieciowy"

        If Mid(Zm, 27, 2) = "A0" Then Szyfr_Osob = "dowolna"
        If Mid(Zm, 27, 2) = "A5" Then Szyfr_Osob = "50"

        If Mid(Zm, 29, 2) = "C8" Then Szyfr_Przejsc = "dowolna"
        If Mid(Zm, 29, 2) = "C1" Then Szyfr_Przejsc = "1"

        If Mid(Zm, 31, 2) = "EE" Then Szyfr_Jezyk = "238"

        ' This line is reached only after the length, check value, program kind, version and date
        ' checks have all passed.
        Elarminit = "ok"

    End Sub

    ''' <summary>
    ''' Maps the single digit in Kd to Kdd through a fixed table. Any other value in Kd leaves Kdd
    ''' unchanged.
    ''' </summary>
    Private Sub Koduj()
        On Error Resume Next

        If Kd = "0" Then Kdd = "7" : Exit Sub
        If Kd = "1" Then Kdd = "4" : Exit Sub
        If Kd = "2" Then Kdd = "9" : Exit Sub
        If Kd = "3" Then Kdd = "0" : Exit Sub
        If Kd = "4" Then Kdd = "2" : Exit Sub
        If Kd = "5" Then Kdd = "3" : Exit Sub
        If Kd = "6" Then Kdd = "8" : Exit Sub
        If Kd = "7" Then Kdd = "1" : Exit Sub
        If Kd = "8" Then Kdd = "5" : Exit Sub
        If Kd = "9" Then Kdd = "6" : Exit Sub

    End Sub
    ''' <summary>
    ''' Holds the inverse of the Koduj table: Koduj turns "0" into "7", and this turns "7" back into
    ''' "0".
    ''' </summary>
    Private Sub Rozkoduj()
        On Error Resume Next

        If Kd = "0" Then Kdd = "3" : Exit Sub
        If Kd = "1" Then Kdd = "7" : Exit Sub
        If Kd = "2" Then Kdd = "4" : Exit Sub
        If Kd = "3" Then Kdd = "5" : Exit Sub
        If Kd = "4" Then Kdd = "1" : Exit Sub
        If Kd = "5" Then Kdd = "8" : Exit Sub
        If Kd = "6" Then Kdd = "9" : Exit Sub
        If Kd = "7" Then Kdd = "0" : Exit Sub
        If Kd = "8" Then Kdd = "6" : Exit Sub
        If Kd = "9" Then Kdd = "2" : Exit Sub

    End Sub
    ''' <summary>
    ''' Takes the argument two characters at a time, appends "0000" first, and feeds each pair's
    ''' eight bits, highest first, through two 8-bit registers Xa and Ya. The result is four hex
    ''' digits, Xa followed by Ya.
    ''' </summary>
    Function SZYFR_CCITT(ByVal Kod_prog As String)
        On Error Resume Next

        Dim I As Short
        Dim Xa As Short
        Dim Ya As Short
        Dim Xa_hex As String
        Dim Ya_hex As String
        Dim X As String
        Dim J As Short
        Dim L As Integer
        Xa = 129
        Ya = 56

        ' The four appended zeros add two more bytes, which push the last real bits fully through
        ' both registers.
        Kod_prog = Kod_prog & "0000"

        L = Len(Kod_prog)

        For I = 1 To L Step 2
            X = Mid(Kod_prog, I, 2)
            X = CStr(Hex_Dec(X))
            For J = 8 To 1 Step -1
                ' When Xa's top bit is set, both registers are XORed with fixed masks before
                ' shifting. Ya's top bit always moves into Xa's low bit.
                If Xa > 127 Then
                    Xa = Xa Xor 136
                    Ya = Ya Xor 16
                    If Ya > 127 Then
                        Xa = Xa * 2 Mod 256
                        Xa = Xa + 1
                    Else
                        Xa = Xa * 2 Mod 256
                    End If

                    ' The data bit enters Ya's low bit, inverted on this branch and unchanged on
                    ' the other one.
                    If X > 127 Then
                        Ya = Ya * 2 Mod 256
                    Else
                        Ya = Ya * 2 Mod 256
                        Ya = Ya + 1
                    End If
                Else
                    Xa = Xa Xor 0
                    Ya = Ya Xor 0
                    If Ya > 127 Then
                        Xa = Xa * 2 Mod 256
                        Xa = Xa + 1
                    Else
                        Xa = Xa * 2 Mod 256
                    End If
                    If X > 127 Then
                        Ya = Ya * 2 Mod 256
                        Ya = Ya + 1
                    Else
                        Ya = Ya * 2 Mod 256
                    End If

                End If
                ' Shifting X left brings its next bit into the top position for the next pass of
                ' the J loop.
                X = X * 2 Mod 256
            Next J
        Next I

        ' Both parts are padded to two digits, so the result is always four characters long,
        ' matching the length of Mid(Zm, 33, 4).
        Xa_hex = Hex(Xa)
        If Len(Xa_hex) < 2 Then Xa_hex = "0" & Xa_hex

        Ya_hex = Hex(Ya)
        If Len(Ya_hex) < 2 Then Ya_hex = "0" & Ya_hex

        SZYFR_CCITT = Xa_hex & Ya_hex

    End Function


    Private Sub Klawisz_DEMO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Klawisz_DEMO.Click
        On Error Resume Next

        ' The dialog is modal, so the next lines run only after it is dismissed. The reference is
        ' then cleared.
        Demo.ShowDialog()
        Demo.Close()
        Demo = Nothing
        Me.Refresh()

    End Sub

    Private Sub Klawisz_zapisz_nazwe_serwera_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Klawisz_zapisz_nazwe_serwera.Click
        On Error Resume Next

        ' Both names go to the Zalvanix\Properties settings store. The End statement below then
        ' terminates the whole program, so nothing runs after the save.
        SaveSetting("Zalvanix", "Properties", "zalvanixSerwer", txtNazwa_serwera.Text)
        SaveSetting("Zalvanix", "Properties", "zalvanixSQL", txtNazwa_SQL.Text)

        End

    End Sub

End Class
End Namespace
