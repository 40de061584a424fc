' Drives the race analysis of the main form: choosing a log file, running the full analysis chain
' over the OLE DB tables Racelog, Qualylog and Result, and building a lap-by-lap gap grid with
' position and gap charts for one server. Work moves from the database into DGVGaps through
' WRITE_TO_GAPS. DRAW_POSITIONS then reads only that grid to plot the charts. The methods share
' form-level state: SRVhtml holds the chosen server ("0" is treated as all servers), READ_SQL
' leaves counts in ERGEBNIS, and MAXRACELAPS and sConn are also shared. WRITE_TO_GAPS sorts
' drivers by the kumuliert column, so that column must already be filled, for example by
' CALCULATE_KUMUL_MISSING_LAP.
Option Strict Off
Imports System.Windows.Forms.DataVisualization.Charting

Partial Public Class frmAssettoMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole analysis chain, then switches to the third tab (index 2) with the
    ''' overall-result option focused, so the combined result is what the user sees first.
    ''' </summary>
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSAnalyseStart.Click

        ANALYSE_START()

        TabControl1.SelectedIndex = 2
        rbResultAlles.Focus()

        MsgBox("Auswertungen wurden erstellt, das Gesamtergebnis ist angezeigt!" & vbNewLine & _
               "Zur Anzeige einzelner Server bitte den gewünschen Optionspunkt auswählen", MsgBoxStyle.Information, "Auswertungen fertig")

    End Sub

#Region "ANALYSEN STARTEN"
    Private Sub ANALYSE_START()

        ' The wait cursor stays on for the whole chain and is set back to the arrow at the end.
        ' Each step first writes its name into the status label and calls DoEvents, so the label
        ' repaints before the long-running step blocks the UI thread.
        Cursor = Cursors.WaitCursor

        TSLInfo.Text = "GET_SERVER_VALUES"
        Application.DoEvents()
        GET_SERVER_VALUES()

        TSLInfo.Text = "CHECK4LAPS_AFTER_RACE_END"
        Application.DoEvents()
        CHECK4LAPS_AFTER_RACE_END()

        TSLInfo.Text = "GROUP_DRIVER"
        Application.DoEvents()
        GROUP_DRIVER()

        TSLInfo.Text = "READ_RESULT"
        Application.DoEvents()
        ' The Result table is loaded again several times between steps, alternating between
        ' position order and laps-descending, gross-time-ascending order.
        READ_RESULT("SELECT * FROM result order by pos")

        TSLInfo.Text = "GET_DRIVER_RESULTS"
        Application.DoEvents()
        GET_DRIVER_RESULTS()

        TSLInfo.Text = "READ_RESULT"
        Application.DoEvents()
        READ_RESULT("SELECT * FROM result order by lapscalc desc, racetimebrutto asc")

        TSLInfo.Text = "LAPS2SERVER"
        Application.DoEvents()
        LAPS2SERVER()

        TSLInfo.Text = "SEC2SERVER"
        Application.DoEvents()
        SEC2SERVER()

        TSLInfo.Text = "GET_LAST_LAP_WINNER"
        Application.DoEvents()
        GET_LAST_LAP_WINNER()

        TSLInfo.Text = "READ_RESULT"
        Application.DoEvents()
        READ_RESULT("SELECT * FROM result order by lapscalc desc, racetimebrutto asc")

        TSLInfo.Text = "BERECHNE_DIE_ABSTÄNDE"
        Application.DoEvents()
        BERECHNE_DIE_ABSTÄNDE()

        TSLInfo.Text = "READ_RESULT"
        Application.DoEvents()
        READ_RESULT("SELECT * FROM result order by lapscalc desc, racetimebrutto asc")

        TSLInfo.Text = "update result"
        Application.DoEvents()
        ' Drivers whose fastestqualy is '0' get '99:99.999' before positions are calculated. That
        ' text is larger than any real mm:ss.fff time, so these drivers rank behind every driver
        ' with a real qualifying lap.
        EXECUTE_SQL("update result set fastestqualy = '99:99.999' where fastestqualy = '0'")

        TSLInfo.Text = "CALCUALTE_POSITIONS"
        Application.DoEvents()
        CALCUALTE_POSITIONS()

        TSLInfo.Text = "UPDATE_SERVER_POS"
        Application.DoEvents()
        UPDATE_SERVER_POS()

        TSLInfo.Text = "READ_RESULT"
        Application.DoEvents()
        READ_RESULT("SELECT * FROM result order by pos asc")

        TSLInfo.Text = "READ_RESULT"
        Application.DoEvents()
        READ_RESULT("SELECT * FROM result order by lapscalc desc, racetimebrutto asc")

        TSLInfo.Text = "SCHREIBE_DIFF_TEXT"
        Application.DoEvents()
        SCHREIBE_DIFF_TEXT()

        TSLInfo.Text = "WRITE_HEADER_TO_GRID"
        Application.DoEvents()
        WRITE_HEADER_TO_GRID()

        TSLInfo.Text = "WRITE_DATA_TO_GRID"
        Application.DoEvents()
        WRITE_DATA_TO_GRID()

        ' FÜR DURCHFAHRTZEITEN 'DNF' AUF '0' SETZEN -> ECHTE SUMME?
        EXECUTE_SQL("update result set racetimebrutto = 0.000 where racetime = 'DNF'")
        ' Runs after the grid has been written: DNF entries get a gross race time of 0 in the
        ' table, and the result is loaded again in position order.
        READ_RESULT("SELECT * FROM result order by pos asc")

        TSLInfo.Text = "Finished"
        Application.DoEvents()

        Cursor = Cursors.Arrow

    End Sub
