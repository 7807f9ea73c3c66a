' Loads the saved card print layout from the foto table into the form's checkboxes, text boxes and
' per-item position and font fields. One method opens an ADO connection and walks seventeen rows
' in a fixed order. Row 0 gives the photo position and the card orientation. Rows 1 to 8 also
' carry a fixed text shown in T1 to T8, while rows 9 to 16 carry only position and font data.
' Depending on the stored orientation, the method calls Drukowanie_poziome or Drukowanie_pionowe,
' so those layouts are switched while loading.
Imports System.Drawing.Printing
Imports ADODB
Namespace RCP
Partial Public Class Drukowanie_karty
    Inherits System.Windows.Forms.Form

    Private Sub Wczytywanie_parametrow_drukowania()
        ' Any failing statement is skipped and the next one runs. A column that cannot be read or
        ' converted leaves its target with its earlier value. The whole load never throws to the
        ' caller; problems show up only as the message boxes below.
        On Error Resume Next
        ' Rows are taken by position, not looked up by Num, so the query sorts them by Num and the
        ' table must hold Num 0 to 16. Num is text; adding 0 sorts it as a number, 2 before 10.
        Dim kwerenda As String = "SELECT * FROM foto ORDER BY Num + 0"
        Dim cnn As New ADODB.Connection
        cnn.Open(string_bazy)
        Dim rs As New Recordset
        rs.ActiveConnection = cnn
        rs.Open(kwerenda, cnn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ' State 0 means the recordset is closed, which is the case when the connection or the
        ' query failed. The string "0" is converted for the comparison.
        If rs.State = "0" Then
            MsgBox("Nie można otworzyć tabeli Foto", vbCritical, "Zalvanix")
            ' The jump skips every read but still reaches the cleanup. Closing a recordset that
            ' never opened raises an error there, which the Resume Next ignores.
            GoTo wyjscie_02
        End If
        Dim cos As String
        cos = rs.Fields("Num").Value
        ' Only the Num column is checked. If the first row is not Num 0, a message is shown, but
        ' the Styl, X0 and Y0 reads below still take their values from that row.
        If cos = "0" Then
            cos = rs.Fields("Stan").Value
            ' Only the exact text "1" ticks the box; every other value clears it. A null Stan
            ' cannot be assigned to the String, so cos keeps its earlier value.
            If cos = "1" Then
                ch0.Checked = 1
            Else
                ch0.Checked = 0
            End If
            ZdjecieX.Text = rs.Fields("X").Value
            ZdjecieY.Text = rs.Fields("Y").Value
        Else
            MsgBox("Bład pobierania danych 0", vbCritical, "Zalvanix")
        End If
        ' Row 0 reuses the Styl column for the card orientation. Any value other than "pozioma" or
        ' "pionowa" leaves both option boxes and the current layout unchanged.
        If rs.Fields("Styl").Value = "pozioma" Then
            Karta_pozioma.Checked = 1
            Drukowanie_poziome()
        ElseIf rs.Fields("Styl").Value = "pionowa" = True Then
            Karta_pionowa.Checked = 1
            Drukowanie_pionowe()
        End If
        ' The same X and Y that fill the photo text boxes are also kept as numbers in X0 and Y0
        ' for the form's own use.
        X0 = rs.Fields("X").Value
        Y0 = rs.Fields("Y").Value


        ' Each block steps exactly one row and checks that the new row carries the expected Num.
        ' On a mismatch, only that item's fields are left unchanged, and the cursor is not
        ' re-synchronised. For example, if Num 3 is missing from the table, the Num 4 row is read
        ' at the "3" check and fails, and every later check also fails by one.
        rs.MoveNext()
        Dim num As String
        ' Past the last row, the read fails and num keeps the previous number. For example, with
        ' only rows 0 and 1 present, the "2" check sees "1" and shows error 2, and each later
        ' block shows its own error.
        num = rs.Fields("Num").Value
        If num = "1" Then
            cos = rs.Fields("Stan").Value
            If cos = "1" Then
                ' Assigning the Integer 1 or 0 to Checked converts it to True or False.
                ch_T1_staly.Checked = 1
            Else
                ch_T1_staly.Checked = 0
            End If

            ' X1 to X16, Y, Font, Size and Styl are filled straight from the row's columns, and
            ' any conversion to their declared types happens on assignment. For text items, the
            ' Styl column holds the font style, unlike its orientation meaning in row 0.
            X1 = rs.Fields("X").Value
            Y1 = rs.Fields("Y").Value
            Font1 = rs.Fields("Czcionka").Value
            Size1 = rs.Fields("Wielkosc").Value
            Styl1 = rs.Fields("Styl").Value
            ' Only rows 1 to 8 restore a text into a box. Rows 9 to 16 keep their text boxes out
            ' of this load entirely.
            T1.Text = rs.Fields("Tekst").Value
        Else
            MsgBox("Błąd pobierania danych 1", vbCritical, "Zalvanix")
        End If

        rs.MoveNext()
        num = rs.Fields("Num").Value
        If num = "2" Then
            cos = rs.Fields("Stan").Value
            If cos = "1" Then
                ch_T2_staly.Checked = 1
            Else
                ch_T2_staly.Checked = 0
            End If

            X2 = rs.Fields("X").Value
            Y2 = rs.Fields("Y").Value
            Font2 = rs.Fields("Czcionka").Value
            Size2 = rs.Fields("Wielkosc").Value
            Styl2 = rs.Fields("Styl").Value
            T2.Text = rs.Fields("Tekst").Value
        Else
            MsgBox("Błąd pobierania danych 2", vbCritical, "Zalvanix")
        End If

        rs.MoveNext()
        num = rs.Fields("Num").Value
        If num = "3" Then
            cos = rs.Fields("Stan").Value
            If cos = "1" Then
                ch_T3_staly.Checked = 1
            Else
                ch_T3_staly.Checked = 0
            End If

            X3 = rs.Fields("X").Value
            Y3 = rs.Fields("Y").Value
            Font3 = rs.Fields("Czcionka").Value
            Size3 = rs.Fields("Wielkosc").Value
            Styl3 = rs.Fields("Styl").Value
            T3.Text = rs.Fields("Tekst").Value
        Else
            MsgBox("Błąd pobierania danych 3", vbCritical, "Zalvanix")
        End If

        rs.MoveNext()
        num = rs.Fields("Num").Value
        If num = "4" Then
            cos = rs.Fields("Stan").Value
            If cos = "1" Then
                ch_T4_staly.Checked = 1
            Else
                ch_T4_staly.Checked = 0
            End If

            X4 = rs.Fields("X").Value
            Y4 = rs.Fields("Y").Value
            Font4 = rs.Fields("Czcionka").Value
            Size4 = rs.Fields("Wielkosc").Value
            Styl4 = rs.Fields("Styl").Value
            T4.Text = rs.Fields("Tekst").Value
        Else
            MsgBox("Błąd pobierania danych 4", vbCritical, "Zalvanix")
        End If

        rs.MoveNext()
        num = rs.Fields("Num").Value
        If num = "5" Then
            cos = rs.Fields("Stan").Value
            If cos = "1" Then
                ch_T5_staly.Checked = 1
            Else
                ch_T5_staly.Checked = 0
            End If

            X5 = rs.Fields("X").Value
            Y5 = rs.Fields("Y").Value
            Font5 = rs.Fields("Czcionka").Value
            Size5 = rs.Fields("Wielkosc").Value
            Styl5 = rs.Fields("Styl").Value
            T5.Text = rs.Fields("Tekst").Value
        Else
            MsgBox("Błąd pobierania danych 5", vbCritical, "Zalvanix")
        End If

        rs.MoveNext()
        num = rs.Fields("Num").Value
        If num = "6" Then
            cos = rs.Fields("Stan").Value
            If cos = "1" Then
                ch_T6_staly.Checked = 1
            Else
                ch_T6_staly.Checked = 0
            End If

            X6 = rs.Fields("X").Value
            Y6 = rs.Fields("Y").Value
            Font6 = rs.Fields("Czcionka").Value
            Size6 = rs.Fields("Wielkosc").Value
            Styl6 = rs.Fields("Styl").Value
            T6.Text = rs.Fields("Tekst").Value
        Else
            MsgBox("Błąd pobierania danych 6", vbCritical, "Zalvanix")
        End If

        rs.MoveNext()
        num = rs.Fields("Num").Value
        If num = "7" Then
            cos = rs.Fields("Stan").Value
            If cos = "1" Then
                ch_T7_staly.Checked = 1
            Else
                ch_T7_staly.Checked = 0
            End If

            X7 = rs.Fields("X").Value
            Y7 = rs.Fields("Y").Value
            Font7 = rs.Fields("Czcionka").Value
            Size7 = rs.Fields("Wielkosc").Value
            Styl7 = rs.Fields("Styl").Value
            T7.Text = rs.Fields("Tekst").Value
        Else
            MsgBox("Błąd pobierania danych 7", vbCritical, "Zalvanix")
        End If

        rs.MoveNext()
        num = rs.Fields("Num").Value
        If num = "8" Then
            cos = rs.Fields("Stan").Value
            If cos = "1" Then
                ch_T8_staly.Checked = 1
            Else
                ch_T8_staly.Checked = 0
            End If

            X8 = rs.Fields("X").Value
            Y8 = rs.Fields("Y").Value
            Font8 = rs.Fields("Czcionka").Value
            Size8 = rs.Fields("Wielkosc").Value
            Styl8 = rs.Fields("Styl").Value
            T8.Text = rs.Fields("Tekst").Value
        Else
            MsgBox("Błąd pobierania danych 8", vbCritical, "Zalvanix")
        End If

        rs.MoveNext()
        num = rs.Fields("Num").Value
        ' From row 9 on, the checkbox series changes from ch_T*_staly to ch_T*_baza, and the Tekst
        ' column is not read.
        If num = "9" Then
            cos = rs.Fields("Stan").Value
            If cos = "1" Then
                ch_T9_baza.Checked = 1
            Else
                ch_T9_baza.Checked = 0
            End If

            X9 = rs.Fields("X").Value
            Y9 = rs.Fields("Y").Value
            Font9 = rs.Fields("Czcionka").Value
            Size9 = rs.Fields("Wielkosc").Value
            Styl9 = rs.Fields("Styl").Value
        Else
            MsgBox("Błąd pobierania danych 9", vbCritical, "Zalvanix")
        End If

        rs.MoveNext()
        num = rs.Fields("Num").Value
        ' The block keeps the same pattern. It relies on the numeric ordering in the query, so Num
        ' 10 comes right after Num 9.
        If num = "10" Then
            cos = rs.Fields("Stan").Value
            If cos = "1" Then
                ch_T10_baza.Checked = 1
            Else
                ch_T10_baza.Checked = 0
            End If

            X10 = rs.Fields("X").Value
            Y10 = rs.Fields("Y").Value
            Font10 = rs.Fields("Czcionka").Value
            Size10 = rs.Fields("Wielkosc").Value
            Styl10 = rs.Fields("Styl").Value
        Else
            MsgBox("Błąd pobierania danych 10", vbCritical, "Zalvanix")
        End If

        rs.MoveNext()
        num = rs.Fields("Num").Value
        If num = "11" Then
            cos = rs.Fields("Stan").Value
            If cos = "1" Then
                ch_T11_baza.Checked = 1
            Else
                ch_T11_baza.Checked = 0
            End If

            X11 = rs.Fields("X").Value
            Y11 = rs.Fields("Y").Value
            Font11 = rs.Fields("Czcionka").Value
            Size11 = rs.Fields("Wielkosc").Value
            Styl11 = rs.Fields("Styl").Value
        Else
            MsgBox("Błąd pobierania danych 11", vbCritical, "Zalvanix")
        End If

        rs.MoveNext()
        num = rs.Fields("Num").Value
        If num = "12" Then
            cos = rs.Fields("Stan").Value
            If cos = "1" Then
                ch_T12_baza.Checked = 1
            Else
                ch_T12_baza.Checked = 0
            End If

            X12 = rs.Fields("X").Value
            Y12 = rs.Fields("Y").Value
            Font12 = rs.Fields("Czcionka").Value
            Size12 = rs.Fields("Wielkosc").Value
            Styl12 = rs.Fields("Styl").Value
        Else
            MsgBox("Błąd pobierania danych 12", vbCritical, "Zalvanix")
        End If

        rs.MoveNext()
        num = rs.Fields("Num").Value
        If num = "13" Then
            cos = rs.Fields("Stan").Value
            If cos = "1" Then
                ch_T13_baza.Checked = 1
            Else
                ch_T13_baza.Checked = 0
            End If

            X13 = rs.Fields("X").Value
            Y13 = rs.Fields("Y").Value
            Font13 = rs.Fields("Czcionka").Value
            Size13 = rs.Fields("Wielkosc").Value
            Styl13 = rs.Fields("Styl").Value
        Else
            MsgBox("Błąd pobierania danych 13", vbCritical, "Zalvanix")
        End If

        rs.MoveNext()
        num = rs.Fields("Num").Value
        If num = "14" Then
            cos = rs.Fields("Stan").Value
            If cos = "1" Then
                ch_T14_baza.Checked = 1
            Else
                ch_T14_baza.Checked = 0
            End If

            X14 = rs.Fields("X").Value
            Y14 = rs.Fields("Y").Value
            Font14 = rs.Fields("Czcionka").Value
            Size14 = rs.Fields("Wielkosc").Value
            Styl14 = rs.Fields("Styl").Value
        Else
            MsgBox("Błąd pobierania danych 14", vbCritical, "Zalvanix")
        End If


        rs.MoveNext()
        num = rs.Fields("Num").Value
        If num = "15" Then
            cos = rs.Fields("Stan").Value
            If cos = "1" Then
                ch_T15_baza.Checked = 1
            Else
                ch_T15_baza.Checked = 0
            End If

            X15 = rs.Fields("X").Value
            Y15 = rs.Fields("Y").Value
            Font15 = rs.Fields("Czcionka").Value
            Size15 = rs.Fields("Wielkosc").Value
            Styl15 = rs.Fields("Styl").Value
        Else
            MsgBox("Błąd pobierania danych 15", vbCritical, "Zalvanix")
        End If

        rs.MoveNext()
        num = rs.Fields("Num").Value
        ' The last expected row is Num 16. Any further rows in the table are ignored, because the
        ' method stops stepping here.
        If num = "16" Then
            cos = rs.Fields("Stan").Value
            If cos = "1" Then
                ch_T16_baza.Checked = 1
            Else
                ch_T16_baza.Checked = 0
            End If

            X16 = rs.Fields("X").Value
            Y16 = rs.Fields("Y").Value
            Font16 = rs.Fields("Czcionka").Value
            Size16 = rs.Fields("Wielkosc").Value
            Styl16 = rs.Fields("Styl").Value
        Else
            MsgBox("Błąd pobierania danych 16", vbCritical, "Zalvanix")
        End If
  
' Both the normal path and the early jump end here. The recordset is closed before its connection,
' and only the connection reference is released.
wyjscie_02:
        rs.Close()
        cnn.Close()
        cnn = Nothing
    End Sub
End Class
End Namespace
