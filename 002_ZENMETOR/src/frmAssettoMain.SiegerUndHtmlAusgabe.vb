' Turns per-server race results in the result table into one combined standing across servers 1 to
' 8, writes the gap text and per-server positions, fills the lap-by-lap and qualifying grids, and
' exports HTML pages, chart images and a packed log. SEC2WINNER shifts each server's times onto
' the overall winner's clock and then calls LAPS2WINNER, which converts large time gaps into
' lapped laps. SCHREIBE_DIFF_TEXT and the result views rely on the lapscalc and racetimebrutto
' columns these two leave behind. Most steps read a single value back through ERGEBNIS after
' READ_SQL, and SRVhtml picks either all servers ("0") or one server. WRITE_HEADER_TO_GRID must
' run before WRITE_DATA_TO_GRID, because data cells are addressed by the driver-name columns the
' header step creates.
Imports System.Data.OleDb
Imports System.Math
Imports Microsoft.VisualBasic
Imports System.Drawing.Drawing2D
Imports System.Dynamic

Partial Public Class frmAssettoMain
    Inherits System.Windows.Forms.Form

    Private Sub SEC2WINNER(ByVal WINNER As String)

        ' Fetches the named winner's own race time. Single quotes in the name are doubled so a
        ' name such as O'Neil stays a valid SQL literal.
        READ_SQL("select racetimesec as ergebnis from result where driver = '" & Replace(WINNER, "'", "''") & "'") ' Winner

        Dim WINNER_TIME As Double = ERGEBNIS
        Dim SERVER_TIME As Double
        Dim i As Integer = 1

        ' Starts at 1 and stops at 9, so exactly servers 1 to 8 are processed.
        Do Until i = 9

            ' Takes the fastest time among drivers on this server who completed the full race
            ' distance, which serves as that server's reference time.
            READ_SQL("select min(racetimesec) as ergebnis from result where server = " & i & " and laps = " & MAXRACELAPS)

            ' Offset of this server's fastest finisher from the overall winner. For example, with
            ' a winner time of 3600 s and a server best of 3610 s, the offset is 10.
            SERVER_TIME = ERGEBNIS - WINNER_TIME

            ' sec2winner becomes the driver's gap within the server plus the server offset, so a
            ' gap of 5 s in that example becomes 15 s. DNF rows keep their old value. The comma is
            ' swapped for a point because the Double is turned into text using the current
            ' culture.
            EXECUTE_SQL("update result set sec2winner = sec2server + " & Replace(SERVER_TIME, ",", ".") & " where server = " & i & " and racetime <> 'DNF'")

            i = i + 1

        Loop

        ' Runs after every server's sec2winner is set, because the lap conversion reads that
        ' column.
        LAPS2WINNER(LAST_LAP_WINNER)

    End Sub

    ''' <summary>
    ''' Turns gaps that are longer than one winner lap into whole laps down plus the remaining time.
    ''' It works only on the sec2winner values SEC2WINNER wrote.
    ''' </summary>
    Private Sub LAPS2WINNER(ByVal LASTLAP As Double)

        ' Both reset lines must run first so that rows at or under the threshold keep laps and
        ' sec2winner unchanged, while values from any earlier run are overwritten.
        EXECUTE_SQL("update result set lapscalc = laps")
        EXECUTE_SQL("update result set racetimebrutto = sec2winner")
        ' Uses the SQL integer division operator. With LASTLAP 90 and sec2winner 200, 200 \ 90 =
        ' 2, so lapscalc becomes laps − 2.
        EXECUTE_SQL("update result set lapscalc = laps - (sec2winner \ " & Replace(LASTLAP, ",", ".") & ") where sec2winner > " & Replace(LASTLAP, ",", "."))
        ' Has to follow the lapscalc update, because laps − lapscalc gives the number of laps
        ' removed. In the example that is 200 − 2 × 90 = 20 s of remaining gap.
        EXECUTE_SQL("update result set racetimebrutto = sec2winner - ((laps - lapscalc) * " & Replace(LASTLAP, ",", ".") & ") where sec2winner > " & Replace(LASTLAP, ",", "."))

    End Sub

    Private Sub Button9_Click(sender As System.Object, e As System.EventArgs) Handles Button9.Click

        Cursor = Cursors.WaitCursor

        ' The two server-level steps run in this fixed order.
        LAPS2SERVER()
        SEC2SERVER()

        Cursor = Cursors.Arrow

    End Sub

    Private Sub rbABB_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbABB.CheckedChanged

    End Sub

    Private Sub Button7_Click_1(sender As System.Object, e As System.EventArgs) Handles Button7.Click

        Cursor = Cursors.WaitCursor

        ' Server positions are written first, then the grid shows the overall order: the most
        ' counted laps first, and the lower remaining time first within the same lap count.
        UPDATE_SERVER_POS()
        READ_RESULT("SELECT * FROM result order by lapscalc desc, racetimebrutto asc")

        Cursor = Cursors.Arrow

    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click

        Cursor = Cursors.WaitCursor


        SCHREIBE_DIFF_TEXT()

        Cursor = Cursors.Arrow

    End Sub

    Private Sub SCHREIBE_DIFF_TEXT()

        ' Order matters. A gap of zero gets '0', full-distance rows then get their remaining time,
        ' and the loop below overwrites only the lapped rows.
        EXECUTE_SQL("UPDATE result set DIFFTEXT = '0' where sec2winner = 0")
        EXECUTE_SQL("UPDATE result set DIFFTEXT = racetimebrutto where lapscalc = " & MAXRACELAPS)

        Dim cn = New OleDbConnection
        Dim cmd = New OleDbCommand

        cn.ConnectionString = modVariablen.sConn
        cmd.Connection = cn

        cn.Open()
        ' Selects only drivers who were converted to fewer laps than the race distance.
        cmd.CommandText = "select * from result where lapscalc < " & MAXRACELAPS

        Dim dr As OleDbDataReader
        Dim CurrentGap As String
        Dim CurrentDriver As String

        dr = cmd.ExecuteReader
        Do While (dr.Read())

            ' For example, with a race distance of 30 and lapscalc 28, the text is "2 Laps".
            CurrentGap = MAXRACELAPS - dr("lapscalc") & " Laps"
            CurrentDriver = dr("DRIVER")

            ' Updates by driver name, so every row sharing that name gets the same text.
            EXECUTE_SQL("UPDATE result set DIFFTEXT = '" & CurrentGap & "' where driver = '" & Replace(CurrentDriver, "'", "''") & "'")

        Loop
        dr.Close()
        cn.Close()

        ' Reloads the result view in the same overall order used by the Button7 handler.
        READ_RESULT("SELECT * FROM result order by lapscalc desc, racetimebrutto asc")

    End Sub

    ''' <summary>
    ''' Numbers the drivers 1, 2, 3… within each of servers 1 to 8. Ranking is by laps completed,
    ''' with race time as the tie-breaker, and the result is stored in serverpos.
    ''' </summary>
    Private Sub UPDATE_SERVER_POS()

        Dim con = New OleDbConnection
        Dim cmd = New OleDbCommand
        Dim res As OleDbDataReader
        Dim DriverCounter As Integer
        Dim ServerCounter As Integer = 1
        con.ConnectionString = modVariablen.sConn
        cmd.Connection = con

        Do Until ServerCounter = 9

            ' The counter restarts for each server, so positions are relative to that server only.
            DriverCounter = 0

            ' The same connection is opened and closed once per server. It must be closed before
            ' the next iteration opens it again.
            con.Open()
            cmd.CommandText = "select * from result where server = " & ServerCounter & " order by laps desc, racetimesec asc"
            res = cmd.ExecuteReader
            Do While res.Read
                DriverCounter = DriverCounter + 1

                ' The position is written by driver name, not by row key.
                EXECUTE_SQL("update result set serverpos = " & DriverCounter & " where driver = '" & Replace(res("driver"), "'", "''") & "'")

            Loop
            con.Close()

            ServerCounter = ServerCounter + 1

        Loop

    End Sub

    Private Sub ToolStripButton2_Click_1(sender As System.Object, e As System.EventArgs) Handles ToolStripButton2.Click

        ' The generated output is added to the file list only after export has run.
        STARTE_HTML_AUSGABE()
        ADD_TO_FILE_LIST()

    End Sub

    Private Sub ToolStripButton3_Click_1(sender As System.Object, e As System.EventArgs) Handles ToolStripButton3.Click

        STARTE_HTML_AUSGABE_KOMPLETT()

        ADD_TO_FILE_LIST()

    End Sub


    Private Sub STARTE_HTML_AUSGABE()

        ' Export stops with an error dialog unless the result, lap-by-lap and qualifying grids all
        ' contain rows.
        If DGVResult.Rows.Count = 0 Or DGVlapbylap.Rows.Count = 0 Or DGVQualification.Rows.Count = 0 Then
            MsgBox("html kann nicht erstellt werden! Es sind nicht alle nötigen Infos vorhanden!", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Fehler")
            Exit Sub
        End If

        Cursor = Cursors.WaitCursor

        ' "0" means the combined standard page. Any other value builds one server's page with its
        ' position and gap charts.
        If SRVhtml = "0" Then
            Call HTML_Standard()
        Else
            HTML_SERVER_NEU(SRVhtml)
            HTML_GAPS(SRVhtml)

            READ_SQL("select min(datum) as ergebnis from racelog")
            ' The earliest racelog date is the shared file-name prefix, with "-" turned into "_"
            ' so that x-y-z becomes x_y_z.
            ERGEBNIS = Replace(ERGEBNIS, "-", "_")
            pChart.SaveImage(EXEPFAD & "\html\" & ERGEBNIS & "_Positions_Server_" & SRVhtml & ".png", System.Drawing.Imaging.ImageFormat.Png)
            gChart.SaveImage(EXEPFAD & "\html\" & ERGEBNIS & "_Gaps_Server_" & SRVhtml & ".png", System.Drawing.Imaging.ImageFormat.Png)

        End If

        Cursor = Cursors.Arrow

    End Sub

    ''' <summary>
    ''' Exports the combined page and then each server's page in turn by checking rbAllesS1 to
    ''' rbAllesS8. Each server block runs only if DGVResult has rows at that moment, and file names
    ''' use whatever value SRVhtml holds after the button is checked. It finishes by packing the log
    ''' and returning to the combined view.
    ''' </summary>
    Private Sub STARTE_HTML_AUSGABE_KOMPLETT()



        Cursor = Cursors.WaitCursor

        rbResultAlles.Checked = True

        If DGVResult.Rows.Count > 0 Then
            Call HTML_Standard()
        End If

        TSLInfo.Text = "html für Gesamt"

        TSLInfo.Text = "html für " & SRVhtml
        ' From here the same block repeats for each of the eight server buttons. Each one writes
        ' the HTML and gap output and then saves the two charts under the date prefix and SRVhtml.
        rbAllesS1.Checked = True

        If DGVResult.Rows.Count > 0 Then
            HTML_SERVER_NEU(SRVhtml)
            HTML_GAPS(SRVhtml)

            READ_SQL("select min(datum) as ergebnis from racelog")
            ERGEBNIS = Replace(ERGEBNIS, "-", "_")
            pChart.SaveImage(EXEPFAD & "\html\" & ERGEBNIS & "_Positions_Server_" & SRVhtml & ".png", System.Drawing.Imaging.ImageFormat.Png)
            gChart.SaveImage(EXEPFAD & "\html\" & ERGEBNIS & "_Gaps_Server_" & SRVhtml & ".png", System.Drawing.Imaging.ImageFormat.Png)

        End If


        TSLInfo.Text = "html für " & SRVhtml
        rbAllesS2.Checked = True

        If DGVResult.Rows.Count > 0 Then
            HTML_SERVER_NEU(SRVhtml)
            HTML_GAPS(SRVhtml)

            READ_SQL("select min(datum) as ergebnis from racelog")
            ERGEBNIS = Replace(ERGEBNIS, "-", "_")
            pChart.SaveImage(EXEPFAD & "\html\" & ERGEBNIS & "_Positions_Server_" & SRVhtml & ".png", System.Drawing.Imaging.ImageFormat.Png)
            gChart.SaveImage(EXEPFAD & "\html\" & ERGEBNIS & "_Gaps_Server_" & SRVhtml & ".png", System.Drawing.Imaging.ImageFormat.Png)

        End If


        TSLInfo.Text = "html für " & SRVhtml
        rbAllesS3.Checked = True

        If DGVResult.Rows.Count > 0 Then
            HTML_SERVER_NEU(SRVhtml)
            HTML_GAPS(SRVhtml)

            READ_SQL("select min(datum) as ergebnis from racelog")
            ERGEBNIS = Replace(ERGEBNIS, "-", "_")
            pChart.SaveImage(EXEPFAD & "\html\" & ERGEBNIS & "_Positions_Server_" & SRVhtml & ".png", System.Drawing.Imaging.ImageFormat.Png)
            gChart.SaveImage(EXEPFAD & "\html\" & ERGEBNIS & "_Gaps_Server_" & SRVhtml & ".png", System.Drawing.Imaging.ImageFormat.Png)

        End If


        TSLInfo.Text = "html für " & SRVhtml
        rbAllesS4.Checked = True

        If DGVResult.Rows.Count > 0 Then
            HTML_SERVER_NEU(SRVhtml)
            HTML_GAPS(SRVhtml)

            READ_SQL("select min(datum) as ergebnis from racelog")
            ERGEBNIS = Replace(ERGEBNIS, "-", "_")
            pChart.SaveImage(EXEPFAD & "\html\" & ERGEBNIS & "_Positions_Server_" & SRVhtml & ".png", System.Drawing.Imaging.ImageFormat.Png)
            gChart.SaveImage(EXEPFAD & "\html\" & ERGEBNIS & "_Gaps_Server_" & SRVhtml & ".png", System.Drawing.Imaging.ImageFormat.Png)

        End If


        TSLInfo.Text = "html für " & SRVhtml
        rbAllesS5.Checked = True

        If DGVResult.Rows.Count > 0 Then
            HTML_SERVER_NEU(SRVhtml)
            HTML_GAPS(SRVhtml)

            READ_SQL("select min(datum) as ergebnis from racelog")
            ERGEBNIS = Replace(ERGEBNIS, "-", "_")
            pChart.SaveImage(EXEPFAD & "\html\" & ERGEBNIS & "_Positions_Server_" & SRVhtml & ".png", System.Drawing.Imaging.ImageFormat.Png)
            gChart.SaveImage(EXEPFAD & "\html\" & ERGEBNIS & "_Gaps_Server_" & SRVhtml & ".png", System.Drawing.Imaging.ImageFormat.Png)

        End If


        TSLInfo.Text = "html für " & SRVhtml
        rbAllesS6.Checked = True

        If DGVResult.Rows.Count > 0 Then
            HTML_SERVER_NEU(SRVhtml)
            HTML_GAPS(SRVhtml)

            READ_SQL("select min(datum) as ergebnis from racelog")
            ERGEBNIS = Replace(ERGEBNIS, "-", "_")
            pChart.SaveImage(EXEPFAD & "\html\" & ERGEBNIS & "_Positions_Server_" & SRVhtml & ".png", System.Drawing.Imaging.ImageFormat.Png)
            gChart.SaveImage(EXEPFAD & "\html\" & ERGEBNIS & "_Gaps_Server_" & SRVhtml & ".png", System.Drawing.Imaging.ImageFormat.Png)

        End If


        TSLInfo.Text = "html für " & SRVhtml
        rbAllesS7.Checked = True

        If DGVResult.Rows.Count > 0 Then
            HTML_SERVER_NEU(SRVhtml)
            HTML_GAPS(SRVhtml)

            READ_SQL("select min(datum) as ergebnis from racelog")
            ERGEBNIS = Replace(ERGEBNIS, "-", "_")
            pChart.SaveImage(EXEPFAD & "\html\" & ERGEBNIS & "_Positions_Server_" & SRVhtml & ".png", System.Drawing.Imaging.ImageFormat.Png)
            gChart.SaveImage(EXEPFAD & "\html\" & ERGEBNIS & "_Gaps_Server_" & SRVhtml & ".png", System.Drawing.Imaging.ImageFormat.Png)

        End If


        TSLInfo.Text = "html für " & SRVhtml
        rbAllesS8.Checked = True

        If DGVResult.Rows.Count > 0 Then
            HTML_SERVER_NEU(SRVhtml)
            HTML_GAPS(SRVhtml)

            READ_SQL("select min(datum) as ergebnis from racelog")
            ERGEBNIS = Replace(ERGEBNIS, "-", "_")
            pChart.SaveImage(EXEPFAD & "\html\" & ERGEBNIS & "_Positions_Server_" & SRVhtml & ".png", System.Drawing.Imaging.ImageFormat.Png)
            gChart.SaveImage(EXEPFAD & "\html\" & ERGEBNIS & "_Gaps_Server_" & SRVhtml & ".png", System.Drawing.Imaging.ImageFormat.Png)

        End If

        ' Builds the archive name from the same date prefix as the chart files.
        READ_SQL("select min(datum) as ergebnis from racelog")
        ERGEBNIS = Replace(ERGEBNIS, "-", "_")
        ZIP_LOGFILE(ERGEBNIS & "_log")

        rbResultAlles.Checked = True
        TSLInfo.Text = "Alle Dateien erstellt"

        Cursor = Cursors.Arrow

    End Sub

    ''' <summary>
    ''' Packs the kept copy of the log (logfiles\<datum>.txt) into html\<NAME>.7z with the 7-Zip
    ''' command-line program.
    ''' </summary>
    Private Sub ZIP_LOGFILE(ByVal NAME As String)
        ' Read again because the source log file is named after the raw date, while NAME already
        ' carries the underscored form.
        READ_SQL("select min(datum) as ergebnis from racelog")
        ' Both paths are built with backslashes and then use the platform's separator.
        Dim ZIEL As String = (EXEPFAD & "\html\" & NAME & ".7z").Replace("\"c, IO.Path.DirectorySeparatorChar)
        Dim QUELLE As String = (EXEPFAD & "\logfiles\" & ERGEBNIS & ".txt").Replace("\"c, IO.Path.DirectorySeparatorChar)
        ' 7-Zip's "a" command adds to an existing archive, so deleting it first leaves only this
        ' log in the archive.
        If IO.File.Exists(ZIEL) Then IO.File.Delete(ZIEL)
        ' With UseShellExecute off, the "7z" program name is resolved without the shell. If it
        ' cannot be started, Process.Start throws.
        Dim ZIP As Process = Process.Start(New ProcessStartInfo("7z", "a -t7z """ & ZIEL & """ """ & QUELLE & """") With {.UseShellExecute = False})
        ' Blocks until packing finishes, so the archive is complete when the export reports done.
        ZIP.WaitForExit()
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click


        READ_SQL("select min(racetimesec) as ergebnis from result where laps = " & MAXRACELAPS)


        Dim SECS As Double = ERGEBNIS
        Dim temp() As String
        Dim STARTZEITSEC As Double
        Dim I As Double

        Dim cn = New OleDbConnection
        Dim cmd = New OleDbCommand
        Dim dr As OleDbDataReader

        cn.ConnectionString = modVariablen.sConn
        cmd.Connection = cn

        cn.Open()
        ' Looks only at rows whose remaining time came out negative after the lap conversion.
        cmd.CommandText = "select * from result where racetimebrutto < 0"

        dr = cmd.ExecuteReader
        Dim CURDRIVER As String

        Dim CURSERVER As Integer
        Dim CURSTARTZEIT As String
        Dim STARTZEITARRAY As String

        Do While (dr.Read())

            CURDRIVER = dr("driver")
            CURSERVER = dr("server")
            CURSTARTZEIT = dr("startzeit")

            STARTZEITARRAY = CURSTARTZEIT
            temp = STARTZEITARRAY.Split(":")
            ' Parses an h:m:s.fff start time into seconds. The point is swapped for a comma so the
            ' string converts under a comma-decimal culture. For example, 01:02:03.5 gives 3600 +
            ' 120 + 3.5 = 3723.5.
            STARTZEITSEC = temp(0) * 3600 + temp(1) * 60 + Replace(temp(2), ".", ",")

            I = STARTZEITSEC

            ' s2winner ermitteln

            Dim S2arr() As String
            Dim S2sec As Double

            Dim S2arry As String = S2time
            S2arr = S2arry.Split(":")
            ' S2time is parsed the same way, and the dialog shows the driver's start time minus it
            ' in seconds.
            S2sec = S2arr(0) * 3600 + S2arr(1) * 60 + Replace(S2arr(2), ".", ",")

            MsgBox(I - S2sec)

        Loop

        cn.Close()

    End Sub

    Private Sub txtdatumvon_LostFocus(sender As Object, e As System.EventArgs) Handles txtdatumvon.LostFocus

        ' Leaving the "from" date copies it into the "to" date as a starting value.
        txtdatumbis.Text = txtdatumvon.Text

    End Sub

    Private Sub txtdatumvon_MaskInputRejected(sender As Object, e As System.Windows.Forms.MaskInputRejectedEventArgs) Handles txtdatumvon.MaskInputRejected

    End Sub

    Private Sub Button10_Click(sender As System.Object, e As System.EventArgs) Handles Button10.Click

        WRITE_HEADER_TO_GRID()

    End Sub

    Private Sub Button11_Click(sender As System.Object, e As System.EventArgs) Handles Button11.Click

        WRITE_DATA_TO_GRID()

    End Sub

    ''' <summary>
    ''' Creates a "Lap" column and then one column per driver in both the lap-by-lap and qualifying
    ''' grids. The column name is the driver name, which WRITE_DATA_TO_GRID uses to address cells.
    ''' Columns are added without clearing, so calling this again adds more.
    ''' </summary>
    Private Sub WRITE_HEADER_TO_GRID()

        Me.Cursor = Cursors.WaitCursor

        Dim cn = New OleDbConnection
        Dim cmd = New OleDbCommand
        Dim dr As OleDbDataReader


        cn.ConnectionString = modVariablen.sConn
        cmd.Connection = cn

        DGVlapbylap.Columns.Add("Lap", "Lap")
        DGVlapbylap.Columns("Lap").ValueType = GetType(Integer)
        DGVlapbylap.Columns("Lap").GetPreferredWidth(DataGridViewAutoSizeColumnMode.AllCells, True)
        ' A fixed width of 35 is set after the preferred-width call.
        DGVlapbylap.Columns("Lap").Width = 35

        DGVQualification.Columns.Add("Lap", "Lap")
        DGVQualification.Columns("Lap").ValueType = GetType(Integer)
        DGVQualification.Columns("Lap").GetPreferredWidth(DataGridViewAutoSizeColumnMode.AllCells, True)
        DGVQualification.Columns("Lap").Width = 35

        With Me.DGVlapbylap

            Dim CURDRIVER As String

            .RowTemplate.Height = 25

            cn.Open()

            ' Drivers are listed in pos order, either all of them or only those of the server
            ' number held in SRVhtml.
            If SRVhtml = "0" Then 'Standard
                cmd.CommandText = "select DRIVER from result order by pos asc"
            Else 'Server 1 - 8
                cmd.CommandText = "select DRIVER from result where server = " & SRVhtml & " order by pos asc"
            End If

            dr = cmd.ExecuteReader

            Do While (dr.Read)

                CURDRIVER = dr("driver")

                .Columns.Add(CURDRIVER, CURDRIVER)
                .Columns.Item(CURDRIVER).ValueType = GetType(String)
                .Columns.Item(CURDRIVER).GetPreferredWidth(DataGridViewAutoSizeColumnMode.AllCells, True)
                .Columns.Item(CURDRIVER).Width = 80


                DGVQualification.Columns.Add(CURDRIVER, CURDRIVER)
                DGVQualification.Columns.Item(CURDRIVER).ValueType = GetType(String)
                DGVQualification.Columns.Item(CURDRIVER).GetPreferredWidth(DataGridViewAutoSizeColumnMode.AllCells, True)
                DGVQualification.Columns.Item(CURDRIVER).Width = 80

            Loop
            cn.Close()
        End With

        Me.Cursor = Cursors.Arrow

    End Sub

    ''' <summary>
    ''' Clears the three grids and fills one row per race lap and one row per qualifying lap. Each
    ''' driver's lap time goes into the column named after that driver.
    ''' </summary>
    Private Sub WRITE_DATA_TO_GRID()

        Me.Cursor = Cursors.WaitCursor

        DGVQualification.Rows.Clear()
        DGVlapbylap.Rows.Clear()
        DGVGaps.Rows.Clear()


        Dim cn = New OleDbConnection
        Dim cmd = New OleDbCommand
        Dim dr As OleDbDataReader


        cn.ConnectionString = modVariablen.sConn
        cmd.Connection = cn

        Dim L As Integer

        ' Always builds MAXRACELAPS rows, even when the selected drivers logged fewer laps.
        For R As Integer = 1 To MAXRACELAPS

            L = DGVlapbylap.Rows.Add

            cn.Open()

            ' Note the filter difference: racelog rows are filtered by the serveralias text,
            ' whereas the header query filters result rows by numeric server.
            If SRVhtml = "0" Then 'Standard
                cmd.CommandText = "select DRIVER, laptime from racelog where lapnumber = " & R
            Else 'Server 1 - 8
                cmd.CommandText = "select DRIVER, laptime, serveralias from racelog where lapnumber = " & R & " and serveralias = '" & SRVhtml & "'"
            End If
            dr = cmd.ExecuteReader

            Do While (dr.Read)

                DGVlapbylap.Rows(L).Cells("Lap").Value = R
                ' The cell is found by driver name. A racelog driver that has no column from
                ' WRITE_HEADER_TO_GRID cannot be placed here.
                DGVlapbylap.Rows(L).Cells.Item(dr("driver")).Value = dr("laptime")

            Loop
            cn.Close()

        Next

        Dim MAXQUALYLAPS As Integer

        If SRVhtml = "0" Then 'Standard
            READ_SQL("select max(lapnumber) as ergebnis from qualylog")
        Else 'Server 1 - 8
            READ_SQL("select max(lapnumber) as ergebnis from qualylog where serveralias = '" & SRVhtml & "'")
        End If
        ' The number of qualifying rows comes from the highest logged qualifying lap for the
        ' selection. If it is 0, the loop below adds no rows.
        MAXQUALYLAPS = ERGEBNIS

        For R As Integer = 1 To MAXQUALYLAPS

            L = DGVQualification.Rows.Add


            cn.Open()

            If SRVhtml = "0" Then 'Standard
                cmd.CommandText = "select DRIVER, laptime from qualylog where lapnumber = " & R
            Else 'Server 1 - 8
                cmd.CommandText = "select DRIVER, laptime, serveralias from qualylog where lapnumber = " & R & " and serveralias = '" & SRVhtml & "'"
            End If

            dr = cmd.ExecuteReader

            Do While (dr.Read)
                ' Any failure while filling a qualifying cell, such as a driver with no column, is
                ' ignored, and the loop continues with the next log row.
                Try
                    DGVQualification.Rows(L).Cells("Lap").Value = R
                    DGVQualification.Rows(L).Cells.Item(dr("driver")).Value = dr("laptime")

                Catch ex As Exception
                End Try

            Loop
            cn.Close()

        Next

        Me.Cursor = Cursors.Arrow

    End Sub

End Class
