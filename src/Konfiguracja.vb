Imports ADODB
Namespace RCP
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Konfiguracja
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Friend WithEvents ramka_Par16_2420 As System.Windows.Forms.GroupBox
    Friend WithEvents ch2420_zdarzenia_on_line As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Same four-part layout as the txt2440_IP boxes, with each part 0 to 255.
    ''' </summary>
    Friend WithEvents txt2420_IP1 As System.Windows.Forms.TextBox
    Friend WithEvents txt2420_IP4 As System.Windows.Forms.TextBox
    Friend WithEvents txt2420_IP2 As System.Windows.Forms.TextBox
    Friend WithEvents txt2420_IP3 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents DS2420_nieuprawnione As System.Windows.Forms.CheckBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ramka_funkcje_2420 As System.Windows.Forms.GroupBox
    Friend WithEvents cbo_2420_standard As System.Windows.Forms.RadioButton
    Friend WithEvents Frame2420 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Also free text, so it must be converted to a number before use, and empty or non-numeric
    ''' input fails that conversion.
    ''' </summary>
    Friend WithEvents txt_raporty_rok As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ramka_udostepnianie_bazy_SQL As System.Windows.Forms.GroupBox
    Friend WithEvents Klawisz_SQL_sprawdz As System.Windows.Forms.Button
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Klawisz_SQL_usun As System.Windows.Forms.Button
    Friend WithEvents SQL_nazwa_komputera As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents SQL_nazwa_uzytkownika As System.Windows.Forms.TextBox
    Friend WithEvents Klawisz_SQL_udostepnij As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt2430_powtarzaj_co As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txt2430_numer_rejestratora As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents DS2430_ramka_on_line As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    ''' <summary>
    ''' A TCP or UDP port is 0 to 65535, and a TextBox accepts any text, so the value needs parsing
    ''' and a range check before use.
    ''' </summary>
    Friend WithEvents txt2430_Port As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Same four-part layout as the txt2440_IP boxes, with each part 0 to 255.
    ''' </summary>
    Friend WithEvents txt2430_IP1 As System.Windows.Forms.TextBox
    Friend WithEvents txt2430_IP4 As System.Windows.Forms.TextBox
    Friend WithEvents txt2430_IP2 As System.Windows.Forms.TextBox
    Friend WithEvents txt2430_IP3 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    ''' <summary>
    ''' Six boxes, one per byte of a 48-bit MAC address, so each must hold a single byte, 00 to FF
    ''' in hex.
    ''' </summary>
    Friend WithEvents txt2430_MAC6 As System.Windows.Forms.TextBox
    Friend WithEvents txt2430_MAC5 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txt2430_MAC1 As System.Windows.Forms.TextBox
    Friend WithEvents txt2430_MAC4 As System.Windows.Forms.TextBox
    Friend WithEvents txt2430_MAC2 As System.Windows.Forms.TextBox
    Friend WithEvents txt2430_MAC3 As System.Windows.Forms.TextBox
    Friend WithEvents DS2430_ramka_co_wysylac As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The same rule applies here: these stay mutually exclusive only while they share one parent
    ''' container.
    ''' </summary>
    Friend WithEvents DS2430_wysylanie_LAN As System.Windows.Forms.RadioButton
    Friend WithEvents DS2430_wysylanie_WAN As System.Windows.Forms.RadioButton
    Friend WithEvents DS2430_co_wysylac_NIC As System.Windows.Forms.RadioButton

