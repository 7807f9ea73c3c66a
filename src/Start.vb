' Partial Windows Forms class for the Start form. It releases the designer's component container
' when disposed and holds per-instance fields whose initializers compute date strings from one
' captured timestamp before the constructor builds the controls.
Namespace RCP
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Start
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form dispose even if releasing the components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#Region "zmienne"
    ''' <summary>
    ''' Captured once per instance, so both date strings below come from the same moment.
    ''' </summary>
    Dim Now As Date = Date.Now
    ''' <summary>
    ''' Adding 100 and taking two characters from position 2 zero-pads, e.g. month 3 becomes 103 and
    ''' then "03".
    ''' </summary>
    Dim Dzisiaj As String = Now.Year & "-" & Mid(Now.Month + 100, 2, 2) & "-" & Mid(Now.Day + 100, 2, 2)
    Dim Dzis_DEC As String = Now.Year & Mid(Now.Month + 100, 2, 2) & Mid(Now.Day + 100, 2, 2)
    ''' <summary>
    ''' The string literal is implicitly converted to the Integer 99999.
    ''' </summary>
    Dim Autonumer As Integer = "99999"
    Dim sxx As String = ""
    Dim CzasStart As Integer
    Dim KartaX As String
    Dim RodzajCzytnika As String
    Dim CzytnikKart As String
    Dim PortCz As String
    Dim CzasPin As Integer
    Dim KodTymczasowy As String
    Dim S1 As Integer
    Dim S2 As Integer
    Dim S3 As Integer
    Dim S4 As Integer
    Dim S5 As Integer
    Dim S6 As Integer
    Dim S7 As Integer
    Dim S8 As Integer
    Dim S9 As Integer
    Dim S10 As Integer
    Dim S11 As Integer
    Dim S12 As Integer
    Dim S13 As Integer
    Dim S14 As Integer
    Dim S15 As Integer
    Dim S16 As Integer
    Dim CRC_H As Int16
    Dim CRC_L As Int16
    Dim Elarminit As String
    Dim RodzajProgramu As String
    Dim WersjaProgramu As String
    Dim WersjaProgramuOpcja As String = ""
    Dim Komunikat_int As String = ""
    Dim Dana As String
    Dim Znak As String

    Dim Kd As String
    Dim Kdd As String
    Dim NoweDemo As String = "tak"
    Dim SposobLogowania As String = "tylkoPIN"

#End Region

    ''' <summary>
    ''' Field initializers run before InitializeComponent.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
End Namespace
