' Stand-in for the ADO library over SQLite: Recordset (rows held in memory, written back row by row), Fields, Field.
Imports System.Text.RegularExpressions

Public Class Recordset
    Public Property ActiveConnection As Connection
    ''' <summary>
    ''' Held only; nothing in this stub reads it, where ADO uses Index to choose the index that Seek
    ''' searches.
    ''' </summary>
    Public Property Index As String
    Friend Nazwy As String()
    Friend Tekstowe As Boolean()
    Private Wiersze As List(Of Wiersz)
    Private Tabela As String
    Private Poz As Integer
    Private Tryb As Integer  ' 0 none, 1 edit, 2 AddNew

    Public ReadOnly Property State As Integer
        Get
            Return If(Wiersze Is Nothing, 0, 1)
        End Get
    End Property

    Public ReadOnly Property Fields As Fields
        Get
            Otwarty()
            Return New Fields(Me)
        End Get
    End Property

    Default Public ReadOnly Property Item(Index As Object) As Field
        Get
            Return Fields(Index)
        End Get
    End Property

    Public ReadOnly Property EOF As Boolean
        Get
            Otwarty()
            Return Poz >= Wiersze.Count
        End Get
    End Property

    Public ReadOnly Property RecordCount As Integer
        Get
            Otwarty()
            ' Counts every loaded row not deleted, even on a forward-only cursor, where ADO gives
            ' -1.
            Return Wiersze.Where(Function(w) Not w.Usuniety).Count()
        End Get
    End Property

    ' Source: SELECT text, table name or Command. All rows are read at once.
    Public Sub Open(Optional Source As Object = Nothing, Optional Polaczenie As Object = Nothing,
                    Optional CursorType As CursorTypeEnum = CursorTypeEnum.adOpenForwardOnly,
                    Optional LockType As LockTypeEnum = LockTypeEnum.adLockReadOnly, Optional Options As Integer = -1)
        ' CursorType, LockType and Options are ignored: every set is held in memory and can be
        ' updated, where ADO refuses AddNew or Update on an adLockReadOnly set.
        If Wiersze IsNot Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is open.")
        Dim Sql As String, Argumenty As Object() = {}
        If Polaczenie IsNot Nothing Then ActiveConnection = Polaczenie
        If TypeOf Source Is Command Then
            Dim k = DirectCast(Source, Command)
            If Polaczenie Is Nothing Then ActiveConnection = k.ActiveConnection
            Sql = k.CommandText
            Argumenty = k.Parameters.Lista.Select(Function(p) p.Value).ToArray()
        Else
            Sql = Trim(CStr(Source))
            If Not Regex.IsMatch(Sql, "\s") Then Sql = "SELECT * FROM [" & Sql & "]"
        End If
        If ActiveConnection Is Nothing OrElse ActiveConnection.State = 0 Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
        Dim w = ActiveConnection.Dostawca.Czytaj(Sql, Argumenty, Nazwy, Tekstowe)
        Tabela = Regex.Match(Sql, "\bFROM\s+(\[[^\]]+\]|[^\s;]+)", RegexOptions.IgnoreCase).Groups(1).Value.Trim("["c, "]"c)
        Poz = 0
        Tryb = 0
        Wiersze = w
    End Sub

    Private Sub Otwarty()
        If Wiersze Is Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
    End Sub

    Friend Function Biezacy() As Wiersz
        Otwarty()
        If Poz < 0 OrElse Poz >= Wiersze.Count Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
        If Wiersze(Poz).Usuniety Then Throw New InvalidOperationException("The current record has been deleted.")
        Return Wiersze(Poz)
    End Function

    Friend Sub Ustaw(i As Integer, v As Object)
        Dim w = Biezacy()
        If v Is Nothing Then v = DBNull.Value
        If Tekstowe(i) AndAlso Not TypeOf v Is String AndAlso Not TypeOf v Is DBNull Then v = CStr(v)
        w.Wartosci(i) = v
        w.Zmienione(i) = True
        If Tryb = 0 Then Tryb = 1
    End Sub

    ' Writes a pending edit or new row; on failure the pending change is dropped and the error raised.
    Public Sub Update()
        Otwarty()
        If Tryb = 0 Then Return
        Dim w = Wiersze(Poz), tryb_ = Tryb
        Tryb = 0
        Dim n As New List(Of String), v As New List(Of Object)
        For i = 0 To Nazwy.Length - 1
            If w.Zmienione(i) Then n.Add(Nazwy(i)) : v.Add(w.Wartosci(i))
        Next
        Array.Clear(w.Zmienione, 0, w.Zmienione.Length)
        If tryb_ = 2 Then
            Try
                Dim z = ActiveConnection.Dostawca.Wstaw(Tabela, n, v, w.Klucz)
                For i = 0 To Nazwy.Length - 1
                    If z.ContainsKey(Nazwy(i)) Then w.Wartosci(i) = z(Nazwy(i))
                Next
            Catch
                Wiersze.RemoveAt(Poz)
                Throw
            End Try
        ElseIf n.Count > 0 Then
            ActiveConnection.Dostawca.Zmien(Tabela, w.Klucz, n, v)
        End If
    End Sub

    Public Sub AddNew()
        Opusc()
        Wiersze.Add(New Wiersz(Nothing, Enumerable.Repeat(Of Object)(DBNull.Value, Nazwy.Length).ToArray()))
        Poz = Wiersze.Count - 1
        Tryb = 2
    End Sub

    Public Sub Delete(Optional AffectRecords As AffectEnum = AffectEnum.adAffectCurrent)
        Dim w = Biezacy()
        If Tryb = 2 Then
            Wiersze.RemoveAt(Poz)
        Else
            ActiveConnection.Dostawca.Usun(Tabela, w.Klucz)
            w.Usuniety = True
        End If
        Tryb = 0
    End Sub

    ' Leaving a row saves its pending change; a deleted row leaves the set, so the next row is at Poz.
    Private Function Opusc() As Boolean
        Update()
        If Poz < Wiersze.Count AndAlso Wiersze(Poz).Usuniety Then
            Wiersze.RemoveAt(Poz)
            Return True
        End If
        Return False
    End Function

    Public Sub MoveNext()
        If EOF Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
        If Not Opusc() Then Poz += 1
    End Sub

    Public Sub MoveFirst()
        Opusc()
        Poz = 0
    End Sub

    Public Sub MoveLast()
        Opusc()
        Poz = Math.Max(Wiersze.Count - 1, 0)
    End Sub

    Public Sub Move(NumRecords As Integer)
        If Opusc() AndAlso NumRecords > 0 Then NumRecords -= 1
        Poz = Math.Min(Math.Max(Poz + NumRecords, 0), Wiersze.Count)
    End Sub

    Public Sub Close()
        Otwarty()
        Try
            ' A pending edit or new row is saved here, where ADO raises an error when Close is
            ' called during an edit.
            Update()
        Finally
            Wiersze = Nothing
        End Try
    End Sub