#Region "Stałe wszystkich rejestratorów"
    Private S1 As Integer 'interwał wysyłania danych T-A-N-NR
    Private S2 As Integer 'Adres modemu GSM-6
    Private S3 As Integer 'Adres operatora komórkowego GSM-5
    Private S4 As Integer 'Adres administratora usług GSM-1
    Private S5 As Integer 'Adres Programatora
    Private S6 As Integer 'Mój adres NET
    Private S7 As Integer 'Adres serwera danych NET
    Private S8 As Integer 'Adres serwera transmitera
    Private S9 As Integer 'Adres serwera SMS
    Private S10 As Integer 'Adres odbiorcy SMS
    Private S11 As Integer 'Adres SMS z systemów
    Private S12 As Integer 'Adres serwera czasu
    Private S13 As Integer 'Adres serwera wiadomości    (alarm, żal chwili etc)
    Private S14 As Integer 'Adres serwera danych RCP_NET
    Private S15 As Integer 'Adres do odpowiedzi administracyjnych(Administrator)
    Private S16 As Integer 'Adres serwera zamkniętego
    'Odpowiednio adresy interfejsów
    Private Od1A As String '1 interfejs GSM stacji bazowej
    Private Od2A As String '2 Internet na DS2434
    Private Od3A As String ' 3Sieć LAN stacji bazowej (NET)
    Private Od4A As String '4Sieć WAN stacji bazowej     (transmiter na kabel lub telefon)
    Private Od5A As String '5 Modem stacji bazowej (TRX(centralkA)
    Private Od6A As String '6 RS stacji bazowej centrali (TRX(RCP)
    Private Od7A As String '7 RS stacji bazowej na trasie  (TRX-DS2430)
    Private Od8A As String '8 RS zwrotny z trasy (DS2430-TRX)
    Private Od9A As String '9 8 interfejs GSM trasy
    Private Od10A As String '10 9 interfejs Internet  na DS2434
    Private Od11A As String
    Private Od12A As String
    Private Od13A As String
    Private Od14A As String
    Private Od15A As String
    Private Od16A As String
    Private Od17A As String
    Private Od18A As String
    Private Od19A As String
    Private Od20A As String
    Private Od21A As String
    Private Od22A As String
    Private Od23A As String
    Private Od24A As String
    Private Od25A As String
    'normalne kody procedur
    Private Od1 As Integer  '1 interfejs GSM stacji bazowej
    Private Od2 As Integer  '2 Internet na DS2434
    Private Od3 As Integer  ' 3Sieć LAN stacji bazowej (NET)
    Private Od4 As Integer  '4Sieć WAN stacji bazowej     (transmiter na kabel lub telefon)
    Private Od5 As Integer  '5 Modem stacji bazowej (TRX(centralkA)
    Private Od6 As Integer  '6 RS stacji bazowej centrali (TRX(RCP)
    Private Od7 As Integer  '7 RS stacji bazowej na trasie  (TRX-DS2430)
    Private Od8 As Integer  '8 RS zwrotny z trasy (DS2430-TRX)
    Private Od9 As Integer  '9 8 interfejs GSM trasy
    Private Od10 As Integer ' 10 9 interfejs Internet  na DS2434
    Private Od11 As Integer
    Private Od12 As Integer
    Private Od13 As Integer
    Private Od14 As Integer
    Private Od15 As Integer
    Private Od16 As Integer
    Private Od17 As Integer
    Private Od18 As Integer
    Private Od19 As Integer
    Private Od20 As Integer
    Private Od21 As Integer
    Private Od22 As Integer
    Private Od23 As Integer
    Private Od24 As Integer
    Private Od25 As Integer
    'ParMain
    Private Par1 As String
    Private Par2 As String
    Private Par3 As String
    Private Par4 As String
    Private Par5 As String
    Private Par6 As String
    Private Par7 As String
    Private Par8 As String
    Private Par9 As String
    Private Par10 As String
    Private Par11 As String
    Private Par12 As String
    Private Par13 As String
    Private Par14 As String
    Private Par15 As String
    Private Par16 As String
    Private Par17 As String
    Private Par18 As String
    Private Par19 As String
    Private Par20 As String


#End Region

#Region "zmienne dla bazy rejestratorów"
    Private AdresBR As String
    ''' <summary>
    ''' Integer rather than Int16 so that every TCP or UDP port up to 65535 fits; an Int16 would
    ''' stop at 32767.
    ''' </summary>
    Private PortBR As Integer
    Private NazwaBR As String
    Private StatusBR As String
    Private TypBR As String
    ''' <summary>
    ''' There are eight of these, the same count as the Ln0 to Ln7 boxes in the DS2410 and DS2420
    ''' frames; the DS2440 frame has only Ln0 to Ln3.
    ''' </summary>
    Private Nazwa0 As String
    Private Nazwa1 As String
    Private Nazwa2 As String
    Private Nazwa3 As String
    Private Nazwa4 As String
    Private Nazwa5 As String
    Private Nazwa6 As String
    Private Nazwa7 As String
    Private Ktora As Integer
#End Region
    ' do odczytu portu Com czytnika kart
    Private RodzajCzytnika As String
    ''' <summary>
    ''' SerialPort.PortName takes a name string, so the port is kept as text rather than as a
    ''' number.
    ''' </summary>
    Private PortCz As String

#Region "zmienne sprzężenia zwr CRC"
    ''' <summary>
    ''' Both are signed 16-bit. With VB's default overflow checking, assigning anything above 32767
    ''' or below -32768 throws OverflowException, so a full 16-bit value such as &amp;HFFFF does not
    ''' fit here, while any byte value from 0 to 255 always does.
    ''' </summary>
    Private CRC_H As Int16
    Private CRC_L As Int16

    Private CzasStart As Integer
    Private Polecenie As String
    Private Przyszlo_LAN As String

    Private Blad_Odczytu_Danych As String
    Private LiczbaCCITTdoPoliczenia As String
#End Region

End Class

End Namespace
