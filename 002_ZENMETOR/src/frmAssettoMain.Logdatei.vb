' Loads a race log file into the Racelog, Qualylog, Trainlog and Result tables and refreshes the
' form's grids and labels from them. LOGDATEI_LESEN_START empties the tables and grids, then hands
' the file to LOGDATEI_LESEN, which parses it, keeps a single track, runs the lap checks and
' re-reads every table. Query values come back through the shared ERGEBNIS field. The run ends by
' archiving the temporary log copy under the earliest race date.
Imports System.Math
Imports Newtonsoft
Imports Newtonsoft.Json
Imports System.IO
Imports System.Data.OleDb
Imports System.Drawing.Color

Partial Public Class frmAssettoMain
    Inherits System.Windows.Forms.Form



    'grosse Funktionen
    'Roh einlesen aus Logdatei
    Private Sub LOGDATEI_LESEN_START()

        TSLmaxlaps.Text = 0

        ' The three READ_LAPS calls below read the tables just emptied, so the views they fill
        ' start out empty before the new file is parsed.
        idQualy = 0
        idRace = 0
        EXECUTE_SQL("delete from Racelog")
        EXECUTE_SQL("delete from Qualylog")
        EXECUTE_SQL("delete from Result")
        EXECUTE_SQL("delete from Trainlog")
        READ_LAPS_QUALY("SELECT * FROM Qualylog")
        READ_LAPS_RACE("SELECT * FROM Racelog")
        READ_LAPS_TRAINING("SELECT * FROM trainlog")

        ' Lets the form repaint the cleared state before the long read begins.
        Application.DoEvents()
        DGVlapbylap.Rows.Clear()
        DGVQualification.Rows.Clear()

        LOGDATEI_LESEN(LOGDATEI)

        READ_SQL("select max(lapnumber) as ergebnis from racelog")
        txtRunden.Text = ERGEBNIS
        MAXRACELAPS = CInt(ERGEBNIS)
        TSLmaxlaps.Text = ERGEBNIS & " Runden"

        ' The earliest racelog date becomes the archive file name. An existing file with that name
        ' is deleted first because File.Copy does not overwrite by default.
        READ_SQL("select min(datum) as ergebnis from racelog")

        If File.Exists(EXEPFAD & "\logfiles\" & ERGEBNIS & ".txt") Then
            File.Delete(EXEPFAD & "\logfiles\" & ERGEBNIS & ".txt")
        End If

        If File.Exists(EXEPFAD & "\logfiles\tmp.txt") Then
            File.Copy(EXEPFAD & "\logfiles\tmp.txt", EXEPFAD & "\logfiles\" & ERGEBNIS & ".txt")
        End If

        ' Analysis is switched on only when DGV has rows, and it is never switched off here.
        If DGV.Rows.Count > 0 Then
            TSAnalyseStart.Enabled = True
        End If


    End Sub


    Private Sub LOGDATEI_LESEN(DATEI As String)
        READ_DATEI_NEU(DATEI)

        ' If more than one distinct track name is found, every lap not on the most-logged track is
        ' removed.
        READ_SQL("SELECT Count(*) AS ERGEBNIS FROM (SELECT DISTINCT trackname FROM racelog) AS T")
        If CDbl(ERGEBNIS) > 1 Then
            CHECK4DIFFERENT_TRACKS()
        End If

        READ_SQL("select max(lapnumber) as ergebnis from racelog")
        txtRunden.Text = ERGEBNIS
        MAXRACELAPS = CInt(ERGEBNIS)
        TSLmaxlaps.Text = ERGEBNIS & " Runden"

        GET_SERVER_VALUES()

        ' The lap checks run before the tables are re-read, so the grids show the corrected data.
        CHECK4LAPS_AFTER_RACE_END()
        CHECK4_LAPNUMBER_1()
        READ_LAPS_QUALY("SELECT * FROM Qualylog order by datum asc , zeit asc, driver asc, lapnumber asc")
        READ_LAPS_RACE("SELECT * FROM Racelog order by datum asc, zeit asc")
        READ_LAPS_TRAINING("SELECT * FROM Trainlog order by datum asc, zeit asc")
        GROUP_DRIVER()
        ' Ranking sorts by calculated laps first, so 20 laps ranks above 19 whatever the times
        ' are. Gross race time breaks ties.
        READ_RESULT("SELECT * FROM result order by lapscalc desc, racetimebrutto asc")
        FILL_DRIVERBOX()



    End Sub


    Private Sub CHECK4DIFFERENT_TRACKS()
        'falls mehr als 1 Strecken im LONG sind
        Dim OLEVerbindung As New OleDbConnection
        Dim sqlcmd As New OleDbCommand
        Dim OLELESER1 As OleDbDataReader
        Dim TEXT1 As String
        Dim MAXOLD As Integer = 0

        Dim MAXTRACKNAME As String = ""

        TEXT1 = ""

        OLEVerbindung.ConnectionString = sConn
        sqlcmd.Connection = OLEVerbindung
        OLEVerbindung.Open()

        sqlcmd.CommandText = "SELECT trackname, count(trackname) as anzahl FROM racelog group by trackname"

        OLELESER1 = sqlcmd.ExecuteReader

        While OLELESER1.Read
            TEXT1 = TEXT1 & OLELESER1.Item("trackname") & ": " & OLELESER1.Item("anzahl") & " Runden im Log" & vbNewLine

            ' The comparison is strictly greater, so in a tie the first track returned is kept.
            If OLELESER1.Item("anzahl") > MAXOLD Then
                MAXOLD = OLELESER1.Item("anzahl")
                MAXTRACKNAME = OLELESER1.Item("trackname")
            End If

        End While
        OLELESER1.Close()
        OLEVerbindung.Close()

        ' In automatic mode the warning is added to INCIDENTS instead of opening a blocking
        ' dialog.
        If chkAutomatisch.Checked = False Then

            MsgBox("Es ist mehr als 1 Strecke im Log!" & vbNewLine & vbNewLine & TEXT1 & vbNewLine & vbNewLine & "Die Strecke mit den meisten aufgezeichneten Runden wird gehalten, die anderen werden gelöscht!", MsgBoxStyle.OkOnly, "Achtung!")

        Else

            INCIDENTS = INCIDENTS & "Es ist mehr als 1 Strecke im Log!" & vbNewLine & vbNewLine & TEXT1 & vbNewLine & vbNewLine & "Die Strecke mit den meisten aufgezeichneten Runden wird gehalten, die anderen werden gelöscht!" & vbNewLine & vbNewLine

        End If

        ' Single quotes in the name are doubled to keep it inside the SQL literal. Trainlog is not
        ' pruned here.
        EXECUTE_SQL("delete from racelog where trackname <> '" & Replace(MAXTRACKNAME, "'", "''") & "'")
        EXECUTE_SQL("delete from qualylog where trackname <> '" & Replace(MAXTRACKNAME, "'", "''") & "'")

    End Sub

End Class
