' Sends one command frame over UDP to the device at AdresBR:PortBR, waits for a reply, and accepts
' it only when its trailing two bytes match a CCITT checksum recomputed over the reply. The frame
' is built as 25 two-character hex strings and then turned into raw bytes; LICZENIE_CCITT_ZALVANIX
' reads LiczbaCCITTdoPoliczenia and leaves its result in CRC_H and CRC_L. A background Receivedata
' thread is started for each attempt, and the wait loop polls the shared Przyszlo_LAN string.
' Failed attempts are retried, Tasma shows the progress, and Blad_Odczytu_Danych reports the final
' outcome.
Option Strict Off
Option Explicit On
Imports ADODB
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Net
Imports System.Net.Sockets
Namespace RCP
    Partial Public Class Konfiguracja
        Inherits System.Windows.Forms.Form


        ''' <summary>
        ''' Blocks the UI thread for at most about five two-second waits plus the pauses between
        ''' them, though Application.DoEvents keeps the form painting meanwhile.
        ''' </summary>
        Private Sub X_Kasowanie_Zdarzen_FLASH()
            ' Any runtime error, for example from closing a Client that was never opened, is
            ' skipped and execution carries on with the next statement.
            On Error Resume Next
            Client.Close()
            ' Closing the old socket first frees the local port so the new UdpClient can bind to
            ' PortBR again.
            Client = New System.Net.Sockets.UdpClient(PortBR)
            Blad_Odczytu_Danych = "nie"
            Dim telegram() As Byte
            Dim proby As Integer
            ' Option Strict Off lets the string "4" convert to an Integer here.
            proby = "4"
            Tasma.Maximum = 4
            Tasma.Value = "0"
            Do
                ' The reply fields are cleared at the start of every attempt so values from an
                ' earlier reply cannot leak into this one.
                Od1 = 0
                Od2 = 0
                Od3 = 0
                Od4 = 0
                Od5 = 0
                Od6 = 0
                Od7 = 0
                Od8 = 0
                Od9 = 0
                Od10 = 0
                Od11 = 0
                Od12 = 0
                Od13 = 0
                Od14 = 0
                Od15 = 0
                Od16 = 0
                Od17 = 0
                Od18 = 0
                Od1A = ""
                Od2A = ""
                Od3A = ""
                Od4A = ""
                Od5A = ""
                Od6A = ""
                Od7A = ""
                Od8A = ""
                Od9A = ""
                Od10A = ""
                Od11A = ""
                Od12A = ""
                Od13A = ""
                Od14A = ""
                Od15A = ""
                Od16A = ""
                Od17A = ""
                Od18A = ""
                Przyszlo_LAN = ""
                Dim Komenda As String
                Dim ip As System.Net.IPEndPoint
                Dim p As System.Threading.Thread
                Dim a1 As String
                Dim a2 As String
                Dim a3 As String
                Dim a4 As String
                Dim a5 As String
                Dim a6 As String
                Dim a7 As String
                Dim a8 As String
                Dim a9 As String
                Dim a10 As String
                Dim a11 As String
                Dim a12 As String
                Dim a13 As String
                Dim a14 As String
                Dim a15 As String
                Dim a16 As String
                Dim a17 As String
                Dim a18 As String
                Dim a19 As String
                Dim a20 As String
                Dim a21 As String
                Dim a22 As String
                Dim a23 As String
                Dim a24 As String
                Dim a25 As String

                ' Frame layout: header bytes EB BB 61, then Dec_Hex(Ktora), then 21 zero bytes, of
                ' which the last two are replaced by the checksum.
                a1 = "EB"
                a2 = "BB"
                a3 = "61"
                a4 = Dec_Hex(Ktora)
                a5 = "00"
                a6 = "00"
                a7 = "00"
                a8 = "00"
                a9 = "00"
                a10 = "00"
                a11 = "00"
                a12 = "00"
                a13 = "00"
                a14 = "00"
                a15 = "00"
                a16 = "00"
                a17 = "00"
                a18 = "00"
                a19 = "00"
                a20 = "00"
                a21 = "00"
                a22 = "00"
                a23 = "00"
                a24 = "00"
                a25 = "00"

                ' The checksum is computed while a24 and a25 are still "00", which is the same
                ' convention used when a reply is checked.
                LiczbaCCITTdoPoliczenia = a1 & a2 & a3 & a4 & a5 & a6 & a7 & a8 & a9 & a10 & a11 & a12 & a13 & a14 & a15 & a16 & a17 & a18 & a19 & a20 & a21 & a22 & a23 & a24 & a25
                LICZENIE_CCITT_ZALVANIX()
                a24 = Dec_Hex(CRC_H)
                a25 = Dec_Hex(CRC_L)
                Refresh()
                ' Each hex pair becomes one character whose code is the byte value, giving a
                ' 25-character string.
                Komenda = Chr(Hex_Dec(a1)) & Chr(Hex_Dec(a2)) & Chr(Hex_Dec(a3)) & Chr(Hex_Dec(a4)) & Chr(Hex_Dec(a5)) & Chr(Hex_Dec(a6)) & Chr(Hex_Dec(a7)) & Chr(Hex_Dec(a8)) & Chr(Hex_Dec(a9)) & Chr(Hex_Dec(a10)) & Chr(Hex_Dec(a11)) & Chr(Hex_Dec(a12)) & Chr(Hex_Dec(a13)) & Chr(Hex_Dec(a14)) & Chr(Hex_Dec(a15)) & Chr(Hex_Dec(a16)) & Chr(Hex_Dec(a17)) & Chr(Hex_Dec(a18)) & Chr(Hex_Dec(a19)) & Chr(Hex_Dec(a20)) & Chr(Hex_Dec(a21)) & Chr(Hex_Dec(a22)) & Chr(Hex_Dec(a23)) & Chr(Hex_Dec(a24)) & Chr(Hex_Dec(a25))

                ip = New System.Net.IPEndPoint(System.Net.IPAddress.Parse(AdresBR), PortBR)
                ' A new background thread is started on each attempt, so it cannot keep the
                ' process alive after the form closes.
                p = New System.Threading.Thread(AddressOf Receivedata)
                p.IsBackground = True
                p.Start()

                ' Encoding.Default maps each character back to one byte, reversing the Chr calls
                ' above for the current code page.
                telegram = System.Text.Encoding.Default.GetBytes(Komenda)
                ' This is cleared right before sending, so only data that arrives after this send
                ' can satisfy the wait loop.
                Przyszlo_LAN = ""
                Client.Send(telegram, telegram.Length, ip)
                CzasStart = DateAndTime.Timer
                ' Polls for up to two seconds, calling DoEvents so the form stays responsive while
                ' Przyszlo_LAN is filled.
                Do While Sekundy_od(CzasStart) < 2
                    Application.DoEvents()
                    ' A reply must hold at least 25 characters, and its first byte must be EB,
                    ' before it is parsed.
                    If Len(Przyszlo_LAN) > 24 Then
                        If Hex(Asc(Mid(Przyszlo_LAN, 1, 2))) = "EB" Then
                            ' Each of the 25 reply characters is turned into a hex string (OdNA)
                            ' and a numeric value (OdN).
                            Od1A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 1, 1)))
                            Od2A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 2, 1)))
                            Od3A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 3, 1)))
                            Od4A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 4, 1)))
                            Od5A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 5, 1)))
                            Od6A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 6, 1)))
                            Od7A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 7, 1)))
                            Od8A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 8, 1)))
                            Od9A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 9, 1)))
                            Od10A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 10, 1)))
                            Od11A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 11, 1)))
                            Od12A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 12, 1)))
                            Od13A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 13, 1)))
                            Od14A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 14, 1)))
                            Od15A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 15, 1)))
                            Od16A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 16, 1)))
                            Od17A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 17, 1)))
                            Od18A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 18, 1)))
                            Od19A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 19, 1)))
                            Od20A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 20, 1)))
                            Od21A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 21, 1)))
                            Od22A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 22, 1)))
                            Od23A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 23, 1)))
                            Od24A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 24, 1)))
                            Od25A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 25, 1)))

                            Od1 = (Hex_Dec(Od1A))
                            Od2 = (Hex_Dec(Od2A))
                            Od3 = (Hex_Dec(Od3A))
                            Od4 = (Hex_Dec(Od4A))
                            Od5 = (Hex_Dec(Od5A))
                            Od6 = (Hex_Dec(Od6A))
                            Od7 = (Hex_Dec(Od7A))
                            Od8 = (Hex_Dec(Od8A))
                            Od9 = (Hex_Dec(Od9A))
                            Od10 = (Hex_Dec(Od10A))
                            Od11 = (Hex_Dec(Od11A))
                            Od12 = (Hex_Dec(Od12A))
                            Od13 = (Hex_Dec(Od13A))
                            Od14 = (Hex_Dec(Od14A))
                            Od15 = (Hex_Dec(Od15A))
                            Od16 = (Hex_Dec(Od16A))
                            Od17 = (Hex_Dec(Od17A))
                            Od18 = (Hex_Dec(Od18A))
                            Od19 = (Hex_Dec(Od19A))
                            Od20 = (Hex_Dec(Od20A))
                            Od21 = (Hex_Dec(Od21A))
                            Od22 = (Hex_Dec(Od22A))
                            Od23 = (Hex_Dec(Od23A))
                            Od24 = (Hex_Dec(Od24A))
                            Od25 = (Hex_Dec(Od25A))
                            ' The checksum is recomputed over the first 23 reply bytes, with zeros
                            ' in place of the two checksum bytes, matching how the outgoing frame
                            ' was summed.
                            LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                            LICZENIE_CCITT_ZALVANIX()
                            Exit Do
                        End If
                    End If
                Loop
                ' If the received checksum bytes equal the computed CRC_H and CRC_L, the attempt
                ' succeeds and the retry loop ends.
                If Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then
                    Exit Do
                Else
                    ' proby counts down 4, 3, 2, 1, 0 across failures, so the frame is sent at
                    ' most five times before the error flag is set.
                    If proby = 0 Then
                        Blad_Odczytu_Danych = "tak"
                        Exit Do
                    End If
                    proby = proby - 1
                    ' After failures one to four the bar shows 1 to 4 of its Maximum of 4.
                    Tasma.Value = Tasma.Maximum - proby
                    Sleep(500)
                End If
            Loop
            ' The bar is reset whether the exchange succeeded or not.
            Tasma.Value = 0
        End Sub
    End Class
End Namespace