#End Region

#Region "LOGDATEI LADEN"
    ''' <summary>
    ''' Selecting a log file stores its path in LOGDATEI and enables the read button. Analysis stays
    ''' disabled until the log has been read. All three tables are emptied and loaded again, so the
    ''' grids show the empty state instead of data from an earlier log.
    ''' </summary>
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click

        OpenFileDialog1.Filter = "Textdateien (*.txt)|*.txt"
        OpenFileDialog1.InitialDirectory = EXEPFAD & "\" & "logfiles"

        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then

            LOGDATEI = OpenFileDialog1.FileName
            TSLogLesen.Enabled = True
            TSLLogfile.Text = LOGDATEI

            TSAnalyseStart.Enabled = False

            EXECUTE_SQL("delete from Racelog")
            EXECUTE_SQL("delete from Qualylog")
            EXECUTE_SQL("delete from Result")

            ' STATUS UND BEFEHL AN
            READ_LAPS_QUALY("SELECT * FROM Qualylog")
            READ_LAPS_RACE("SELECT * FROM Racelog")
            DGVlapbylap.Rows.Clear()
            DGVQualification.Rows.Clear()

            READ_RESULT("select * from result")

            MsgBox("Logfile ist ausgewählt, nun bitte das Logfile einlesen!", MsgBoxStyle.Information, "Log gewählt")
            TabControl1.SelectedIndex = 1
            TSLogLesen.Select()

        Else

            ' On cancel, reading is disabled and the path label and LOGDATEI both get a "no log
            ' chosen" text. The tooltip below therefore always names the current choice.
            TSLogLesen.Enabled = False
            TSLLogfile.Text = "kein Logfile gewählt"
            LOGDATEI = "kein Logfile gewählt"

        End If

        TSLogLesen.ToolTipText = "Logdatei lesen: entweder die erstellte tmp.txt, oder die über 'Logdatei öffnen' ausgesuchte Datei!" & vbNewLine & _
                                 "Aktuell gewähltes Log: " & LOGDATEI
    End Sub
#End Region

#Region "ZEIGE BUTTONS"
    Private Sub ZeigeButtonsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZeigeButtonsToolStripMenuItem.Click

        ' Toggles the visibility of the button panel.
        If Panel1.Visible = True Then

            Panel1.Visible = False

        Else

            Panel1.Visible = True

        End If

    End Sub
#End Region

#Region "ALLES RESET & ALLE GRIDS AUF NULL SETZEN"
    Private Sub TSClearAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSClearAll.Click

        Dim CLEARALL As String
        ' Under Option Strict Off the MsgBox answer is stored in a String and compared with vbNo
        ' through implicit conversion. Choosing No leaves everything unchanged.
        CLEARALL = MsgBox("Result Gesamt, Lap by Lap, Gaps, Positionsgrafik werden zurückgesetzt, Race und Qualilog werden gehalten! Fortfahren?", vbYesNo, "Info")
        If CLEARALL = vbNo Then
            Exit Sub
        End If

        ' Only Result is cleared. Racelog and Qualylog are kept, as the prompt says, so a new
        ' analysis can run without reading the log again.
        EXECUTE_SQL("delete from Result")
        READ_RESULT("select * from result")

        ' Removes the first column again and again until the column count reaches zero. The loop
        ' condition treats a nonzero Integer as True.
        While DGVQualification.Columns.Count
            DGVQualification.Columns.Remove(DGVQualification.Columns.Item(0).HeaderText)
        End While

        While DGVlapbylap.Columns.Count
            DGVlapbylap.Columns.Remove(DGVlapbylap.Columns.Item(0).HeaderText)
        End While

        While DGVGaps.Columns.Count
            DGVGaps.Columns.Remove(DGVGaps.Columns.Item(0).HeaderText)
        End While

        ' Removes all series from both charts so that the next DRAW_POSITIONS starts from empty
        ' charts.
        pChart.Series.Clear()
        gChart.Series.Clear()

        Application.DoEvents()

    End Sub
#End Region

#Region "GRID EINFACH"
    Private Sub GridEinfachToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridEinfachToolStripMenuItem.Click

        GRID_EINFACH()

    End Sub

    ''' <summary>
    ''' Shows a fixed set of result columns by index (1–5, 7, 9, 11, 13, 17–19) and hides all
    ''' others, column 0 included. Indexes at or beyond the column count are simply never visited.
    ''' </summary>
    Private Sub GRID_EINFACH()

        Dim i As Integer

        For i = 0 To DGVResult.Columns.Count - 1
            Select Case i
                Case 1, 2, 3, 4, 5, 7, 9, 11, 13, 17, 18, 19
                    DGVResult.Columns(i).Visible = True
                Case Else
                    DGVResult.Columns(i).Visible = False
            End Select
        Next

    End Sub
#End Region

#Region "GRID KOMPLETT"
    Private Sub GridKomplettToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridKomplettToolStripMenuItem.Click
        Dim i As Integer

        For i = 0 To DGVResult.Columns.Count - 1

            ' Makes every result column visible again, undoing GRID_EINFACH.
            DGVResult.Columns(i).Visible = True

        Next
    End Sub
#End Region

#Region "WRITE_TO_GAPS"
    ''' <summary>
    ''' Builds DGVGaps for one server. Column 0 is "Lap", then each driver has a group of three
    ''' columns: driver name, cumulative race time, and the gap text to the car behind. Row 0 is the
    ''' start order, and each later row is one race lap in running order. While filling the grid,
    ''' the method adds overtakes to OVT and leader laps to LL in Result, and it then draws the
    ''' charts.
    ''' </summary>
    Private Sub WRITE_TO_GAPS(ByVal SERVER As String)
        ' -------------------------------------------------------------------------------------------
        ' WURDEN DIE POSITIONEN SCHON GUT EINGETRAGEN?
        ' -------------------------------------------------------------------------------------------
        READ_SQL("select count(*) as Ergebnis from result where server = " & SQL_ZAHL(SERVER))
        ' READ_SQL leaves the count in ERGEBNIS. If the server has no result rows, nothing is
        ' built.
        If ERGEBNIS = 0 Then
            Exit Sub
        End If

        ' -------------------------------------------------------------------------------------------
        ' EVENTL. VORHANDENES OVERTAKES UND LEADERLAPS AUF 0 STELLEN
        ' -------------------------------------------------------------------------------------------
        EXECUTE_SQL("Update result set OVT = 0 where server = " & SQL_ZAHL(SRVhtml))
        EXECUTE_SQL("Update result set LL = 0 where server = " & SQL_ZAHL(SRVhtml))

        ' -------------------------------------------------------------------------------------------
        ' GRID UND DATEN SCHREIBEN
        ' -------------------------------------------------------------------------------------------
        WRITE_HEADER_TO_GRID()
        WRITE_DATA_TO_GRID()

        ' -------------------------------------------------------------------------------------------
        ' CONTROL CURSOR UND OVERTAKES/LEADERLAPS
        ' -------------------------------------------------------------------------------------------
        Cursor = Cursors.WaitCursor

        Dim i, QX, X As Integer
        Dim DA As OleDb.OleDbCommand
        Dim VB As OleDb.OleDbConnection

        VB = New OleDb.OleDbConnection
        DA = New OleDb.OleDbCommand

        VB.ConnectionString = sConn
        DA.Connection = VB

        '---------------------------------------------------------------------------------------------------------
        ' GRAFISCHE DARSTELLUNG DER GAPS
        '---------------------------------------------------------------------------------------------------------
        ' FÜRS GRID WIRD OBEN LINKS DIE LAP # EINGETRAGEN

        DGVGaps.Columns.Add("Lap", "Lap")                   ' ÜBERSCHRIFT DER NEUEN SPALTE
        DGVGaps.Columns("Lap").ValueType = GetType(Integer)
        DGVGaps.Columns("Lap").GetPreferredWidth(DataGridViewAutoSizeColumnMode.AllCells, True)
        ' The Lap column is kept narrow at 35 pixels, while driver columns get 80 pixels.
        DGVGaps.Columns("Lap").Width = 35


        ' -------------------------------------------------------------------------------------------
        ' EINTRAGEN DER LEER-ZEILE FÜR QUALIPOSITIONEN
        ' -------------------------------------------------------------------------------------------

        ' SCHREIBE DIE ÜBERSCHRIFTEN: FAHRER1, RACETIME, FAHRER2, GAP 
        READ_SQL("SELECT Count(*) AS ERGEBNIS FROM (SELECT DISTINCT driver FROM racelog where serveralias = '" & Replace(SERVER, "'", "''") & "') AS T")

        ' ERGEBNIS is now the number of distinct drivers of this server in Racelog. One group of
        ' three columns is added per driver, so driver k's name sits in column 3k − 2 (1, 4, 7,
        ' …).
        For i = 1 To ERGEBNIS                                                           ' GEHE BIS ANZAHL DER ERGEBNISSE, RÜCKGABEWERT IST ANZAHL FAHRER
            DGVGaps.Columns.Add(i, i)                                                   ' ÜBERSCHRIFT DER NEUEN SPALTE
            DGVGaps.Columns.Add("racetime", "racetime")
            DGVGaps.Columns.Add("-", "-")

            DGVGaps.Columns(i).ValueType = GetType(Integer)
            DGVGaps.Columns("racetime").ValueType = GetType(Integer)
            DGVGaps.Columns("-").ValueType = GetType(String)

            DGVGaps.Columns(i).GetPreferredWidth(DataGridViewAutoSizeColumnMode.AllCells, True)
            DGVGaps.Columns(i).Width = 80
        Next

        ' -------------------------------------------------------------------------------------------
        ' EINTRAGEN DER LEAD-LAP INCLUSIVE - LAP_3
        ' -------------------------------------------------------------------------------------------


        VB.Open()
        ' Row 0 lists the drivers in qualifying order for this server (qposserver ascending). This
        ' row is the reference that DRAW_POSITIONS uses to name one chart series per driver.
        DA.CommandText = "select * from result where server = " & SQL_ZAHL(SERVER) & " order by qposserver asc"
        Dim DR As OleDb.OleDbDataReader
        DR = DA.ExecuteReader()
        X = DGVGaps.Rows.Add()                                                      ' AKTUELLE ZRILENNR
        DGVGaps.Rows(X).Cells("Lap").Value = 0


        Dim LINKS_ZELLE As Integer
        LINKS_ZELLE = 1
        While DR.Read

            ' Every driver in the start row gets time "0,000" and gap "+ 0,000", so gap sums over
            ' row 0 come to zero.
            DGVGaps.Rows(X).Cells(LINKS_ZELLE).Value = DR("driver")                   ' FAHRER 1        
            DGVGaps.Rows(X).Cells(LINKS_ZELLE + 1).Value = "0,000"                    ' RACETIME
            DGVGaps.Rows(X).Cells(LINKS_ZELLE + 2).Value = "+ 0,000"                  ' FAHRER 2
            If LINKS_ZELLE < MAXRACELAPS - 1 Then
            End If
            LINKS_ZELLE = LINKS_ZELLE + 3
        End While

        VB.Close()

        '---------------------------------------------------------------------------------------------------------
        ' GAPS AUS TABELLE RACELOG HOLEN UND ABSTÄNDE EINTRAGEN
        '---------------------------------------------------------------------------------------------------------
        For QX = 1 To MAXRACELAPS

            X = DGVGaps.Rows.Add()

            ' Starting at -2 means the first increment by 3 lands on column 1, the leader's name
            ' column. The next drivers land on 4, 7 and so on.
            LINKS_ZELLE = -2
            '------------------------------------------------------------------------------------------------------
            ' LESEN DER FAHRERPOSITIONEN UND EINTRAGEN DER NEUEN RUNDE INS GRID
            '------------------------------------------------------------------------------------------------------
            VB.Open()
            DA.CommandText = "select * from RACELOG where serveralias = '" & Replace(SERVER, "'", "''") & "' and lapnumber = " & QX & " order by lapnumber asc, kumuliert asc"
            DR = DA.ExecuteReader()

            While DR.Read
                LINKS_ZELLE = LINKS_ZELLE + 3
                DGVGaps.Rows(X).Cells("Lap").Value = QX


                Try

                    DGVGaps.Rows(X).Cells(LINKS_ZELLE).Value = DR("driver")
                    DGVGaps.Rows(X).Cells(LINKS_ZELLE + 1).Value = DR("kumuliert")

                Catch ex As Exception
                    MsgBox(DGVGaps.Columns.Count)

                End Try

                ' The gap is written for every car behind the leader. It goes into the "-" column of the car
                ' ahead: for P2 at column 4, column 3 gets P2's cumulative time minus P1's
                ' cumulative time in column 2. For example, 185.2 - 183.0 gives "+ 2.2".
                If LINKS_ZELLE > 3 Then
                    DGVGaps.Rows(X).Cells(LINKS_ZELLE - 1).Value = "+ " & DGVGaps.Rows(X).Cells(LINKS_ZELLE + 1).Value - DGVGaps.Rows(X).Cells(LINKS_ZELLE - 2).Value
                End If
                ' OVERTAKES SUMMIEREN
                Dim ZEHLE As Integer
                ZEHLE = 0
                ' Looks up the current driver in the name columns of the row at index Rows.Count -
                ' 2. If his position there, (i + 2) / 3, is larger than his position in this lap,
                ' (LINKS_ZELLE + 2) / 3, the difference is added to his OVT. For example, i = 13
                ' gives 5 and LINKS_ZELLE = 7 gives 3, so OVT rises by 2. A driver who lost places
                ' adds nothing.
                For i = 1 To DGVGaps.Columns.Count - 1 Step 3
                    ZEHLE = ZEHLE + 1
                    If DGVGaps.Rows(DGVGaps.Rows.Count - 2).Cells(i).Value = DR("driver") Then
                        If (i + 2) / 3 > (LINKS_ZELLE + 2) / 3 Then
                            Dim SQL As String
                            Dim SQL2 As String
                            Dim SQL3 As String
                            ' The OVT update matches by driver name only, not by server.
                            SQL = "Update result set OVT = OVT + " & (i + 2) / 3 - (LINKS_ZELLE + 2) / 3
                            SQL2 = " where driver = '"
                            SQL3 = "'"
                            EXECUTE_SQL(SQL & SQL2 & Replace(Convert.ToString(DR("driver")), "'", "''") & SQL3)
                        End If
                    End If
                Next
            End While

            VB.Close()

        Next
        ' LEADERLAPS SUMMIEREN 
        For X = 1 To DGVGaps.RowCount - 1

            Try
                ' Column 1 of each lap row holds the driver in first place for that lap. Starting
                ' at row 1 skips the start row, and each lap row adds one to that driver's LL.
                Dim SQL As String = "update result set LL = LL + 1 where driver = '"
                Dim CODE As String = "'"
                EXECUTE_SQL(SQL & Replace(Convert.ToString(DGVGaps.Rows(X).Cells(1).Value), "'", "''") & CODE)

            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try

        Next

        Cursor = Cursors.Arrow

        Try

            ' The cumulative-time columns are hidden but keep their values. Only the name and gap
            ' columns stay visible.
            For Each SPALTE As DataGridViewColumn In DGVGaps.Columns
                If SPALTE.Name = "racetime" Then SPALTE.Visible = False
            Next

        Catch ex As Exception

        End Try

        ' Charts are built from the finished grid, so this call must come after all lap rows have
        ' been written.
        DRAW_POSITIONS()

    End Sub

    ''' <summary>
    ''' Parses a value with the invariant culture and formats it again, giving a plain number with
    ''' "." as decimal separator for use in SQL text. For example, "3" stays "3". A value that is
    ''' not a number makes Decimal.Parse throw instead of reaching the query.
    ''' </summary>
    Private Function SQL_ZAHL(ByVal WERT As String) As String
        Return Decimal.Parse(WERT, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture)
    End Function
#End Region

#Region "BUTTON: DRAW_POSITIONS"
    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click

        ' The button only calls OVERTAKES. The overtake sums themselves are built inside
        ' WRITE_TO_GAPS.
        OVERTAKES()

    End Sub
#End Region

#Region "CALCUALTE OVERTAKES"
    Private Sub OVERTAKES()

        ' Only shows a message and does no calculation.
        MsgBox("Nicht hier!")

    End Sub
#End Region

#Region "OVERTAKES & LEADERLAPS"
    Private Sub SummenOvertakesAuf0SetzenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SummenOvertakesAuf0SetzenToolStripMenuItem.Click

        ' SRVhtml = "0" means the whole result. Otherwise only the chosen server is reset and
        ' shown, in server-position order. The grid is reloaded in both cases so the cleared sums
        ' show at once.
        If SRVhtml = "0" Then
            EXECUTE_SQL("Update result set OVT = 0")
            READ_RESULT("SELECT * FROM result order by pos asc")
        Else
            EXECUTE_SQL("Update result set OVT = 0 where server = " & SQL_ZAHL(SRVhtml))
            READ_RESULT("SELECT * FROM result where server = " & SQL_ZAHL(SRVhtml) & " order by serverpos")
        End If

    End Sub

    Private Sub SummenLapsLedAuf0SetzenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SummenLapsLedAuf0SetzenToolStripMenuItem.Click

        ' Same split as the overtake reset above, here for the leader-lap totals in LL.
        If SRVhtml = "0" Then
            EXECUTE_SQL("Update result set LL = 0")
            READ_RESULT("SELECT * FROM result order by pos asc")
        Else
            EXECUTE_SQL("Update result set LL = 0 where server = " & SQL_ZAHL(SRVhtml))
            READ_RESULT("SELECT * FROM result where server = " & SQL_ZAHL(SRVhtml) & " order by serverpos")
        End If
    End Sub

#End Region

#Region "DRAW_POSITIONS"
    ''' <summary>
    ''' Draws two line charts from DGVGaps: position per lap (pChart) and gap to the leader in
    ''' minutes (gChart). There is one series per driver, named after the name cells in row 0. Both
    ''' charts are cleared first, so calling this again replaces the old series.
    ''' </summary>
    Private Sub DRAW_POSITIONS()
        pChart.Series.Clear()
        gChart.Series.Clear()

        ' -------------------------------------------------------------------------------------------------------------------------------------------------------------
        ' GRAPH LEGENDBESCHRIFTUNG
        ' -------------------------------------------------------------------------------------------------------------------------------------------------------------

        pChart.Legends(0).BackColor = Color.LightGray
        pChart.Legends(0).BorderWidth = 1
        pChart.Legends(0).BorderColor = Color.Black

        gChart.Legends(0).BackColor = Color.LightGray
        gChart.Legends(0).BorderWidth = 1
        gChart.Legends(0).BorderColor = Color.Black

        ' -------------------------------------------------------------------------------------------------------------------------------------------------------------
        ' GRAPH POSITIONSGRAFIK AUFBAUEN
        ' -------------------------------------------------------------------------------------------------------------------------------------------------------------
        If DGVGaps.Rows.Count > 0 And SRVhtml <> "0" Then     ' AKTUELLE VERRECHNUNG IN GAPS SIND NOCH OK        


            ' The X axis runs from lap 0 (the start row) to the last row index, one tick per lap.
            pChart.ChartAreas(0).AxisX.Minimum = 0
            pChart.ChartAreas(0).AxisX.Maximum = DGVGaps.Rows.Count - 1
            pChart.ChartAreas(0).AxisX.Interval = 1
            pChart.ChartAreas(0).AxisX.Title = "Lap"
            pChart.ChartAreas(0).AxisX.TitleAlignment = StringAlignment.Near
            pChart.ChartAreas(0).AxisX.LabelStyle.Font = New Font("Arial", 8)

            ' The Y maximum is the number of distinct drivers of the server. The axis is reversed
            ' so that position 1 is drawn at the top.
            READ_SQL("SELECT Count(*) AS ERGEBNIS FROM (SELECT DISTINCT driver FROM racelog AS T where serveralias = '" & Replace(SRVhtml, "'", "''") & "')")
            pChart.ChartAreas(0).AxisY.Minimum = 1
            pChart.ChartAreas(0).AxisY.Maximum = ERGEBNIS
            pChart.ChartAreas(0).AxisY.IsReversed = True
            pChart.ChartAreas(0).AxisY.Interval = 1
            pChart.ChartAreas(0).AxisY.Title = "Pos"
            pChart.ChartAreas(0).AxisY.TitleAlignment = StringAlignment.Far
            pChart.ChartAreas(0).AxisY.LabelStyle.Font = New Font("Arial", 8)

            pChart.BackColor = Color.LightGray
            pChart.ChartAreas(0).BackColor = Color.White


            gChart.ChartAreas(0).AxisX.Minimum = 0
            gChart.ChartAreas(0).AxisX.Maximum = DGVGaps.Rows.Count - 1
            gChart.ChartAreas(0).AxisX.Interval = 1
            gChart.ChartAreas(0).AxisX.Title = "Lap"
            gChart.ChartAreas(0).AxisX.TitleAlignment = StringAlignment.Near
            gChart.ChartAreas(0).AxisX.LabelStyle.Font = New Font("Arial", 8)

            ' The gap axis covers 0 to 10 minutes in half-minute steps and is reversed, so the
            ' leader runs along the top. Larger gaps fall outside the axis.
            gChart.ChartAreas(0).AxisY.Minimum = 0
            gChart.ChartAreas(0).AxisY.Maximum = 10
            gChart.ChartAreas(0).AxisY.IsReversed = True
            gChart.ChartAreas(0).AxisY.Interval = 0.5
            gChart.ChartAreas(0).AxisY.Title = "Gap (in mins)"
            gChart.ChartAreas(0).AxisY.TitleAlignment = StringAlignment.Far
            gChart.ChartAreas(0).AxisY.LabelStyle.Font = New Font("Arial", 6)

            gChart.BackColor = Color.LightGray
            gChart.ChartAreas(0).BackColor = Color.White

        Else
            ' The charts are built only when the grid has rows and a single server is chosen
            ' (SRVhtml not "0"). Otherwise the user is told and nothing is drawn.
            MsgBox("Keine Ergebnisse in 'Gaps' oder kein einzelner Server gewählt", MsgBoxStyle.Exclamation, "Nur für einzelne Server")
            Exit Sub
        End If

        ' -------------------------------------------------------------------------------------------------------------------------------------------------------------
        ' DIFFERENZSTUNDEN AUSRECHNEN
        ' -------------------------------------------------------------------------------------------------------------------------------------------------------------

        Dim fahrer As String
        ' Starts at -1 so that the first increment gives 0, the index of the series just added for
        ' the first driver.
        Dim counter As Integer = -1

        Dim SPALTE, I, X As Integer
        Dim ZEITCOUNTER As Double
        Dim ZEITSUMME As String

        ' Goes over the name columns of the start row (1, 4, 7, …), one chart series per starting
        ' driver, in start order.
        For I = 1 To DGVGaps.Columns.Count - 1 Step 3

            counter = counter + 1

            ' -------------------------------------------------------------------------------------------------------------------------------------------------------------
            ' GAP-DIFFERENZ UND POSITIONEN EINTRAGEN
            ' -------------------------------------------------------------------------------------------------------------------------------------------------------------

            fahrer = DGVGaps.Rows(0).Cells(I).Value
            pChart.Series.Add(New Series(DGVGaps.Rows(0).Cells(I).Value))
            gChart.Series.Add(New Series(DGVGaps.Rows(0).Cells(I).Value))

            For X = 0 To DGVGaps.RowCount - 1
                For Y As Integer = 1 To DGVGaps.Columns.Count - 1 Step 3
                    ' Searches each row for the driver's name column Y. Position = (Y + 2) / 3, so
                    ' Y = 7 gives third place.
                    If DGVGaps.Rows(X).Cells(Y).Value = fahrer Then
                        ' -------------------------------------------------------------------------------------------------------------------------------------------------------------
                        ' GRAPH EINTRAGEN: POSITIONEN
                        ' -------------------------------------------------------------------------------------------------------------------------------------------------------------
                        pChart.Series(counter).Points.AddXY(X, (Y + 2) / 3)

                        ' The leader has a gap of 0.
                        If (Y + 2) / 3 = 1 Then
                            ZEITCOUNTER = 0
                        Else
                            ZEITCOUNTER = 0

                            ' -------------------------------------------------------------------------------------------------------------------------------------------------------------
                            ' GRAPH EINTRAGEN: DIFFERENZ
                            ' -------------------------------------------------------------------------------------------------------------------------------------------------------------
                            For SPALTE = 2 To Y - 2 Step 3

                                ' The gap to the leader is the sum of the interval texts of all
                                ' cars ahead. For Y = 10 (fourth place), SPALTE takes the values
                                ' 2, 5 and 8, which reads the gap columns 3, 6 and 9. The "+ "
                                ' prefix is stripped and "." becomes ",", and the text is then
                                ' added to a Double by implicit conversion, which Option Strict
                                ' Off allows.
                                ZEITSUMME = Replace(DGVGaps.Rows(X).Cells(SPALTE + 1).Value, "+ ", "", 1, -1)
                                ZEITSUMME = Replace(ZEITSUMME, ".", ",", 1, -1)
                                ZEITCOUNTER = ZEITCOUNTER + ZEITSUMME

                            Next
                        End If
                        ' The gap is rounded to a tenth of a second, then converted to minutes.
                        ' For example, 75.34 s becomes 75.3 s, which is 1.255 minutes.
                        gChart.Series(counter).Points.AddXY(X, Math.Round(ZEITCOUNTER, 1) / 60)
                        ' Each driver appears at most once per row, so the search stops at the
                        ' first match.
                        Exit For
                    End If
                Next
            Next

            ' -------------------------------------------------------------------------------------------------------------------------------------------------------------
            ' LINIENBREITE POSITIONSGRAFIK
            ' -------------------------------------------------------------------------------------------------------------------------------------------------------------
            pChart.Series(counter).BorderWidth = 4
            pChart.Series(counter).ChartType = DataVisualization.Charting.SeriesChartType.Line

            ' -------------------------------------------------------------------------------------------------------------------------------------------------------------
            ' LINIENBREITE GAPS
            ' -------------------------------------------------------------------------------------------------------------------------------------------------------------
            gChart.Series(counter).BorderWidth = 4
            gChart.Series(counter).ChartType = DataVisualization.Charting.SeriesChartType.Line

        Next
    End Sub

#End Region


#Region "CHECK FOR NEW LOGFILES"
    Private Sub chkAutomatisch_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutomatisch.CheckedChanged

        ' Each change of the checkbox triggers CHECK_AUTOMATIC.
        CHECK_AUTOMATIC()

    End Sub
#End Region

#Region "SHOW ADDRESSSTRING"
    Private Sub AdressStringAnzeigenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AdressStringAnzeigenToolStripMenuItem.Click
        ' Toggles the visibility of the address text box.
        If txtaddressstring.Visible Then
            txtaddressstring.Visible = False
        Else
            txtaddressstring.Visible = True
        End If
    End Sub
#End Region

#Region "CALCULATE KUMULIERT & MISSING LAP"
    ''' <summary>
    ''' Writes a running total of lap times into kumuliert for each lap of one driver, in lap order.
    ''' For laps of 90.5 and 91.2 seconds, this gives 90.5 and 181.7. The query matches by driver
    ''' name only, so laps with that name from every server are summed together.
    ''' </summary>
    Private Sub CALCULATE_KUMUL_MISSING_LAP(ByVal DRIVER As String)

        Dim KUMULIERT As Double = 0
        Dim VB As New OleDb.OleDbConnection
        Dim DA As New OleDb.OleDbCommand

        VB.ConnectionString = sConn
        DA.Connection = VB

        VB.Open()
        DA.CommandText = "select driver, lapnumber, laptimesec from racelog where driver = '" & Replace(DRIVER, "'", "''") & "' order by lapnumber asc, lapnumber asc"
        Dim DR As OleDb.OleDbDataReader
        DR = DA.ExecuteReader()

        While DR.Read
            KUMULIERT = KUMULIERT + DR("laptimesec")
            ' The Double turns into text in the current culture, so a decimal comma is replaced by
            ' "." before it goes into the SQL text.
            EXECUTE_SQL("update racelog set kumuliert = " & Replace(KUMULIERT, ",", ".", 1, -1) & " where driver = '" & Replace(DRIVER, "'", "''") & "' and lapnumber = " & DR("lapnumber"))
        End While

        VB.Close()


    End Sub
#End Region

#Region "SHOW INCIDENTS"

    Private Sub ZeigeIncidentsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZeigeIncidentsToolStripMenuItem.Click
        ' Shows the text gathered in INCIDENTS, listing the log file faults that were corrected.
        MsgBox(INCIDENTS, MsgBoxStyle.Critical, "Behobene Logfilefehler")
    End Sub

    Private Sub ToolbarAktivierenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolbarAktivierenToolStripMenuItem.Click
        ' Enables all four toolbar buttons at once, whatever state the workflow above has put them
        ' in.
        ToolStripButton1.Enabled = True
        TSLogLesen.Enabled = True
        TSAnalyseStart.Enabled = True
        TSClearAll.Enabled = True
    End Sub


#End Region

End Class
