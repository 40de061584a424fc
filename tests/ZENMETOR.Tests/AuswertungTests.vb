''' <summary>
''' Drive the main form frmAssettoMain end to end against one test log: reading it into racelog,
''' qualylog and trainlog, running the analysis, and checking the result table, grids, charts, HTML
''' files and menu actions. Each test starts a form through Starte or StarteMitLog, works it through
''' its controls or calls a step by name through Rufe, then reads values back with SQL whose single
''' column is aliased ergebnis. Answers are set with Antworte before the clicks whose messages are
''' then read from Meldungen. Every test closes its form in Finally, so a failed assertion still
''' runs Schliesse.
''' </summary>
Public Class AuswertungTests
    ''' <summary>
    ''' Starts from a loaded log and runs ANALYSE_START, so the tests built on it begin with a
    ''' filled result table.
    ''' </summary>
    Private Shared Function Ausgewertet() As frmAssettoMain
        Dim f = StarteMitLog()
        Rufe(f, "ANALYSE_START")
        Return f
    End Function

    ''' <summary>
    ''' The subquery sorts by pos, so the test relies on group_concat keeping that order to join
    ''' drivers in finishing order. The value is read from ERGEBNIS after the READ_SQL call, not
    ''' taken from a return value.
    ''' </summary>
    Private Shared Function Reihenfolge() As String
        READ_SQL("select group_concat(driver) as ergebnis from (select driver from result order by pos)")
        Return ERGEBNIS
    End Function

    <Fact>
    Public Sub Logdatei_lesen_fuellt_Rennen_Qualifikation_und_Training()
        Dim f = Starte()
        Try
            WaehleTestlog(f)
            ' With chkTraining checked, the read is expected to fill trainlog too (2 rows below).
            f.chkTraining.Checked = True
            ' A disabled ToolStripItem ignores PerformClick, so the button is enabled by hand
            ' first.
            f.TSLogLesen.Enabled = True
            ' One answer for the single message checked at the end.
            Antworte("OK")
            f.TSLogLesen.PerformClick()
            Assert.Equal("62", Wert("select count(*) as ergebnis from racelog"))
            Assert.Equal("14", Wert("select count(*) as ergebnis from qualylog"))
            Assert.Equal("2", Wert("select count(*) as ergebnis from trainlog"))
            ' The grid shows all 62 race laps, the same as the racelog count.
            Assert.Equal(62, f.DGV.Rows.Count)
            Assert.Equal("10 Runden", f.TSLmaxlaps.Text)
            ' The log is expected to be copied under logfiles in EXEPFAD.
            Assert.True(File.Exists(Path.Combine(EXEPFAD, "logfiles", "2014-11-15.txt")))
            Assert.Contains("Logdatei ist gelesen", Meldungen.Single())
        Finally
            Schliesse(f)
        End Try
    End Sub

    <Fact>
    Public Sub Analyse_ergibt_Positionen_Zeiten_und_Grids()
        Dim f = Ausgewertet()
        Try
            ' Emil first, Dora last; Dora is the DNF case checked in the rules test.
            Assert.Equal("Emil,Anton,Berta,Frieda,Gustav,Carl,Dora", Reihenfolge())
            Assert.Equal("00:15:41.800", Wert("select racetime as ergebnis from result where driver = 'Emil'"))
            ' Replace(".0", "") lets both "10.0" and "10" match "10".
            Assert.Equal("10", Wert("select difftext as ergebnis from result where driver = 'Anton'").Replace(".0", ""))
            ' Berta is third overall but second on her server; the server 1 view below lists Anton
            ' ahead of her.
            Assert.Equal("2", Wert("select serverpos as ergebnis from result where driver = 'Berta'"))
            Assert.Equal("1", Wert("select startdiff as ergebnis from result where driver = 'Berta'"))
            Assert.Equal(7, f.DGVResult.Rows.Count)
            Assert.Equal(10, f.DGVlapbylap.Rows.Count)
            ' Lap-by-lap columns are named after drivers, and row 0 holds Emil's time as
            ' mm:ss.fff.
            Assert.Equal("01:34.000", f.DGVlapbylap.Rows(0).Cells("Emil").Value)
            Assert.Equal(2, f.DGVQualification.Rows.Count)
        Finally
            Schliesse(f)
        End Try
    End Sub

    <Fact>
    Public Sub Regeln_DNF_Ueberrundet_Fehlrunde_Nachrennen_Doppelstart_zweite_Strecke()
        Dim f = Ausgewertet()
        Try
            ' DNF: Dora stopped after lap 4, long before the winner's last laps.
            Assert.Equal("DNF", Wert("select racetime as ergebnis from result where driver = 'Dora'"))
            ' lapscalc counts only the 4 laps Dora drove.
            Assert.Equal("4", Wert("select lapscalc as ergebnis from result where driver = 'Dora'"))
            ' Lapped: Carl ran 9 laps and ranks behind every full-distance finisher, with a lap gap.
            Assert.Equal("6", Wert("select pos as ergebnis from result where driver = 'Carl'"))
            ' laps2server 1 means one lap down on his server, so difftext ends in "Laps" instead
            ' of a time gap.
            Assert.Equal("1", Wert("select laps2server as ergebnis from result where driver = 'Carl'"))
            Assert.EndsWith("Laps", Wert("select difftext as ergebnis from result where driver = 'Carl'"))
            ' Missing lap: Frieda's lap 5 is rebuilt from laps 4 and 6 (97.2 s driven).
            Assert.Equal("10", Wert("select count(*) as ergebnis from racelog where driver = 'Frieda'"))
            ' The range of ±1 s around 97.2 allows for rounding in the rebuilt time; its text is
            ' checked only as far as "01:3".
            Assert.InRange(CDbl(Wert("select laptimesec as ergebnis from racelog where driver = 'Frieda' and lapnumber = 5")), 96.2, 98.2)
            Assert.StartsWith("01:3", Wert("select laptime as ergebnis from racelog where driver = 'Frieda' and lapnumber = 5"))
            ' The rebuilt 97.2 s is slower than the 97.0 s lap Frieda drove, so the fastest lap
            ' stays 01:37.000.
            Assert.Equal("01:37.000", Wert("select fastestlap as ergebnis from result where driver = 'Frieda'"))
            ' The running total on lap 10 must equal the sum of all ten laptimesec values,
            ' including the rebuilt lap 5.
            Assert.Equal(Wert("select sum(laptimesec) as ergebnis from racelog where driver = 'Frieda'"), Wert("select kumuliert as ergebnis from racelog where driver = 'Frieda' and lapnumber = 10"))
            ' Laps after the race end: Berta's laps of the next session are gone.
            Assert.Equal("10", Wert("select count(*) as ergebnis from racelog where driver = 'Berta'"))
            ' Repeated start: only Gustav's last start counts, and his running total starts there.
            Assert.Equal("1", Wert("select count(*) as ergebnis from racelog where driver = 'Gustav' and lapnumber = 1"))
            ' The total on lap 1 is only that lap's 99 s, so nothing from the earlier start is
            ' added.
            Assert.Equal("99", Wert("select kumuliert as ergebnis from racelog where driver = 'Gustav' and lapnumber = 1"))
            ' Lap times with decimals read back as stored: 95 + 95,2 gives exactly 190,2.
            Assert.Equal("190.2", Wert("select cast(kumuliert as text) as ergebnis from racelog where driver = 'Anton' and lapnumber = 2"))
            ' Second track: only the track with the most laps stays.
            Assert.Equal("0", Wert("select count(*) as ergebnis from racelog where trackname <> 'ks_monza'"))
            Dim incidents = CStr(Feld(f, "INCIDENTS"))
            ' All three rule hits are expected in the one INCIDENTS text.
            Assert.Contains("mehr als 1 Strecke", incidents)
            Assert.Contains("Gustav hat das Rennen 2 x gestartet", incidents)
            Assert.Contains("Frieda: es fehlt runde 5", incidents)
            ' Laps after the race end are cut per server: Dora's first row on server 1 stays, and
            ' so do the rows of Dora and Carl on server 2.
            For Each zeile In {"900, 'Dora', '2'", "901, 'Dora', '1'", "902, 'Dora', '1'", "904, 'Carl', '1'", "905, 'Carl', '2'"}
                ' Each row gets lapnumber 11, one past the 10-lap race, so every row counts as
                ' after the race end.
                EXECUTE_SQL("insert into racelog (id, driver, serveralias, lapnumber) values (" & zeile & ", 11)")
            Next
            f.chkAutomatisch.Checked = True
            Rufe(f, "CHECK4LAPS_AFTER_RACE_END")
            ' Trace: 902 is Dora's second row on server 1 and 904 is Carl's row on server 1, so
            ' both go; 900, 901 and 905 remain in id order.
            Assert.Equal("900,901,905", Wert("select group_concat(id) as ergebnis from (select id from racelog where id >= 900 order by id)"))
        Finally
            Schliesse(f)
        End Try
    End Sub

    <Fact>
    Public Sub Serveransicht_zeigt_Gaps_Overtakes_LapsLed_und_Grafiken()
        Dim f = Ausgewertet()
        Try
            ' The server 1 view holds 4 drivers: Anton, Berta, Dora and Carl.
            f.rbAllesS1.Checked = True
            Assert.Equal(4, f.DGVResult.Rows.Count)
            ' The gap grid has 11 rows for the 10-lap race; Anton's name and "+ 10" sit in the
            ' last row.
            Assert.Equal(11, f.DGVGaps.Rows.Count)
            Assert.Equal("Anton", f.DGVGaps.Rows(10).Cells(1).Value)
            Assert.Equal("+ 10", f.DGVGaps.Rows(10).Cells(3).Value)
            ' Every car behind P2 gets its gap too.
            Assert.Equal({"+ 1", "+ 4", "+ 15"}, {f.DGVGaps.Rows(1).Cells(3).Value, f.DGVGaps.Rows(1).Cells(6).Value, f.DGVGaps.Rows(1).Cells(9).Value})
            ' Anton led all 10 laps.
            Assert.Equal("10", Wert("select LL as ergebnis from result where driver = 'Anton'"))
            Assert.Equal("1", Wert("select OVT as ergebnis from result where driver = 'Carl'"))
            Assert.Equal({"Anton", "Berta", "Dora", "Carl"}, f.pChart.Series.Select(Function(s) s.Name).ToArray())
            ' Chart points are PointF here, so Y is compared as the Single 3.0F.
            Assert.Equal(3.0F, f.pChart.Series(3).Points(5).Y)
            ' The gap chart has 11 points, one per gap-grid row.
            Assert.Equal(11, f.gChart.Series(0).Points.Count)
            ' One qualification column per server 1 driver, plus one other column.
            Assert.Equal(4, f.DGVQualification.Columns.Count - 1)
        Finally
            Schliesse(f)
        End Try
    End Sub

    <Fact>
    Public Sub Lapsfilter_nach_Server_und_Fahrer()
        Dim f = StarteMitLog()
        Try
            f.rbServer2.Checked = True
            ' Server 2 alone gives 29 of the 62 race laps and 6 of the 14 qualifying laps.
            Assert.Equal(29, f.DGV.Rows.Count)
            Assert.Equal(6, f.DGVq.Rows.Count)
            f.cbDriver.SelectedItem = "Anton"
            ' Choosing a driver then narrows the grids to Anton's 10 race laps and 2 qualifying
            ' laps.
            Assert.Equal(10, f.DGV.Rows.Count)
            Assert.Equal(2, f.DGVq.Rows.Count)
        Finally
            Schliesse(f)
        End Try
    End Sub

    <Fact>
    Public Sub Runden_dann_Analyse_Start_fuellt_die_Grids()
        Dim f = StarteMitLog()
        Try
            ' With the driver and lap options set, the analysis still fills the same 7 result rows
            ' and 10 lap rows.
            f.rbFahrer.Checked = True
            f.rbRunde.Checked = True
            Rufe(f, "ANALYSE_START")
            Assert.Equal(7, f.DGVResult.Rows.Count)
            Assert.Equal(10, f.DGVlapbylap.Rows.Count)
        Finally
            Schliesse(f)
        End Try
    End Sub

    <Fact>
    Public Sub Fahrer_loeschen_nach_Bestaetigung()
        Dim f = StarteMitLog()
        Try
            f.TabControl1.SelectedTab = f.TabLapsFromLog
            f.rbFahrer.Checked = True
            ' The current cell on Dora's driver cell is what the delete takes her name from.
            f.DGV.CurrentCell = f.DGV.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells("driver").Value = "Dora").Cells("driver")
            ' "Yes" confirms the delete; "OK" answers the message that follows.
            Antworte("Yes", "OK")
            f.btLöschenLaps.PerformClick()
            Assert.Equal("0", Wert("select count(*) as ergebnis from racelog where driver = 'Dora'"))
            ' The result drops from 7 rows to 6, so the delete removes Dora there too.
            Assert.Equal("6", Wert("select count(*) as ergebnis from result"))
            ' The first message is the SQL text in Jet form ("delete * from"), which the OleDb
            ' stub rewrites for SQLite.
            Assert.Equal("delete * from racelog where driver = 'Dora'", Meldungen(0))
        Finally
            Schliesse(f)
        End Try
    End Sub

    <Fact>
    Public Sub Markierten_Fahrern_eine_Runde_hinzufuegen()
        Dim f = StarteMitLog()
        Try
            f.TabControl1.SelectedTab = f.TabLapsFromLog
            f.cbDriver.SelectedItem = "Carl"
            f.DGV.ClearSelection()
            ' Only Carl's lap 9 row is selected, so exactly one lap is added after it: lap 10.
            f.DGV.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells("lapnumber").Value = 9).Selected = True
            Antworte("Yes", "OK")
            f.MarkiertenFahrernEinRundeHinzufügenToolStripMenuItem.PerformClick()
            Assert.Equal("21:09:11", Wert("select zeit as ergebnis from racelog where driver = 'Carl' and lapnumber = 10"))
            Assert.Equal("01:55.400", Wert("select laptime as ergebnis from racelog where driver = 'Carl' and lapnumber = 10"))
        Finally
            Schliesse(f)
        End Try
    End Sub

    <Fact>
    Public Sub Html_Gesamt_und_einzelner_Server()
        Dim f = Ausgewertet()
        Try
            Dim html = Path.Combine(EXEPFAD, "html")
            f.ToolStripButton2.PerformClick()
            Dim gesamt = File.ReadAllText(Path.Combine(html, "2014_11_15_Gesamt.html"))
            Assert.Contains("Sieger: Emil", gesamt)
            ' 6 of 7 arrived, since Dora is DNF.
            Assert.Contains("6 / 7 sind angekommen", gesamt)
            Assert.DoesNotContain("**WINNER**", gesamt)
            f.rbAllesS2.Checked = True
            ' Switching to the server 2 view relabels the HTML button, and the next click writes
            ' the server 2 pages.
            Assert.Equal("HTML nur Server 2", f.ToolStripButton2.Text)
            f.ToolStripButton2.PerformClick()
            Dim server = File.ReadAllText(Path.Combine(html, "2014_11_15_Server2.html"))
            Assert.Contains("<td class=""summary_driver"">Frieda</td>", server)
            Assert.DoesNotContain("***", server)
            Assert.Contains("Emil", File.ReadAllText(Path.Combine(html, "2014_11_15_Gaps_Server_2.html")))
            ' More than 1000 bytes shows that the positions chart image was actually drawn, not
            ' left as an empty bitmap.
            Assert.True(New FileInfo(Path.Combine(html, "2014_11_15_Positions_Server_2.png")).Length > 1000)
            Assert.True(File.Exists(Path.Combine(html, "2014_11_15_Gaps_Server_2.png")))
            ' The new server page is listed in ListBox1.
            Assert.Contains("2014_11_15_Server2.html", f.ListBox1.Items.Cast(Of String))
        Finally
            Schliesse(f)
        End Try
    End Sub

    <Fact>
    Public Sub Html_fuer_alle_Server_mit_gepacktem_Log()
        Dim f = Ausgewertet()
        Try
            ' Started from a server view, the overall page still holds every driver.
            f.rbAllesS1.Checked = True
            f.ToolStripButton3.PerformClick()
            Assert.Contains("6 / 7 sind angekommen", File.ReadAllText(Path.Combine(EXEPFAD, "html", "2014_11_15_Gesamt.html")))
            Dim html = Directory.GetFiles(Path.Combine(EXEPFAD, "html")).Select(Function(x) Path.GetFileName(x)).ToList()
            For Each name In {"Gesamt.html", "Server1.html", "Server2.html", "Gaps_Server_1.html", "Positions_Server_2.png", "log.7z"}
                Assert.Contains("2014_11_15_" & name, html)
            Next
            Assert.DoesNotContain("2014_11_15_Server3.html", html)
            ' Lists the archive with the 7z command-line tool, so 7z must be on the PATH for this
            ' test.
            Dim liste = Process.Start(New ProcessStartInfo("7z", "l " & Path.Combine(EXEPFAD, "html", "2014_11_15_log.7z")) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Assert.Contains("2014-11-15.txt", liste.StandardOutput.ReadToEnd())
            ' After the run, the result view is back on all servers.
            Assert.True(f.rbResultAlles.Checked)
        Finally
            Schliesse(f)
        End Try
    End Sub

    <Fact>
    Public Sub Tabellen_zuruecksetzen()
        Dim f = Ausgewertet()
        Try
            f.rbAllesS1.Checked = True
            Antworte("Yes")
            f.TSClearAll.PerformClick()
            Assert.Equal("0", Wert("select count(*) as ergebnis from result"))
            ' racelog is not emptied: it keeps the 63 rows it has after the analysis, against the
            ' 62 read from the log.
            Assert.Equal("63", Wert("select count(*) as ergebnis from racelog"))
            ' The gap grid and the position chart are cleared along with the result table.
            Assert.Equal(0, f.DGVGaps.Columns.Count)
            Assert.Equal(0, f.pChart.Series.Count)
        Finally
            Schliesse(f)
        End Try
    End Sub

    <Fact>
    Public Sub Menues_und_Automatik()
        Dim f = Ausgewertet()
        Try
            f.GridKomplettToolStripMenuItem.PerformClick()
            Assert.True(f.DGVResult.Columns("OVT").Visible)
            f.GridEinfachToolStripMenuItem.PerformClick()
            Assert.False(f.DGVResult.Columns("OVT").Visible)
            Assert.True(f.DGVResult.Columns("startzeit").Visible)
            ' Non-zero sums are set first, so the total of 0 proves that both reset menus worked.
            EXECUTE_SQL("update result set OVT = 3, LL = 2")
            f.SummenOvertakesAuf0SetzenToolStripMenuItem.PerformClick()
            f.SummenLapsLedAuf0SetzenToolStripMenuItem.PerformClick()
            Assert.Equal("0", Wert("select sum(OVT) + sum(LL) as ergebnis from result"))
            Dim sichtbar = f.txtaddressstring.Visible
            f.AdressStringAnzeigenToolStripMenuItem.PerformClick()
            ' The menu toggles visibility, so the test checks for a change, not a fixed state.
            Assert.NotEqual(sichtbar, f.txtaddressstring.Visible)
            Antworte("OK")
            f.ZeigeIncidentsToolStripMenuItem.PerformClick()
            Assert.Contains("Frieda: es fehlt runde 5", Meldungen.Single())
            f.chkAutomatisch.Checked = False
            ' Turning automatic mode off enables manual clearing; turning it on disables
            ' TSAnalyseStart until the toolbar menu enables it again.
            Assert.True(f.TSClearAll.Enabled)
            f.chkAutomatisch.Checked = True
            Assert.False(f.TSAnalyseStart.Enabled)
            f.ToolbarAktivierenToolStripMenuItem.PerformClick()
            Assert.True(f.TSAnalyseStart.Enabled)
        Finally
            Schliesse(f)
        End Try
    End Sub

    <Fact>
    Public Sub Debugknoepfe_fuehren_die_Analyse_Schritt_fuer_Schritt()
        Dim f = StarteMitLog()
        Try
            f.ZeigeButtonsToolStripMenuItem.PerformClick()
            Assert.True(f.Panel1.Visible)
            ' Clicking these buttons in this order is expected to give the same order and lap grid
            ' as ANALYSE_START.
            For Each knopf In {f.btGroup, f.btResult, f.Button9, f.Button8, f.btDifferenz, f.btCalculatePos, f.Button7, f.Button2, f.Button10, f.Button11}
                knopf.PerformClick()
            Next
            Assert.Equal("Emil,Anton,Berta,Frieda,Gustav,Carl,Dora", Reihenfolge())
            Assert.Equal(10, f.DGVlapbylap.Rows.Count)
            Antworte("OK")
            f.Button14.PerformClick()
            ' Button14 answers only with the message "Nicht hier!".
            Assert.Equal("Nicht hier!", Meldungen.Single())
        Finally
            Schliesse(f)
        End Try
    End Sub
End Class

''' <summary>
''' Opening a log through the toolbar selects it and empties the tables, without running the
''' analysis.
''' </summary>
Public Class LogdateiOeffnenTests
    <Fact>
    Public Sub Logdatei_oeffnen_waehlt_den_Log_und_leert_die_Tabellen()
        Dim f = StarteMitLog()
        Try
            Dim log = Path.Combine(EXEPFAD, "logfiles", "2014-11-15.txt")
            ' Automatic mode is turned off first; the assertions expect TSAnalyseStart to stay
            ' disabled after opening.
            f.chkAutomatisch.Checked = False
            ' The file dialog is given the log path before the click that opens it.
            Waehle(f.OpenFileDialog1, log)
            Antworte("OK")
            f.ToolStripButton1.PerformClick()
            Assert.Equal(log, f.TSLLogfile.Text)
            ' One query adds the counts of racelog, qualylog and result, so 0 means all three are
            ' empty.
            Assert.Equal("0", Wert("select count(*) + (select count(*) from qualylog) + (select count(*) from result) as ergebnis from racelog"))
            Assert.False(f.TSAnalyseStart.Enabled)
            ' Opening a log switches to the second tab.
            Assert.Equal(1, f.TabControl1.SelectedIndex)
            Assert.StartsWith("Logfile ist ausgewählt", Meldungen.Single())
        Finally
            Schliesse(f)
        End Try
    End Sub
End Class
