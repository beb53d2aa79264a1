' Stand-in for ADODB.Recordset on a client cursor: Open runs the query on SQLite and holds its rows;
' AddNew/Update write them back through parameterised INSERT and UPDATE. The Access forms that the
' program's SQL uses are translated: Year(col), #yyyy/MM/dd# literals.
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Public Class Recordset
    Public Property ActiveConnection As Connection
    Public Property CursorType As CursorTypeEnum
    Public Property LockType As LockTypeEnum
    Public Property CursorLocation As CursorLocationEnum

    Friend Colonnes As New List(Of String)
    Private Types As New List(Of String)
    Friend Lignes As New List(Of Object())
    Private RowIds As New List(Of Long)
    Private Table As String
    Private Position As Integer
    Private Nouvelle As Boolean
    Private Modifiees As New HashSet(Of Integer)
    Private ReadOnly LesChamps As Fields

    Public Sub New()
        LesChamps = New Fields(Me)
    End Sub

    ''' <summary>
    ''' Only the Source argument is used here, and the query runs on the ActiveConnection property,
    ''' so the ActiveConnection, CursorType and LockType arguments are ignored, unlike ADO, which
    ''' opens on a connection passed as the second argument.
    ''' </summary>
    Public Sub Open(Source As String, Optional ActiveConnection As Object = Nothing, Optional CursorType As CursorTypeEnum = CursorTypeEnum.adOpenUnspecified, Optional LockType As LockTypeEnum = LockTypeEnum.adLockUnspecified)
        Dim Sql As String = Traduire(Source)
        Dim Simple As Match = Regex.Match(Sql, "^\s*Select\s+\*\s+From\s+(\w+)", RegexOptions.IgnoreCase)
        If Simple.Success Then
            Table = Simple.Groups(1).Value
            Sql = "Select rowid AS rowid_ado, " & Sql.Substring(Sql.IndexOf("*"c))
        End If
        Colonnes.Clear() : Types.Clear() : Lignes.Clear() : RowIds.Clear()
        Using Commande As New SqliteCommand(Sql, Me.ActiveConnection.Base)
            Using Lecteur As SqliteDataReader = Commande.ExecuteReader()
                Dim Debut As Integer = If(Simple.Success, 1, 0)
                For i As Integer = Debut To Lecteur.FieldCount - 1
                    Colonnes.Add(Lecteur.GetName(i))
                    Types.Add(Lecteur.GetDataTypeName(i))
                Next
                While Lecteur.Read()
                    Dim Valeurs(Lecteur.FieldCount - 1) As Object
                    Lecteur.GetValues(Valeurs)
                    If Simple.Success Then RowIds.Add(Convert.ToInt64(Valeurs(0)))
                    Lignes.Add(Valeurs.Skip(Debut).ToArray())
                End While
            End Using
        End Using
        Position = 0
    End Sub

    ' Access SQL that SQLite reads otherwise. Year() gets numeric affinity so that it compares
    ' equal with both 2019 and '2019'; Like, Between and Sum() as alias read the same in both.
    Friend Shared Function Traduire(Sql As String) As String
        Sql = Regex.Replace(Sql, "\bYear\s*\(\s*(\w+)\s*\)", "CAST(strftime('%Y', $1) AS INTEGER)", RegexOptions.IgnoreCase)
        Return Regex.Replace(Sql, "#\s*(\d{4})/(\d{1,2})/(\d{1,2})\s*#",
            Function(m) " '" & m.Groups(1).Value & "-" & m.Groups(2).Value.PadLeft(2, "0"c) & "-" & m.Groups(3).Value.PadLeft(2, "0"c) & "' ")
    End Function

    Public ReadOnly Property EOF As Boolean
        Get
            Return Position >= Lignes.Count
        End Get
    End Property

    Public ReadOnly Property RecordCount As Integer
        Get
            Return Lignes.Count
        End Get
    End Property

    Public Sub MoveNext()
        If EOF Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
        Position += 1
    End Sub

    Public Sub MoveLast()
        Position = Math.Max(0, Lignes.Count - 1)
    End Sub

    Public ReadOnly Property Fields As Fields
        Get
            Return LesChamps
        End Get
    End Property

    Public Sub AddNew()
        ' In this stub only a recordset opened as Select * From a table accepts AddNew. ADO can
        ' also add rows through other updatable queries, such as one that lists the columns of a
        ' single table.
        If Table Is Nothing Then Throw New InvalidOperationException("The recordset cannot be updated.")
        Dim Valeurs(Colonnes.Count - 1) As Object
        For i As Integer = 0 To Valeurs.Length - 1
            Valeurs(i) = DBNull.Value
        Next
        Lignes.Add(Valeurs)
        RowIds.Add(0)
        Position = Lignes.Count - 1
        Nouvelle = True
        Modifiees.Clear()
    End Sub

    Public Sub Update()
        If Table Is Nothing OrElse EOF Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
        If Modifiees.Count = 0 AndAlso Not Nouvelle Then Return
        Using Commande As New SqliteCommand(ActiveConnection.Base)
            Dim Noms As New List(Of String)
            For Each i As Integer In Modifiees
                Noms.Add("[" & Colonnes(i) & "]")
                Commande.Parameters.AddWithValue("@p" & Noms.Count, Lignes(Position)(i))
            Next
            Dim Marques As IEnumerable(Of String) = Enumerable.Range(1, Noms.Count).Select(Function(n) "@p" & n)
            If Nouvelle Then
                Commande.CommandText = If(Noms.Count = 0, "INSERT INTO [" & Table & "] DEFAULT VALUES",
                    "INSERT INTO [" & Table & "] (" & String.Join(", ", Noms) & ") VALUES (" & String.Join(", ", Marques) & ")") & "; SELECT last_insert_rowid()"
                RowIds(Position) = Convert.ToInt64(Commande.ExecuteScalar())
            Else
                Commande.CommandText = "UPDATE [" & Table & "] SET " & String.Join(", ", Noms.Zip(Marques, Function(c, p) c & " = " & p)) & " WHERE rowid = @rowid"
                Commande.Parameters.AddWithValue("@rowid", RowIds(Position))
                Commande.ExecuteNonQuery()
            End If
        End Using
        Nouvelle = False
        Modifiees.Clear()
    End Sub

    Public Sub Close()
        Colonnes.Clear() : Lignes.Clear() : RowIds.Clear()
        Table = Nothing
        Position = 0
    End Sub

    Friend Function Indice(Nom As String) As Integer
        Dim i As Integer = Colonnes.FindIndex(Function(c) String.Equals(c, Nom, StringComparison.OrdinalIgnoreCase))
        If i < 0 Then Throw New IndexOutOfRangeException("Item cannot be found in the collection corresponding to the requested name or ordinal: " & Nom)
        Return i
    End Function

    Friend Function Lire(i As Integer) As Object
        If EOF Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
        Return Lignes(Position)(i)
    End Function

    ' Dates are kept as yyyy-MM-dd text so that strftime and Between read them.
    Friend Sub Ecrire(i As Integer, Valeur As Object)
        If EOF Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
        If TypeOf Valeur Is String AndAlso String.Equals(Types(i), "DATE", StringComparison.OrdinalIgnoreCase) AndAlso IsDate(Valeur) Then Valeur = CDate(Valeur)
        If TypeOf Valeur Is Date Then Valeur = CDate(Valeur).ToString("yyyy-MM-dd", CultureInfo.InvariantCulture)
        If Valeur Is Nothing Then Valeur = DBNull.Value
        Lignes(Position)(i) = Valeur
        Modifiees.Add(i)
    End Sub
End Class

Public Class Fields
    Private ReadOnly Jeu As Recordset

    Friend Sub New(Jeu As Recordset)
        Me.Jeu = Jeu
    End Sub

    ''' <summary>
    ''' Fields are looked up by name only in this stub, while ADO's Fields collection also accepts a
    ''' numeric ordinal.
    ''' </summary>
    Default Public ReadOnly Property Item(Nom As String) As Field
        Get
            Return New Field(Jeu, Jeu.Indice(Nom))
        End Get
    End Property
End Class

Public Class Field
    Private ReadOnly Jeu As Recordset
    Private ReadOnly Indice As Integer

    Friend Sub New(Jeu As Recordset, Indice As Integer)
        Me.Jeu = Jeu
        Me.Indice = Indice
    End Sub

    Public Property Value As Object
        Get
            Return Jeu.Lire(Indice)
        End Get
        Set(Valeur As Object)
            Jeu.Ecrire(Indice, Valeur)
        End Set
    End Property
End Class