End Class

Public Class RecordsetClass
    Inherits Recordset
End Class

Public Class Fields
    Private ReadOnly Rs As Recordset

    Friend Sub New(rs As Recordset)
        Me.Rs = rs
    End Sub

    ' By name (any case) or by position.
    Default Public ReadOnly Property Item(Index As Object) As Field
        Get
            Dim i As Integer
            If TypeOf Index Is String Then
                i = Array.FindIndex(Rs.Nazwy, Function(n) String.Equals(n, CStr(Index), StringComparison.OrdinalIgnoreCase))
            Else
                i = CInt(Index)
            End If
            If i < 0 OrElse i >= Rs.Nazwy.Length Then Throw New IndexOutOfRangeException("Item cannot be found in the collection corresponding to the requested name or ordinal.")
            Return New Field(Rs, i)
        End Get
    End Property
End Class

Public Class Field
    Private ReadOnly Rs As Recordset
    Private ReadOnly Nr As Integer

    Friend Sub New(rs As Recordset, nr As Integer)
        Me.Rs = rs
        Me.Nr = nr
    End Sub

    Public ReadOnly Property Name As String
        Get
            Return Rs.Nazwy(Nr)
        End Get
    End Property

    Public Property Value As Object
        Get
            Return Rs.Biezacy().Wartosci(Nr)
        End Get
        Set(v As Object)
            Rs.Ustaw(Nr, v)
        End Set
    End Property
End Class
