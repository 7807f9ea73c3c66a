' Handles the close button and the controller-memory erase buttons of the Konfiguracja settings
' form, and holds helpers for network receive, CRC calculation and loading gate names. On close,
' the chosen reader type is stored with SaveSetting and the chosen event source is written into
' the info table through the connection string string_bazy. Every erase handler follows one
' pattern: an OK/Cancel confirmation, then erasing the cards or the event RAM, plus flash when the
' frame caption marks it. The CRC routine reads the hex string LiczbaCCITTdoPoliczenia and leaves
' its result in the shared CRC_H and CRC_L fields, so callers set the input first and read the
' registers afterwards. Most routines run under On Error Resume Next, so a failing step is skipped
' and the next one still runs.
Imports ADODB
Imports System.IO.Ports
Imports System.Net
Imports Microsoft.VisualBasic.FileIO.FileSystem
Namespace RCP
Partial Public Class Konfiguracja
    Inherits System.Windows.Forms.Form

    Private Sub Klawisz_Koniec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Koniec.Click
        ' Because errors are ignored, a failed database step does not stop the form from closing
        ' at the end.
        On Error Resume Next
        '----------------------------------------------------------------------------
        '                ZAPAMIETANIE RODZAJU CZYTNIKA 
        '----------------------------------------------------------------------------
        If CzKart_BRAK.Checked = True Then
            SaveSetting(My.Application.Info.Title, "Properties", "RodzajCzytnika", "0")
            SaveSetting(My.Application.Info.Title, "Properties", "PortCz", "0")
        ElseIf CzKart_USB.Checked = True Then
            SaveSetting(My.Application.Info.Title, "Properties", "RodzajCzytnika", "3")
            SaveSetting(My.Application.Info.Title, "Properties", "PortCz", cboPortCz.Text)
        End If
        '----------------------------------------------------------------------------
        '                  ZAPAMIETANIE rodzaj sieci
        '----------------------------------------------------------------------------
        Dim conn As ADODB.Connection
        Dim rs As ADODB.Recordset
        Dim vSQL As String
        ' Only the row the cursor lands on after opening is changed, which is the one with the
        ' lowest Lp. With an empty table the field writes fail and are skipped.
        vSQL = "SELECT * FROM info ORDER By Lp"
        conn = New ADODB.Connection
        conn.Open(string_bazy)
        rs = New ADODB.Recordset
        rs.ActiveConnection = conn
        rs.Open(vSQL, conn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        ' The three options are checked in a fixed order. If none is checked, CzytaProgram keeps
        ' its stored value.
        If zdarzenia_RCP_TRX.Checked = True Then
            rs.Fields("CzytaProgram").Value = "TRX"
            rs.Update()
        ElseIf zdarzenia_DS3000.Checked = True Then
            rs.Fields("CzytaProgram").Value = "DS"
            rs.Update()
        ElseIf zdarzenia_RCP.Checked = True Then
            rs.Fields("CzytaProgram").Value = "RCP"
            rs.Update()
        End If
        rs.Close()
        conn.Close()
        Me.Close()


    End Sub
    ''' <summary>
    ''' Blocks the calling thread until Client returns data. Any exception, including a closed
    ''' client, is swallowed and leaves Przyszlo_LAN unchanged.
    ''' </summary>
    Private Sub Receivedata()
        '--------------------------------------------------------
        Try

            Dim data As Byte()
            Dim RemoteIpEndPoint As System.Net.IPEndPoint = Nothing
            ' RemoteIpEndPoint is passed by reference and filled in with the sender, but it is not
            ' used afterwards.
            data = Client.Receive(RemoteIpEndPoint)   'Prog czeka na dane
            ' The bytes are decoded with Encoding.Default, so the text depends on that encoding
            ' rather than on anything in the message.
            Przyszlo_LAN = System.Text.Encoding.Default.GetString(data, 0, data.Length) 'po odebraniu 

        Catch ex As Exception

        End Try
        '--------------------------------------------------------
    End Sub

    ''' <summary>
    ''' Bit-serial CRC over the bytes written as hex pairs. Each step shifts the 16-bit register
    ''' CRC_H:CRC_L left, feeds the next data bit into bit 0 and, when the bit shifted out was 1,
    ''' applies the 0x1021 mask. The XOR with 0x8810 before the shift produces that mask after the
    ''' shift.
    ''' </summary>
    Private Sub LICZENIE_CCITT_ZALVANIX()
        '--------------------------------------------------------
        On Error Resume Next
        ' Starting value 0xFFFF. Example: if the first data bit is 0, CRC_H becomes 255 Xor 136 =
        ' 119, then 238 + 1 = 239, and CRC_L becomes 255 Xor 16 = 239, then 222 + 1 = 223. That
        ' gives 0xEFDF, which equals (0xFFFE) Xor 0x1021.
        CRC_H = 255
        CRC_L = 255
        Dim Liczba As String
        Dim i, j, Ile As Int16
        Ile = Len(LiczbaCCITTdoPoliczenia)
        ' Reads two hex characters per step, so each pass handles one byte.
        For i = 1 To Ile Step 2
            Liczba = Mid(LiczbaCCITTdoPoliczenia, i, 2)
            Liczba = Hex_Dec(Liczba)  ' od razu zmiana hex to dec
            For j = 1 To 8
                If CRC_H > 127 Then
                    CRC_H = CRC_H Xor 8 * 16 + 8
                    CRC_L = CRC_L Xor 1 * 16 + 0
                    ' CRC_L is tested before it is shifted, so its old top bit carries into bit 0
                    ' of CRC_H. Mod 256 keeps each half to eight bits.
                    If CRC_L > 127 Then
                        CRC_H = CRC_H * 2 Mod 256
                        CRC_H = CRC_H + 1
                    Else
                        CRC_H = CRC_H * 2 Mod 256
                    End If
                    ' Liczba > 127 means the current data bit is 1. In this branch bit 0 is set to
                    ' the inverse of that bit, which is the data bit XORed with the 1 in bit 0 of
                    ' the 0x1021 mask.
                    If Liczba > 127 Then
                        CRC_L = CRC_L * 2 Mod 256
                    Else
                        CRC_L = CRC_L * 2 Mod 256
                        CRC_L = CRC_L + 1
                    End If
                Else
                    ' XOR with 0 leaves both halves unchanged. Without a mask, the data bit goes
                    ' into bit 0 unchanged.
                    CRC_H = CRC_H Xor 0 * 16 + 0
                    CRC_L = CRC_L Xor 0 * 16 + 0
                    If CRC_L > 127 Then
                        CRC_H = CRC_H * 2 Mod 256
                        CRC_H = CRC_H + 1
                    Else
                        CRC_H = CRC_H * 2 Mod 256
                    End If
                    If Liczba > 127 Then
                        CRC_L = CRC_L * 2 Mod 256
                        CRC_L = CRC_L + 1
                    Else
                        CRC_L = CRC_L * 2 Mod 256
                    End If
                End If
                ' Moves the next lower bit of the byte into bit 7 for the following pass of j.
                Liczba = (Liczba * 2) Mod 256
            Next j
        Next i

    End Sub
    ''' <summary>
    ''' Reloads the Parametr grid from the gate table in Lp order and sets ch_Linia_zablokowana from
    ''' the rows read.
    ''' </summary>
    Private Sub Wpisz_nazwy_bramek()
        On Error Resume Next
        '-----Wpisz nazwy BRAMEK do gridu -------------------------------
        Dim vSQL As String
        Dim conn As ADODB.Connection
        Dim rs As ADODB.Recordset
        Parametr.Rows.Clear()
        vSQL = "SELECT * FROM gate ORDER BY Lp"
        conn = New ADODB.Connection()
        conn.Open(string_bazy)
        rs = New ADODB.Recordset()
        rs.ActiveConnection = conn
        rs.Open(vSQL, conn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        ' A State other than 1 means the recordset did not open, so the loop is skipped and the
        ' connection is closed.
        If rs.State <> 1 Then
            conn.Close()
            Exit Sub
        End If
        Do Until rs.EOF
            ' Adding "A" in front turns a Null Status into "A", so the test is true only when
            ' Status is exactly "B".
            If "A" & rs.Fields("Status").Value = "AB" Then
                ' The checkbox is overwritten on each row, so after the loop it reflects only the
                ' last gate read.
                ch_Linia_zablokowana.Checked = True
                Parametr.Rows.Add(rs.Fields("Num").Value, rs.Fields("Nazwa").Value, rs.Fields("Status").Value)
            Else
                ch_Linia_zablokowana.Checked = False
                zdarzenia_RCP_TRX.Checked = False

                Parametr.Rows.Add(rs.Fields("Num").Value, rs.Fields("Nazwa").Value)
            End If
            rs.MoveNext()
        Loop
        rs.Close()
        conn.Close()
        '--------------------------------------------------------
    End Sub
    '======= KASOWANIE KART W KONTROLERZE (na razie tylko program)
    Private Sub DS2410_kasowanie_kart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DS2410_kasowanie_kart.Click
        On Error Resume Next
        Dim rr As Int16
        rr = 0
        rr = MsgBox("UWAGA:" + vbNewLine + "program skasuje pamięć kart kontrolera" + vbNewLine + "konieczne będzie ponowne wpisanie kart", MsgBoxStyle.OkCancel, "Zalvanix")
        ' MsgBox returns 1 for OK. Cancel or closing the box skips the erase.
        If rr = 1 Then
            X_Kasowanie_Kart()
        End If
    End Sub
    '======= KASOWANIE ZDARZEN W KONTROLERZE
    Private Sub DS2410_kasowanie_zdarzen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DS2410_kasowanie_zdarzen.Click
        On Error Resume Next

        Dim rr As Int16
        rr = 0
        rr = MsgBox("UWAGA:" + vbNewLine + "program skasuje wszystkie zdarzenia zapisane w pamięci kontrolera", MsgBoxStyle.OkCancel, "Zalvanix")
        If rr = 1 Then
            X_Kasowanie_Zdarzen_RAM()
            ' Flash is erased only when characters 5 and 6 of the frame caption are "64". A
            ' shorter caption never matches.
            If Mid(Frame2410.Text, 5, 2) = "64" Then X_Kasowanie_Zdarzen_FLASH()
            ' The message is shown even if an erase call failed, because errors are ignored.
            MsgBox("Pamięć zdarzeń została skasowana", MsgBoxStyle.Information, "Zalvanix")
        End If
    End Sub

    Private Sub DS2420_kasowanie_kart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DS2420_kasowanie_kart.Click
        On Error Resume Next
        Dim rr As Int16
        rr = 0
        rr = MsgBox("UWAGA:" + vbNewLine + "program skasuje pamięć kart kontrolera" + vbNewLine + "konieczne będzie ponowne wpisanie kart", MsgBoxStyle.OkCancel, "Zalvanix")
        ' Same flow as the DS2410 card erase, written on one line.
        If rr = 1 Then X_Kasowanie_Kart()
    End Sub


    Private Sub DS2420_kasowanie_zdarzen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DS2420_kasowanie_zdarzen.Click
        On Error Resume Next
        Dim rr As Int16
        rr = 0
        rr = MsgBox("UWAGA:" + vbNewLine + "program skasuje wszystkie zdarzenia zapisane w pamięci kontrolera", MsgBoxStyle.OkCancel, "Zalvanix")
        If rr = 1 Then
            X_Kasowanie_Zdarzen_RAM()
            ' Same RAM-then-flash order as the DS2410 handler, but it tests the caption of
            ' Frame2420.
            If Mid(Frame2420.Text, 5, 2) = "64" Then X_Kasowanie_Zdarzen_FLASH()
            MsgBox("Pamięć zdarzeń została skasowana", MsgBoxStyle.Information, "Zalvanix")
        End If
    End Sub

    Private Sub DS2430_kasowanie_zdarzen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DS2430_kasowanie_zdarzen.Click
        On Error Resume Next
        Dim rr As Int16
        rr = 0

        rr = MsgBox("UWAGA:" + vbNewLine + "program skasuje wszystkie zdarzenia zapisane w pamięci rejestratora", MsgBoxStyle.OkCancel, "Zalvanix")
        If rr = 1 Then
            X_Kasowanie_Zdarzen_RAM()
            ' The flash check reads Frame2430, even though the confirmation text here names the
            ' recorder rather than the controller.
            If Mid(Frame2430.Text, 5, 2) = "64" Then X_Kasowanie_Zdarzen_FLASH()
            MsgBox("Pamięć zdarzeń została skasowana", MsgBoxStyle.Information, "Zalvanix")
        End If
    End Sub

    Private Sub DS2430_kasowanie_kart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DS2430_kasowanie_kart.Click
        On Error Resume Next
        Dim rr As Int16
        rr = 0

        rr = MsgBox("UWAGA:" + vbNewLine + "program skasuje pamięć kart rejestratora" + vbNewLine + "konieczne będzie ponowne wpisanie kart", MsgBoxStyle.OkCancel, "Zalvanix")
        If rr = 1 Then
            X_Kasowanie_Kart()
        End If
    End Sub

    Private Sub DS2440_kasowanie_zdarzen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DS2440_kasowanie_zdarzen.Click
        On Error Resume Next
        Dim rr As Int16
        rr = 0

        rr = MsgBox("UWAGA:" + vbNewLine + "program skasuje wszystkie zdarzenia zapisane w pamięci kontrolera", MsgBoxStyle.OkCancel, "Zalvanix")
        If rr = 1 Then
            X_Kasowanie_Zdarzen_RAM()
            ' Same pattern, driven by the caption of Frame2440.
            If Mid(Frame2440.Text, 5, 2) = "64" Then X_Kasowanie_Zdarzen_FLASH()
            MsgBox("Pamięć zdarzeń została skasowana", MsgBoxStyle.Information, "Zalvanix")
        End If
    End Sub

    Private Sub DS2440_kasowanie_kart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DS2440_kasowanie_kart.Click
        On Error Resume Next
        Dim rr As Int16
        rr = 0

        rr = MsgBox("UWAGA:" + vbNewLine + "program skasuje pamięć kart kontrolera" + vbNewLine + "konieczne będzie ponowne wpisanie kart", MsgBoxStyle.OkCancel, "Zalvanix")
        If rr = 1 Then
            ' Erases cards only after OK, like the other card handlers.
            X_Kasowanie_Kart()
        End If
    End Sub

End Class
End Namespace
