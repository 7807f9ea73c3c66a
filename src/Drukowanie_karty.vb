' A Windows Forms form that fixes the current date as two text strings when created and holds
' font, size, style and coordinate settings as fields; Dispose releases its components before the
' base form.
Imports System.Runtime.InteropServices 'Sleep 1000 - czeka przez 1000 milisek.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports ADODB
Imports System.Data.SqlClient


Namespace RCP
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Drukowanie_karty
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Captured once per instance, so both date strings below come from the same moment; this field
    ''' hides Date.Now by name inside the class.
    ''' </summary>
    Dim Now As Date = Date.Now
    ''' <summary>
    ''' Adding 100 and taking two characters from position 2 zero-pads, e.g. month 3 gives 103 and
    ''' then "03".
    ''' </summary>
    Dim Dzisiaj As String = Year(Now) & "-" & Mid$(Month(Now) + 100, 2, 2) & "-" & Mid$(DateAndTime.Day(Now) + 100, 2, 2)
    ''' <summary>
    ''' Same padding without separators, giving an eight-digit year-month-day string.
    ''' </summary>
    Dim Dzis_DEC As String = Year(Now) & Mid$(Month(Now) + 100, 2, 2) & Mid$(DateAndTime.Day(Now) + 100, 2, 2)
    Dim KolorTla As String
    Dim Font1, Font2, Font3, Font4, Font5, Font6, Font7, Font8, Font9, Font10, Font11, Font12, Font13, Font14, Font15, Font16 As String
    Dim Size1, Size2, Size3, Size4, Size5, Size6, Size7, Size8, Size9, Size10, Size11, Size12, Size13, Size14, Size15, Size16 As Single
    Dim Styl1, Styl2, Styl3, Styl4, Styl5, Styl6, Styl7, Styl8, Styl9, Styl10, Styl11, Styl12, Styl13, Styl14, Styl15, Styl16 As String
    Dim X0, X1, X2, X3, X4, X5, X6, X7, X8, X9, X10, X11, X12, X13, X14, X15, X16 As Single
    Dim Y0, Y1, Y2, Y3, Y4, Y5, Y6, Y7, Y8, Y9, Y10, Y11, Y12, Y13, Y14, Y15, Y16 As Single

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally so the base form is disposed even if components.Dispose throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
