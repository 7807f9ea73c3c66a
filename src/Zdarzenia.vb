' Holds the state and controls of a Windows Forms window: a long set of integer, string and short
' fields kept for the lifetime of each form instance, plus buttons, text boxes, a progress bar and
' a grid with seven text columns. The constructor builds the controls through InitializeComponent,
' and Dispose releases the components container before handing off to the base form.
Namespace RCP
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Zdarzenia
    Inherits System.Windows.Forms.Form


    'zmienne kierunku pionowego
    Dim S1, S2, S3, S4, S5, S6, S7, S8, S9, S10, S11, S12, S13, S14, S15, S16 As Integer
    ''' <summary>
    ''' These string fields start as Nothing, unlike the Integer fields on the next line, which
    ''' start at zero.
    ''' </summary>
    Dim Od1A, Od2A, Od3A, Od4A, Od5A, Od6A, Od7A, Od8A, Od9A, Od10A, Od11A, Od12A, Od13A, Od14A, Od15A, Od16A, Od17A, Od18A, Od19A, Od20A, Od21A, Od22A, Od23A, Od24A, Od25A As String
    Dim Od1, Od2, Od3, Od4, Od5, Od6, Od7, Od8, Od9, Od10, Od11, Od12, Od13, Od14, Od15, Od16, Od17, Od18, Od19, Od20, Od21, Od22, Od23, Od24, Od25 As Integer
    Dim Przyszlo_LAN As String
    Dim AdresBR As String
    Dim PortBR As Integer = 1007
    Dim NazwaBR, StatusBR, TypBR, RodzajBR As String
    ''' <summary>
    ''' The string literal is converted to the integer 999 when the instance is created, so the
    ''' field starts at 999 rather than 0.
    ''' </summary>
    Dim Ktora As Integer = "999"
    ''' <summary>
    ''' The same implicit conversion turns "99999" into the integer 99999.
    ''' </summary>
    Dim Autonumer As Integer = "99999"
    Dim Karta, Uprawnienia As String
    Dim AdrHI, AdrLO As Integer
    Dim KodDni, KodPom, Koniec As String
    Dim KartaX As Object
    Dim Adres_HHI, Adres_HI, Adres_LO, CRC_H, CRC_L As Short

    Dim Nazwa0, Nazwa1, Nazwa2, Nazwa3, Nazwa4, Nazwa5, Nazwa6, Nazwa7, RodzajCzytnika As String
    Dim CzytnikKart As String
    Dim PortCz As String
    Dim CzasStart As Integer
    Dim Jaka_czynnosc As String = ""
    Dim Pytanie, Odpow, Dana As String

    Dim NazwaKontrolera As String
    Dim NazwaGS0 As String = "x"
    Dim NazwaGS1 As String = "x"
    Dim NazwaGS2 As String = "x"
    Dim NazwaGS3 As String = "x"
    Dim NazwaGS4 As String = "x"
    Dim NazwaGS5 As String = "x"
    Dim NazwaGS6 As String = "x"
    Dim NazwaGS7 As String = "x"
    Dim RodzajGS As String = "x"
    Dim Scieszka_Pliku_do_pobrania As String = ""
    Dim Blad_Odczytu_Danych As String = ""
    Dim Wcisniety_Koniec As String = ""
    Dim LiczbaCCITTdoPoliczenia As String = ""
    ''' <summary>
    ''' The initializer runs once, as the instance is constructed, so this value is the form's
    ''' creation time and does not track the clock afterwards.
    ''' </summary>
    Dim Dzis As DateTime = DateTime.Now
    Dim DataDzisiejsza As String = ""


#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Field initializers above run before this body, so all defaults are in place before
    ''' InitializeComponent builds the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form's cleanup run even if disposing the container
        ' throws.
        Try
            ' The container is released only on an explicit Dispose call, and is skipped when it
            ' was never created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring the controls WithEvents lets event handlers bind to them with Handles clauses.
    ''' </summary>
    Friend WithEvents Klawisz_Czytaj As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Sprawdz As System.Windows.Forms.Button
    Friend WithEvents Klawisz_Ustaw_czas As System.Windows.Forms.Button
    Friend WithEvents DoOdczytania As System.Windows.Forms.TextBox
    Friend WithEvents Odczytanych As System.Windows.Forms.TextBox
    Friend WithEvents txtRekord As System.Windows.Forms.TextBox
    Friend WithEvents Klawisz_Koniec As System.Windows.Forms.Button
    Friend WithEvents Tasma As System.Windows.Forms.ProgressBar
    ''' <summary>
    ''' The column fields below are kept separately so code can refer to each column of this grid by
    ''' name.
    ''' </summary>
    Friend WithEvents Parametr As System.Windows.Forms.DataGridView
    Friend WithEvents Linia As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Nazwa As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Status As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Data As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Godzina As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Zdarzen As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Zajeta As System.Windows.Forms.DataGridViewTextBoxColumn
#End Region


End Class
End Namespace
