' Windows Forms partial class for a template screen: it declares grid columns, a delete button and
' a prompt label, and holds per-form state. When the form is created, the field initializers take
' a single snapshot of the current time and derive today's date from it as text, a date and a
' year. Integer fields hold per-schedule counters, all starting at zero.
Namespace RCP
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Szablony
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Sz_KodSzabl As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Sz_PracaCiagla As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Sz_Nadl As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Klawisz_Usun_szablon As System.Windows.Forms.Button
    Friend WithEvents H_Data As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents H_Dz_tyg As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents H_RozpT As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents H_Rozp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents H_RozpN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents H_ZakN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents H_Zak As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents H_ZakT As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents H_Nomin As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents H_Niedziele As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents H_Dodatkowe As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents H_Nocne As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents H_Dyzur As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents H_Nadl As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents H_Nadl50 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents H_Nadl100 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents napis_prosze_wybrac As System.Windows.Forms.Label

    ''' <summary>
    ''' Captured once per form instance, so every derived date field refers to the same moment.
    ''' Field initializers run in declaration order, so this must stay above the fields that read
    ''' it.
    ''' </summary>
    Dim Now As DateTime = DateTime.Now
    ''' <summary>
    ''' Adding 100 and taking two characters from position 2 zero-pads the value, e.g. month 3 gives
    ''' 103, then "03", so the result has the form year-MM-dd.
    ''' </summary>
    Dim Dzisiaj As String = Now.Year & "-" & Mid(CStr(Now.Month + 100), 2, 2) & "-" & Mid(CStr(Now.Day + 100), 2, 2)
    ''' <summary>
    ''' Same padding without separators, giving yyyyMMdd; BazaRoku later reads its first four
    ''' characters.
    ''' </summary>
    Dim Dzis_DEC As String = Now.Year & Mid(Now.Month + 100, 2, 2) & Mid(Now.Day + 100, 2, 2)
    Dim KodSzablonu As String = ""          ' Przechowuje kod szablonu, który jest obecnie poddawany modyfikacji
    Dim NazwaSzablonu As String = ""
    ''' <summary>
    ''' A string literal is assigned to an Integer here, which compiles only with implicit
    ''' conversion allowed.
    ''' </summary>
    Dim Kolumna As Integer = "0"            ' Numer kolumny tabeli (DataGridView) przechowujacej szablon pracy, ktorej zawartosc jest wyswietlana na polu "Przyklad"
    Dim Wiersz As Integer = "0"             '                   "                   "                "            "    "    "     "     
    ''' <summary>
    ''' Converts the dash-separated text in Dzisiaj to a Date, so it depends on Dzisiaj being
    ''' initialized first and on the string parsing as a date.
    ''' </summary>
    Dim PoczatekSzablonu As Date = Dzisiaj
    Dim Poczatek_szabl_string As String
    Dim KodPracownika As String = "99999"
    Dim BazaRoku As String = Mid(Dzis_DEC, 1, 4)
    Dim Nominalny As Integer = 0            ' Zmienne przechowujace dla harmonogramu, ktory jest zestawiany dla
    Dim Niedziele As Integer = 0            '    pracownika, liczby:
    Dim Dodatkowe As Integer = 0            ' - dni nominalnych
    Dim Nocne As Integer = 0                ' - niedziel, na ktore nie ma zapłaconego umówionego dyżuru
    Dim Dyzur As Integer = 0                ' - dni dyżurów (niekoniecznie umówionych, ale odbywanych w niedziele)
    Dim Nadl As Integer = 0                 ' - dni zapłaconych godzin nadliczbowych
    Dim Nadl50 As Integer = 0
    Dim Nadl100 As Integer = 0
    Dim Blad As String = "nie"

    ''' <summary>
    ''' VB runs the field initializers above before the body of this constructor, so the date fields
    ''' are already set when InitializeComponent runs.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if disposing the components
        ' throws.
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
