' Works on race data stored in an OleDb database for up to eight servers. It loads the result,
' race-lap and qualifying-lap grids, and it computes each driver's start offset against their
' server's first lap. It also computes lap and time gaps to each server's leader and finds the
' winner's last lap. Queries go through READ_SQL and EXECUTE_SQL, and single values come back in
' the shared ERGEBNIS field, so each value must be read before the next query runs. Button6_Click
' downloads a lap log to logfiles\tmp.txt and, in automatic mode, chains reading, analysis and
' HTML output, while the racelog edits only refresh the grids and leave recalculation to the user.
Imports Newtonsoft.Json
Imports System.IO

Partial Public Class frmAssettoMain
    Inherits Form

    ''' <summary>
    ''' Loads all three grids filtered to one server, but the HTML step receives SRVhtml rather than
    ''' SRV. The output therefore follows whichever server the radio buttons last stored there.
    ''' </summary>
    Private Sub SHOW_RESULTS(ByVal SRV As String)
        ToolStripButton2.Text = "HTML nur Server " & SRV
        READ_RESULT("SELECT * FROM result where server = " & SRV & " order by serverpos asc")
        READ_LAPS_RACE("SELECT * FROM Racelog where serveralias = '" & SRV & "' order by datum asc, zeit, lapnumber asc, driver asc")
        READ_LAPS_QUALY("SELECT * FROM Qualylog where serveralias = '" & SRV & "' order by laptime asc")
        WRITE_TO_GAPS(SRVhtml)

    End Sub

    ''' <summary>
    ''' Both the old and the new radio button raise CheckedChanged, so only the one now checked
    ''' reloads. SRVhtml records the server chosen for HTML output, with "0" meaning all.
    ''' </summary>
    Private Sub RadioButtons3Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbFahrer.CheckedChanged, rbRunde.CheckedChanged, rbStrecke.CheckedChanged
        Dim rb = CType(sender, RadioButton)
        If rb.Checked = True Then
            Select Case rb.Name
                ' rbRunde lists every server ranked by overall pos, while the other two buttons
                ' show only server 1 or server 2, ranked by serverpos within that server.
                Case "rbRunde" : READ_RESULT("SELECT * FROM result order by pos asc") : SRVhtml = "0"
                Case "rbFahrer" : READ_RESULT("SELECT * FROM result where server = 1 order by serverpos asc") : SRVhtml = "1"
                Case "rbStrecke" : READ_RESULT("SELECT * FROM result where server = 2 order by serverpos asc") : SRVhtml = "2"
            End Select
        End If
    End Sub

    Private Sub btDifferenz_Click(sender As System.Object, e As System.EventArgs) Handles btDifferenz.Click
        Cursor = Cursors.WaitCursor
        BERECHNE_DIE_ABSTÄNDE()
        READ_RESULT("SELECT * FROM result order by lapscalc desc, racetimebrutto asc")
        Cursor = Cursors.Arrow
    End Sub
    ''' <summary>
    ''' Computes each driver's start offset as their earliest racelog timestamp minus the earliest
    ''' lap-1 timestamp on their server. For example, if server 2's first lap 1 is at 20:00:10 and
    ''' the driver's earliest entry is at 20:00:40, startdiff becomes 30.
    ''' </summary>
    Private Sub BERECHNE_DIE_ABSTÄNDE()

        ' Reads the reference start time for each of servers 1 to 8 up front, so that the
        ' per-driver loop below only needs to pick the right one.
        READ_SQL("select min(zeit) as ergebnis from racelog where lapnumber = 1 and serveralias = '1'")
        S1time = ERGEBNIS
        READ_SQL("select min(zeit) as ergebnis from racelog where lapnumber = 1 and serveralias = '2'")
        S2time = ERGEBNIS
        READ_SQL("select min(zeit) as ergebnis from racelog where lapnumber = 1 and serveralias = '3'")
        S3time = ERGEBNIS
        READ_SQL("select min(zeit) as ergebnis from racelog where lapnumber = 1 and serveralias = '4'")
        S4time = ERGEBNIS
        READ_SQL("select min(zeit) as ergebnis from racelog where lapnumber = 1 and serveralias = '5'")
        S5time = ERGEBNIS
        READ_SQL("select min(zeit) as ergebnis from racelog where lapnumber = 1 and serveralias = '6'")
        S6time = ERGEBNIS
        READ_SQL("select min(zeit) as ergebnis from racelog where lapnumber = 1 and serveralias = '7'")
        S7time = ERGEBNIS
        READ_SQL("select min(zeit) as ergebnis from racelog where lapnumber = 1 and serveralias = '8'")
        S8time = ERGEBNIS

        Dim conn As OleDb.OleDbConnection
        Dim cmd As OleDb.OleDbCommand
        Dim reader As OleDb.OleDbDataReader

        conn = New OleDb.OleDbConnection()
        cmd = New OleDb.OleDbCommand()
        conn.ConnectionString = sConn
        cmd.Connection = conn
        conn.Open()
        cmd.CommandText = "select * from result"
        reader = cmd.ExecuteReader()

        Dim DRIVER As String
        Dim datumStart As Date
        Dim datumEnde As Date
        Dim tdifferenz As TimeSpan
        Dim racetimecalc As String
        Dim Laps2server As Integer
        Dim Server As Integer

        ' The outer reader stays open on result while READ_SQL and EXECUTE_SQL run their own
        ' queries against the same data for each row.
        While reader.Read
            DRIVER = reader.Item("DRIVER")
            ' The driver's server comes from their racelog rows rather than from the result table.
            READ_SQL("select serveralias as ergebnis from racelog where driver = '" & SQL_TEXT(DRIVER) & "'")
            Server = ERGEBNIS
            READ_SQL("select min(zeit) as ergebnis from racelog where driver = '" & SQL_TEXT(DRIVER) & "'")
            racetimecalc = ERGEBNIS
            READ_SQL("select laps2server as ergebnis from result where driver = '" & SQL_TEXT(DRIVER) & "'")
            Laps2server = ERGEBNIS

            ' If a server value falls outside 1 to 8, no case matches and tdifferenz keeps the
            ' previous row's value, or zero for the first row.
            Select Case Server
                Case 1
                    datumStart = racetimecalc
                    datumEnde = S1time
                    tdifferenz = datumStart - datumEnde

                Case 2
                    datumStart = racetimecalc
                    datumEnde = S2time
                    tdifferenz = datumStart - datumEnde

                Case 3
                    datumStart = racetimecalc
                    datumEnde = S3time
                    tdifferenz = datumStart - datumEnde

                Case 4
                    datumStart = racetimecalc
                    datumEnde = S4time
                    tdifferenz = datumStart - datumEnde

                Case 5
                    datumStart = racetimecalc
                    datumEnde = S5time
                    tdifferenz = datumStart - datumEnde

                Case 6
                    datumStart = racetimecalc
                    datumEnde = S6time
                    tdifferenz = datumStart - datumEnde

                Case 7
                    datumStart = racetimecalc
                    datumEnde = S7time
                    tdifferenz = datumStart - datumEnde

                Case 8
                    datumStart = racetimecalc
                    datumEnde = S8time
                    tdifferenz = datumStart - datumEnde

            End Select
            ' Stores the offset in whole or fractional seconds, taken from TotalSeconds.
            EXECUTE_SQL("UPDATE result set startdiff = " & tdifferenz.TotalSeconds & " where driver = '" & SQL_TEXT(DRIVER) & "'")
            ' Compares the TimeSpan's text form against "00:15:00" as strings. An offset shown as
            ' 00:20:00 sorts higher, so that driver's LAPSCALC is set from laps.
            If tdifferenz.ToString > "00:15:00" Then
                EXECUTE_SQL("UPDATE result set LAPSCALC = laps where DRIVER = '" & SQL_TEXT(DRIVER) & "'")
            End If
        End While
        reader.Close()
        conn.Close()
        ' Re-sorts by calculated laps, then by gross race time, so the updated startdiff and
        ' LAPSCALC values show at once.
        READ_RESULT("SELECT * FROM result order by lapscalc desc, racetimebrutto asc")
    End Sub

    ''' <summary>
    ''' Doubles each single quote so that a value can sit inside a quoted SQL literal. O'Neil
    ''' becomes O''Neil, and Nothing becomes an empty string through Convert.ToString.
    ''' </summary>
    Private Function SQL_TEXT(ByVal value As Object) As String
        Return Replace(Convert.ToString(value), "'", "''")
    End Function

    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        ' BERECHNE_DURCHSCHNITT only shows a message, so this button in effect just reloads the
        ' results sorted by racetimecalc.
        BERECHNE_DURCHSCHNITT()
        READ_RESULT("SELECT * FROM result order by lapscalc desc, racetimecalc asc")
    End Sub

    Private Sub BERECHNE_DURCHSCHNITT()
        MsgBox("Derzeit nicht benötigt")
    End Sub

    ''' <summary>
    ''' Replaces logfiles\tmp.txt with the current WEB.Text, written in a single WriteLine. The
    ''' logfiles folder under EXEPFAD must exist, or the FileStream constructor throws.
    ''' </summary>
    Private Sub LESEN_HTML()
        Dim strings As String = String.Empty
        Dim stringAll As String = String.Empty
        Dim textfile As String = EXEPFAD & "\logfiles\tmp.txt"
        If File.Exists(textfile) Then File.Delete(textfile)
        Dim fs As New FileStream(textfile, FileMode.Create)
        Dim sr As New StreamWriter(fs)
        Dim strOneLine As String = WEB.Text
        sr.WriteLine(strOneLine)
        sr.Close()
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        STARTZEIT = TimeOfDay
        ' Both times and dates are compared as text, and the run stops only when the end time is
        ' earlier than the start time and the start date is not before the end date. A range on
        ' two different days with an earlier end time therefore passes.
        If txtzeitbis.Text < txtzeitvon.Text And txtdatumvon.Text >= txtdatumbis.Text Then
            MsgBox("Bitte prüfe die Parameter für die Logdatei (Datum/Zeit)", MsgBoxStyle.Exclamation, "Fehler bei Datum/Zeit")
            Exit Sub
        End If

        txtaddressstring.Text = ""
        Dim SBBurl As String

        ' The two radio buttons choose which web service the lap log comes from. Choosing neither
        ' stops the handler before anything is built.
        If rbABB.Checked = True Then
            SBBurl = "http://www.server-a.example/json/laps.php?func=getlaps&from="
        ElseIf rbZENMETOR.Checked = True Then
            SBBurl = "http://www.server-b.example/json/laps.php?func=getlaps&from="
        Else
            MsgBox("Keine Bude gewählt!")
            Exit Sub
        End If

        ' Date and time are joined with a space into the from and to query values, followed by the
        ' server list opened with "(".
        SBBurl = SBBurl & txtdatumvon.Text & " "
        SBBurl = SBBurl & txtzeitvon.Text & "&to="
        SBBurl = SBBurl & txtdatumbis.Text & " "
        SBBurl = SBBurl & txtzeitbis.Text & "&serveralias=("

        If chkS1.Checked = True Then SBBurl = SBBurl & "1,"
        If chkS2.Checked = True Then SBBurl = SBBurl & "2,"
        If chkS3.Checked = True Then SBBurl = SBBurl & "3,"
        If chkS4.Checked = True Then SBBurl = SBBurl & "4,"
        If chkS5.Checked = True Then SBBurl = SBBurl & "5,"
        If chkS6.Checked = True Then SBBurl = SBBurl & "6,"
        If chkS7.Checked = True Then SBBurl = SBBurl & "7,"
        If chkS8.Checked = True Then SBBurl = SBBurl & "8,"

        ' This strips the trailing comma. For servers 1 and 3 the tail becomes
        ' "&serveralias=(1,3)". If no server is checked, it stays "&serveralias=()".
        SBBurl = SBBurl.TrimEnd(","c)
        txtaddressstring.Text = SBBurl & ")"

        ' Builds a readable summary of the same choices, which is shown only for confirmation in
        ' automatic mode.
        Dim parameter As String
        If rbABB.Checked = True Then parameter = "Bude: LIGA NORD" & vbNewLine Else parameter = "Bude: LIGA SUED" & vbNewLine

        parameter = parameter & "Datum von: " & txtdatumvon.Text & vbNewLine
        parameter = parameter & "Datum bis: " & txtdatumbis.Text & vbNewLine
        parameter = parameter & "Uhrzeit von: " & txtzeitvon.Text & vbNewLine
        parameter = parameter & "Uhrzeit bis: " & txtzeitbis.Text & vbNewLine

        If chkS1.Checked = True Then parameter = parameter & "Server 1" & vbNewLine
        If chkS2.Checked = True Then parameter = parameter & "Server 2" & vbNewLine
        If chkS3.Checked = True Then parameter = parameter & "Server 3" & vbNewLine
        If chkS4.Checked = True Then parameter = parameter & "Server 4" & vbNewLine
        If chkS5.Checked = True Then parameter = parameter & "Server 5" & vbNewLine
        If chkS6.Checked = True Then parameter = parameter & "Server 6" & vbNewLine
        If chkS7.Checked = True Then parameter = parameter & "Server 7" & vbNewLine
        If chkS8.Checked = True Then parameter = parameter & "Server 8" & vbNewLine

        If chkAutomatisch.Checked = True Then
            Dim ok As String = MsgBox("Du hast gewählt:" & vbNewLine & vbNewLine & parameter & vbNewLine & vbNewLine & "Ist das ok?", MsgBoxStyle.OkCancel, "Einstellungen korrekt?")
            ' MsgBox returns 2 for Cancel, so cancelling the confirmation stops the run before
            ' anything is downloaded.
            If ok = 2 Then Exit Sub
        End If

        LoadURL(txtaddressstring.Text)
        ' The page text is copied into WEB.Text because LESEN_HTML writes the file from that
        ' control, not from the browser.
        WEB.Text = WebBrowser1.DocumentText

        LESEN_HTML()
        If chkAutomatisch.Checked = False Then System.Diagnostics.Process.Start(txtaddressstring.Text)

        ' Points LOGDATEI and the status label at the freshly written file and enables the
        ' log-reading button for the manual path.
        LOGDATEI = EXEPFAD & "\logfiles\tmp.txt"
        TSLLogfile.Text = EXEPFAD & "\logfiles\tmp.txt"
        TSLogLesen.Enabled = True

        If chkAutomatisch.Checked = True Then
            ' Automatic mode runs reading, analysis and full HTML output in that order, then
            ' reports the start and end times of the whole run.
            LOGDATEI_LESEN_START()
            ANALYSE_START()
            STARTE_HTML_AUSGABE_KOMPLETT()
            MsgBox("Fertig! Start: " & STARTZEIT & " - Ende: " & TimeOfDay, MsgBoxStyle.Information, "Herzlichen Glückwunsch!")
        Else
            MsgBox("Logdatei gespeichert! Nun bitte die 'Logdatei lesen'!", MsgBoxStyle.Information, "Logdatei gespeichert")
            TSLogLesen.Select()
        End If
    End Sub

    ''' <summary>
    ''' The checked radio button decides what is deleted: single laps, all of a driver's laps, or
    ''' whole tracks.
    ''' </summary>
    Private Sub btLöschenLaps_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLöschenLaps.Click
        Dim START As Integer = -1
        Dim StartResult As String


        If rbRunde.Checked = True Then 'Runden löschen ok
            For Each row As DataGridViewRow In DGV.SelectedRows
                START = START + 1
                ' AbortRetryIgnore plus OkCancel adds up to the Yes/No/Cancel button set. Yes
                ' deletes the lap, No skips it, and Cancel ends the loop, while the prompt text
                ' shows the delete statement being confirmed.
                StartResult = MsgBox("delete * from racelog where driver = '" & row.Cells("driver").Value & "' and id = " & row.Cells("id").Value, MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "Löschen?")
                If StartResult = vbYes Then EXECUTE_SQL("delete * from racelog where driver = '" & SQL_TEXT(row.Cells("driver").Value) & "' and id = " & row.Cells("id").Value)
                If StartResult = vbCancel Then MsgBox("Vorgang abgebrochen", MsgBoxStyle.OkOnly, "Abbruch") : Exit For
            Next
            ' After deleting laps, the driver grouping is rebuilt and the grids and the
            ' maximum-lap label are reloaded. The actual recalculation is left to the user.
            GROUP_DRIVER()
            READ_RESULT("SELECT * FROM result order by lapscalc desc, racetimecalc asc")
            READ_SQL("select max(lapnumber) as ergebnis from racelog")
            READ_LAPS_RACE("SELECT * FROM Racelog order by zeit asc")
            TSLmaxlaps.Text = "Runden: " & ERGEBNIS
            MsgBox("OK! Neuberechnung muss erfolgen!", MsgBoxStyle.Information)
        End If

        If rbFahrer.Checked = True Then 'Fahrer löschen ok
            ' Only the current row is used here, not the full selection, so one driver's whole
            ' race log is removed per click.
            StartResult = MsgBox("delete * from racelog where driver = '" & DGV.CurrentRow.Cells("driver").Value & "'", MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "Löschen?")
            If StartResult = vbYes Then
                EXECUTE_SQL("delete * from racelog where driver = '" & SQL_TEXT(DGV.CurrentRow.Cells("driver").Value) & "'")
                ' The whole Result table is emptied before GROUP_DRIVER runs, so all results
                ' depend on the next recalculation.
                EXECUTE_SQL("delete from Result")
                GROUP_DRIVER()
                READ_LAPS_QUALY("SELECT * FROM Qualylog order by datum asc , zeit asc, driver asc, lapnumber asc")
                READ_LAPS_RACE("SELECT * FROM Racelog order by zeit asc")
                READ_SQL("select max(lapnumber) as ergebnis from racelog")
                txtRunden.Text = ERGEBNIS
                READ_RESULT("SELECT * FROM result order by lapscalc desc, racetimecalc asc")
                MsgBox("OK! Neuberechnung muss erfolgen!", MsgBoxStyle.Information)
            End If
            If StartResult = vbCancel Then MsgBox("Vorgang abgebrochen", MsgBoxStyle.OkOnly, "Abbruch") : Exit Sub
        End If

        If rbStrecke.Checked = True Then 'Strecke löschen ok
            For Each row As DataGridViewRow In DGV.SelectedRows
                START = START + 1
                ' Each selected row removes every racelog entry with that row's track name, using
                ' the same Yes/No/Cancel scheme as the lap deletion.
                StartResult = MsgBox("delete * from racelog where trackname = '" & row.Cells("trackname").Value & "'", MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "Löschen?")
                If StartResult = vbYes Then EXECUTE_SQL("delete from racelog where trackname = '" & SQL_TEXT(row.Cells("trackname").Value) & "'")
                If StartResult = vbCancel Then MsgBox("Vorgang abgebrochen", MsgBoxStyle.OkOnly, "Abbruch") : Exit For
            Next
            READ_LAPS_QUALY("SELECT * FROM Qualylog order by datum asc , zeit asc, driver asc, lapnumber asc")
            READ_LAPS_RACE("SELECT * FROM Racelog order by zeit asc")
            READ_SQL("select max(lapnumber) as ergebnis from racelog")
            TSLmaxlaps.Text = "Runden: " & ERGEBNIS
            ' This second race-lap load runs last, so the grid ends up ordered by id.
            READ_LAPS_RACE("SELECT * FROM Racelog order by id asc")
        End If

    End Sub

    Private Sub cbDriver_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDriver.SelectedIndexChanged
        ' "*" in the driver box shows every driver, and any other text filters both lap grids to
        ' that exact driver name.
        If cbDriver.Text = "*" Then
            READ_LAPS_QUALY("SELECT * FROM Qualylog order by datum asc , zeit asc, driver asc, lapnumber asc")
            READ_LAPS_RACE("SELECT * FROM Racelog order by lapnumber asc, driver asc")
        Else
            READ_LAPS_QUALY("SELECT * FROM Qualylog where driver = '" & SQL_TEXT(cbDriver.Text) & "' order by datum asc , zeit asc")
            READ_LAPS_RACE("SELECT * FROM Racelog where driver = '" & SQL_TEXT(cbDriver.Text) & "' order by datum asc , zeit asc")
        End If
    End Sub

    ''' <summary>
    ''' For each selected race-lap row, inserts a copy with lapnumber plus one and a timestamp
    ''' pushed forward by that row's lap time. For example, zeit 20:15:30 with laptime 01:45.300
    ''' gives 20:17:15, keeping only the first eight characters of the TimeSpan.
    ''' </summary>
    Private Sub ADD_LAP_TO_DRIVERS()
        Dim sql As String
        For Each row As DataGridViewRow In DGV.SelectedRows
            Dim laptime As New TimeSpan(DateTime.Parse(DGV.Rows(row.Index).Cells("zeit").Value).TimeOfDay.Ticks)
            ' Prefixing "00:" lets a minutes:seconds lap time parse as a time of day, so its ticks
            ' can be used as a duration.
            Dim laptimmesek As New TimeSpan(DateTime.Parse("00:" & DGV.Rows(row.Index).Cells("laptime").Value).TimeOfDay.Ticks)

            Dim totaltime As TimeSpan = New TimeSpan(0)
            totaltime = laptime.Add(laptimmesek)

            sql = "insert into racelog (datum, zeit, trackname, driver, model, skin, lapnumber, laptime, laptimesec, sessiontype, serveralias) values ("
            sql = sql & "'" & SQL_TEXT(DGV.Rows(row.Index).Cells("datum").Value) & "', " & "'" & Mid(totaltime.ToString, 1, 8) & "', "
            sql = sql & "'" & SQL_TEXT(DGV.Rows(row.Index).Cells("trackname").Value) & "', "
            sql = sql & "'" & SQL_TEXT(DGV.Rows(row.Index).Cells("driver").Value) & "', "
            sql = sql & "'" & SQL_TEXT(DGV.Rows(row.Index).Cells("model").Value) & "', "
            sql = sql & "'" & SQL_TEXT(DGV.Rows(row.Index).Cells("skin").Value) & "', "
            sql = sql & DGV.Rows(row.Index).Cells("lapnumber").Value + 1 & ", "
            sql = sql & "'" & SQL_TEXT(DGV.Rows(row.Index).Cells("laptime").Value) & "', "
            ' The seconds value has its decimal comma replaced by a dot so that it forms a numeric
            ' SQL literal.
            sql = sql & Replace(CStr(DGV.Rows(row.Index).Cells("laptimesec").Value), ",", ".") & ", "
            sql = sql & "'" & SQL_TEXT(DGV.Rows(row.Index).Cells("sessiontype").Value) & "', "
            sql = sql & "'" & SQL_TEXT(DGV.Rows(row.Index).Cells("serveralias").Value) & "')"
            EXECUTE_SQL(sql)
        Next
        READ_LAPS_RACE("SELECT * FROM Racelog order by lapnumber asc, driver asc")
    End Sub

    Private Sub MarkiertenFahrernEinRundeHinzufügenToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles MarkiertenFahrernEinRundeHinzufügenToolStripMenuItem.Click
        Dim StartResult As String
        StartResult = MsgBox("Für jeden markierten Fahrer im Racelog wird eine zusätzliche Runde ins Racelog geschrieben" & vbNewLine &
                             "- es wird ein neuer timestamp für ihn berechnet" & vbNewLine &
                             "- als neue Rundenzeit wird die Zeit der markierten Runde genommen",
                             MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Speichern?")
        If StartResult = vbYes Then
            ' Adding the lap changes only racelog. Results stay stale until the recalculation the
            ' following message asks for.
            ADD_LAP_TO_DRIVERS()
            MsgBox("OK! Neuberechnung muss erfolgen!", MsgBoxStyle.Information)
        Else
            MsgBox("Dann eben nicht...", MsgBoxStyle.Exclamation)
        End If

    End Sub

    ''' <summary>
    ''' For each server, sets laps2server to that server's highest lap number minus the driver's
    ''' laps. With a maximum of 30 and 28 laps driven, the value is 2.
    ''' </summary>
    Private Sub LAPS2SERVER()
        Dim I As Integer
        For I = 1 To 8
            READ_SQL("select max(lapnumber) as ergebnis from racelog where serveralias = '" & I & "'")
            MAXRACELAPS = ERGEBNIS
            EXECUTE_SQL("update result set laps2server = " & MAXRACELAPS & " - laps where server = " & I)
        Next I
        READ_RESULT("SELECT * FROM result order by lapscalc desc, racetimecalc asc")
    End Sub

    Private Sub SEC2SERVER()
        Dim I As Integer

        ' Every row starts at 9999, so drivers on servers with no results, and DNF drivers, keep
        ' that value.
        EXECUTE_SQL("update result set sec2server = 9999")

        For I = 1 To 8
            ' Servers without any result rows are skipped.
            READ_SQL("select count(*) as ergebnis from result where server = " & I)
            If ERGEBNIS > 0 Then
                READ_SQL("select max(laps) as ergebnis from result where server = " & I)
                MAXRACELAPS = ERGEBNIS
                ' The reference time is the fastest race time among drivers who completed the most
                ' laps on that server. Everyone else's sec2server is their race time minus that
                ' reference.
                READ_SQL("select min(racetimesec) as ergebnis from result where server = " & I & " and laps  = " & MAXRACELAPS)
                EXECUTE_SQL("update result set sec2server = racetimesec - " & Replace(ERGEBNIS, ",", ".") & _
                            " where server = " & I & " and racetime <> 'DNF'")
            End If
        Next I
        READ_RESULT("SELECT * FROM result order by lapscalc desc, racetimebrutto asc")
    End Sub

    Private Sub Button8_Click(sender As System.Object, e As System.EventArgs) Handles Button8.Click
        Cursor = Cursors.WaitCursor
        GET_LAST_LAP_WINNER()
        READ_RESULT("SELECT * FROM result order by lapscalc desc, racetimebrutto asc")
        Cursor = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Depends on MAXRACELAPS being set before the call, since it picks the fastest finisher on
    ''' that lap count. It then reads that driver's lap time for the same lap number and passes the
    ''' driver name to SEC2WINNER.
    ''' </summary>
    Private Sub GET_LAST_LAP_WINNER()
        READ_SQL("select min(racetimesec) as ergebnis from result where laps = " & MAXRACELAPS)
        MINRACETIME = ERGEBNIS
        ' The minimum time is converted back into a dot-decimal literal so that it can be matched
        ' exactly against racetimesec.
        READ_SQL("select driver as ergebnis from result where racetimesec = " & Replace(MINRACETIME, ",", ".") & " and laps = " & MAXRACELAPS)
        Dim WINNER As String = ERGEBNIS
        READ_SQL("select laptimesec as ergebnis from racelog where driver = '" & SQL_TEXT(WINNER) & "' and lapnumber = " & MAXRACELAPS)
        LAST_LAP_WINNER = ERGEBNIS
        SEC2WINNER(WINNER)
    End Sub

End Class
