' Stand-in for System.Data.OleDb with the Jet 4.0 provider (Mono has no OleDb and there is no Jet
' engine). AC.mdb is a SQLite file; the SQL work is handed on to Mono.Data.Sqlite. Only what Jet
' does and SQLite doesn't, as the program's SQL needs it, is added here.
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Public Property ConnectionString As String
        Friend Sqlite As SqliteConnection

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public Sub Open()
            ' "Data Source=" is a Windows path; the native open needs forward slashes.
            Dim pfad As String = Regex.Match(ConnectionString, "Data Source=([^;]*)", RegexOptions.IgnoreCase).Groups(1).Value
            Sqlite = New SqliteConnection("Data Source=" & pfad.Replace("\"c, "/"c) & ";Default Timeout=30;Journal Mode=Wal")
            Sqlite.Open()
        End Sub

        Public Sub Close()
            If Sqlite IsNot Nothing Then Sqlite.Close()
        End Sub

        Public Function GetSchema(ByVal collectionName As String) As DataTable
            Dim tabelle As New DataTable(collectionName)
            tabelle.Columns.Add("TABLE_NAME")
            tabelle.Columns.Add("TABLE_TYPE")
            Using cmd As New SqliteCommand("select name from sqlite_master where type = 'table'", Sqlite)
                Using reader = cmd.ExecuteReader()
                    While reader.Read()
                        tabelle.Rows.Add(reader.GetString(0), If(reader.GetString(0).StartsWith("sqlite_"), "SYSTEM TABLE", "TABLE"))
                    End While
                End Using
            End Using
            Return tabelle
        End Function
    End Class

    Public Class OleDbParameterCollection
        Friend Werte As New List(Of Object)

        Public Sub AddWithValue(ByVal parameterName As String, ByVal value As Object)
            Werte.Add(value)
        End Sub
    End Class

    Public Class OleDbCommand
        Public Property Connection As OleDbConnection
        Public Property CommandText As String
        Public Property CommandTimeout As Integer = 30
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New()
        End Sub

        Friend Sub New(ByVal sql As String)
            CommandText = sql
        End Sub

        ''' <summary>Jet SQL as SQLite reads it.</summary>
        Friend Shared Function JetNachSqlite(ByVal sql As String) As String
            ' "delete * from" is Jet's form of "delete from".
            sql = Regex.Replace(sql, "^\s*delete\s+\*\s+from", "delete from", RegexOptions.IgnoreCase)
            ' "a \ b" is Jet's integer division: both sides rounded to whole numbers first.
            sql = Regex.Replace(sql, "([\w.]+)\s*\\\s*([\w.]+)", "(CAST(ROUND($1) AS INTEGER) / CAST(ROUND($2) AS INTEGER))")
            ' Jet converts a text with a German decimal comma into a number; SQLite would keep the text.
            sql = Regex.Replace(sql, "'(-?\d+),(\d+)'", "$1.$2")
            Return sql
        End Function

        Friend Function SqliteBefehl() As SqliteCommand
            Dim cmd As New SqliteCommand(JetNachSqlite(CommandText), Connection.Sqlite)
            cmd.CommandTimeout = CommandTimeout
            For Each wert In Parameters.Werte
                cmd.Parameters.Add(New SqliteParameter() With {.Value = wert})
            Next
            Return cmd
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using cmd = SqliteBefehl()
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(SqliteBefehl().ExecuteReader())
        End Function
    End Class

    Public Class OleDbDataReader
        Private ReadOnly Leser As SqliteDataReader
        Private Zeile As Boolean

        Friend Sub New(ByVal leser As SqliteDataReader)
            Me.Leser = leser
        End Sub

        Public Function Read() As Boolean
            Zeile = Leser.Read()
            Return Zeile
        End Function

        ''' <summary>Like Jet: NULL is DBNull, and there is no value without a current row.</summary>
        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                If Not Zeile Then Throw New InvalidOperationException("Kein Datensatz vorhanden.")
                Return Leser.GetValue(Leser.GetOrdinal(name))
            End Get
        End Property

        Public Sub Close()
            Leser.Close()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Public Property SelectCommand As OleDbCommand
        Private ReadOnly Verbindung As String

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnectionString As String)
            SelectCommand = New OleDbCommand(selectCommandText)
            Verbindung = selectConnectionString
        End Sub

        Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            Dim conn As New OleDbConnection(Verbindung)
            conn.Open()
            Try
                SelectCommand.Connection = conn
                Using adapter As New SqliteDataAdapter(SelectCommand.SqliteBefehl())
                    Return adapter.Fill(dataSet, srcTable)
                End Using
            Finally
                conn.Close()
            End Try
        End Function
    End Class
End Namespace
