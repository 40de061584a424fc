' Turns raced and qualifying laps from the Racelog and Qualylog tables into per-driver rows of the
' result table, then ranks those rows. CALCULATE_RESULTS handles one driver at a time. It keeps
' only the last start, rebuilds missing laps and writes lap counts, times, DNF state and start
' times into result. btCalculatePos_Click later derives every position column from those values.
' Almost every query goes through READ_SQL and is then read from the shared ERGEBNIS, so each
' value must be used or copied before the next READ_SQL call replaces it. Text is spliced into SQL
' only after passing through SqlText.
Imports System.Data.OleDb
Imports System.Timers
Imports System.Windows
Imports System.IO
Imports Microsoft.VisualBasic
Imports Microsoft.Win32
Imports Newtonsoft.Json

Partial Public Class frmAssettoMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prepares any value for a single-quoted SQL literal. Concatenating with "" turns it into a
    ''' string (Nothing becomes empty), and each apostrophe is doubled, so O'Neil becomes O''Neil.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As Object) As String
        Dim text As String = value & ""
        Return text.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Fills the result row of one driver from the logs. In automatic mode every question is
    ''' answered "yes" and the message is added to INCIDENTS instead. Later steps depend on the
    ''' earlier ones: rows are deleted and inserted before the totals, DNF checks and start times
    ''' are read.
    ''' </summary>
    Private Sub CALCULATE_RESULTS(ByVal DRIVER As String)
        Dim sUNF_ERROR As String

        'Ist die Runde 1 mehr als 1 x im Racelog?
        READ_SQL("select count(*) as ERGEBNIS from Racelog  where driver = '" & SqlText(DRIVER) & "' and lapnumber = 1")
        ' More than one lap-1 row means the driver started more than once within this log.
        If ERGEBNIS > 1 Then
            If chkAutomatisch.Checked = False Then
                sUNF_ERROR = MsgBox(DRIVER & " hat das Rennen " & ERGEBNIS & " x gestartet (Lap1 kommt öfter als 1x vor)" _
                           & vbNewLine & "Nur das letzte Rennen halten oder willst Du manuell im Racelog prüfen?", MsgBoxStyle.YesNo, "Mehrmals Lap 1 im Log!")
            Else
                INCIDENTS = INCIDENTS & DRIVER & " hat das Rennen " & ERGEBNIS & " x gestartet (Lap1 kommt öfter als 1x vor)" _
                               & vbNewLine & "Nur das letzte Rennen wird berechnet" & vbNewLine

                sUNF_ERROR = vbYes
            End If

            If sUNF_ERROR = vbYes Then
                READ_SQL("select MAX(id) as ERGEBNIS from Racelog  where driver = '" & SqlText(DRIVER) & "' and lapnumber = 1")

                ' Rows with an id below the newest lap-1 id belong to earlier starts. For example,
                ' with lap-1 ids 12 and 40, every row of this driver with id < 40 is deleted, so
                ' only the last run remains.
                EXECUTE_SQL("delete from Racelog where driver = '" & SqlText(DRIVER) & "' and id < " & ERGEBNIS)
            Else
                MsgBox("Analyse wird beendet! Bitte " & DRIVER & " jetzt im Racelog prüfen!", MsgBoxStyle.Exclamation, "Abbruch")
                ' Leaving here skips all later updates, so the result row of this driver keeps its
                ' previous values.
                Exit Sub
            End If
        End If

        'Runden Qualy
        READ_SQL("select MAX(lapnumber) as ERGEBNIS from Qualylog  where driver = '" & SqlText(DRIVER) & "'")
        EXECUTE_SQL("update result set qualylaps = '" & SqlText(ERGEBNIS) & "' where driver = '" & SqlText(DRIVER) & "'")

        READ_SQL("select min(laptime) as ERGEBNIS from Qualylog  where driver = '" & SqlText(DRIVER) & "'")
        EXECUTE_SQL("update result set fastestqualy = '" & SqlText(ERGEBNIS) & "' where driver = '" & SqlText(DRIVER) & "'")

        'Rundenzahl Racelog
        READ_SQL("select MAX(lapnumber) as ERGEBNIS from Racelog  where driver = '" & SqlText(DRIVER) & "'")
        EXECUTE_SQL("update result set laps = '" & SqlText(ERGEBNIS) & "' where driver = '" & SqlText(DRIVER) & "'")
        ' The highest race lap number is copied now because ERGEBNIS is overwritten by the next
        ' query.
        Dim maxlaps As Integer = ERGEBNIS

        'Prüfen ob Rundenzahl Racelog gleich  Effektiven Rundenzahl
        READ_SQL("select count(*) as ERGEBNIS from Racelog  where driver = '" & SqlText(DRIVER) & "' and sessiontype = 'Race'")
        ' A count below the highest lap number means gaps. For example, laps numbered up to 20 but
        ' only 19 Race rows means one lap is missing.
        If maxlaps <> ERGEBNIS Then

            'Letz Runde LAP 0 vergass zu speichern beim Rennende, b.z.w. Pits hatte keinen Platz!
            If chkAutomatisch.Checked = False Then
                sUNF_ERROR = MsgBox("Fehler bei Rundenzahl: " & DRIVER & _
                            ": " & maxlaps & " Runden im RaceLog, aber " & _
                            ERGEBNIS & " Runden als maximale Rundenzahl im Ziel!" & _
                            vbNewLine & "Soll Runde berechnet werden?", MsgBoxStyle.YesNo, "Fehler Rundenzahl")
            Else
                INCIDENTS = INCIDENTS & DRIVER & "Fehler bei Rundenzahl: " & DRIVER & _
                       ": " & maxlaps & " Runden im RaceLog, aber " & _
                       ERGEBNIS & " Runden als maximale Rundenzahl im Ziel!" & vbNewLine

                sUNF_ERROR = vbYes
            End If

            If sUNF_ERROR = vbYes Then


                ' i+1 runs from 2 to maxlaps. A missing lap is rebuilt from its neighbours i and
                ' i+2, and a rebuilt lap is already present when the next iteration looks at it.
                For i = 1 To maxlaps - 1
                    'suchen der ermittelten fehlenden Runde und einfügen der fehlenden Daten
                    READ_SQL("select count(*) as ergebnis from racelog where driver = '" & SqlText(DRIVER) & "' and lapnumber = " & i + 1)
                    If ERGEBNIS = 0 Then
                        'i = LAP wäre in Log, i + 1 die fehlende Runde
                        'Suche nach fehlender Runde bis maximale Runden Log, 
                        'i + 2 = nächste Runde im Log ist vorhanden
                        'dann wird erstellt i + 1 = Runde ist im Log nicht vorhanden
                        If chkAutomatisch.Checked = False Then
                            MsgBox(DRIVER & ": es fehlt runde " & i + 1)
                        End If

                        INCIDENTS = INCIDENTS & DRIVER & ": es fehlt runde " & i + 1 & vbNewLine
                        'Runde aus Racelog
                        READ_SQL("select zeit as ergebnis from racelog where driver = '" & SqlText(DRIVER) & "' and lapnumber = " & i + 2)
                        Dim SECOND_LAP As String = ERGEBNIS
                        READ_SQL("select zeit as ergebnis from racelog where driver = '" & SqlText(DRIVER) & "' and lapnumber = " & i)
                        Dim FIRST_LAP As String = ERGEBNIS
                        ' The rebuilt lap time is the clock gap between laps i and i+2 minus the
                        ' stored laptimesec of lap i+2. Example: lap i logged at 20:59:30 and lap
                        ' i+2 at 21:02:40 gives 190 s; minus 95 s gives 95 s.
                        Dim ErstDatum As DateTime = Convert.ToDateTime(SECOND_LAP)
                        ' Only hour, minute and second are kept, so the date part and fractions of
                        ' a second play no part in the gap.
                        Dim ErstZeit As New TimeSpan(ErstDatum.Hour, ErstDatum.Minute, ErstDatum.Second)
                        Dim ZweiteDatum As DateTime = Convert.ToDateTime(FIRST_LAP)
                        Dim ZweiteZeit As New TimeSpan(ZweiteDatum.Hour, ZweiteDatum.Minute, ZweiteDatum.Second)
                        If chkAutomatisch.Checked = False Then
                            MessageBox.Show(ErstZeit.TotalSeconds & " - " & ZweiteZeit.TotalSeconds & " = " & (ErstZeit.TotalSeconds - ZweiteZeit.TotalSeconds))
                        End If
                        Dim LAPVERRECHNET As Double = ErstZeit.TotalSeconds - ZweiteZeit.TotalSeconds
                        READ_SQL("select laptimesec as ergebnis from racelog where driver = '" & SqlText(DRIVER) & "' and lapnumber = " & i + 2)
                        ' The dot is swapped for a comma so that the stored laptimesec text
                        ' converts to a number where the comma is the decimal separator.
                        LAPVERRECHNET = LAPVERRECHNET - Replace(ERGEBNIS, ".", ",")
                        'um Uhrzeit zusammenzurechnen
                        Dim SecondTime As TimeSpan = DateTime.Parse(FIRST_LAP).TimeOfDay
                        ' The clock time of the new row is lap i's clock time plus the rebuilt lap
                        ' time, for example 20:59:30 + 95 s = 21:01:05.
                        Dim FirstTime As TimeSpan = DateTime.Parse(modServerresult.stime(LAPVERRECHNET)).TimeOfDay
                        Dim GesamtZeit As TimeSpan = SecondTime.Add(FirstTime)
                        Dim Uhrzeit As String = GesamtZeit.ToString()
                        ' TimeSpan.ToString appends ".fffffff" only when there is a fraction, so
                        ' element 0 is always the hh:mm:ss part.
                        Dim timeValues() As String = Uhrzeit.Split("."c)
                        'insert in Racelog
                        Dim mySqlCommand As String
                        Dim conn As New OleDb.OleDbConnection
                        Dim cmd As New OleDb.OleDbCommand
                        conn.ConnectionString = sConn
                        cmd.Connection = conn
                        conn.Open()
                        cmd.CommandText = "SELECT * from racelog where driver = ?"
                        cmd.Parameters.AddWithValue("driver", DRIVER)
                        ' The reader is only used to copy datum, trackname, model, skin and
                        ' serveralias from the first row returned for this driver.
                        Dim DataReader As OleDbDataReader = cmd.ExecuteReader
                        DataReader.Read()

                        ' laptime stores the stime text without its first three characters.
                        ' laptimesec is written with a dot so that SQL reads it as a number.
                        mySqlCommand = "insert into racelog (datum, zeit, trackname, driver, model, skin, lapnumber, laptime, laptimesec, sessiontype, serveralias) values (" _
                            & "'" & SqlText(DataReader("Datum")) & "', " _
                            & "'" & timeValues(0) & "', " _
                            & "'" & SqlText(DataReader("trackname")) & "', " _
                            & "'" & SqlText(DRIVER) & "', " _
                            & "'" & SqlText(DataReader("model")) & "', " _
                            & "'" & SqlText(DataReader("skin")) & "', " _
                            & i + 1 & ", " _
                            & "'" & Mid(modServerresult.stime(LAPVERRECHNET), 4) & "', " _
                            & Replace(LAPVERRECHNET, ",", ".") & ", " _
                            & "'Race', " _
                            & "'" & SqlText(DataReader("serveralias")) & "')"

                        EXECUTE_SQL(mySqlCommand)

                        conn.Close()
                    End If
                Next


                ' The sum covers all rows of the driver with no sessiontype filter, while the
                ' count covers only Race rows.
                READ_SQL("select sum(laptimesec) as ERGEBNIS from Racelog  where driver = '" & SqlText(DRIVER) & "'")
                Dim RACETIME_RAW As Double = ERGEBNIS
                READ_SQL("select count(*) as ERGEBNIS from Racelog  where driver = '" & SqlText(DRIVER) & "' and sessiontype = 'Race'")
                Dim count_lap As Integer = ERGEBNIS
                ' The average lap is projected onto maxlaps laps. For example, 1710 s over 18
                ' counted laps with maxlaps 19 gives 95 × 19 = 1805.
                RACETIME_RAW = Math.Round((RACETIME_RAW / count_lap) * maxlaps, 3)
                EXECUTE_SQL("update result set racetimesec = '" & RACETIME_RAW & "' where driver = '" & SqlText(DRIVER) & "'")

                ' ERGEBNIS is left holding the comma-formatted total so that it can be converted
                ' to RACETIME below.
                ERGEBNIS = Replace(RACETIME_RAW, ".", ",")
            Else
                READ_SQL("select sum(laptimesec) as ERGEBNIS from Racelog  where driver = '" & SqlText(DRIVER) & "'")

                Dim RACETIME_RAW As Double = ERGEBNIS

                ' When the user declines the rebuild, the raw sum is stored even though laps are
                ' missing.
                MsgBox(DRIVER & ": nicht berechnete Runden, Gesamtzeit wird verfälscht sein", MsgBoxStyle.Critical)
                EXECUTE_SQL("update result set racetimesec = '" & RACETIME_RAW & "' where driver = '" & SqlText(DRIVER) & "'")
            End If
        Else
            READ_SQL("select sum(laptimesec) as ERGEBNIS from Racelog  where driver = '" & SqlText(DRIVER) & "'")
            EXECUTE_SQL("update result set racetimesec = '" & SqlText(ERGEBNIS) & "' where driver = '" & SqlText(DRIVER) & "'")
        End If
        ' The running total is rebuilt from the laps kept (and rebuilt) above.
        CALCULATE_KUMUL_MISSING_LAP(DRIVER)

        ' RACETIME is taken from ERGEBNIS as it stands after the branch above and the
        ' CALCULATE_KUMUL_MISSING_LAP call.
        Dim RACETIME As Double = ERGEBNIS
        ' A TimeSpan has 10,000,000 ticks per second, so 1805.25 s becomes 00:30:05.250 in the
        ' string built next.
        Dim tms = New TimeSpan(CLng(10000000 * RACETIME))

        Dim tm As String = tms.Hours.ToString("00") & ":" & tms.Minutes.ToString("00") & ":" & tms.Seconds.ToString("00") & "." & tms.Milliseconds.ToString("000")

        EXECUTE_SQL("update result set racetime = '" & tm & "' where driver = '" & SqlText(DRIVER) & "'")

        ' The finish timestamp is built from the latest date first and then the latest time on
        ' that date, so times from different days are never compared with each other.
        READ_SQL("select max(datum) as ERGEBNIS from Racelog where driver = '" & SqlText(DRIVER) & "'")
        Dim datum As String = ERGEBNIS
        READ_SQL("select max(zeit) as ERGEBNIS from Racelog where driver = '" & SqlText(DRIVER) & "' and datum = '" & SqlText(datum) & "'")
        Dim zeit As String = ERGEBNIS

        READ_SQL("select serveralias as ergebnis from racelog where driver = '" & SqlText(DRIVER) & "'")
        ' servi keeps the server number for the startserver query further down, while ERGEBNIS
        ' itself selects the reference time.
        Dim servi As Integer = ERGEBNIS

        ' Server numbers 1 to 8 pick S1 to S8. Any other value leaves Referenzzeit at whatever it
        ' held before.
        Select Case ERGEBNIS
            Case "1"
                Referenzzeit = S1
            Case "2"
                Referenzzeit = S2
            Case "3"
                Referenzzeit = S3
            Case "4"
                Referenzzeit = S4
            Case "5"
                Referenzzeit = S5
            Case "6"
                Referenzzeit = S6
            Case "7"
                Referenzzeit = S7
            Case "8"
                Referenzzeit = S8
        End Select


        ' A driver whose last log entry comes before the server's reference time is marked DNF,
        ' and lapscalc takes the plain lap count.
        If (datum & " " & zeit) < Referenzzeit Then
            EXECUTE_SQL("update result set racetime = 'DNF' where driver = '" & SqlText(DRIVER) & "'")
            EXECUTE_SQL("update result set lapscalc = laps where driver = '" & SqlText(DRIVER) & "'")

        End If

        ' The earliest entry of any driver on the same server is found with the same two steps
        ' (first date, then time on that date) and stored as startserver.
        READ_SQL("select min(datum) as ERGEBNIS from Racelog  where serveralias = '" & servi & "'")
        READ_SQL("select min(zeit) as ERGEBNIS from Racelog  where serveralias = '" & servi & "' and datum = '" & SqlText(ERGEBNIS) & "'")
        EXECUTE_SQL("update result set startserver = '" & SqlText(ERGEBNIS) & "' where driver = '" & SqlText(DRIVER) & "'")


        'Keine lapnumber 1 != 1x  --> DNF    ODER    Laps müssten immer gleich mit Laps2 sein!!! (Falsch-Ziel-Szenario
        READ_SQL("select count(lapnumber) as ERGEBNIS from Racelog where driver = '" & SqlText(DRIVER) & "' and lapnumber = 1")

        ' Lap 1 still appearing more than once after the cleanup above also marks the driver DNF.
        If ERGEBNIS > 1 Then
            EXECUTE_SQL("update result set racetime = 'DNF', lapscalc = laps where driver = '" & SqlText(DRIVER) & "'")
        End If


        READ_SQL("select model as ERGEBNIS from Racelog  where driver = '" & SqlText(DRIVER) & "'")
        EXECUTE_SQL("update result set model = '" & SqlText(ERGEBNIS) & "' where driver = '" & SqlText(DRIVER) & "'")

        ' The extra driver column is ignored, because only the ERGEBNIS alias is read.
        READ_SQL("select driver, skin as ERGEBNIS from Racelog  where driver = '" & SqlText(DRIVER) & "'")
        EXECUTE_SQL("update result set skin = '" & SqlText(ERGEBNIS) & "' where driver = '" & SqlText(DRIVER) & "'")

        READ_SQL("select driver, serveralias as ERGEBNIS from Racelog  where driver = '" & SqlText(DRIVER) & "'")
        EXECUTE_SQL("update result set server = '" & SqlText(ERGEBNIS) & "' where driver = '" & SqlText(DRIVER) & "'")

        READ_SQL("select min(laptime) as ERGEBNIS from Racelog  where driver = '" & SqlText(DRIVER) & "'")
        EXECUTE_SQL("update result set fastestlap = '" & SqlText(ERGEBNIS) & "' where driver = '" & SqlText(DRIVER) & "'")

        ' Same two-step minimum as startserver, but limited to this driver, which gives the
        ' driver's own start time.
        READ_SQL("select min(datum) as ERGEBNIS from Racelog  where driver= '" & SqlText(DRIVER) & "'")
        READ_SQL("select min(zeit) as ERGEBNIS from Racelog  where driver = '" & SqlText(DRIVER) & "' and datum = '" & SqlText(ERGEBNIS) & "'")
        EXECUTE_SQL("update result set startzeit = '" & SqlText(ERGEBNIS) & "' where driver = '" & SqlText(DRIVER) & "'")

    End Sub

    Private Sub btCalculatePos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCalculatePos.Click
        Cursor = Cursors.WaitCursor
        ' A qualy time of '0' becomes '99:99.999', so drivers without a qualifying lap sort behind
        ' all real times in the ascending text order used in CALCUALTE_POSITIONS.
        EXECUTE_SQL("update result set fastestqualy = '99:99.999' where fastestqualy = '0'")

        ' Positions must be written before UPDATE_SERVER_POS and the display query that orders by
        ' pos.
        CALCUALTE_POSITIONS()
        UPDATE_SERVER_POS()
        READ_RESULT("SELECT * FROM result order by pos asc")
        Cursor = Cursors.Arrow
    End Sub
    ''' <summary>
    ''' Numbers drivers by walking ordered readers and writing a running counter back row by row.
    ''' Equal values therefore still get consecutive, not shared, positions. A second connection is
    ''' used for the reads, and each update goes through EXECUTE_SQL while the reader is open.
    ''' </summary>
    Private Sub CALCUALTE_POSITIONS()
        Dim cmd As New OleDb.OleDbCommand
        Dim conn As New OleDb.OleDbConnection
        conn.ConnectionString = sConn
        cmd.Connection = conn

        ' DNF rows get 999.999 so that, within the same lapscalc, they sort after finishers with a
        ' lower time.
        EXECUTE_SQL("update result set racetimebrutto = 999.999 where racetime = 'DNF'")


        conn.Open()
        Dim PLATZ As Integer = 0
        ' More laps rank first, then the lower time. For example, A with 20 laps in 1500 s, B with
        ' 20 laps in 1490 s and C with 19 laps get B=1, A=2, C=3.
        cmd.CommandText = "SELECT DRIVER, lapscalc, racetimebrutto FROM result order by lapscalc desc, racetimebrutto asc"
        Dim DataReader As OleDbDataReader = cmd.ExecuteReader
        Do While DataReader.Read
            PLATZ = PLATZ + 1
            EXECUTE_SQL("UPDATE result set pos = " & PLATZ & _
                        " where DRIVER = '" & SqlText(DataReader("DRIVER")) & "'")
        Loop
        conn.Close()

        conn.Open()
        PLATZ = 0
        cmd.CommandText = "SELECT DRIVER, FASTESTLAP FROM result order by FASTESTLAP asc"
        DataReader = cmd.ExecuteReader
        Do While DataReader.Read
            PLATZ = PLATZ + 1
            EXECUTE_SQL("UPDATE result set fastestlappos = " & PLATZ & _
                        " where DRIVER = '" & SqlText(DataReader("DRIVER")) & "'")
        Loop
        conn.Close()

        conn.Open()
        PLATZ = 0
        cmd.CommandText = "SELECT DRIVER, fastestqualy FROM result order by fastestqualy asc"
        DataReader = cmd.ExecuteReader
        Do While DataReader.Read
            PLATZ = PLATZ + 1
            EXECUTE_SQL("UPDATE result set qualylappos = " & PLATZ & _
                        " where DRIVER = '" & SqlText(DataReader("DRIVER")) & "'")
        Loop
        conn.Close()

        Dim i As Integer
        ' Qualy positions per server are counted separately for servers 1 to 8, the same range as
        ' the reference-time selection.
        For i = 1 To 8
            conn.Open()
            PLATZ = 0
            cmd.CommandText = "SELECT DRIVER, fastestqualy, server FROM result where server = " & i & " order by fastestqualy asc"
            DataReader = cmd.ExecuteReader
            Do While DataReader.Read
                PLATZ = PLATZ + 1
                EXECUTE_SQL("UPDATE result set qposserver = " & PLATZ & _
                            " where DRIVER = '" & SqlText(DataReader("DRIVER")) & "'")
            Loop
            conn.Close()
        Next
        ' The highest lap count of the whole field becomes the distance that shorter races are
        ' projected onto.
        READ_SQL("select max(laps) as ergebnis from result")

        conn.Open()
        PLATZ = 0
        cmd.CommandText = "SELECT driver, laps, laptimecalc FROM result"
        DataReader = cmd.ExecuteReader
        Do While DataReader.Read
            ' A driver short of the full distance gets laptimecalc × full laps, for example 95.5 s
            ' × 20 = 1910. Everyone else keeps racetimesec.
            If DataReader("laps") < ERGEBNIS Then
                EXECUTE_SQL("UPDATE result set RACETIMECALC = '" & Math.Round(DataReader("laptimecalc") * ERGEBNIS, 3) & "' where driver = '" & SqlText(DataReader("driver")) & "'")
            Else
                EXECUTE_SQL("UPDATE result set RACETIMECALC = racetimesec where driver = '" & SqlText(DataReader("driver")) & "'")
            End If

        Loop
        conn.Close()
    End Sub
    ''' <summary>
    ''' Makes DNF rows count with their plain lap total and shows the result in final order.
    ''' </summary>
    Private Sub BERECHNE_LAPSCALC()

        EXECUTE_SQL("update result set lapscalc = laps where racetime = 'DNF'")

        READ_RESULT("SELECT * FROM result order by lapscalc desc, racetimebrutto asc")

    End Sub
    Private Sub btReadFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btReadFile.Click

        ' The lap counter and both session ids are reset before LOGDATEI_LESEN reads the log
        ' again.
        TSLmaxlaps.Text = 0
        idQualy = 0
        idRace = 0
        LOGDATEI_LESEN(LOGDATEI)


        'Rundenzahl für Form
        READ_SQL("select max(lapnumber) as ergebnis from racelog")
        txtRunden.Text = ERGEBNIS
        'Rundenzahl als Integer für Rundenscan1 
        MAXRACELAPS = ERGEBNIS
        TSLmaxlaps.Text = ERGEBNIS & " Runden"
        'alte Logdatei löschen, neue kopieren
        READ_SQL("select min(datum) as ergebnis from racelog")
        If File.Exists(EXEPFAD & "\logfiles\" & ERGEBNIS & ".txt") Then
            ' The old file is deleted first because File.Copy without the overwrite flag fails
            ' when the target already exists.
            File.Delete(EXEPFAD & "\logfiles\" & ERGEBNIS & ".txt")
        End If

        If File.Exists(EXEPFAD & "\logfiles\tmp.txt") Then
            File.Copy(EXEPFAD & "\logfiles\tmp.txt", EXEPFAD & "\logfiles\" & ERGEBNIS & ".txt")
        End If

        ' Counts distinct track names. More than one track means laps from different events are
        ' mixed, and the calculation has to wait until the wrong tracks are removed.
        READ_SQL("SELECT Count(*) AS ERGEBNIS FROM (SELECT DISTINCT trackname FROM racelog) AS T")
        If ERGEBNIS > 1 Then
            MsgBox("Es ist mehr als 1 Strecke im Log!" & vbNewLine _
                  & "Bitte prüfen und falsche Strecken löschen, dann Berechnung neu starten!")
            rbStrecke.Checked = True
        Else
            'Dadurch passen die SERVER ID wieder
            GET_SERVER_VALUES()
        End If
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSLogLesen.Click
        ' INCIDENTS is cleared so that the automatic-mode notes written by CALCULATE_RESULTS only
        ' cover the log read now.
        INCIDENTS = ""

        LOGDATEI_LESEN_START()
        ' Tab 1 shows the laps just read, and focus moves to the analysis button as the next step.
        TabControl1.SelectedIndex = 1
        MsgBox("Logdatei ist gelesen, die Runden stehen im Register 'Laps from Log'! Jetzt die Analyse starten!", MsgBoxStyle.Information, "Logs analysiert")
        TSAnalyseStart.Select()
    End Sub
End Class
