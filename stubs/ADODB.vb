' Stand-in for Microsoft's ADO (COM) with the Access ODBC driver, which can't be had here.
' It opens the file that DBQ= names in the connection string as an SQLite database through
' Mono.Data.Sqlite and runs the given SQL on it. Only the members the libraries call are here.
Imports Mono.Data.Sqlite

Public Class Connection
    Private db As SqliteConnection
    Public Property ConnectionString As String

    Public Sub Open()
        Dim start As Integer = ConnectionString.IndexOf("DBQ=") + 4
        Dim path As String = ConnectionString.Substring(start, ConnectionString.IndexOf(";", start) - start)
        db = New SqliteConnection("Data Source=" & path.Replace("\", "/") & ";FailIfMissing=True")
        db.Open()
    End Sub

    Public Function Execute(ByVal sql As String) As Recordset
        Dim rs As New Recordset
        Using command As New SqliteCommand(sql, db), reader As SqliteDataReader = command.ExecuteReader()
            For i As Integer = 0 To reader.FieldCount - 1
                rs.Names.Add(reader.GetName(i))
            Next
            Do While reader.Read()
                Dim row(reader.FieldCount - 1) As Object
                reader.GetValues(row)
                rs.Rows.Add(row)
            Loop
        End Using
        Return rs
    End Function

    Public Sub Close()
        db.Close()
    End Sub
End Class

Public Class Recordset
    Friend Names As New List(Of String)
    Friend Rows As New List(Of Object())
    Private position As Integer

    Public ReadOnly Property EOF As Boolean
        Get
            Return position >= Rows.Count
        End Get
    End Property

    Public Sub MoveNext()
        position += 1
    End Sub

    Public Sub Close()
        Rows.Clear()
    End Sub

    ''' <summary>A column of the current row, by position or by name.</summary>
    Public ReadOnly Property Fields(ByVal index As Object) As Field
        Get
            Dim column As String = TryCast(index, String)
            If column IsNot Nothing Then
                index = Names.FindIndex(Function(name) String.Equals(name, column, StringComparison.OrdinalIgnoreCase))
            End If
            Return New Field With {.Value = Rows(position)(index)}
        End Get
    End Property
End Class

Public Class Field
    Public Property Value As Object
End Class
