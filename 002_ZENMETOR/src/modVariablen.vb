''' <summary>
''' Holds program-wide settings: the Access database path in the application folder, the Jet
''' connection string built from it that modMDB uses, a shared connection object, version text, and
''' a structure of per-entry result fields.
''' </summary>
Module modVariablen
    Public Structure VALUES
        Dim DRIVER As String
        Dim TEAM As String
        Dim VEHICLE As String
        Dim VEHICLENo As String
        Dim DIVISION As String
        Dim LAPS As Integer
        Dim LAPSCALC As String
        Dim RACETIME As String
        Dim FASTESTLAP As String
        Dim QUALYLAP As String
        Dim RACETIMESEC As Double
        Dim DISTANCE As Double
        Dim KMHSCHNITT As Single
        Dim LAPTIMECALC As Double
        Dim RACETIMECALC As Double
        Dim DIFF As String
        Dim DIFFTEXT As String
    End Structure
    Public EXEPFAD As String = Application.StartupPath
    Public DbPfad As String = Application.StartupPath & "\AC.mdb"
    Public sMDBFile = Application.StartupPath & "\AC.mdb"
    Public sConn As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sMDBFile & ";"
    Public Con As New OleDb.OleDbConnection(sConn)
    Public VERSIONSTRING As String = "2014-12-28 Ver. 0.8.3"
    Public VERSION As String = "4"
    Public Function FormatSECONDS(ByVal nSeconds As Long, Optional ByVal sFormat As String = "HH:mm:ss") As String
        Dim s As String
        ' FromOADate counts days, so seconds are scaled by 1/86400; 3725 gives "01:02:05", while
        ' 90000 wraps to "01:00:00" because only the time of day is formatted.
        s = Format(DateTime.FromOADate(nSeconds * (1 / 86400)), sFormat)
        Return s
    End Function

End Module
