' Runs SQL against the Access database named by sConn, with each call opening and closing its own
' connection. EXECUTE_SQL executes commands and counts successes in anzahl. READ_SQL puts the
' ERGEBNIS column of the first result row into the calling thread's ERGEBNIS, which callers read
' afterwards. ReadAllMDBTables lists the table names of any given database file.
Imports System.Data.OleDb
Module modMDB
    ' Each thread has its own ERGEBNIS, so the update check on its worker thread and the form's
    ' queries do not read each other's values.
    <ThreadStatic> Public ERGEBNIS As String

    Public anzahl As Integer = 0
    Public ERR As Boolean = False
    Sub EXECUTE_SQL(ByVal SQL As String)
        Dim connection As New OleDbConnection
        Dim command As New OleDbCommand
        Dim ex As Exception
        connection.ConnectionString = sConn
        command.Connection = connection
        command.CommandText = SQL
        Try
            connection.Open()
            command.ExecuteNonQuery() 'Datenbank wird aktualisiert
            anzahl = anzahl + 1
            connection.Close()
        Catch ex
            ' On failure the statement text is shown, then the error message, and anzahl stays
            ' unchanged.
            connection.Close()
            MsgBox(SQL)
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Sub READ_SQL(ByVal SQL As String)
        Dim connection As New OleDbConnection
        Dim command As New OleDbCommand
        Dim ex As Exception
        connection.ConnectionString = sConn
        command.Connection = connection
        ' Open is outside the Try, so a connection failure reaches the caller instead of setting
        ' ERGEBNIS to "0".
        connection.Open()
        Try
            command.CommandText = SQL

            Dim DbReader As OleDbDataReader = command.ExecuteReader
            ' The result of Read is not checked: with no rows, Item throws and ERGEBNIS becomes
            ' "0".
            DbReader.Read()

            ERGEBNIS = DbReader.Item("ERGEBNIS")
            DbReader.Close()
            ERR = False
        Catch ex
            ERGEBNIS = "0"
        End Try
        connection.Close()
    End Sub
    Public Function ReadAllMDBTables(ByVal sMDBFile As String, Optional ByVal bSkipSystemTables As Boolean = True) As System.Collections.ArrayList

        Dim sCon As String
        Dim oMDBCon As System.Data.OleDb.OleDbConnection
        Dim oTable As System.Data.DataTable
        Dim oSchemaRow As System.Data.DataRow
        Dim aTableList As New System.Collections.ArrayList
        oMDBCon = Nothing
        Try
            'Verbindung zur Datenbank herstellen (Provider OLE/DB)
            sCon = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sMDBFile
            oMDBCon = New System.Data.OleDb.OleDbConnection(sCon)
            oMDBCon.Open()
            'Liste der Tabellen abholen (Schema der Datenbank)
            oTable = oMDBCon.GetSchema("Tables")
            'Die einzelnen Tabellennamen auflisten
            For Each oSchemaRow In oTable.Rows
                ' With bSkipSystemTables True, rows whose TABLE_TYPE is anything but "TABLE", such
                ' as system tables, are left out.
                If (bSkipSystemTables = False) OrElse (oSchemaRow("TABLE_TYPE") = "TABLE") Then ' SystemTabellen ausblenden
                    aTableList.Add(oSchemaRow("TABLE_NAME").ToString)
                End If
            Next
        Catch ex As Exception
            MsgBox("Fehler beim Ermitteln der Access-Tabellen!" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation)
        Finally
            ' oMDBCon stays Nothing if creating the connection fails; after any error the returned
            ' list may be empty or partial.
            If oMDBCon IsNot Nothing Then
                oMDBCon.Close()
            End If
        End Try
        Return aTableList
    End Function
End Module
