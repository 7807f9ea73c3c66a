' Fills the template picker of the Zaloga form and exports the zaloga table to an Excel sheet.
' Three CheckedChanged handlers share cboSzablon. Two of them reload it with the distinct Sz_Nazwa
' values from szablony for program Harm or Szab, and the third empties and disables it. The export
' handler replaces Pracownicy.xls in FolderPlikow with a copy of Wz.xls and adds sheet Arkusz1
' with 29 text columns through the Jet Excel provider. It then copies each zaloga row from
' string_bazy into that sheet in Lp order.
Namespace RCP
Partial Public Class Zaloga
    Inherits System.Windows.Forms.Form

#Region " Pobieranie listy szablonow "
    Private Sub cboHarm_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboHarm.CheckedChanged
        On Error Resume Next
        ' The list is cleared before the query, so a failed query leaves it empty rather than
        ' showing names from the previously chosen program.
        cboSzablon.Items.Clear()

        Dim SQL As String
        Dim conn As New ADODB.Connection
        Dim rs As New ADODB.Recordset

        ' With no wildcard, LIKE matches only the value Harm, and GROUP BY lists each template
        ' name once even when szablony holds several rows for it.
        SQL = "SELECT Sz_Nazwa FROM szablony WHERE [Sz_Progr] like 'Harm' GROUP BY Sz_Nazwa"

        conn.Open(string_bazy)
        rs.ActiveConnection = conn
        rs.Open(SQL, conn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        ' Each distinct name is added in recordset order. Errors are passed over by Resume Next,
        ' so the combo is still enabled afterwards.
        While rs.EOF = False
            cboSzablon.Items.Add(rs.Fields("Sz_Nazwa").Value)
            rs.MoveNext()
        End While
        rs.Close()
        conn.Close()
        ' Clearing the text drops any selection from the other program's list.
        cboSzablon.Text = ""
        cboSzablon.Enabled = True
    End Sub

    Private Sub cboSzab_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSzab.CheckedChanged
        On Error Resume Next
        cboSzablon.Items.Clear()

        Dim SQL As String
        Dim conn As New ADODB.Connection
        Dim rs As New ADODB.Recordset

        ' This is the same query as the Harm handler, filtered on the Szab program.
        SQL = "SELECT Sz_Nazwa FROM szablony WHERE [Sz_Progr] like 'Szab' GROUP BY Sz_Nazwa"

        conn.Open(string_bazy)

        rs.ActiveConnection = conn
        rs.Open(SQL, conn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        While rs.EOF = False
            cboSzablon.Items.Add(rs.Fields("Sz_Nazwa").Value)
            rs.MoveNext()
        End While
        rs.Close()
        conn.Close()
        cboSzablon.Text = ""
        cboSzablon.Enabled = True
    End Sub

    Private Sub cboBrak_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboBrak.CheckedChanged
        On Error Resume Next
        cboSzablon.Items.Clear()
        cboSzablon.Text = ""
        ' With no program chosen, the combo is emptied and locked, so no template name can be
        ' entered.
        cboSzablon.Enabled = False
    End Sub
#End Region

#Region " Programowanie w formacie XLS "
    ''' <summary>
    ''' Rebuilds Pracownicy.xls from the Wz.xls template in the current directory and writes every
    ''' zaloga record into it, ordered by Lp. Only a missing old export is skipped; any other
    ''' failing step stops the export and shows the error instead of the closing message.
    ''' </summary>
    Private Sub Klawisz_Export_XLS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Export.Click
        On Error Resume Next
        ' Resume Next applies only to this Kill, so a missing earlier export is not an error. The
        ' GoTo on the next line covers every later step.
        Kill(FolderPlikow & "\Pracownicy.xls")
        On Error GoTo Blad_Exportu
        Sleep(300)
        ' The new workbook always starts from Wz.xls in the current directory, not from the
        ' previous export.
        FileCopy((My.Computer.FileSystem.CurrentDirectory & "\Wz.xls"), (FolderPlikow & "\Pracownicy.xls"))

        Sleep(1000)
        Dim SQL, Create, SQL1 As String
        Dim conn1 As New ADODB.Connection
        conn1.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPlikow & "\Pracownicy.xls;Extended Properties=Excel 8.0;")
        Dim rs As ADODB.Recordset
        Dim rs1 As New ADODB.Recordset

        Create = ""
        ' The column order here fixes the field indexes 0 to 28 used in the copy loop below.
        ' Adding or moving a column requires the same change in both places.
        Create = "KodExportu NVarChar(20) NULL," & _
                 "KodPracownika NVarChar(6) NULL," & _
                 "Nazwisko NVarChar(40) NULL," & _
                 "Imie NVarChar(20) NULL," & _
                 "Dzial NVarChar(20) NULL," & _
                 "NumKarty NVarChar(14) NULL," & _
                 "PopKarta NVarChar(14) NULL," & _
                 "DataZatr NVarChar(10) NULL," & _
                 "DataZwol NVarChar(10) NULL," & _
                 "Progr NVarChar(10) NULL," & _
                 "Szablon NVarChar(20) NULL," & _
                 "Stanow NVarChar(20) NULL," & _
                 "Zawod NVarChar(20) NULL," & _
                 "NIP NVarChar(13) NULL," & _
                 "Pesel NVarChar(11) NULL," & _
                 "Poczta NVarChar(10) NULL," & _
                 "Miasto NVarChar(20) NULL," & _
                 "Adres NVarChar(50) NULL," & _
                 "Urlop NVarChar(2) NULL," & _
                 "Telefon NVarChar(20) NULL," & _
                 "Mail NVarChar(40) NULL," & _
                 "Uwagi NVarChar(50) NULL," & _
                 "Wazna NVarChar(10) NULL," & _
                 "PinStatus NVarChar(2) NULL," & _
                 "PinKod NVarChar(30) NULL," & _
                 "PinKarta NVarChar(14) NULL," & _
                 "KD NVarChar(3) NULL," & _
                 "RCP NVarChar(3) NULL," & _
                 "Przepustki NVarChar(3) NULL"
        ' With the Excel provider, CREATE TABLE adds a worksheet named Arkusz1 whose first row
        ' holds these column names.
        SQL1 = "CREATE TABLE [Arkusz1$] (" & Create & ")"
        conn1.Execute(SQL1)

        conn1.Close()
        Sleep(1000)
        ' The recordset on [Arkusz1$] is opened only on this reopened connection, after the sheet
        ' has been created.
        conn1.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & FolderPlikow & "\Pracownicy.xls;Extended Properties=Excel 8.0;")
        Dim conn As New ADODB.Connection

        SQL = ""
        SQL = "SELECT * " & _
              "FROM zaloga ORDER BY Lp"
        conn = New ADODB.Connection
        conn.Open(string_bazy)
        rs = New ADODB.Recordset
        rs.ActiveConnection = conn

        ' 3 and 3 are adOpenStatic and adLockOptimistic. A static cursor gives the RecordCount
        ' tested below.
        rs.Open(SQL, conn, 3, 3)
        Dim Licznik As Integer = 1
        If rs.RecordCount > 0 Then
            rs1.Open("Select * from [Arkusz1$]", conn1, 3, 3)
            While rs.EOF = False
                ' This shows the 1-based number of the row being written, and Refresh repaints the
                ' form because the loop runs on the UI thread.
                Wpisywany_rekord.Text = Licznik
                Licznik += 1
                Me.Refresh()
                rs1.AddNew()
                rs1.Fields(0).Value = rs.Fields("KodExportu").Value
                ' KodPracownika is derived from Lp with a 10000 offset. For example, Lp 7 gives
                ' S10007 and Lp 245 gives S10245.
                rs1.Fields(1).Value = "S" & (10000 + CInt(rs.Fields("Lp").Value))
                rs1.Fields(2).Value = rs.Fields("Nazwisko").Value
                rs1.Fields(3).Value = rs.Fields("Imie").Value
                rs1.Fields(4).Value = rs.Fields("Dzial").Value
                rs1.Fields(5).Value = rs.Fields("NumKarty").Value
                rs1.Fields(6).Value = rs.Fields("PopKarta").Value
                rs1.Fields(7).Value = rs.Fields("DataZatr").Value
                rs1.Fields(8).Value = rs.Fields("DataZwol").Value
                rs1.Fields(9).Value = rs.Fields("Progr").Value
                rs1.Fields(10).Value = rs.Fields("Szablon").Value
                rs1.Fields(11).Value = rs.Fields("Stanow").Value
                rs1.Fields(12).Value = rs.Fields("Zawod").Value
                rs1.Fields(13).Value = rs.Fields("NIP").Value
                rs1.Fields(14).Value = rs.Fields("Pesel").Value
                rs1.Fields(15).Value = rs.Fields("Poczta").Value
                rs1.Fields(16).Value = rs.Fields("Miasto").Value
                rs1.Fields(17).Value = rs.Fields("Adres").Value
                rs1.Fields(18).Value = rs.Fields("Urlop").Value
                rs1.Fields(19).Value = rs.Fields("Telefon").Value
                rs1.Fields(20).Value = rs.Fields("Mail").Value
                rs1.Fields(21).Value = rs.Fields("Uwagi").Value
                rs1.Fields(22).Value = rs.Fields("Wazna").Value
                rs1.Fields(23).Value = rs.Fields("PinStatus").Value
                rs1.Fields(24).Value = rs.Fields("PinKod").Value
                rs1.Fields(25).Value = rs.Fields("PinKarta").Value
                rs1.Fields(26).Value = rs.Fields("KD").Value
                rs1.Fields(27).Value = rs.Fields("RCP").Value
                rs1.Fields(28).Value = rs.Fields("Przepustki").Value
                ' Each Update writes one new sheet row before the source moves on, so the sheet
                ' keeps the Lp order.
                rs1.Update()
                rs.MoveNext()
            End While
        End If
        rs1.Close()
        conn1.Close()
        rs.Close()
        conn.Close()
        ' This message is reached only when no step after the GoTo failed. Otherwise control jumps
        ' to Blad_Exportu and shows the error text instead.
        MsgBox("Dane zostały zapisane", MsgBoxStyle.Information, "Zalvanix")
        Exit Sub
Blad_Exportu:
        MsgBox("Błąd eksportu danych: " & Err.Description, MsgBoxStyle.Critical, "Zalvanix")
    End Sub
#End Region
End Class
End Namespace
