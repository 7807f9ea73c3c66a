' Declares a Windows Forms window with buttons, text boxes, radio buttons, labels and a grid,
' along with the grid columns. It also holds private state for dates, print counters, reader and
' network settings, card numbers and CRC values. The constructor builds the controls through
' InitializeComponent. Dispose releases the component container before the base form. The date
' strings are computed once, when the form object is created, so they stay fixed for the life of
' the form.
Imports System.Data.SqlClient
Imports System.Drawing.Imaging
Imports System.IO.Ports
Imports System.Threading
Imports Microsoft.Win32
Imports Microsoft.VisualBasic
Imports System.Runtime.InteropServices

Namespace RCP
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Zaloga
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend WithEvents lets the form's event handlers attach to these controls with Handles
    ''' clauses, and rebinds those handlers whenever a field is reassigned.
    ''' </summary>
    Friend WithEvents Klawisz_Zapisz As System.Windows.Forms.Button
    Friend WithEvents txtZawod As System.Windows.Forms.TextBox
    Friend WithEvents txtStanowisko As System.Windows.Forms.TextBox
    Friend WithEvents cboHarm As System.Windows.Forms.RadioButton
    Friend WithEvents cboSzab As System.Windows.Forms.RadioButton
    Friend WithEvents napis_planowanie_czasu_pracy As System.Windows.Forms.Label
    Friend WithEvents cboBrak As System.Windows.Forms.RadioButton
    Friend WithEvents TabelaRejestratory As System.Windows.Forms.DataGridView
    Friend WithEvents Klawisz_wpisz_karty As System.Windows.Forms.Button
    Friend WithEvents Klawisz_sprawdz_karty As System.Windows.Forms.Button
    Friend WithEvents Wpisywany_rekord As System.Windows.Forms.TextBox
    Friend WithEvents Wpisywany_blad As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Klawisz_Import As System.Windows.Forms.Button
    Friend WithEvents Nazwa As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Num As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Adres As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Port As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Status As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents napis_uwagi As System.Windows.Forms.Label
    Friend WithEvents Lp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Nazwisko As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Dzial As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents KodPrac As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NrKarty As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents KodExportu As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' Captured once at construction. Field initializers run in declaration order, so this value is
    ''' set before the two strings below read it. Inside the class this name hides DateTime.Now.
    ''' </summary>
    Private Now As DateTime = DateTime.Now
    ''' <summary>
    ''' Adding 100 and taking two characters from position 2 zero-pads the number: month 3 gives
    ''' 103, then "03", so day 7 of month 3 yields the year followed by -03-07.
    ''' </summary>
    Private Dzisiaj As String = Now.Year & "-" & Mid(Now.Month + 100, 2, 2) & "-" & Mid(Now.Day + 100, 2, 2)
    ''' <summary>
    ''' Uses the same padded parts with no separators, giving an eight-digit year-month-day string.
    ''' </summary>
    Private Dzis_DEC As String = Now.Year & Mid(Now.Month + 100, 2, 2) & Mid(Now.Day + 100, 2, 2)

    ''' <summary>
    ''' The string literals are converted to Integer at initialization, so these counters start at
    ''' zero.
    ''' </summary>
    Private NrRecDruk As Integer = "0"
    Private Ilosc_rekordow_do_wydrukowania As Integer = "0"
    Private Strona_Wydruku As Integer = "0"

    Private RodzajCzytnika As String
    Private PortCz As String
    Private KartaX As String = ""
    Private Karta_do_wpisania As String = ""
    Private Scieszka_do_XLS As String = ""
    Private NumerKartyPrzedZmiana As String = ""

    Private S1, S2, S3, S4, S5, S6, S7, S8, S9, S10, S11, S12, S13, S14, S15, S16 As Integer
    Private Od1A, Od2A, Od3A, Od4A, Od5A, Od6A, Od7A, Od8A, Od9A, Od10A, Od11A, Od12A, Od13A, Od14A, Od15A, Od16A, Od17A, Od18A, Od19A, Od20A, Od21A, Od22A, Od23A, Od24A, Od25A As String
    Private Od1, Od2, Od3, Od4, Od5, Od6, Od7, Od8, Od9, Od10, Od11, Od12, Od13, Od14, Od15, Od16, Od17, Od18, Od19, Od20, Od21, Od22, Od23, Od24, Od25 As Integer

    Private Przyszlo_LAN As String

    Dim AdresBR As String
    Dim PortBR As Integer = 1007
    Dim NazwaBR As String
    Dim StatusBR As String
    Dim TypBR As String
    Dim RodzajBR As String

    Private Ktora As Integer = "999"
    Private Autonumer As Integer = "99999"
    Dim Karta As String
    Dim Uprawnienia As String
    Dim AdrHI As Integer
    Dim AdrLO As Integer
    Dim KodDni As String
    Dim KodPom As String
    Dim Koniec As String
    Private LiczbaCCITTdoPoliczenia As String = ""
    Private CRC_H, CRC_L As Short
    Private Blad_Odczytu_Danych As String = ""
    Private CzasStart As Integer

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base Dispose run even if disposing the container throws. The
        ' components field stays Nothing when no designer components were added.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
